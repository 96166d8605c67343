Partial Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDispatchOverviewScreen))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvActiveTickets.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvActiveTickets.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvActiveTickets.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvActiveTickets.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvActiveTickets.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvActiveTickets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvActiveTickets.ContextMenuStrip = Me.CMSCellRightClick
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvActiveTickets.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvActiveTickets.EnableHeadersVisualStyles = False
        Me.dgvActiveTickets.Location = New System.Drawing.Point(8, 55)
        Me.dgvActiveTickets.Name = "dgvActiveTickets"
        Me.dgvActiveTickets.ReadOnly = True
        Me.dgvActiveTickets.RowHeadersVisible = False
        Me.dgvActiveTickets.RowTemplate.Height = 19
        Me.dgvActiveTickets.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvActiveTickets.ShowCellToolTips = False
        Me.dgvActiveTickets.Size = New System.Drawing.Size(792, 501)
        Me.dgvActiveTickets.TabIndex = 253
        '
        'cbUsers
        '
        Me.cbUsers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbUsers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUsers.FormattingEnabled = True
        Me.cbUsers.Location = New System.Drawing.Point(11, 24)
        Me.cbUsers.Name = "cbUsers"
        Me.cbUsers.Size = New System.Drawing.Size(131, 21)
        Me.cbUsers.TabIndex = 181
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(6, 565)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(118, 18)
        Me.Label24.TabIndex = 247
        Me.Label24.Text = "Number of Results:"
        '
        'tbActiveResults
        '
        Me.tbActiveResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbActiveResults.Location = New System.Drawing.Point(130, 562)
        Me.tbActiveResults.Name = "tbActiveResults"
        Me.tbActiveResults.Size = New System.Drawing.Size(670, 20)
        Me.tbActiveResults.TabIndex = 248
        '
        'btnOnHoldActive
        '
        Me.btnOnHoldActive.BackColor = System.Drawing.Color.Gainsboro
        Me.btnOnHoldActive.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOnHoldActive.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnOnHoldActive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOnHoldActive.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOnHoldActive.Location = New System.Drawing.Point(614, 8)
        Me.btnOnHoldActive.Name = "btnOnHoldActive"
        Me.btnOnHoldActive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOnHoldActive.Size = New System.Drawing.Size(42, 42)
        Me.btnOnHoldActive.TabIndex = 246
        Me.btnOnHoldActive.Text = "On Hold"
        Me.gridRowSummary.SetToolTip(Me.btnOnHoldActive, "Place Tickets On Hold")
        Me.btnOnHoldActive.UseVisualStyleBackColor = False
        '
        'btnDispatcherRemarksActive
        '
        Me.btnDispatcherRemarksActive.Font = New System.Drawing.Font("Arial", 7.25!, System.Drawing.FontStyle.Bold)
        Me.btnDispatcherRemarksActive.ForeColor = System.Drawing.Color.Black
        Me.btnDispatcherRemarksActive.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnDispatcherRemarksActive.Location = New System.Drawing.Point(566, 8)
        Me.btnDispatcherRemarksActive.Name = "btnDispatcherRemarksActive"
        Me.btnDispatcherRemarksActive.Size = New System.Drawing.Size(42, 42)
        Me.btnDispatcherRemarksActive.TabIndex = 245
        Me.btnDispatcherRemarksActive.Text = "Notes"
        Me.gridRowSummary.SetToolTip(Me.btnDispatcherRemarksActive, "Add Notes to Multiple Tickets")
        '
        'chkMapRef
        '
        Me.chkMapRef.AutoSize = True
        Me.chkMapRef.Location = New System.Drawing.Point(333, 27)
        Me.chkMapRef.Name = "chkMapRef"
        Me.chkMapRef.Size = New System.Drawing.Size(15, 14)
        Me.chkMapRef.TabIndex = 186
        Me.chkMapRef.UseVisualStyleBackColor = True
        Me.chkMapRef.Visible = False
        '
        'dgvLocatorSummary
        '
        Me.dgvLocatorSummary.AllowUserToAddRows = False
        Me.dgvLocatorSummary.AllowUserToDeleteRows = False
        Me.dgvLocatorSummary.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvLocatorSummary.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvLocatorSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLocatorSummary.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvLocatorSummary.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatorSummary.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvLocatorSummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvLocatorSummary.ColumnHeadersVisible = False
        Me.dgvLocatorSummary.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatorSummary.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvLocatorSummary.EnableHeadersVisualStyles = False
        Me.dgvLocatorSummary.Location = New System.Drawing.Point(806, 8)
        Me.dgvLocatorSummary.MultiSelect = False
        Me.dgvLocatorSummary.Name = "dgvLocatorSummary"
        Me.dgvLocatorSummary.ReadOnly = True
        Me.dgvLocatorSummary.RowHeadersVisible = False
        Me.dgvLocatorSummary.RowTemplate.Height = 19
        Me.dgvLocatorSummary.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLocatorSummary.ShowCellToolTips = False
        Me.dgvLocatorSummary.Size = New System.Drawing.Size(180, 575)
        Me.dgvLocatorSummary.TabIndex = 254
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 90
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 90
        '
        'cbMapReference
        '
        Me.cbMapReference.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbMapReference.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbMapReference.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMapReference.FormattingEnabled = True
        Me.cbMapReference.Location = New System.Drawing.Point(194, 24)
        Me.cbMapReference.Name = "cbMapReference"
        Me.cbMapReference.Size = New System.Drawing.Size(131, 21)
        Me.cbMapReference.TabIndex = 185
        Me.cbMapReference.Visible = False
        '
        'lblMapReference
        '
        Me.lblMapReference.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblMapReference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMapReference.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblMapReference.Location = New System.Drawing.Point(191, 8)
        Me.lblMapReference.Name = "lblMapReference"
        Me.lblMapReference.Size = New System.Drawing.Size(140, 18)
        Me.lblMapReference.TabIndex = 184
        Me.lblMapReference.Text = "Map Reference"
        Me.lblMapReference.Visible = False
        '
        'chkUsers
        '
        Me.chkUsers.AutoSize = True
        Me.chkUsers.Location = New System.Drawing.Point(150, 27)
        Me.chkUsers.Name = "chkUsers"
        Me.chkUsers.Size = New System.Drawing.Size(15, 14)
        Me.chkUsers.TabIndex = 182
        Me.chkUsers.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 18)
        Me.Label3.TabIndex = 180
        Me.Label3.Text = "Locator or Lead Hand:"
        '
        'btnCancelActiveTicket
        '
        Me.btnCancelActiveTicket.BackColor = System.Drawing.Color.Gainsboro
        Me.btnCancelActiveTicket.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancelActiveTicket.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCancelActiveTicket.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelActiveTicket.Image = My.Resources.Resources.cancel
        Me.btnCancelActiveTicket.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancelActiveTicket.Location = New System.Drawing.Point(710, 8)
        Me.btnCancelActiveTicket.Name = "btnCancelActiveTicket"
        Me.btnCancelActiveTicket.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancelActiveTicket.Size = New System.Drawing.Size(42, 42)
        Me.btnCancelActiveTicket.TabIndex = 183
        Me.btnCancelActiveTicket.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(Me.btnCancelActiveTicket, "Cancel")
        Me.btnCancelActiveTicket.UseVisualStyleBackColor = False
        '
        'btnPrintActive
        '
        Me.btnPrintActive.BackColor = System.Drawing.Color.Gainsboro
        Me.btnPrintActive.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrintActive.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnPrintActive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrintActive.Image = CType(resources.GetObject("btnPrintActive.Image"), System.Drawing.Image)
        Me.btnPrintActive.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPrintActive.Location = New System.Drawing.Point(662, 8)
        Me.btnPrintActive.Name = "btnPrintActive"
        Me.btnPrintActive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrintActive.Size = New System.Drawing.Size(42, 42)
        Me.btnPrintActive.TabIndex = 170
        Me.btnPrintActive.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(Me.btnPrintActive, "Print")
        Me.btnPrintActive.UseVisualStyleBackColor = False
        '
        'btnActiveReassign
        '
        Me.btnActiveReassign.BackColor = System.Drawing.Color.Gainsboro
        Me.btnActiveReassign.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnActiveReassign.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActiveReassign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnActiveReassign.Image = CType(resources.GetObject("btnActiveReassign.Image"), System.Drawing.Image)
        Me.btnActiveReassign.Location = New System.Drawing.Point(758, 8)
        Me.btnActiveReassign.Name = "btnActiveReassign"
        Me.btnActiveReassign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnActiveReassign.Size = New System.Drawing.Size(42, 42)
        Me.btnActiveReassign.TabIndex = 24
        Me.gridRowSummary.SetToolTip(Me.btnActiveReassign, "Override Assignment")
        Me.btnActiveReassign.UseVisualStyleBackColor = False
        '
        'tpTicketsSpecial
        '
        Me.tpTicketsSpecial.Controls.Add(Me.Label33)
        Me.tpTicketsSpecial.Controls.Add(Me.tbSpecialResults)
        Me.tpTicketsSpecial.Controls.Add(Me.btnOnHoldSpecial)
        Me.tpTicketsSpecial.Controls.Add(Me.btnDispatcherRemarksSpecial)
        Me.tpTicketsSpecial.Controls.Add(Me.btnCancelSpecialTicket)
        Me.tpTicketsSpecial.Controls.Add(Me.cmdReassignSpecialTickets)
        Me.tpTicketsSpecial.Controls.Add(Me.cmdArchiveTickets)
        Me.tpTicketsSpecial.Controls.Add(Me.dgvTicketsSpecial)
        Me.tpTicketsSpecial.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpTicketsSpecial.Location = New System.Drawing.Point(4, 22)
        Me.tpTicketsSpecial.Name = "tpTicketsSpecial"
        Me.tpTicketsSpecial.Size = New System.Drawing.Size(992, 589)
        Me.tpTicketsSpecial.TabIndex = 7
        Me.tpTicketsSpecial.Text = "Tickets (Special)"
        Me.tpTicketsSpecial.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(6, 565)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(118, 18)
        Me.Label33.TabIndex = 254
        Me.Label33.Text = "Number of Results:"
        '
        'tbSpecialResults
        '
        Me.tbSpecialResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSpecialResults.Location = New System.Drawing.Point(130, 562)
        Me.tbSpecialResults.Name = "tbSpecialResults"
        Me.tbSpecialResults.Size = New System.Drawing.Size(842, 20)
        Me.tbSpecialResults.TabIndex = 255
        '
        'btnOnHoldSpecial
        '
        Me.btnOnHoldSpecial.BackColor = System.Drawing.Color.Gainsboro
        Me.btnOnHoldSpecial.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOnHoldSpecial.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnOnHoldSpecial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOnHoldSpecial.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOnHoldSpecial.Location = New System.Drawing.Point(847, 7)
        Me.btnOnHoldSpecial.Name = "btnOnHoldSpecial"
        Me.btnOnHoldSpecial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOnHoldSpecial.Size = New System.Drawing.Size(42, 42)
        Me.btnOnHoldSpecial.TabIndex = 246
        Me.btnOnHoldSpecial.Text = "On Hold"
        Me.gridRowSummary.SetToolTip(Me.btnOnHoldSpecial, "Place Tickets On Hold")
        Me.btnOnHoldSpecial.UseVisualStyleBackColor = False
        '
        'btnDispatcherRemarksSpecial
        '
        Me.btnDispatcherRemarksSpecial.Font = New System.Drawing.Font("Arial", 7.25!, System.Drawing.FontStyle.Bold)
        Me.btnDispatcherRemarksSpecial.ForeColor = System.Drawing.Color.Black
        Me.btnDispatcherRemarksSpecial.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnDispatcherRemarksSpecial.Location = New System.Drawing.Point(799, 7)
        Me.btnDispatcherRemarksSpecial.Name = "btnDispatcherRemarksSpecial"
        Me.btnDispatcherRemarksSpecial.Size = New System.Drawing.Size(42, 42)
        Me.btnDispatcherRemarksSpecial.TabIndex = 245
        Me.btnDispatcherRemarksSpecial.Text = "Notes"
        Me.gridRowSummary.SetToolTip(Me.btnDispatcherRemarksSpecial, "Add Notes to Multiple Tickets")
        '
        'btnCancelSpecialTicket
        '
        Me.btnCancelSpecialTicket.BackColor = System.Drawing.Color.Gainsboro
        Me.btnCancelSpecialTicket.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancelSpecialTicket.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCancelSpecialTicket.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelSpecialTicket.Image = CType(resources.GetObject("btnCancelSpecialTicket.Image"), System.Drawing.Image)
        Me.btnCancelSpecialTicket.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancelSpecialTicket.Location = New System.Drawing.Point(895, 7)
        Me.btnCancelSpecialTicket.Name = "btnCancelSpecialTicket"
        Me.btnCancelSpecialTicket.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancelSpecialTicket.Size = New System.Drawing.Size(42, 42)
        Me.btnCancelSpecialTicket.TabIndex = 176
        Me.btnCancelSpecialTicket.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(Me.btnCancelSpecialTicket, "Cancel")
        Me.btnCancelSpecialTicket.UseVisualStyleBackColor = False
        '
        'cmdReassignSpecialTickets
        '
        Me.cmdReassignSpecialTickets.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReassignSpecialTickets.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReassignSpecialTickets.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReassignSpecialTickets.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReassignSpecialTickets.Image = CType(resources.GetObject("cmdReassignSpecialTickets.Image"), System.Drawing.Image)
        Me.cmdReassignSpecialTickets.Location = New System.Drawing.Point(8, 7)
        Me.cmdReassignSpecialTickets.Name = "cmdReassignSpecialTickets"
        Me.cmdReassignSpecialTickets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReassignSpecialTickets.Size = New System.Drawing.Size(42, 42)
        Me.cmdReassignSpecialTickets.TabIndex = 175
        Me.gridRowSummary.SetToolTip(Me.cmdReassignSpecialTickets, "Assign Locates")
        Me.cmdReassignSpecialTickets.UseVisualStyleBackColor = False
        '
        'cmdArchiveTickets
        '
        Me.cmdArchiveTickets.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdArchiveTickets.BackColor = System.Drawing.SystemColors.Control
        Me.cmdArchiveTickets.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdArchiveTickets.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdArchiveTickets.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdArchiveTickets.Image = CType(resources.GetObject("cmdArchiveTickets.Image"), System.Drawing.Image)
        Me.cmdArchiveTickets.Location = New System.Drawing.Point(943, 7)
        Me.cmdArchiveTickets.Name = "cmdArchiveTickets"
        Me.cmdArchiveTickets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdArchiveTickets.Size = New System.Drawing.Size(42, 42)
        Me.cmdArchiveTickets.TabIndex = 174
        Me.gridRowSummary.SetToolTip(Me.cmdArchiveTickets, "Archive Tickets")
        Me.cmdArchiveTickets.UseVisualStyleBackColor = False
        '
        'dgvTicketsSpecial
        '
        Me.dgvTicketsSpecial.AllowUserToAddRows = False
        Me.dgvTicketsSpecial.AllowUserToDeleteRows = False
        Me.dgvTicketsSpecial.AllowUserToOrderColumns = True
        Me.dgvTicketsSpecial.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvTicketsSpecial.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvTicketsSpecial.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTicketsSpecial.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvTicketsSpecial.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTicketsSpecial.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvTicketsSpecial.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTicketsSpecial.ContextMenuStrip = Me.CMSCellRightClick
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTicketsSpecial.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvTicketsSpecial.EnableHeadersVisualStyles = False
        Me.dgvTicketsSpecial.Location = New System.Drawing.Point(8, 55)
        Me.dgvTicketsSpecial.Name = "dgvTicketsSpecial"
        Me.dgvTicketsSpecial.ReadOnly = True
        Me.dgvTicketsSpecial.RowHeadersVisible = False
        Me.dgvTicketsSpecial.RowTemplate.Height = 19
        Me.dgvTicketsSpecial.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTicketsSpecial.ShowCellToolTips = False
        Me.dgvTicketsSpecial.Size = New System.Drawing.Size(977, 501)
        Me.dgvTicketsSpecial.TabIndex = 253
        '
        'tpFax
        '
        Me.tpFax.BackColor = System.Drawing.Color.Gainsboro
        Me.tpFax.Controls.Add(Me.Label55)
        Me.tpFax.Controls.Add(Me.Label56)
        Me.tpFax.Controls.Add(Me.Label54)
        Me.tpFax.Controls.Add(Me.Label53)
        Me.tpFax.Controls.Add(Me.Label52)
        Me.tpFax.Controls.Add(Me.Label51)
        Me.tpFax.Controls.Add(Me.Label50)
        Me.tpFax.Controls.Add(Me.Label49)
        Me.tpFax.Controls.Add(Me.btnFaxNow)
        Me.tpFax.Controls.Add(Me.btnFaxManual)
        Me.tpFax.Controls.Add(Me.btnFaxAbandon)
        Me.tpFax.Controls.Add(Me.dgvFax)
        Me.tpFax.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpFax.Location = New System.Drawing.Point(4, 22)
        Me.tpFax.Name = "tpFax"
        Me.tpFax.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFax.Size = New System.Drawing.Size(992, 589)
        Me.tpFax.TabIndex = 6
        Me.tpFax.Text = "Fax Maintenance"
        Me.tpFax.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Black
        Me.Label55.Location = New System.Drawing.Point(46, 7)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(98, 12)
        Me.Label55.TabIndex = 31
        Me.Label55.Text = "Excavator Fax"
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Gold
        Me.Label56.Location = New System.Drawing.Point(10, 7)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(34, 12)
        Me.Label56.TabIndex = 32
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(212, 7)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(127, 15)
        Me.Label54.TabIndex = 256
        Me.Label54.Text = "3rd Party Email"
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Black
        Me.Label53.Location = New System.Drawing.Point(46, 22)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(114, 15)
        Me.Label53.TabIndex = 255
        Me.Label53.Text = "Excavator Email"
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(211, 23)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(127, 15)
        Me.Label52.TabIndex = 31
        Me.Label52.Text = "OOC Email"
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Salmon
        Me.Label51.Location = New System.Drawing.Point(172, 7)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(34, 12)
        Me.Label51.TabIndex = 31
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.ForestGreen
        Me.Label50.Location = New System.Drawing.Point(11, 22)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(34, 12)
        Me.Label50.TabIndex = 31
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Label49.Location = New System.Drawing.Point(172, 22)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(34, 12)
        Me.Label49.TabIndex = 31
        '
        'btnFaxNow
        '
        Me.btnFaxNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFaxNow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFaxNow.Location = New System.Drawing.Point(808, 16)
        Me.btnFaxNow.Name = "btnFaxNow"
        Me.btnFaxNow.Size = New System.Drawing.Size(75, 23)
        Me.btnFaxNow.TabIndex = 8
        Me.btnFaxNow.Text = "Resend"
        Me.btnFaxNow.UseVisualStyleBackColor = True
        '
        'btnFaxManual
        '
        Me.btnFaxManual.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFaxManual.Image = My.Resources.Resources.markAsProcessed
        Me.btnFaxManual.Location = New System.Drawing.Point(943, 7)
        Me.btnFaxManual.Name = "btnFaxManual"
        Me.btnFaxManual.Size = New System.Drawing.Size(42, 42)
        Me.btnFaxManual.TabIndex = 5
        Me.gridRowSummary.SetToolTip(Me.btnFaxManual, "Mark as Sent Manually")
        Me.btnFaxManual.UseVisualStyleBackColor = True
        '
        'btnFaxAbandon
        '
        Me.btnFaxAbandon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFaxAbandon.Image = My.Resources.Resources.cancel
        Me.btnFaxAbandon.Location = New System.Drawing.Point(895, 7)
        Me.btnFaxAbandon.Name = "btnFaxAbandon"
        Me.btnFaxAbandon.Size = New System.Drawing.Size(42, 42)
        Me.btnFaxAbandon.TabIndex = 3
        Me.gridRowSummary.SetToolTip(Me.btnFaxAbandon, "Abandon Fax/Email")
        Me.btnFaxAbandon.UseVisualStyleBackColor = True
        '
        'dgvFax
        '
        Me.dgvFax.AllowUserToAddRows = False
        Me.dgvFax.AllowUserToDeleteRows = False
        Me.dgvFax.AllowUserToOrderColumns = True
        Me.dgvFax.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvFax.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvFax.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFax.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvFax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFax.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvFax.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvFax.ContextMenuStrip = Me.CMSCellRightClick
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFax.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgvFax.EnableHeadersVisualStyles = False
        Me.dgvFax.Location = New System.Drawing.Point(8, 55)
        Me.dgvFax.Name = "dgvFax"
        Me.dgvFax.ReadOnly = True
        Me.dgvFax.RowHeadersVisible = False
        Me.dgvFax.RowTemplate.Height = 19
        Me.dgvFax.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFax.ShowCellToolTips = False
        Me.dgvFax.Size = New System.Drawing.Size(977, 531)
        Me.dgvFax.TabIndex = 254
        '
        'tpDamages
        '
        Me.tpDamages.Controls.Add(Me.dgvDamages)
        Me.tpDamages.Controls.Add(Me.lblCompletions_WorkDetails_DispatcherRemarks)
        Me.tpDamages.Controls.Add(Me.frmCompletions_WorkDetails)
        Me.tpDamages.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpDamages.Location = New System.Drawing.Point(4, 22)
        Me.tpDamages.Name = "tpDamages"
        Me.tpDamages.Size = New System.Drawing.Size(992, 589)
        Me.tpDamages.TabIndex = 8
        Me.tpDamages.Text = "Damages"
        Me.tpDamages.UseVisualStyleBackColor = True
        '
        'dgvDamages
        '
        Me.dgvDamages.AllowUserToAddRows = False
        Me.dgvDamages.AllowUserToDeleteRows = False
        Me.dgvDamages.AllowUserToOrderColumns = True
        Me.dgvDamages.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvDamages.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvDamages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDamages.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvDamages.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDamages.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvDamages.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDamages.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgvDamages.EnableHeadersVisualStyles = False
        Me.dgvDamages.Location = New System.Drawing.Point(9, 9)
        Me.dgvDamages.Name = "dgvDamages"
        Me.dgvDamages.ReadOnly = True
        Me.dgvDamages.RowHeadersVisible = False
        Me.dgvDamages.RowTemplate.Height = 19
        Me.dgvDamages.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDamages.ShowCellToolTips = False
        Me.dgvDamages.Size = New System.Drawing.Size(972, 201)
        Me.dgvDamages.TabIndex = 254
        '
        'lblCompletions_WorkDetails_DispatcherRemarks
        '
        Me.lblCompletions_WorkDetails_DispatcherRemarks.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCompletions_WorkDetails_DispatcherRemarks.BackColor = System.Drawing.Color.Gainsboro
        Me.lblCompletions_WorkDetails_DispatcherRemarks.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_WorkDetails_DispatcherRemarks.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_WorkDetails_DispatcherRemarks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_WorkDetails_DispatcherRemarks.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_WorkDetails_DispatcherRemarks.Location = New System.Drawing.Point(28, 476)
        Me.lblCompletions_WorkDetails_DispatcherRemarks.Name = "lblCompletions_WorkDetails_DispatcherRemarks"
        Me.lblCompletions_WorkDetails_DispatcherRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_WorkDetails_DispatcherRemarks.Size = New System.Drawing.Size(72, 38)
        Me.lblCompletions_WorkDetails_DispatcherRemarks.TabIndex = 222
        Me.lblCompletions_WorkDetails_DispatcherRemarks.Text = "Dispatcher Remarks"
        Me.lblCompletions_WorkDetails_DispatcherRemarks.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmCompletions_WorkDetails
        '
        Me.frmCompletions_WorkDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frmCompletions_WorkDetails.BackColor = System.Drawing.Color.Gainsboro
        Me.frmCompletions_WorkDetails.Controls.Add(Me.TransmitDate)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.DispatcherRemarks)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.cmdMarkDamageAsComplete)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.CallDate)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.EntryDate)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_CallDate)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_TransmitDate)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_U2EntryDate)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.Remarks)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_WorkDetails_Remarks)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.Typeofwork)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.WorkDoneFor)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.DepthofWork)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_WorkDetails_Type)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_WorkDetails_Done)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_WorkDetails_DepthOfWork)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_WorkDetails_Extent)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.ExtentOfWork)
        Me.frmCompletions_WorkDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.frmCompletions_WorkDetails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.frmCompletions_WorkDetails.Location = New System.Drawing.Point(9, 216)
        Me.frmCompletions_WorkDetails.Name = "frmCompletions_WorkDetails"
        Me.frmCompletions_WorkDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmCompletions_WorkDetails.Size = New System.Drawing.Size(558, 361)
        Me.frmCompletions_WorkDetails.TabIndex = 219
        Me.frmCompletions_WorkDetails.TabStop = False
        Me.frmCompletions_WorkDetails.Text = "Work Details"
        '
        'TransmitDate
        '
        Me.TransmitDate.AcceptsReturn = True
        Me.TransmitDate.BackColor = System.Drawing.SystemColors.Window
        Me.TransmitDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TransmitDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TransmitDate.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.TransmitDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TransmitDate.Location = New System.Drawing.Point(157, 33)
        Me.TransmitDate.MaxLength = 0
        Me.TransmitDate.Name = "TransmitDate"
        Me.TransmitDate.ReadOnly = True
        Me.TransmitDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TransmitDate.Size = New System.Drawing.Size(141, 20)
        Me.TransmitDate.TabIndex = 253
        Me.TransmitDate.Text = "TransmitDate"
        '
        'DispatcherRemarks
        '
        Me.DispatcherRemarks.AcceptsReturn = True
        Me.DispatcherRemarks.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DispatcherRemarks.BackColor = System.Drawing.SystemColors.Window
        Me.DispatcherRemarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DispatcherRemarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DispatcherRemarks.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.DispatcherRemarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DispatcherRemarks.Location = New System.Drawing.Point(102, 247)
        Me.DispatcherRemarks.MaxLength = 4000
        Me.DispatcherRemarks.Multiline = True
        Me.DispatcherRemarks.Name = "DispatcherRemarks"
        Me.DispatcherRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DispatcherRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DispatcherRemarks.Size = New System.Drawing.Size(450, 91)
        Me.DispatcherRemarks.TabIndex = 221
        Me.DispatcherRemarks.Text = "DispatcherRemarks"
        '
        'cmdMarkDamageAsComplete
        '
        Me.cmdMarkDamageAsComplete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMarkDamageAsComplete.Image = CType(resources.GetObject("cmdMarkDamageAsComplete.Image"), System.Drawing.Image)
        Me.cmdMarkDamageAsComplete.Location = New System.Drawing.Point(504, 12)
        Me.cmdMarkDamageAsComplete.Name = "cmdMarkDamageAsComplete"
        Me.cmdMarkDamageAsComplete.Size = New System.Drawing.Size(42, 42)
        Me.cmdMarkDamageAsComplete.TabIndex = 6
        Me.gridRowSummary.SetToolTip(Me.cmdMarkDamageAsComplete, "Mark as Completed")
        Me.cmdMarkDamageAsComplete.UseVisualStyleBackColor = True
        '
        'CallDate
        '
        Me.CallDate.AcceptsReturn = True
        Me.CallDate.BackColor = System.Drawing.SystemColors.Window
        Me.CallDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CallDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CallDate.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.CallDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CallDate.Location = New System.Drawing.Point(6, 34)
        Me.CallDate.MaxLength = 0
        Me.CallDate.Name = "CallDate"
        Me.CallDate.ReadOnly = True
        Me.CallDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CallDate.Size = New System.Drawing.Size(141, 20)
        Me.CallDate.TabIndex = 251
        Me.CallDate.Text = "CallDate"
        '
        'EntryDate
        '
        Me.EntryDate.AcceptsReturn = True
        Me.EntryDate.BackColor = System.Drawing.SystemColors.Window
        Me.EntryDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EntryDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.EntryDate.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.EntryDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.EntryDate.Location = New System.Drawing.Point(313, 33)
        Me.EntryDate.MaxLength = 0
        Me.EntryDate.Name = "EntryDate"
        Me.EntryDate.ReadOnly = True
        Me.EntryDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EntryDate.Size = New System.Drawing.Size(141, 20)
        Me.EntryDate.TabIndex = 249
        Me.EntryDate.Text = "EntryDate"
        '
        'lblCompletions_CallDate
        '
        Me.lblCompletions_CallDate.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_CallDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_CallDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_CallDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_CallDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_CallDate.Location = New System.Drawing.Point(6, 16)
        Me.lblCompletions_CallDate.Name = "lblCompletions_CallDate"
        Me.lblCompletions_CallDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_CallDate.Size = New System.Drawing.Size(101, 15)
        Me.lblCompletions_CallDate.TabIndex = 254
        Me.lblCompletions_CallDate.Text = "Call Date:"
        Me.lblCompletions_CallDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCompletions_TransmitDate
        '
        Me.lblCompletions_TransmitDate.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_TransmitDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_TransmitDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_TransmitDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_TransmitDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_TransmitDate.Location = New System.Drawing.Point(157, 15)
        Me.lblCompletions_TransmitDate.Name = "lblCompletions_TransmitDate"
        Me.lblCompletions_TransmitDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_TransmitDate.Size = New System.Drawing.Size(101, 15)
        Me.lblCompletions_TransmitDate.TabIndex = 252
        Me.lblCompletions_TransmitDate.Text = "Transmit Date: "
        Me.lblCompletions_TransmitDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCompletions_U2EntryDate
        '
        Me.lblCompletions_U2EntryDate.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_U2EntryDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_U2EntryDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_U2EntryDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_U2EntryDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_U2EntryDate.Location = New System.Drawing.Point(313, 15)
        Me.lblCompletions_U2EntryDate.Name = "lblCompletions_U2EntryDate"
        Me.lblCompletions_U2EntryDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_U2EntryDate.Size = New System.Drawing.Size(101, 15)
        Me.lblCompletions_U2EntryDate.TabIndex = 250
        Me.lblCompletions_U2EntryDate.Text = "U2 Entry Date:"
        Me.lblCompletions_U2EntryDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Remarks
        '
        Me.Remarks.AcceptsReturn = True
        Me.Remarks.BackColor = System.Drawing.SystemColors.Window
        Me.Remarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Remarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Remarks.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.Remarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Remarks.Location = New System.Drawing.Point(102, 166)
        Me.Remarks.MaxLength = 0
        Me.Remarks.Multiline = True
        Me.Remarks.Name = "Remarks"
        Me.Remarks.ReadOnly = True
        Me.Remarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Remarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Remarks.Size = New System.Drawing.Size(450, 75)
        Me.Remarks.TabIndex = 43
        Me.Remarks.Text = "Remarks"
        '
        'lblCompletions_WorkDetails_Remarks
        '
        Me.lblCompletions_WorkDetails_Remarks.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_WorkDetails_Remarks.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_WorkDetails_Remarks.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_WorkDetails_Remarks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_WorkDetails_Remarks.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_WorkDetails_Remarks.Location = New System.Drawing.Point(34, 172)
        Me.lblCompletions_WorkDetails_Remarks.Name = "lblCompletions_WorkDetails_Remarks"
        Me.lblCompletions_WorkDetails_Remarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_WorkDetails_Remarks.Size = New System.Drawing.Size(60, 15)
        Me.lblCompletions_WorkDetails_Remarks.TabIndex = 42
        Me.lblCompletions_WorkDetails_Remarks.Text = "Remarks:"
        Me.lblCompletions_WorkDetails_Remarks.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Typeofwork
        '
        Me.Typeofwork.AcceptsReturn = True
        Me.Typeofwork.BackColor = System.Drawing.SystemColors.Window
        Me.Typeofwork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Typeofwork.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Typeofwork.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.Typeofwork.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Typeofwork.Location = New System.Drawing.Point(102, 60)
        Me.Typeofwork.MaxLength = 0
        Me.Typeofwork.Multiline = True
        Me.Typeofwork.Name = "Typeofwork"
        Me.Typeofwork.ReadOnly = True
        Me.Typeofwork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Typeofwork.Size = New System.Drawing.Size(450, 21)
        Me.Typeofwork.TabIndex = 35
        Me.Typeofwork.Text = "Typeofwork"
        '
        'WorkDoneFor
        '
        Me.WorkDoneFor.AcceptsReturn = True
        Me.WorkDoneFor.BackColor = System.Drawing.SystemColors.Window
        Me.WorkDoneFor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WorkDoneFor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.WorkDoneFor.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.WorkDoneFor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WorkDoneFor.Location = New System.Drawing.Point(102, 84)
        Me.WorkDoneFor.MaxLength = 0
        Me.WorkDoneFor.Name = "WorkDoneFor"
        Me.WorkDoneFor.ReadOnly = True
        Me.WorkDoneFor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WorkDoneFor.Size = New System.Drawing.Size(270, 20)
        Me.WorkDoneFor.TabIndex = 34
        Me.WorkDoneFor.Text = "WorkDoneFor"
        '
        'DepthofWork
        '
        Me.DepthofWork.AcceptsReturn = True
        Me.DepthofWork.BackColor = System.Drawing.SystemColors.Window
        Me.DepthofWork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DepthofWork.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DepthofWork.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.DepthofWork.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DepthofWork.Location = New System.Drawing.Point(474, 84)
        Me.DepthofWork.MaxLength = 0
        Me.DepthofWork.Name = "DepthofWork"
        Me.DepthofWork.ReadOnly = True
        Me.DepthofWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DepthofWork.Size = New System.Drawing.Size(78, 20)
        Me.DepthofWork.TabIndex = 33
        Me.DepthofWork.Text = "DepthofWork"
    End Sub

End Class
