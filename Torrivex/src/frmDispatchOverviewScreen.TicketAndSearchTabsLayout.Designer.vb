Partial Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDispatchOverviewScreen))
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        tpYourTickets_UnProcessed.Controls.Add(Me.btnDispatcherRemarksUnproc)
        tpYourTickets_UnProcessed.Controls.Add(Me.lblDispatchOverview_TicketsAssigned)
        tpYourTickets_UnProcessed.Controls.Add(Me.btnCancelUnprocTicket)
        tpYourTickets_UnProcessed.Controls.Add(Me.cmdMarkAsProcessed)
        tpYourTickets_UnProcessed.Controls.Add(Me.cmdGroupUnProcessedTicketsTogether)
        tpYourTickets_UnProcessed.Controls.Add(Me.SetUnprocessedCommonAppointment)
        tpYourTickets_UnProcessed.Controls.Add(Me.cmdUnassignLocate)
        tpYourTickets_UnProcessed.Controls.Add(Me.dgvYourTickets_Unprocessed)
        tpYourTickets_UnProcessed.Font = New System.Drawing.Font("Tahoma", 8.0!)
        tpYourTickets_UnProcessed.Location = New System.Drawing.Point(4, 22)
        tpYourTickets_UnProcessed.Name = "tpYourTickets_UnProcessed"
        tpYourTickets_UnProcessed.Size = New System.Drawing.Size(992, 589)
        tpYourTickets_UnProcessed.TabIndex = 3
        tpYourTickets_UnProcessed.Text = "Tickets (Unprocessed)"
        tpYourTickets_UnProcessed.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Label28.Location = New System.Drawing.Point(6, 565)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(118, 18)
        Label28.TabIndex = 254
        Label28.Text = "Number of Results:"
        '
        'tbUnprocessedResults
        '
        tbUnprocessedResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        tbUnprocessedResults.Location = New System.Drawing.Point(130, 562)
        tbUnprocessedResults.Name = "tbUnprocessedResults"
        tbUnprocessedResults.Size = New System.Drawing.Size(842, 20)
        tbUnprocessedResults.TabIndex = 255
        '
        'btnOnHoldUnprocessed
        '
        btnOnHoldUnprocessed.BackColor = System.Drawing.Color.Gainsboro
        btnOnHoldUnprocessed.Cursor = System.Windows.Forms.Cursors.Default
        btnOnHoldUnprocessed.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        btnOnHoldUnprocessed.ForeColor = System.Drawing.SystemColors.ControlText
        btnOnHoldUnprocessed.ImeMode = System.Windows.Forms.ImeMode.NoControl
        btnOnHoldUnprocessed.Location = New System.Drawing.Point(751, 7)
        btnOnHoldUnprocessed.Name = "btnOnHoldUnprocessed"
        btnOnHoldUnprocessed.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnOnHoldUnprocessed.Size = New System.Drawing.Size(42, 42)
        btnOnHoldUnprocessed.TabIndex = 246
        btnOnHoldUnprocessed.Text = "On Hold"
        Me.gridRowSummary.SetToolTip(btnOnHoldUnprocessed, "Place Tickets On Hold")
        btnOnHoldUnprocessed.UseVisualStyleBackColor = False
        '
        'btnDispatcherRemarksUnproc
        '
        btnDispatcherRemarksUnproc.Font = New System.Drawing.Font("Arial", 7.25!, System.Drawing.FontStyle.Bold)
        btnDispatcherRemarksUnproc.ForeColor = System.Drawing.Color.Black
        btnDispatcherRemarksUnproc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        btnDispatcherRemarksUnproc.Location = New System.Drawing.Point(703, 7)
        btnDispatcherRemarksUnproc.Name = "btnDispatcherRemarksUnproc"
        btnDispatcherRemarksUnproc.Size = New System.Drawing.Size(42, 42)
        btnDispatcherRemarksUnproc.TabIndex = 244
        btnDispatcherRemarksUnproc.Text = "Notes"
        Me.gridRowSummary.SetToolTip(btnDispatcherRemarksUnproc, "Add Notes to Multiple Tickets")
        '
        'lblDispatchOverview_TicketsAssigned
        '
        lblDispatchOverview_TicketsAssigned.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblDispatchOverview_TicketsAssigned.Location = New System.Drawing.Point(56, 19)
        lblDispatchOverview_TicketsAssigned.Name = "lblDispatchOverview_TicketsAssigned"
        lblDispatchOverview_TicketsAssigned.Size = New System.Drawing.Size(498, 19)
        lblDispatchOverview_TicketsAssigned.TabIndex = 174
        lblDispatchOverview_TicketsAssigned.Text = "These are your tickets that are assigned to you, but you have not yet processed. "
        '
        'btnCancelUnprocTicket
        '
        btnCancelUnprocTicket.BackColor = System.Drawing.Color.Gainsboro
        btnCancelUnprocTicket.Cursor = System.Windows.Forms.Cursors.Default
        btnCancelUnprocTicket.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        btnCancelUnprocTicket.ForeColor = System.Drawing.SystemColors.ControlText
        btnCancelUnprocTicket.Image = CType(resources.GetObject("btnCancelUnprocTicket.Image"), System.Drawing.Image)
        btnCancelUnprocTicket.ImeMode = System.Windows.Forms.ImeMode.NoControl
        btnCancelUnprocTicket.Location = New System.Drawing.Point(799, 7)
        btnCancelUnprocTicket.Name = "btnCancelUnprocTicket"
        btnCancelUnprocTicket.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnCancelUnprocTicket.Size = New System.Drawing.Size(42, 42)
        btnCancelUnprocTicket.TabIndex = 179
        btnCancelUnprocTicket.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(btnCancelUnprocTicket, "Cancel")
        btnCancelUnprocTicket.UseVisualStyleBackColor = False
        '
        'cmdMarkAsProcessed
        '
        cmdMarkAsProcessed.BackColor = System.Drawing.SystemColors.Control
        cmdMarkAsProcessed.Cursor = System.Windows.Forms.Cursors.Default
        cmdMarkAsProcessed.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdMarkAsProcessed.ForeColor = System.Drawing.SystemColors.ControlText
        cmdMarkAsProcessed.Image = CType(resources.GetObject("cmdMarkAsProcessed.Image"), System.Drawing.Image)
        cmdMarkAsProcessed.Location = New System.Drawing.Point(943, 7)
        cmdMarkAsProcessed.Name = "cmdMarkAsProcessed"
        cmdMarkAsProcessed.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdMarkAsProcessed.Size = New System.Drawing.Size(42, 42)
        cmdMarkAsProcessed.TabIndex = 178
        Me.gridRowSummary.SetToolTip(cmdMarkAsProcessed, "Mark as Processed ")
        cmdMarkAsProcessed.UseVisualStyleBackColor = False
        '
        'cmdGroupUnProcessedTicketsTogether
        '
        cmdGroupUnProcessedTicketsTogether.BackColor = System.Drawing.SystemColors.Control
        cmdGroupUnProcessedTicketsTogether.Cursor = System.Windows.Forms.Cursors.Default
        cmdGroupUnProcessedTicketsTogether.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdGroupUnProcessedTicketsTogether.ForeColor = System.Drawing.SystemColors.ControlText
        cmdGroupUnProcessedTicketsTogether.Image = CType(resources.GetObject("cmdGroupUnProcessedTicketsTogether.Image"), System.Drawing.Image)
        cmdGroupUnProcessedTicketsTogether.Location = New System.Drawing.Point(847, 7)
        cmdGroupUnProcessedTicketsTogether.Name = "cmdGroupUnProcessedTicketsTogether"
        cmdGroupUnProcessedTicketsTogether.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdGroupUnProcessedTicketsTogether.Size = New System.Drawing.Size(42, 42)
        cmdGroupUnProcessedTicketsTogether.TabIndex = 177
        Me.gridRowSummary.SetToolTip(cmdGroupUnProcessedTicketsTogether, "Group Tickets Together")
        cmdGroupUnProcessedTicketsTogether.UseVisualStyleBackColor = False
        cmdGroupUnProcessedTicketsTogether.Visible = False
        '
        'SetUnprocessedCommonAppointment
        '
        SetUnprocessedCommonAppointment.BackColor = System.Drawing.SystemColors.Control
        SetUnprocessedCommonAppointment.Cursor = System.Windows.Forms.Cursors.Default
        SetUnprocessedCommonAppointment.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        SetUnprocessedCommonAppointment.ForeColor = System.Drawing.SystemColors.ControlText
        SetUnprocessedCommonAppointment.Image = CType(resources.GetObject("SetUnprocessedCommonAppointment.Image"), System.Drawing.Image)
        SetUnprocessedCommonAppointment.Location = New System.Drawing.Point(895, 7)
        SetUnprocessedCommonAppointment.Name = "SetUnprocessedCommonAppointment"
        SetUnprocessedCommonAppointment.RightToLeft = System.Windows.Forms.RightToLeft.No
        SetUnprocessedCommonAppointment.Size = New System.Drawing.Size(42, 42)
        SetUnprocessedCommonAppointment.TabIndex = 176
        Me.gridRowSummary.SetToolTip(SetUnprocessedCommonAppointment, "Set Common Appointment")
        SetUnprocessedCommonAppointment.UseVisualStyleBackColor = False
        '
        'cmdUnassignLocate
        '
        cmdUnassignLocate.BackColor = System.Drawing.SystemColors.Control
        cmdUnassignLocate.Cursor = System.Windows.Forms.Cursors.Default
        cmdUnassignLocate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdUnassignLocate.ForeColor = System.Drawing.SystemColors.ControlText
        cmdUnassignLocate.Image = CType(resources.GetObject("cmdUnassignLocate.Image"), System.Drawing.Image)
        cmdUnassignLocate.Location = New System.Drawing.Point(8, 7)
        cmdUnassignLocate.Name = "cmdUnassignLocate"
        cmdUnassignLocate.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdUnassignLocate.Size = New System.Drawing.Size(42, 42)
        cmdUnassignLocate.TabIndex = 175
        Me.gridRowSummary.SetToolTip(cmdUnassignLocate, "Unassign Locates")
        cmdUnassignLocate.UseVisualStyleBackColor = False
        '
        'dgvYourTickets_Unprocessed
        '
        dgvYourTickets_Unprocessed.AllowUserToAddRows = False
        dgvYourTickets_Unprocessed.AllowUserToDeleteRows = False
        dgvYourTickets_Unprocessed.AllowUserToOrderColumns = True
        dgvYourTickets_Unprocessed.AllowUserToResizeRows = False
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.ControlText
        dgvYourTickets_Unprocessed.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle17
        dgvYourTickets_Unprocessed.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        dgvYourTickets_Unprocessed.BackgroundColor = System.Drawing.SystemColors.Control
        dgvYourTickets_Unprocessed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        dgvYourTickets_Unprocessed.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        dgvYourTickets_Unprocessed.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        dgvYourTickets_Unprocessed.DefaultCellStyle = DataGridViewCellStyle19
        dgvYourTickets_Unprocessed.EnableHeadersVisualStyles = False
        dgvYourTickets_Unprocessed.Location = New System.Drawing.Point(8, 55)
        dgvYourTickets_Unprocessed.Name = "dgvYourTickets_Unprocessed"
        dgvYourTickets_Unprocessed.ReadOnly = True
        dgvYourTickets_Unprocessed.RowHeadersVisible = False
        dgvYourTickets_Unprocessed.RowTemplate.Height = 19
        dgvYourTickets_Unprocessed.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        dgvYourTickets_Unprocessed.ShowCellToolTips = False
        dgvYourTickets_Unprocessed.Size = New System.Drawing.Size(977, 501)
        dgvYourTickets_Unprocessed.TabIndex = 253
        '
        'tpYourTickets_Processed
        '
        tpYourTickets_Processed.BackColor = System.Drawing.Color.Gainsboro
        tpYourTickets_Processed.Controls.Add(Me.Label32)
        tpYourTickets_Processed.Controls.Add(Me.tbMyTicketsResults)
        tpYourTickets_Processed.Controls.Add(Me.btnOnHoldProcessed)
        tpYourTickets_Processed.Controls.Add(Me.btnDispatcherRemarksProc)
        tpYourTickets_Processed.Controls.Add(Me.btnArchiveMyTickets)
        tpYourTickets_Processed.Controls.Add(Me.btnCancelMyTicket)
        tpYourTickets_Processed.Controls.Add(Me.btnPrintMyTickets)
        tpYourTickets_Processed.Controls.Add(Me.cmdProcessedSetCommonAppointment)
        tpYourTickets_Processed.Controls.Add(Me.cmdGroupProcessedTicketsTogether)
        tpYourTickets_Processed.Controls.Add(Me.cmdReassignYourTickets)
        tpYourTickets_Processed.Controls.Add(Me.dgvYourTickets_Processed)
        tpYourTickets_Processed.Font = New System.Drawing.Font("Tahoma", 8.0!)
        tpYourTickets_Processed.Location = New System.Drawing.Point(4, 22)
        tpYourTickets_Processed.Name = "tpYourTickets_Processed"
        tpYourTickets_Processed.Size = New System.Drawing.Size(992, 589)
        tpYourTickets_Processed.TabIndex = 4
        tpYourTickets_Processed.Text = "My Tickets"
        tpYourTickets_Processed.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Label32.Location = New System.Drawing.Point(6, 565)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(118, 18)
        Label32.TabIndex = 255
        Label32.Text = "Number of Results:"
        '
        'tbMyTicketsResults
        '
        tbMyTicketsResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        tbMyTicketsResults.Location = New System.Drawing.Point(130, 562)
        tbMyTicketsResults.Name = "tbMyTicketsResults"
        tbMyTicketsResults.Size = New System.Drawing.Size(842, 20)
        tbMyTicketsResults.TabIndex = 256
        '
        'btnOnHoldProcessed
        '
        btnOnHoldProcessed.BackColor = System.Drawing.Color.Gainsboro
        btnOnHoldProcessed.Cursor = System.Windows.Forms.Cursors.Default
        btnOnHoldProcessed.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        btnOnHoldProcessed.ForeColor = System.Drawing.SystemColors.ControlText
        btnOnHoldProcessed.ImeMode = System.Windows.Forms.ImeMode.NoControl
        btnOnHoldProcessed.Location = New System.Drawing.Point(748, 7)
        btnOnHoldProcessed.Name = "btnOnHoldProcessed"
        btnOnHoldProcessed.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnOnHoldProcessed.Size = New System.Drawing.Size(42, 42)
        btnOnHoldProcessed.TabIndex = 246
        btnOnHoldProcessed.Text = "On Hold"
        Me.gridRowSummary.SetToolTip(btnOnHoldProcessed, "Place Tickets On Hold")
        btnOnHoldProcessed.UseVisualStyleBackColor = False
        '
        'btnDispatcherRemarksProc
        '
        btnDispatcherRemarksProc.Font = New System.Drawing.Font("Arial", 7.25!, System.Drawing.FontStyle.Bold)
        btnDispatcherRemarksProc.ForeColor = System.Drawing.Color.Black
        btnDispatcherRemarksProc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        btnDispatcherRemarksProc.Location = New System.Drawing.Point(700, 7)
        btnDispatcherRemarksProc.Name = "btnDispatcherRemarksProc"
        btnDispatcherRemarksProc.Size = New System.Drawing.Size(42, 42)
        btnDispatcherRemarksProc.TabIndex = 244
        btnDispatcherRemarksProc.Text = "Notes"
        Me.gridRowSummary.SetToolTip(btnDispatcherRemarksProc, "Add Notes to Multiple Tickets")
        '
        'btnArchiveMyTickets
        '
        btnArchiveMyTickets.BackColor = System.Drawing.SystemColors.Control
        btnArchiveMyTickets.Cursor = System.Windows.Forms.Cursors.Default
        btnArchiveMyTickets.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnArchiveMyTickets.ForeColor = System.Drawing.SystemColors.ControlText
        btnArchiveMyTickets.Image = CType(resources.GetObject("btnArchiveMyTickets.Image"), System.Drawing.Image)
        btnArchiveMyTickets.Location = New System.Drawing.Point(652, 7)
        btnArchiveMyTickets.Name = "btnArchiveMyTickets"
        btnArchiveMyTickets.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnArchiveMyTickets.Size = New System.Drawing.Size(42, 42)
        btnArchiveMyTickets.TabIndex = 245
        Me.gridRowSummary.SetToolTip(btnArchiveMyTickets, "Archive Tickets")
        btnArchiveMyTickets.UseVisualStyleBackColor = False
        '
        'btnCancelMyTicket
        '
        btnCancelMyTicket.BackColor = System.Drawing.Color.Gainsboro
        btnCancelMyTicket.Cursor = System.Windows.Forms.Cursors.Default
        btnCancelMyTicket.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        btnCancelMyTicket.ForeColor = System.Drawing.SystemColors.ControlText
        btnCancelMyTicket.Image = My.Resources.Resources.cancel
        btnCancelMyTicket.ImeMode = System.Windows.Forms.ImeMode.NoControl
        btnCancelMyTicket.Location = New System.Drawing.Point(844, 7)
        btnCancelMyTicket.Name = "btnCancelMyTicket"
        btnCancelMyTicket.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnCancelMyTicket.Size = New System.Drawing.Size(42, 42)
        btnCancelMyTicket.TabIndex = 172
        btnCancelMyTicket.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(btnCancelMyTicket, "Cancel")
        btnCancelMyTicket.UseVisualStyleBackColor = False
        '
        'btnPrintMyTickets
        '
        btnPrintMyTickets.Image = CType(resources.GetObject("btnPrintMyTickets.Image"), System.Drawing.Image)
        btnPrintMyTickets.Location = New System.Drawing.Point(796, 7)
        btnPrintMyTickets.Name = "btnPrintMyTickets"
        btnPrintMyTickets.Size = New System.Drawing.Size(42, 42)
        btnPrintMyTickets.TabIndex = 12
        Me.gridRowSummary.SetToolTip(btnPrintMyTickets, "Print")
        btnPrintMyTickets.UseVisualStyleBackColor = True
        btnPrintMyTickets.Visible = False
        '
        'cmdProcessedSetCommonAppointment
        '
        cmdProcessedSetCommonAppointment.BackColor = System.Drawing.SystemColors.Control
        cmdProcessedSetCommonAppointment.Cursor = System.Windows.Forms.Cursors.Default
        cmdProcessedSetCommonAppointment.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdProcessedSetCommonAppointment.ForeColor = System.Drawing.SystemColors.ControlText
        cmdProcessedSetCommonAppointment.Image = CType(resources.GetObject("cmdProcessedSetCommonAppointment.Image"), System.Drawing.Image)
        cmdProcessedSetCommonAppointment.Location = New System.Drawing.Point(940, 7)
        cmdProcessedSetCommonAppointment.Name = "cmdProcessedSetCommonAppointment"
        cmdProcessedSetCommonAppointment.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdProcessedSetCommonAppointment.Size = New System.Drawing.Size(42, 42)
        cmdProcessedSetCommonAppointment.TabIndex = 11
        Me.gridRowSummary.SetToolTip(cmdProcessedSetCommonAppointment, "Set Common Appointment")
        cmdProcessedSetCommonAppointment.UseVisualStyleBackColor = False
        '
        'cmdGroupProcessedTicketsTogether
        '
        cmdGroupProcessedTicketsTogether.BackColor = System.Drawing.SystemColors.Control
        cmdGroupProcessedTicketsTogether.Cursor = System.Windows.Forms.Cursors.Default
        cmdGroupProcessedTicketsTogether.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdGroupProcessedTicketsTogether.ForeColor = System.Drawing.SystemColors.ControlText
        cmdGroupProcessedTicketsTogether.Image = CType(resources.GetObject("cmdGroupProcessedTicketsTogether.Image"), System.Drawing.Image)
        cmdGroupProcessedTicketsTogether.Location = New System.Drawing.Point(892, 7)
        cmdGroupProcessedTicketsTogether.Name = "cmdGroupProcessedTicketsTogether"
        cmdGroupProcessedTicketsTogether.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdGroupProcessedTicketsTogether.Size = New System.Drawing.Size(42, 42)
        cmdGroupProcessedTicketsTogether.TabIndex = 10
        Me.gridRowSummary.SetToolTip(cmdGroupProcessedTicketsTogether, "Group Tickets Together")
        cmdGroupProcessedTicketsTogether.UseVisualStyleBackColor = False
        cmdGroupProcessedTicketsTogether.Visible = False
        '
        'cmdReassignYourTickets
        '
        cmdReassignYourTickets.BackColor = System.Drawing.SystemColors.Control
        cmdReassignYourTickets.Cursor = System.Windows.Forms.Cursors.Default
        cmdReassignYourTickets.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdReassignYourTickets.ForeColor = System.Drawing.SystemColors.ControlText
        cmdReassignYourTickets.Image = CType(resources.GetObject("cmdReassignYourTickets.Image"), System.Drawing.Image)
        cmdReassignYourTickets.Location = New System.Drawing.Point(8, 7)
        cmdReassignYourTickets.Name = "cmdReassignYourTickets"
        cmdReassignYourTickets.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdReassignYourTickets.Size = New System.Drawing.Size(42, 42)
        cmdReassignYourTickets.TabIndex = 7
        Me.gridRowSummary.SetToolTip(cmdReassignYourTickets, "Reassign Locate")
        cmdReassignYourTickets.UseVisualStyleBackColor = False
        '
        'dgvYourTickets_Processed
        '
        dgvYourTickets_Processed.AllowUserToAddRows = False
        dgvYourTickets_Processed.AllowUserToDeleteRows = False
        dgvYourTickets_Processed.AllowUserToOrderColumns = True
        dgvYourTickets_Processed.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        dgvYourTickets_Processed.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        dgvYourTickets_Processed.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        dgvYourTickets_Processed.BackgroundColor = System.Drawing.SystemColors.Control
        dgvYourTickets_Processed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        dgvYourTickets_Processed.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        dgvYourTickets_Processed.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        dgvYourTickets_Processed.ContextMenuStrip = Me.CMSCellRightClick
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        dgvYourTickets_Processed.DefaultCellStyle = DataGridViewCellStyle3
        dgvYourTickets_Processed.EnableHeadersVisualStyles = False
        dgvYourTickets_Processed.Location = New System.Drawing.Point(8, 55)
        dgvYourTickets_Processed.Name = "dgvYourTickets_Processed"
        dgvYourTickets_Processed.ReadOnly = True
        dgvYourTickets_Processed.RowHeadersVisible = False
        dgvYourTickets_Processed.RowTemplate.Height = 19
        dgvYourTickets_Processed.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        dgvYourTickets_Processed.ShowCellToolTips = False
        dgvYourTickets_Processed.Size = New System.Drawing.Size(977, 501)
        dgvYourTickets_Processed.TabIndex = 254
        '
        'tpSearchScreen
        '
        tpSearchScreen.BackColor = System.Drawing.Color.WhiteSmoke
        tpSearchScreen.Controls.Add(Me.btnExportPDFS)
        tpSearchScreen.Controls.Add(Me.btnOnHoldSearch)
        tpSearchScreen.Controls.Add(Me.btnDispatcherRemarksSearch)
        tpSearchScreen.Controls.Add(Me.btnExportCSV)
        tpSearchScreen.Controls.Add(Me.pbSearchBar)
        tpSearchScreen.Controls.Add(Me.cbSearchLocator)
        tpSearchScreen.Controls.Add(Me.Label26)
        tpSearchScreen.Controls.Add(Me.Label6)
        tpSearchScreen.Controls.Add(Me.txtSearchResultsFeedback)
        tpSearchScreen.Controls.Add(Me.Label5)
        tpSearchScreen.Controls.Add(Me.Label4)
        tpSearchScreen.Controls.Add(Me.txtSearchID)
        tpSearchScreen.Controls.Add(Me.txtSearchRequestNum)
        tpSearchScreen.Controls.Add(Me.tcSearchControl)
        tpSearchScreen.Controls.Add(Me.btnCancelSearchTicket)
        tpSearchScreen.Controls.Add(Me.btnPrintSearch)
        tpSearchScreen.Controls.Add(Me.cmdSearchForLocatorOrLeadHand)
        tpSearchScreen.Controls.Add(Me.cmdUncomplete)
        tpSearchScreen.Controls.Add(Me.cmdUnarchive)
        tpSearchScreen.Controls.Add(Me.cmdOverrideAssignment)
        tpSearchScreen.Controls.Add(Me.cmdIDSearch)
        tpSearchScreen.Controls.Add(Me.cmdRequestNumSearch)
        tpSearchScreen.Controls.Add(Me.cmdFullSearch)
        tpSearchScreen.Font = New System.Drawing.Font("Tahoma", 8.0!)
        tpSearchScreen.Location = New System.Drawing.Point(4, 22)
        tpSearchScreen.Name = "tpSearchScreen"
        tpSearchScreen.Size = New System.Drawing.Size(992, 589)
        tpSearchScreen.TabIndex = 1
        tpSearchScreen.Text = "Search Database"
        '
        'btnExportPDFS
        '
        btnExportPDFS.BackColor = System.Drawing.Color.Gainsboro
        btnExportPDFS.Cursor = System.Windows.Forms.Cursors.Default
        btnExportPDFS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnExportPDFS.ForeColor = System.Drawing.SystemColors.ControlText
        btnExportPDFS.Location = New System.Drawing.Point(613, 6)
        btnExportPDFS.Name = "btnExportPDFS"
        btnExportPDFS.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnExportPDFS.Size = New System.Drawing.Size(42, 42)
        btnExportPDFS.TabIndex = 254
        btnExportPDFS.Text = "PDFs"
        Me.gridRowSummary.SetToolTip(btnExportPDFS, "Export all PDFs")
        btnExportPDFS.UseVisualStyleBackColor = False
        '
        'btnOnHoldSearch
        '
        btnOnHoldSearch.BackColor = System.Drawing.Color.Gainsboro
        btnOnHoldSearch.Cursor = System.Windows.Forms.Cursors.Default
        btnOnHoldSearch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        btnOnHoldSearch.ForeColor = System.Drawing.SystemColors.ControlText
        btnOnHoldSearch.ImeMode = System.Windows.Forms.ImeMode.NoControl
        btnOnHoldSearch.Location = New System.Drawing.Point(758, 6)
        btnOnHoldSearch.Name = "btnOnHoldSearch"
        btnOnHoldSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnOnHoldSearch.Size = New System.Drawing.Size(42, 42)
        btnOnHoldSearch.TabIndex = 245
        btnOnHoldSearch.Text = "On Hold"
        Me.gridRowSummary.SetToolTip(btnOnHoldSearch, "Place Tickets On Hold")
        btnOnHoldSearch.UseVisualStyleBackColor = False
        '
        'btnDispatcherRemarksSearch
        '
        btnDispatcherRemarksSearch.BackColor = System.Drawing.Color.Gainsboro
        btnDispatcherRemarksSearch.Font = New System.Drawing.Font("Arial", 7.25!, System.Drawing.FontStyle.Bold)
        btnDispatcherRemarksSearch.ForeColor = System.Drawing.Color.Black
        btnDispatcherRemarksSearch.ImeMode = System.Windows.Forms.ImeMode.NoControl
        btnDispatcherRemarksSearch.Location = New System.Drawing.Point(710, 6)
        btnDispatcherRemarksSearch.Name = "btnDispatcherRemarksSearch"
        btnDispatcherRemarksSearch.Size = New System.Drawing.Size(42, 42)
        btnDispatcherRemarksSearch.TabIndex = 244
        btnDispatcherRemarksSearch.Text = "Notes"
        Me.gridRowSummary.SetToolTip(btnDispatcherRemarksSearch, "Add Notes to Multiple Tickets")
        btnDispatcherRemarksSearch.UseVisualStyleBackColor = False
        '
        'btnExportCSV
        '
        btnExportCSV.BackColor = System.Drawing.Color.Gainsboro
        btnExportCSV.Cursor = System.Windows.Forms.Cursors.Default
        btnExportCSV.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnExportCSV.ForeColor = System.Drawing.SystemColors.ControlText
        btnExportCSV.Location = New System.Drawing.Point(661, 6)
        btnExportCSV.Name = "btnExportCSV"
        btnExportCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnExportCSV.Size = New System.Drawing.Size(42, 42)
        btnExportCSV.TabIndex = 174
        btnExportCSV.Text = "CSV"
        Me.gridRowSummary.SetToolTip(btnExportCSV, "Export To CSV File")
        btnExportCSV.UseVisualStyleBackColor = False
        '
        'pbSearchBar
        '
        pbSearchBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        pbSearchBar.Location = New System.Drawing.Point(8, 560)
        pbSearchBar.MarqueeAnimationSpeed = 20
        pbSearchBar.Name = "pbSearchBar"
        pbSearchBar.Size = New System.Drawing.Size(974, 23)
        pbSearchBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        pbSearchBar.TabIndex = 173
        pbSearchBar.Visible = False
        '
        'cbSearchLocator
        '
        cbSearchLocator.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        cbSearchLocator.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        cbSearchLocator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbSearchLocator.FormattingEnabled = True
        cbSearchLocator.Location = New System.Drawing.Point(322, 23)
        cbSearchLocator.Name = "cbSearchLocator"
        cbSearchLocator.Size = New System.Drawing.Size(131, 21)
        cbSearchLocator.TabIndex = 31
        '
        'Label26
        '
        Label26.BackColor = System.Drawing.Color.WhiteSmoke
        Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Label26.Location = New System.Drawing.Point(319, 7)
        Label26.Name = "Label26"
        Label26.Size = New System.Drawing.Size(140, 18)
        Label26.TabIndex = 30
        Label26.Text = "Locator or Lead Hand:"
        '
        'Label6
        '
        Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Label6.Location = New System.Drawing.Point(9, 565)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(102, 18)
        Label6.TabIndex = 21
        Label6.Text = "Search Results:"
        '
        'txtSearchResultsFeedback
        '
        txtSearchResultsFeedback.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtSearchResultsFeedback.Location = New System.Drawing.Point(117, 562)
        txtSearchResultsFeedback.Name = "txtSearchResultsFeedback"
        txtSearchResultsFeedback.Size = New System.Drawing.Size(865, 20)
        txtSearchResultsFeedback.TabIndex = 22
        '
        'Label5
        '
        Label5.BackColor = System.Drawing.Color.WhiteSmoke
        Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Label5.Location = New System.Drawing.Point(55, 6)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(72, 18)
        Label5.TabIndex = 20
        Label5.Text = "Sub Num:"
        '
        'Label4
        '
        Label4.BackColor = System.Drawing.Color.WhiteSmoke
        Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Label4.Location = New System.Drawing.Point(178, 6)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(91, 18)
        Label4.TabIndex = 18
        Label4.Text = "Request Num:"
        '
        'txtSearchID
        '
        txtSearchID.Location = New System.Drawing.Point(55, 24)
        txtSearchID.Name = "txtSearchID"
        txtSearchID.Size = New System.Drawing.Size(72, 20)
        txtSearchID.TabIndex = 17
        '
        'txtSearchRequestNum
        '
        txtSearchRequestNum.Location = New System.Drawing.Point(178, 24)
        txtSearchRequestNum.Name = "txtSearchRequestNum"
        txtSearchRequestNum.Size = New System.Drawing.Size(90, 20)
        txtSearchRequestNum.TabIndex = 19
        '
        'tcSearchControl
        '
        tcSearchControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        tcSearchControl.Controls.Add(Me.tpSearch1)
        tcSearchControl.Controls.Add(Me.tpNewSearchTab)
        tcSearchControl.Location = New System.Drawing.Point(8, 55)
        tcSearchControl.Name = "tcSearchControl"
        tcSearchControl.SelectedIndex = 0
        tcSearchControl.Size = New System.Drawing.Size(977, 501)
        tcSearchControl.TabIndex = 253
        '
        'tpSearch1
        '
        tpSearch1.Controls.Add(Me.dgvSearch1)
        tpSearch1.Location = New System.Drawing.Point(4, 22)
        tpSearch1.Name = "tpSearch1"
        tpSearch1.Padding = New System.Windows.Forms.Padding(3)
        tpSearch1.Size = New System.Drawing.Size(969, 475)
        tpSearch1.TabIndex = 0
        tpSearch1.Text = "SearchTab 1"
        tpSearch1.UseVisualStyleBackColor = True
        '
        'dgvSearch1
        '
        dgvSearch1.AllowUserToAddRows = False
        dgvSearch1.AllowUserToDeleteRows = False
        dgvSearch1.AllowUserToOrderColumns = True
        dgvSearch1.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        dgvSearch1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        dgvSearch1.BackgroundColor = System.Drawing.SystemColors.Control
        dgvSearch1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        dgvSearch1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        dgvSearch1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        dgvSearch1.ContextMenuStrip = Me.CMSCellRightClick
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        dgvSearch1.DefaultCellStyle = DataGridViewCellStyle8
        dgvSearch1.Dock = System.Windows.Forms.DockStyle.Fill
        dgvSearch1.EnableHeadersVisualStyles = False
        dgvSearch1.Location = New System.Drawing.Point(3, 3)
        dgvSearch1.Name = "dgvSearch1"
        dgvSearch1.ReadOnly = True
        dgvSearch1.RowHeadersVisible = False
        dgvSearch1.RowTemplate.Height = 19
        dgvSearch1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        dgvSearch1.ShowCellToolTips = False
        dgvSearch1.Size = New System.Drawing.Size(963, 469)
        dgvSearch1.TabIndex = 252
        '
        'tpNewSearchTab
        '
        tpNewSearchTab.Location = New System.Drawing.Point(4, 22)
        tpNewSearchTab.Name = "tpNewSearchTab"
        tpNewSearchTab.Padding = New System.Windows.Forms.Padding(3)
        tpNewSearchTab.Size = New System.Drawing.Size(969, 475)
        tpNewSearchTab.TabIndex = 1
        tpNewSearchTab.Text = "   +"
        tpNewSearchTab.UseVisualStyleBackColor = True
        '
        'btnCancelSearchTicket
        '
        btnCancelSearchTicket.BackColor = System.Drawing.Color.Gainsboro
        btnCancelSearchTicket.Cursor = System.Windows.Forms.Cursors.Default
        btnCancelSearchTicket.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        btnCancelSearchTicket.ForeColor = System.Drawing.SystemColors.ControlText
        btnCancelSearchTicket.Image = My.Resources.Resources.cancel
        btnCancelSearchTicket.ImeMode = System.Windows.Forms.ImeMode.NoControl
        btnCancelSearchTicket.Location = New System.Drawing.Point(854, 6)
        btnCancelSearchTicket.Name = "btnCancelSearchTicket"
        btnCancelSearchTicket.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnCancelSearchTicket.Size = New System.Drawing.Size(42, 42)
        btnCancelSearchTicket.TabIndex = 172
        btnCancelSearchTicket.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(btnCancelSearchTicket, "Cancel")
        btnCancelSearchTicket.UseVisualStyleBackColor = False
        '
        'btnPrintSearch
        '
        btnPrintSearch.BackColor = System.Drawing.Color.Gainsboro
        btnPrintSearch.Cursor = System.Windows.Forms.Cursors.Default
        btnPrintSearch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        btnPrintSearch.ForeColor = System.Drawing.SystemColors.ControlText
        btnPrintSearch.Image = CType(resources.GetObject("btnPrintSearch.Image"), System.Drawing.Image)
        btnPrintSearch.ImeMode = System.Windows.Forms.ImeMode.NoControl
        btnPrintSearch.Location = New System.Drawing.Point(806, 6)
        btnPrintSearch.Name = "btnPrintSearch"
        btnPrintSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnPrintSearch.Size = New System.Drawing.Size(42, 42)
        btnPrintSearch.TabIndex = 170
        btnPrintSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(btnPrintSearch, "Print")
        btnPrintSearch.UseVisualStyleBackColor = False
        '
        'cmdSearchForLocatorOrLeadHand
        '
        cmdSearchForLocatorOrLeadHand.BackColor = System.Drawing.Color.Gainsboro
        cmdSearchForLocatorOrLeadHand.Cursor = System.Windows.Forms.Cursors.Default
        cmdSearchForLocatorOrLeadHand.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdSearchForLocatorOrLeadHand.ForeColor = System.Drawing.SystemColors.ControlText
        cmdSearchForLocatorOrLeadHand.Image = CType(resources.GetObject("cmdSearchForLocatorOrLeadHand.Image"), System.Drawing.Image)
        cmdSearchForLocatorOrLeadHand.Location = New System.Drawing.Point(459, 6)
        cmdSearchForLocatorOrLeadHand.Name = "cmdSearchForLocatorOrLeadHand"
        cmdSearchForLocatorOrLeadHand.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSearchForLocatorOrLeadHand.Size = New System.Drawing.Size(42, 42)
        cmdSearchForLocatorOrLeadHand.TabIndex = 29
        Me.gridRowSummary.SetToolTip(cmdSearchForLocatorOrLeadHand, "Search for locator or lead hand")
        cmdSearchForLocatorOrLeadHand.UseVisualStyleBackColor = False
        '
        'cmdUncomplete
        '
        cmdUncomplete.BackColor = System.Drawing.Color.Gainsboro
        cmdUncomplete.Cursor = System.Windows.Forms.Cursors.Default
        cmdUncomplete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdUncomplete.ForeColor = System.Drawing.SystemColors.ControlText
        cmdUncomplete.Image = CType(resources.GetObject("cmdUncomplete.Image"), System.Drawing.Image)
        cmdUncomplete.Location = New System.Drawing.Point(948, 6)
        cmdUncomplete.Name = "cmdUncomplete"
        cmdUncomplete.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdUncomplete.Size = New System.Drawing.Size(42, 42)
        cmdUncomplete.TabIndex = 28
        Me.gridRowSummary.SetToolTip(cmdUncomplete, "Uncomplete Ticket")
        cmdUncomplete.UseVisualStyleBackColor = False
        '
        'cmdUnarchive
        '
        cmdUnarchive.BackColor = System.Drawing.Color.Gainsboro
        cmdUnarchive.Cursor = System.Windows.Forms.Cursors.Default
        cmdUnarchive.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdUnarchive.ForeColor = System.Drawing.SystemColors.ControlText
        cmdUnarchive.Image = CType(resources.GetObject("cmdUnarchive.Image"), System.Drawing.Image)
        cmdUnarchive.Location = New System.Drawing.Point(902, 6)
        cmdUnarchive.Name = "cmdUnarchive"
        cmdUnarchive.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdUnarchive.Size = New System.Drawing.Size(42, 42)
        cmdUnarchive.TabIndex = 26
        Me.gridRowSummary.SetToolTip(cmdUnarchive, "Unarchive Ticket")
        cmdUnarchive.UseVisualStyleBackColor = False
        '
        'cmdOverrideAssignment
        '
        cmdOverrideAssignment.BackColor = System.Drawing.Color.Gainsboro
        cmdOverrideAssignment.Cursor = System.Windows.Forms.Cursors.Default
        cmdOverrideAssignment.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdOverrideAssignment.ForeColor = System.Drawing.SystemColors.ControlText
        cmdOverrideAssignment.Image = CType(resources.GetObject("cmdOverrideAssignment.Image"), System.Drawing.Image)
        cmdOverrideAssignment.Location = New System.Drawing.Point(565, 6)
        cmdOverrideAssignment.Name = "cmdOverrideAssignment"
        cmdOverrideAssignment.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdOverrideAssignment.Size = New System.Drawing.Size(42, 42)
        cmdOverrideAssignment.TabIndex = 23
        Me.gridRowSummary.SetToolTip(cmdOverrideAssignment, "Override Assignment")
        cmdOverrideAssignment.UseVisualStyleBackColor = False
        '
        'cmdIDSearch
        '
        cmdIDSearch.BackColor = System.Drawing.Color.Gainsboro
        cmdIDSearch.Cursor = System.Windows.Forms.Cursors.Default
        cmdIDSearch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdIDSearch.ForeColor = System.Drawing.SystemColors.ControlText
        cmdIDSearch.Image = CType(resources.GetObject("cmdIDSearch.Image"), System.Drawing.Image)
        cmdIDSearch.Location = New System.Drawing.Point(130, 6)
        cmdIDSearch.Name = "cmdIDSearch"
        cmdIDSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdIDSearch.Size = New System.Drawing.Size(42, 42)
        cmdIDSearch.TabIndex = 14
        Me.gridRowSummary.SetToolTip(cmdIDSearch, "Sub Num Search")
        cmdIDSearch.UseVisualStyleBackColor = False
        '
        'cmdRequestNumSearch
        '
        cmdRequestNumSearch.BackColor = System.Drawing.Color.Gainsboro
        cmdRequestNumSearch.Cursor = System.Windows.Forms.Cursors.Default
        cmdRequestNumSearch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdRequestNumSearch.ForeColor = System.Drawing.SystemColors.ControlText
        cmdRequestNumSearch.Image = CType(resources.GetObject("cmdRequestNumSearch.Image"), System.Drawing.Image)
        cmdRequestNumSearch.Location = New System.Drawing.Point(271, 6)
        cmdRequestNumSearch.Name = "cmdRequestNumSearch"
        cmdRequestNumSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdRequestNumSearch.Size = New System.Drawing.Size(42, 42)
        cmdRequestNumSearch.TabIndex = 13
        Me.gridRowSummary.SetToolTip(cmdRequestNumSearch, "Request Num Search")
        cmdRequestNumSearch.UseVisualStyleBackColor = False
        '
        'cmdFullSearch
        '
        cmdFullSearch.BackColor = System.Drawing.Color.Gainsboro
        cmdFullSearch.Cursor = System.Windows.Forms.Cursors.Default
        cmdFullSearch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdFullSearch.ForeColor = System.Drawing.SystemColors.ControlText
        cmdFullSearch.Image = CType(resources.GetObject("cmdFullSearch.Image"), System.Drawing.Image)
        cmdFullSearch.Location = New System.Drawing.Point(8, 6)
        cmdFullSearch.Name = "cmdFullSearch"
        cmdFullSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdFullSearch.Size = New System.Drawing.Size(42, 42)
        cmdFullSearch.TabIndex = 4
        Me.gridRowSummary.SetToolTip(cmdFullSearch, "Full Search")
        cmdFullSearch.UseVisualStyleBackColor = False
        '
        'tpActive
        '
        tpActive.BackColor = System.Drawing.Color.Gainsboro
        tpActive.Controls.Add(Me.btnMergeTicketUtilities)
        tpActive.Controls.Add(Me.btnSplitTicketUtilities)
        tpActive.Controls.Add(Me.dgvActiveTickets)
        tpActive.Controls.Add(Me.cbUsers)
        tpActive.Controls.Add(Me.Label24)
        tpActive.Controls.Add(Me.tbActiveResults)
        tpActive.Controls.Add(Me.btnOnHoldActive)
        tpActive.Controls.Add(Me.btnDispatcherRemarksActive)
        tpActive.Controls.Add(Me.chkMapRef)
        tpActive.Controls.Add(Me.dgvLocatorSummary)
        tpActive.Controls.Add(Me.cbMapReference)
        tpActive.Controls.Add(Me.lblMapReference)
        tpActive.Controls.Add(Me.chkUsers)
        tpActive.Controls.Add(Me.Label3)
        tpActive.Controls.Add(Me.btnCancelActiveTicket)
        tpActive.Controls.Add(Me.btnPrintActive)
        tpActive.Controls.Add(Me.btnActiveReassign)
        tpActive.Font = New System.Drawing.Font("Tahoma", 8.0!)
        tpActive.Location = New System.Drawing.Point(4, 22)
        tpActive.Name = "tpActive"
        tpActive.Padding = New System.Windows.Forms.Padding(3)
        tpActive.Size = New System.Drawing.Size(992, 589)
        tpActive.TabIndex = 5
        tpActive.Text = "Active Tickets"
        tpActive.UseVisualStyleBackColor = True
        '
        'btnMergeTicketUtilities
        '
        btnMergeTicketUtilities.Font = New System.Drawing.Font("Arial", 7.25!, System.Drawing.FontStyle.Bold)
        btnMergeTicketUtilities.Location = New System.Drawing.Point(510, 8)
        btnMergeTicketUtilities.Name = "btnMergeTicketUtilities"
        btnMergeTicketUtilities.Size = New System.Drawing.Size(50, 41)
        btnMergeTicketUtilities.TabIndex = 256
        btnMergeTicketUtilities.Text = "Merge"
        btnMergeTicketUtilities.UseVisualStyleBackColor = True
        '
        'btnSplitTicketUtilities
        '
        btnSplitTicketUtilities.Font = New System.Drawing.Font("Arial", 7.25!, System.Drawing.FontStyle.Bold)
        btnSplitTicketUtilities.Location = New System.Drawing.Point(457, 8)
        btnSplitTicketUtilities.Name = "btnSplitTicketUtilities"
        btnSplitTicketUtilities.Size = New System.Drawing.Size(47, 41)
        btnSplitTicketUtilities.TabIndex = 255
        btnSplitTicketUtilities.Text = "Split"
        btnSplitTicketUtilities.UseVisualStyleBackColor = True
        '
        'dgvActiveTickets
        '
        dgvActiveTickets.AllowUserToAddRows = False
        dgvActiveTickets.AllowUserToDeleteRows = False
        dgvActiveTickets.AllowUserToOrderColumns = True
        dgvActiveTickets.AllowUserToResizeRows = False

    End Sub


End Class
