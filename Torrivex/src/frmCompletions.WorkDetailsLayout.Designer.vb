Partial Class frmCompletions
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompletions))
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        '
        'dgvDrawingDetails
        '
        Me.dgvDrawingDetails.AllowUserToDeleteRows = False
        Me.dgvDrawingDetails.AllowUserToResizeColumns = False
        Me.dgvDrawingDetails.AllowUserToResizeRows = False
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvDrawingDetails.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvDrawingDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDrawingDetails.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvDrawingDetails.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvDrawingDetails.BackgroundColor = System.Drawing.Color.GhostWhite
        Me.dgvDrawingDetails.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDrawingDetails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.dgvDrawingDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDrawingDetails.ColumnHeadersVisible = False
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDrawingDetails.DefaultCellStyle = DataGridViewCellStyle23
        Me.dgvDrawingDetails.EnableHeadersVisualStyles = False
        Me.dgvDrawingDetails.GridColor = System.Drawing.Color.WhiteSmoke
        Me.dgvDrawingDetails.Location = New System.Drawing.Point(440, 40)
        Me.dgvDrawingDetails.MultiSelect = False
        Me.dgvDrawingDetails.Name = "dgvDrawingDetails"
        Me.dgvDrawingDetails.RowHeadersVisible = False
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDrawingDetails.RowsDefaultCellStyle = DataGridViewCellStyle24
        Me.dgvDrawingDetails.RowTemplate.Height = 19
        Me.dgvDrawingDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvDrawingDetails.ShowCellToolTips = False
        Me.dgvDrawingDetails.Size = New System.Drawing.Size(353, 414)
        Me.dgvDrawingDetails.TabIndex = 266
        '
        'cmdAddNewUtilityToLocate
        '
        Me.cmdAddNewUtilityToLocate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddNewUtilityToLocate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddNewUtilityToLocate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdAddNewUtilityToLocate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddNewUtilityToLocate.Image = CType(resources.GetObject("cmdAddNewUtilityToLocate.Image"), System.Drawing.Image)
        Me.cmdAddNewUtilityToLocate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAddNewUtilityToLocate.Location = New System.Drawing.Point(600, 480)
        Me.cmdAddNewUtilityToLocate.Name = "cmdAddNewUtilityToLocate"
        Me.cmdAddNewUtilityToLocate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddNewUtilityToLocate.Size = New System.Drawing.Size(64, 48)
        Me.cmdAddNewUtilityToLocate.TabIndex = 87
        Me.cmdAddNewUtilityToLocate.Text = "Add New Utility"
        Me.cmdAddNewUtilityToLocate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAddNewUtilityToLocate.UseVisualStyleBackColor = False
        '
        'cmdCreatePrimaryLocateDrawingHeight
        '
        Me.cmdCreatePrimaryLocateDrawingHeight.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCreatePrimaryLocateDrawingHeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCreatePrimaryLocateDrawingHeight.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCreatePrimaryLocateDrawingHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCreatePrimaryLocateDrawingHeight.Image = CType(resources.GetObject("cmdCreatePrimaryLocateDrawingHeight.Image"), System.Drawing.Image)
        Me.cmdCreatePrimaryLocateDrawingHeight.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCreatePrimaryLocateDrawingHeight.Location = New System.Drawing.Point(528, 480)
        Me.cmdCreatePrimaryLocateDrawingHeight.Name = "cmdCreatePrimaryLocateDrawingHeight"
        Me.cmdCreatePrimaryLocateDrawingHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreatePrimaryLocateDrawingHeight.Size = New System.Drawing.Size(64, 48)
        Me.cmdCreatePrimaryLocateDrawingHeight.TabIndex = 208
        Me.cmdCreatePrimaryLocateDrawingHeight.Text = "Add Primary Drawing"
        Me.cmdCreatePrimaryLocateDrawingHeight.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCreatePrimaryLocateDrawingHeight.UseVisualStyleBackColor = False
        '
        'cmdDeleteUtility
        '
        Me.cmdDeleteUtility.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDeleteUtility.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteUtility.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdDeleteUtility.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeleteUtility.Image = CType(resources.GetObject("cmdDeleteUtility.Image"), System.Drawing.Image)
        Me.cmdDeleteUtility.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdDeleteUtility.Location = New System.Drawing.Point(672, 480)
        Me.cmdDeleteUtility.Name = "cmdDeleteUtility"
        Me.cmdDeleteUtility.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteUtility.Size = New System.Drawing.Size(64, 48)
        Me.cmdDeleteUtility.TabIndex = 177
        Me.cmdDeleteUtility.Text = "Delete Utility"
        Me.cmdDeleteUtility.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdDeleteUtility.UseVisualStyleBackColor = False
        Me.cmdDeleteUtility.Visible = False
        '
        'gbStartEndTimes
        '
        Me.gbStartEndTimes.BackColor = System.Drawing.Color.Gainsboro
        Me.gbStartEndTimes.Controls.Add(Me.TimeIn)
        Me.gbStartEndTimes.Controls.Add(Me.lblCompletions_CompletionTime)
        Me.gbStartEndTimes.Controls.Add(Me.TimeOut)
        Me.gbStartEndTimes.Controls.Add(Me.cmdRecordTimeIn)
        Me.gbStartEndTimes.Controls.Add(Me.cmdRecordTimeOut)
        Me.gbStartEndTimes.Controls.Add(Me.lblCompletions_CompletionTimeOut)
        Me.gbStartEndTimes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbStartEndTimes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.gbStartEndTimes.Location = New System.Drawing.Point(797, 0)
        Me.gbStartEndTimes.Name = "gbStartEndTimes"
        Me.gbStartEndTimes.Size = New System.Drawing.Size(215, 68)
        Me.gbStartEndTimes.TabIndex = 1
        Me.gbStartEndTimes.TabStop = False
        Me.gbStartEndTimes.Text = "Start/End Times"
        '
        'TimeIn
        '
        Me.TimeIn.AcceptsReturn = True
        Me.TimeIn.BackColor = System.Drawing.SystemColors.Window
        Me.TimeIn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TimeIn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TimeIn.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.TimeIn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TimeIn.Location = New System.Drawing.Point(30, 19)
        Me.TimeIn.MaxLength = 0
        Me.TimeIn.Name = "TimeIn"
        Me.TimeIn.ReadOnly = True
        Me.TimeIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TimeIn.Size = New System.Drawing.Size(138, 20)
        Me.TimeIn.TabIndex = 189
        Me.TimeIn.Text = "TimeIn"
        '
        'TimeOut
        '
        Me.TimeOut.AcceptsReturn = True
        Me.TimeOut.BackColor = System.Drawing.SystemColors.Window
        Me.TimeOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TimeOut.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TimeOut.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.TimeOut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TimeOut.Location = New System.Drawing.Point(30, 45)
        Me.TimeOut.MaxLength = 0
        Me.TimeOut.Name = "TimeOut"
        Me.TimeOut.ReadOnly = True
        Me.TimeOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TimeOut.Size = New System.Drawing.Size(138, 20)
        Me.TimeOut.TabIndex = 190
        Me.TimeOut.Text = "TimeOut"
        '
        'cmdRecordTimeOut
        '
        Me.cmdRecordTimeOut.BackColor = System.Drawing.Color.LightCoral
        Me.cmdRecordTimeOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRecordTimeOut.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdRecordTimeOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRecordTimeOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdRecordTimeOut.Location = New System.Drawing.Point(169, 44)
        Me.cmdRecordTimeOut.Name = "cmdRecordTimeOut"
        Me.cmdRecordTimeOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRecordTimeOut.Size = New System.Drawing.Size(43, 21)
        Me.cmdRecordTimeOut.TabIndex = 194
        Me.cmdRecordTimeOut.Text = "End"
        Me.cmdRecordTimeOut.UseVisualStyleBackColor = False
        '
        'lblCompletions_CompletionTimeOut
        '
        Me.lblCompletions_CompletionTimeOut.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_CompletionTimeOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_CompletionTimeOut.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_CompletionTimeOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_CompletionTimeOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_CompletionTimeOut.Location = New System.Drawing.Point(3, 49)
        Me.lblCompletions_CompletionTimeOut.Name = "lblCompletions_CompletionTimeOut"
        Me.lblCompletions_CompletionTimeOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_CompletionTimeOut.Size = New System.Drawing.Size(29, 16)
        Me.lblCompletions_CompletionTimeOut.TabIndex = 192
        Me.lblCompletions_CompletionTimeOut.Text = "Out:"
        Me.lblCompletions_CompletionTimeOut.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbCompletionMethod
        '
        Me.gbCompletionMethod.BackColor = System.Drawing.Color.Gainsboro
        Me.gbCompletionMethod.Controls.Add(Me.cbCompletionMethod)
        Me.gbCompletionMethod.Controls.Add(Me.cmdCompletionMethod)
        Me.gbCompletionMethod.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbCompletionMethod.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.gbCompletionMethod.Location = New System.Drawing.Point(796, 73)
        Me.gbCompletionMethod.Name = "gbCompletionMethod"
        Me.gbCompletionMethod.Size = New System.Drawing.Size(215, 55)
        Me.gbCompletionMethod.TabIndex = 261
        Me.gbCompletionMethod.TabStop = False
        Me.gbCompletionMethod.Text = "Clear  Ticket"
        Me.gbCompletionMethod.Visible = False
        '
        'cbCompletionMethod
        '
        Me.cbCompletionMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCompletionMethod.FormattingEnabled = True
        Me.cbCompletionMethod.Location = New System.Drawing.Point(19, 20)
        Me.cbCompletionMethod.Name = "cbCompletionMethod"
        Me.cbCompletionMethod.Size = New System.Drawing.Size(140, 22)
        Me.cbCompletionMethod.TabIndex = 241
        '
        'tpWorkDetails
        '
        Me.tpWorkDetails.Controls.Add(Me.gBoxAssignmentData)
        Me.tpWorkDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tpWorkDetails.Location = New System.Drawing.Point(4, 23)
        Me.tpWorkDetails.Name = "tpWorkDetails"
        Me.tpWorkDetails.Size = New System.Drawing.Size(887, 542)
        Me.tpWorkDetails.TabIndex = 0
        Me.tpWorkDetails.Text = "Work Details"
        Me.tpWorkDetails.UseVisualStyleBackColor = True
        '
        'gBoxAssignmentData
        '
        Me.gBoxAssignmentData.Controls.Add(Me.frmCompletions_WorkDetails)
        Me.gBoxAssignmentData.Controls.Add(Me.gbMiscellaneousDetails)
        Me.gBoxAssignmentData.Controls.Add(Me.Frame2)
        Me.gBoxAssignmentData.Controls.Add(Me.frmCompletions_ExcavatorDetails)
        Me.gBoxAssignmentData.Controls.Add(Me.gBoxPolygons)
        Me.gBoxAssignmentData.Controls.Add(Me.lblTDLocateEntry_MiscellaneousDetails)
        Me.gBoxAssignmentData.Controls.Add(Me.gbOutputRequested)
        Me.gBoxAssignmentData.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gBoxAssignmentData.Location = New System.Drawing.Point(4, 4)
        Me.gBoxAssignmentData.Name = "gBoxAssignmentData"
        Me.gBoxAssignmentData.Size = New System.Drawing.Size(884, 540)
        Me.gBoxAssignmentData.TabIndex = 0
        Me.gBoxAssignmentData.TabStop = False
        '
        'frmCompletions_WorkDetails
        '
        Me.frmCompletions_WorkDetails.BackColor = System.Drawing.Color.Gainsboro
        Me.frmCompletions_WorkDetails.Controls.Add(Me.Label8)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.Remarks)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.Typeofwork)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.WorkDoneFor)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.DepthofWork)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.DispatcherRemarks)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_WorkDetails_Type)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_WorkDetails_Done)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_WorkDetails_DepthOfWork)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_WorkDetails_Extent)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.lblCompletions_WorkDetails_WorkRemarks)
        Me.frmCompletions_WorkDetails.Controls.Add(Me.ExtentOfWork)
        Me.frmCompletions_WorkDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.frmCompletions_WorkDetails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.frmCompletions_WorkDetails.Location = New System.Drawing.Point(6, 318)
        Me.frmCompletions_WorkDetails.Name = "frmCompletions_WorkDetails"
        Me.frmCompletions_WorkDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmCompletions_WorkDetails.Size = New System.Drawing.Size(558, 219)
        Me.frmCompletions_WorkDetails.TabIndex = 217
        Me.frmCompletions_WorkDetails.TabStop = False
        Me.frmCompletions_WorkDetails.Text = "Work Details"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(24, 123)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(64, 38)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Remarks:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Remarks
        '
        Me.Remarks.AcceptsReturn = True
        Me.Remarks.BackColor = System.Drawing.SystemColors.Window
        Me.Remarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Remarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Remarks.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.Remarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Remarks.Location = New System.Drawing.Point(101, 123)
        Me.Remarks.MaxLength = 0
        Me.Remarks.Multiline = True
        Me.Remarks.Name = "Remarks"
        Me.Remarks.ReadOnly = True
        Me.Remarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Remarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Remarks.Size = New System.Drawing.Size(450, 50)
        Me.Remarks.TabIndex = 42
        '
        'Typeofwork
        '
        Me.Typeofwork.AcceptsReturn = True
        Me.Typeofwork.BackColor = System.Drawing.SystemColors.Window
        Me.Typeofwork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Typeofwork.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Typeofwork.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.Typeofwork.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Typeofwork.Location = New System.Drawing.Point(102, 16)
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
        Me.WorkDoneFor.Location = New System.Drawing.Point(102, 40)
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
        Me.DepthofWork.Location = New System.Drawing.Point(474, 40)
        Me.DepthofWork.MaxLength = 0
        Me.DepthofWork.Name = "DepthofWork"
        Me.DepthofWork.ReadOnly = True
        Me.DepthofWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DepthofWork.Size = New System.Drawing.Size(78, 20)
        Me.DepthofWork.TabIndex = 33
        Me.DepthofWork.Text = "DepthofWork"
        '
        'DispatcherRemarks
        '
        Me.DispatcherRemarks.AcceptsReturn = True
        Me.DispatcherRemarks.BackColor = System.Drawing.SystemColors.Window
        Me.DispatcherRemarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DispatcherRemarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DispatcherRemarks.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.DispatcherRemarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DispatcherRemarks.Location = New System.Drawing.Point(102, 175)
        Me.DispatcherRemarks.MaxLength = 0
        Me.DispatcherRemarks.Multiline = True
        Me.DispatcherRemarks.Name = "DispatcherRemarks"
        Me.DispatcherRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DispatcherRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DispatcherRemarks.Size = New System.Drawing.Size(450, 42)
        Me.DispatcherRemarks.TabIndex = 31
        Me.DispatcherRemarks.Text = "DispatcherRemarks"
        '
        'lblCompletions_WorkDetails_Type
        '
        Me.lblCompletions_WorkDetails_Type.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_WorkDetails_Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_WorkDetails_Type.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_WorkDetails_Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_WorkDetails_Type.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_WorkDetails_Type.Location = New System.Drawing.Point(6, 20)
        Me.lblCompletions_WorkDetails_Type.Name = "lblCompletions_WorkDetails_Type"
        Me.lblCompletions_WorkDetails_Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_WorkDetails_Type.Size = New System.Drawing.Size(90, 15)
        Me.lblCompletions_WorkDetails_Type.TabIndex = 41
        Me.lblCompletions_WorkDetails_Type.Text = "Type of Work:"
        Me.lblCompletions_WorkDetails_Type.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompletions_WorkDetails_Done
        '
        Me.lblCompletions_WorkDetails_Done.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_WorkDetails_Done.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_WorkDetails_Done.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_WorkDetails_Done.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_WorkDetails_Done.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_WorkDetails_Done.Location = New System.Drawing.Point(0, 42)
        Me.lblCompletions_WorkDetails_Done.Name = "lblCompletions_WorkDetails_Done"
        Me.lblCompletions_WorkDetails_Done.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_WorkDetails_Done.Size = New System.Drawing.Size(96, 15)
        Me.lblCompletions_WorkDetails_Done.TabIndex = 40
        Me.lblCompletions_WorkDetails_Done.Text = "Work Done For:"
        Me.lblCompletions_WorkDetails_Done.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompletions_WorkDetails_DepthOfWork
        '
        Me.lblCompletions_WorkDetails_DepthOfWork.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_WorkDetails_DepthOfWork.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_WorkDetails_DepthOfWork.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_WorkDetails_DepthOfWork.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_WorkDetails_DepthOfWork.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_WorkDetails_DepthOfWork.Location = New System.Drawing.Point(372, 42)
        Me.lblCompletions_WorkDetails_DepthOfWork.Name = "lblCompletions_WorkDetails_DepthOfWork"
        Me.lblCompletions_WorkDetails_DepthOfWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_WorkDetails_DepthOfWork.Size = New System.Drawing.Size(101, 15)
        Me.lblCompletions_WorkDetails_DepthOfWork.TabIndex = 39
        Me.lblCompletions_WorkDetails_DepthOfWork.Text = "Depth of Work:"
        Me.lblCompletions_WorkDetails_DepthOfWork.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompletions_WorkDetails_Extent
        '
        Me.lblCompletions_WorkDetails_Extent.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_WorkDetails_Extent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_WorkDetails_Extent.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_WorkDetails_Extent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_WorkDetails_Extent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_WorkDetails_Extent.Location = New System.Drawing.Point(6, 64)
        Me.lblCompletions_WorkDetails_Extent.Name = "lblCompletions_WorkDetails_Extent"
        Me.lblCompletions_WorkDetails_Extent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_WorkDetails_Extent.Size = New System.Drawing.Size(90, 36)
        Me.lblCompletions_WorkDetails_Extent.TabIndex = 38
        Me.lblCompletions_WorkDetails_Extent.Text = "Extent of Work"
        Me.lblCompletions_WorkDetails_Extent.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompletions_WorkDetails_WorkRemarks
        '
        Me.lblCompletions_WorkDetails_WorkRemarks.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_WorkDetails_WorkRemarks.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_WorkDetails_WorkRemarks.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_WorkDetails_WorkRemarks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_WorkDetails_WorkRemarks.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_WorkDetails_WorkRemarks.Location = New System.Drawing.Point(31, 179)
        Me.lblCompletions_WorkDetails_WorkRemarks.Name = "lblCompletions_WorkDetails_WorkRemarks"
        Me.lblCompletions_WorkDetails_WorkRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_WorkDetails_WorkRemarks.Size = New System.Drawing.Size(64, 38)
        Me.lblCompletions_WorkDetails_WorkRemarks.TabIndex = 36
        Me.lblCompletions_WorkDetails_WorkRemarks.Text = "Internal Remarks:"
        Me.lblCompletions_WorkDetails_WorkRemarks.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ExtentOfWork
        '
        Me.ExtentOfWork.AcceptsReturn = True
        Me.ExtentOfWork.BackColor = System.Drawing.SystemColors.Window
        Me.ExtentOfWork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExtentOfWork.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ExtentOfWork.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.ExtentOfWork.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExtentOfWork.Location = New System.Drawing.Point(102, 62)
        Me.ExtentOfWork.MaxLength = 0
        Me.ExtentOfWork.Multiline = True
        Me.ExtentOfWork.Name = "ExtentOfWork"
        Me.ExtentOfWork.ReadOnly = True
        Me.ExtentOfWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExtentOfWork.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ExtentOfWork.Size = New System.Drawing.Size(450, 58)
        Me.ExtentOfWork.TabIndex = 32
        Me.ExtentOfWork.Text = "ExtentOfWork"
        '
        'gbMiscellaneousDetails
        '
        Me.gbMiscellaneousDetails.BackColor = System.Drawing.Color.Gainsboro
        Me.gbMiscellaneousDetails.Controls.Add(Me.bRestrictedAccess)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bPremarkedPaint)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bPremarkedStake)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bVacantLot)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bPrivateCommercial)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bPrivateResidential)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bDirectionalDrilling)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bPrivateProperty)
        Me.gbMiscellaneousDetails.Controls.Add(Me.NoSegments)
        Me.gbMiscellaneousDetails.Controls.Add(Me.lblCompletions_WorkDetails_NumberSegments)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bPublicProperty)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bMarkandFax)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bPremarked)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bMachineDig)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bHandDig)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bAreaNotMarked)
        Me.gbMiscellaneousDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbMiscellaneousDetails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.gbMiscellaneousDetails.Location = New System.Drawing.Point(750, 6)
        Me.gbMiscellaneousDetails.Name = "gbMiscellaneousDetails"
        Me.gbMiscellaneousDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbMiscellaneousDetails.Size = New System.Drawing.Size(126, 228)
        Me.gbMiscellaneousDetails.TabIndex = 218
        Me.gbMiscellaneousDetails.TabStop = False
        Me.gbMiscellaneousDetails.Text = "Details"
        '
        'bRestrictedAccess
        '
        Me.bRestrictedAccess.BackColor = System.Drawing.Color.Gainsboro
        Me.bRestrictedAccess.Cursor = System.Windows.Forms.Cursors.Default
        Me.bRestrictedAccess.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bRestrictedAccess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bRestrictedAccess.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bRestrictedAccess.Location = New System.Drawing.Point(8, 120)
        Me.bRestrictedAccess.Name = "bRestrictedAccess"
        Me.bRestrictedAccess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bRestrictedAccess.Size = New System.Drawing.Size(112, 20)
        Me.bRestrictedAccess.TabIndex = 261
        Me.bRestrictedAccess.Tag = "2"
        Me.bRestrictedAccess.Text = "Restricted"
        Me.bRestrictedAccess.UseVisualStyleBackColor = False
        Me.bRestrictedAccess.Visible = False
        '
        'bPremarkedPaint
        '
        Me.bPremarkedPaint.BackColor = System.Drawing.Color.Gainsboro
        Me.bPremarkedPaint.Cursor = System.Windows.Forms.Cursors.Default
        Me.bPremarkedPaint.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bPremarkedPaint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bPremarkedPaint.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bPremarkedPaint.Location = New System.Drawing.Point(8, 101)
        Me.bPremarkedPaint.Name = "bPremarkedPaint"
        Me.bPremarkedPaint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bPremarkedPaint.Size = New System.Drawing.Size(112, 20)
        Me.bPremarkedPaint.TabIndex = 260
        Me.bPremarkedPaint.Tag = "2"
        Me.bPremarkedPaint.Text = "Pre-Painted"
        Me.bPremarkedPaint.UseVisualStyleBackColor = False
        Me.bPremarkedPaint.Visible = False
        '
        'bPremarkedStake
        '
        Me.bPremarkedStake.BackColor = System.Drawing.Color.Gainsboro
        Me.bPremarkedStake.Cursor = System.Windows.Forms.Cursors.Default
        Me.bPremarkedStake.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bPremarkedStake.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bPremarkedStake.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bPremarkedStake.Location = New System.Drawing.Point(8, 84)
        Me.bPremarkedStake.Name = "bPremarkedStake"
        Me.bPremarkedStake.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bPremarkedStake.Size = New System.Drawing.Size(112, 20)
        Me.bPremarkedStake.TabIndex = 259
        Me.bPremarkedStake.Tag = "2"
        Me.bPremarkedStake.Text = "Pre-Staked"
        Me.bPremarkedStake.UseVisualStyleBackColor = False
        Me.bPremarkedStake.Visible = False
        '
        'bVacantLot
        '
        Me.bVacantLot.BackColor = System.Drawing.Color.Gainsboro
        Me.bVacantLot.Cursor = System.Windows.Forms.Cursors.Default
        Me.bVacantLot.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bVacantLot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bVacantLot.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bVacantLot.Location = New System.Drawing.Point(8, 65)
        Me.bVacantLot.Name = "bVacantLot"
        Me.bVacantLot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bVacantLot.Size = New System.Drawing.Size(112, 20)
        Me.bVacantLot.TabIndex = 258
        Me.bVacantLot.Tag = "2"
        Me.bVacantLot.Text = "Vacant Lot"
        Me.bVacantLot.UseVisualStyleBackColor = False
        Me.bVacantLot.Visible = False
        '
        'bPrivateCommercial
        '
        Me.bPrivateCommercial.BackColor = System.Drawing.Color.Gainsboro
        Me.bPrivateCommercial.Cursor = System.Windows.Forms.Cursors.Default
        Me.bPrivateCommercial.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bPrivateCommercial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bPrivateCommercial.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bPrivateCommercial.Location = New System.Drawing.Point(8, 47)
        Me.bPrivateCommercial.Name = "bPrivateCommercial"
        Me.bPrivateCommercial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bPrivateCommercial.Size = New System.Drawing.Size(112, 20)
        Me.bPrivateCommercial.TabIndex = 257
        Me.bPrivateCommercial.Tag = "2"
        Me.bPrivateCommercial.Text = "Priv. Comm"
        Me.bPrivateCommercial.UseVisualStyleBackColor = False
        Me.bPrivateCommercial.Visible = False
        '
        'bPrivateResidential
        '
        Me.bPrivateResidential.BackColor = System.Drawing.Color.Gainsboro
        Me.bPrivateResidential.Cursor = System.Windows.Forms.Cursors.Default
        Me.bPrivateResidential.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bPrivateResidential.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bPrivateResidential.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bPrivateResidential.Location = New System.Drawing.Point(8, 30)
        Me.bPrivateResidential.Name = "bPrivateResidential"
        Me.bPrivateResidential.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bPrivateResidential.Size = New System.Drawing.Size(112, 20)
        Me.bPrivateResidential.TabIndex = 256
        Me.bPrivateResidential.Tag = "2"
        Me.bPrivateResidential.Text = "Priv. Res"
        Me.bPrivateResidential.UseVisualStyleBackColor = False
        Me.bPrivateResidential.Visible = False
        '
        'bDirectionalDrilling
        '
        Me.bDirectionalDrilling.BackColor = System.Drawing.Color.Gainsboro
        Me.bDirectionalDrilling.Cursor = System.Windows.Forms.Cursors.Default
        Me.bDirectionalDrilling.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bDirectionalDrilling.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bDirectionalDrilling.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bDirectionalDrilling.Location = New System.Drawing.Point(8, 86)
        Me.bDirectionalDrilling.Name = "bDirectionalDrilling"
        Me.bDirectionalDrilling.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bDirectionalDrilling.Size = New System.Drawing.Size(152, 16)
        Me.bDirectionalDrilling.TabIndex = 255
        Me.bDirectionalDrilling.Tag = "1"
        Me.bDirectionalDrilling.Text = "Directional Drilling"
        Me.bDirectionalDrilling.UseVisualStyleBackColor = False
        '
        'bPrivateProperty
        '
        Me.bPrivateProperty.BackColor = System.Drawing.Color.Gainsboro
        Me.bPrivateProperty.Cursor = System.Windows.Forms.Cursors.Default
        Me.bPrivateProperty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bPrivateProperty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bPrivateProperty.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bPrivateProperty.Location = New System.Drawing.Point(8, 30)
        Me.bPrivateProperty.Name = "bPrivateProperty"
        Me.bPrivateProperty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bPrivateProperty.Size = New System.Drawing.Size(112, 18)
        Me.bPrivateProperty.TabIndex = 49
        Me.bPrivateProperty.Tag = "1"
        Me.bPrivateProperty.Text = "Private Property"
        Me.bPrivateProperty.UseVisualStyleBackColor = False
        '
        'NoSegments
        '
        Me.NoSegments.AcceptsReturn = True
        Me.NoSegments.BackColor = System.Drawing.SystemColors.Window
        Me.NoSegments.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NoSegments.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NoSegments.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NoSegments.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NoSegments.Location = New System.Drawing.Point(6, 204)
        Me.NoSegments.MaxLength = 0
        Me.NoSegments.Name = "NoSegments"
        Me.NoSegments.ReadOnly = True
        Me.NoSegments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NoSegments.Size = New System.Drawing.Size(108, 20)
        Me.NoSegments.TabIndex = 189
        '
        'lblCompletions_WorkDetails_NumberSegments
        '
        Me.lblCompletions_WorkDetails_NumberSegments.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_WorkDetails_NumberSegments.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_WorkDetails_NumberSegments.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_WorkDetails_NumberSegments.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_WorkDetails_NumberSegments.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_WorkDetails_NumberSegments.Location = New System.Drawing.Point(6, 190)
        Me.lblCompletions_WorkDetails_NumberSegments.Name = "lblCompletions_WorkDetails_NumberSegments"
        Me.lblCompletions_WorkDetails_NumberSegments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_WorkDetails_NumberSegments.Size = New System.Drawing.Size(101, 15)
        Me.lblCompletions_WorkDetails_NumberSegments.TabIndex = 190
        Me.lblCompletions_WorkDetails_NumberSegments.Text = "Num Segments"
        Me.lblCompletions_WorkDetails_NumberSegments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bPublicProperty
        '
        Me.bPublicProperty.BackColor = System.Drawing.Color.Gainsboro
        Me.bPublicProperty.Cursor = System.Windows.Forms.Cursors.Default
        Me.bPublicProperty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bPublicProperty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bPublicProperty.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bPublicProperty.Location = New System.Drawing.Point(8, 12)
        Me.bPublicProperty.Name = "bPublicProperty"
        Me.bPublicProperty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bPublicProperty.Size = New System.Drawing.Size(112, 20)
        Me.bPublicProperty.TabIndex = 50
        Me.bPublicProperty.Tag = ""
        Me.bPublicProperty.Text = "Public Property"
        Me.bPublicProperty.UseVisualStyleBackColor = False
        '
        'bMarkandFax
        '
        Me.bMarkandFax.BackColor = System.Drawing.Color.Gainsboro
        Me.bMarkandFax.Cursor = System.Windows.Forms.Cursors.Default
        Me.bMarkandFax.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bMarkandFax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bMarkandFax.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bMarkandFax.Location = New System.Drawing.Point(8, 64)
        Me.bMarkandFax.Name = "bMarkandFax"
        Me.bMarkandFax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bMarkandFax.Size = New System.Drawing.Size(102, 22)
        Me.bMarkandFax.TabIndex = 47
        Me.bMarkandFax.Tag = "1"
        Me.bMarkandFax.Text = "Mark and Fax"
        Me.bMarkandFax.UseVisualStyleBackColor = False
        '
        'bPremarked
        '
        Me.bPremarked.BackColor = System.Drawing.Color.Gainsboro
        Me.bPremarked.Cursor = System.Windows.Forms.Cursors.Default
        Me.bPremarked.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bPremarked.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bPremarked.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bPremarked.Location = New System.Drawing.Point(8, 138)
        Me.bPremarked.Name = "bPremarked"
        Me.bPremarked.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bPremarked.Size = New System.Drawing.Size(96, 22)
        Me.bPremarked.TabIndex = 45
        Me.bPremarked.Tag = "1"
        Me.bPremarked.Text = "Premarked"
        Me.bPremarked.UseVisualStyleBackColor = False
        '
        'bMachineDig
        '
        Me.bMachineDig.BackColor = System.Drawing.Color.Gainsboro
        Me.bMachineDig.Cursor = System.Windows.Forms.Cursors.Default
        Me.bMachineDig.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bMachineDig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bMachineDig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bMachineDig.Location = New System.Drawing.Point(8, 102)
        Me.bMachineDig.Name = "bMachineDig"
        Me.bMachineDig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bMachineDig.Size = New System.Drawing.Size(96, 18)
        Me.bMachineDig.TabIndex = 44
        Me.bMachineDig.Tag = "1"
        Me.bMachineDig.Text = "Machine Dig"
        Me.bMachineDig.UseVisualStyleBackColor = False
        '
        'bHandDig
        '
        Me.bHandDig.BackColor = System.Drawing.Color.Gainsboro
        Me.bHandDig.Cursor = System.Windows.Forms.Cursors.Default
        Me.bHandDig.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bHandDig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bHandDig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bHandDig.Location = New System.Drawing.Point(8, 120)
        Me.bHandDig.Name = "bHandDig"
        Me.bHandDig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bHandDig.Size = New System.Drawing.Size(84, 20)
        Me.bHandDig.TabIndex = 43
        Me.bHandDig.Tag = "1"
        Me.bHandDig.Text = "Hand Dig"
        Me.bHandDig.UseVisualStyleBackColor = False
        '
        'bAreaNotMarked
        '
        Me.bAreaNotMarked.BackColor = System.Drawing.Color.Gainsboro
        Me.bAreaNotMarked.Cursor = System.Windows.Forms.Cursors.Default
        Me.bAreaNotMarked.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bAreaNotMarked.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bAreaNotMarked.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bAreaNotMarked.Location = New System.Drawing.Point(8, 48)
        Me.bAreaNotMarked.Name = "bAreaNotMarked"
        Me.bAreaNotMarked.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bAreaNotMarked.Size = New System.Drawing.Size(120, 16)
        Me.bAreaNotMarked.TabIndex = 48
        Me.bAreaNotMarked.Tag = "1"
        Me.bAreaNotMarked.Text = "Area Not Marked"
        Me.bAreaNotMarked.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Gainsboro
        Me.Frame2.Controls.Add(Me.calAppointmentDate)
        Me.Frame2.Controls.Add(Me.calExcavationDate)
        Me.Frame2.Controls.Add(Me.Button1)
        Me.Frame2.Controls.Add(Me.OriginalExcavationDate)
        Me.Frame2.Controls.Add(Me.TransmitDate)
        Me.Frame2.Controls.Add(Me.CallDate)
        Me.Frame2.Controls.Add(Me.EntryDate)
        Me.Frame2.Controls.Add(Me.ExcavationDate)
        Me.Frame2.Controls.Add(Me.AppointmentDate)
        Me.Frame2.Controls.Add(Me.bSiteMeetRequired)
        Me.Frame2.Controls.Add(Me.lblCompletions_OrgExcavationDate)
        Me.Frame2.Controls.Add(Me.lblCompletions_CallDate)
        Me.Frame2.Controls.Add(Me.lblCompletions_TransmitDate)
        Me.Frame2.Controls.Add(Me.AppointmentAreaDesc)
        Me.Frame2.Controls.Add(Me.AppointmentArea)
        Me.Frame2.Controls.Add(Me.lblCompletions_AppointmentDate)
        Me.Frame2.Controls.Add(Me.MeetLocation)
        Me.Frame2.Controls.Add(Me.cmdCancelAppointment)
        Me.Frame2.Controls.Add(Me.lblCompletions_MeetLocationInformation)
        Me.Frame2.Controls.Add(Me.lblCompletions_WorkDetails_AppointmentDate)
        Me.Frame2.Controls.Add(Me.lblCompletions_ExcavationDate)
        Me.Frame2.Controls.Add(Me.lblCompletions_U2EntryDate)
        Me.Frame2.Controls.Add(Me.cmdChangeAppointment)
        Me.Frame2.Controls.Add(Me.cmdAddAppointment)
        Me.Frame2.Controls.Add(Me.lbMeetIsRequested)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(0, 6)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(750, 228)
        Me.Frame2.TabIndex = 220
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Request Dates"
        '
        'calAppointmentDate
        '
        Me.calAppointmentDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calAppointmentDate.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.calAppointmentDate.Location = New System.Drawing.Point(352, 24)
        Me.calAppointmentDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calAppointmentDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calAppointmentDate.Name = "calAppointmentDate"
        Me.calAppointmentDate.SelectedDate = New Date(2014, 5, 7, 10, 17, 57, 712)
        Me.calAppointmentDate.Size = New System.Drawing.Size(210, 168)
        Me.calAppointmentDate.TabIndex = 256
        '
        'calExcavationDate
        '
        Me.calExcavationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calExcavationDate.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.calExcavationDate.Location = New System.Drawing.Point(127, 24)
        Me.calExcavationDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calExcavationDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calExcavationDate.Name = "calExcavationDate"
        Me.calExcavationDate.SelectedDate = New Date(2014, 5, 7, 10, 17, 57, 728)
        Me.calExcavationDate.Size = New System.Drawing.Size(210, 168)
        Me.calExcavationDate.TabIndex = 255
        '
        'OriginalExcavationDate
        '
        Me.OriginalExcavationDate.AcceptsReturn = True
        Me.OriginalExcavationDate.BackColor = System.Drawing.SystemColors.Window
        Me.OriginalExcavationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OriginalExcavationDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.OriginalExcavationDate.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.OriginalExcavationDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OriginalExcavationDate.Location = New System.Drawing.Point(6, 162)
        Me.OriginalExcavationDate.MaxLength = 0
        Me.OriginalExcavationDate.Name = "OriginalExcavationDate"
        Me.OriginalExcavationDate.ReadOnly = True
        Me.OriginalExcavationDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OriginalExcavationDate.Size = New System.Drawing.Size(115, 20)
        Me.OriginalExcavationDate.TabIndex = 247
        Me.OriginalExcavationDate.Text = "OriginalExcavationDate"
        '
        'TransmitDate
        '
        Me.TransmitDate.AcceptsReturn = True
        Me.TransmitDate.BackColor = System.Drawing.SystemColors.Window
        Me.TransmitDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TransmitDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TransmitDate.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.TransmitDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TransmitDate.Location = New System.Drawing.Point(6, 78)
        Me.TransmitDate.MaxLength = 0
        Me.TransmitDate.Name = "TransmitDate"
        Me.TransmitDate.ReadOnly = True
        Me.TransmitDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TransmitDate.Size = New System.Drawing.Size(115, 20)
        Me.TransmitDate.TabIndex = 245
        Me.TransmitDate.Text = "TransmitDate"
        '
        'CallDate
        '
        Me.CallDate.AcceptsReturn = True
        Me.CallDate.BackColor = System.Drawing.SystemColors.Window
        Me.CallDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CallDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CallDate.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.CallDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CallDate.Location = New System.Drawing.Point(6, 36)
        Me.CallDate.MaxLength = 0
        Me.CallDate.Name = "CallDate"
        Me.CallDate.ReadOnly = True
        Me.CallDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CallDate.Size = New System.Drawing.Size(115, 20)
        Me.CallDate.TabIndex = 243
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
        Me.EntryDate.Location = New System.Drawing.Point(6, 120)
        Me.EntryDate.MaxLength = 0
        Me.EntryDate.Name = "EntryDate"
        Me.EntryDate.ReadOnly = True
        Me.EntryDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EntryDate.Size = New System.Drawing.Size(115, 20)
        Me.EntryDate.TabIndex = 54
        Me.EntryDate.Text = "EntryDate"
        '
        'ExcavationDate
        '
        Me.ExcavationDate.AcceptsReturn = True
        Me.ExcavationDate.BackColor = System.Drawing.SystemColors.Window
        Me.ExcavationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExcavationDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ExcavationDate.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.ExcavationDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExcavationDate.Location = New System.Drawing.Point(7, 202)
        Me.ExcavationDate.MaxLength = 20
        Me.ExcavationDate.Name = "ExcavationDate"
        Me.ExcavationDate.ReadOnly = True
        Me.ExcavationDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExcavationDate.Size = New System.Drawing.Size(114, 20)
        Me.ExcavationDate.TabIndex = 55
        Me.ExcavationDate.Text = "ExcavationDate"
        '
        'AppointmentDate
        '
        Me.AppointmentDate.AcceptsReturn = True
        Me.AppointmentDate.BackColor = System.Drawing.SystemColors.Window
        Me.AppointmentDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AppointmentDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.AppointmentDate.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.AppointmentDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AppointmentDate.Location = New System.Drawing.Point(352, 202)
        Me.AppointmentDate.MaxLength = 20
    End Sub
End Class
