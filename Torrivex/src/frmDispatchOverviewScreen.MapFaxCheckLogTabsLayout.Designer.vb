Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart4()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDispatchOverviewScreen))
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
		Me.lblCompletions_WorkDetails_Type.BackColor = System.Drawing.Color.Transparent
		Me.lblCompletions_WorkDetails_Type.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCompletions_WorkDetails_Type.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblCompletions_WorkDetails_Type.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCompletions_WorkDetails_Type.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblCompletions_WorkDetails_Type.Location = New System.Drawing.Point(6, 64)
		Me.lblCompletions_WorkDetails_Type.Name = "lblCompletions_WorkDetails_Type"
		Me.lblCompletions_WorkDetails_Type.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCompletions_WorkDetails_Type.Size = New System.Drawing.Size(90, 15)
		Me.lblCompletions_WorkDetails_Type.TabIndex = 41
		Me.lblCompletions_WorkDetails_Type.Text = "Type of Work:"
		Me.lblCompletions_WorkDetails_Type.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.lblCompletions_WorkDetails_Done.BackColor = System.Drawing.Color.Transparent
		Me.lblCompletions_WorkDetails_Done.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCompletions_WorkDetails_Done.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblCompletions_WorkDetails_Done.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCompletions_WorkDetails_Done.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblCompletions_WorkDetails_Done.Location = New System.Drawing.Point(0, 86)
		Me.lblCompletions_WorkDetails_Done.Name = "lblCompletions_WorkDetails_Done"
		Me.lblCompletions_WorkDetails_Done.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCompletions_WorkDetails_Done.Size = New System.Drawing.Size(96, 15)
		Me.lblCompletions_WorkDetails_Done.TabIndex = 40
		Me.lblCompletions_WorkDetails_Done.Text = "Work Done For:"
		Me.lblCompletions_WorkDetails_Done.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.lblCompletions_WorkDetails_DepthOfWork.BackColor = System.Drawing.Color.Transparent
		Me.lblCompletions_WorkDetails_DepthOfWork.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCompletions_WorkDetails_DepthOfWork.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblCompletions_WorkDetails_DepthOfWork.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCompletions_WorkDetails_DepthOfWork.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblCompletions_WorkDetails_DepthOfWork.Location = New System.Drawing.Point(372, 86)
		Me.lblCompletions_WorkDetails_DepthOfWork.Name = "lblCompletions_WorkDetails_DepthOfWork"
		Me.lblCompletions_WorkDetails_DepthOfWork.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCompletions_WorkDetails_DepthOfWork.Size = New System.Drawing.Size(101, 15)
		Me.lblCompletions_WorkDetails_DepthOfWork.TabIndex = 39
		Me.lblCompletions_WorkDetails_DepthOfWork.Text = "Depth of Work:"
		Me.lblCompletions_WorkDetails_DepthOfWork.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.lblCompletions_WorkDetails_Extent.BackColor = System.Drawing.Color.Transparent
		Me.lblCompletions_WorkDetails_Extent.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCompletions_WorkDetails_Extent.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblCompletions_WorkDetails_Extent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCompletions_WorkDetails_Extent.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblCompletions_WorkDetails_Extent.Location = New System.Drawing.Point(6, 128)
		Me.lblCompletions_WorkDetails_Extent.Name = "lblCompletions_WorkDetails_Extent"
		Me.lblCompletions_WorkDetails_Extent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCompletions_WorkDetails_Extent.Size = New System.Drawing.Size(90, 15)
		Me.lblCompletions_WorkDetails_Extent.TabIndex = 38
		Me.lblCompletions_WorkDetails_Extent.Text = "Extent of Work:"
		Me.lblCompletions_WorkDetails_Extent.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.ExtentOfWork.AcceptsReturn = True
		Me.ExtentOfWork.BackColor = System.Drawing.SystemColors.Window
		Me.ExtentOfWork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.ExtentOfWork.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.ExtentOfWork.Font = New System.Drawing.Font("Arial", 8.0!)
		Me.ExtentOfWork.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ExtentOfWork.Location = New System.Drawing.Point(102, 106)
		Me.ExtentOfWork.MaxLength = 0
		Me.ExtentOfWork.Multiline = True
		Me.ExtentOfWork.Name = "ExtentOfWork"
		Me.ExtentOfWork.ReadOnly = True
		Me.ExtentOfWork.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ExtentOfWork.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.ExtentOfWork.Size = New System.Drawing.Size(450, 58)
		Me.ExtentOfWork.TabIndex = 32
		Me.ExtentOfWork.Text = "ExtentOfWork"
		Me.tpLocalMap.BackColor = System.Drawing.SystemColors.Control
		Me.tpLocalMap.Controls.Add(Me.btnREMOVEME)
		Me.tpLocalMap.Controls.Add(Me.gbAreaInfo)
		Me.tpLocalMap.Controls.Add(Me.btnSaveRegions)
		Me.tpLocalMap.Controls.Add(Me.gbMapInfo)
		Me.tpLocalMap.Controls.Add(Me.wbMap)
		Me.tpLocalMap.Controls.Add(Me.btnAssignByMap)
		Me.tpLocalMap.Location = New System.Drawing.Point(4, 22)
		Me.tpLocalMap.Name = "tpLocalMap"
		Me.tpLocalMap.Size = New System.Drawing.Size(992, 589)
		Me.tpLocalMap.TabIndex = 9
		Me.tpLocalMap.Text = "Map Screen"
		Me.btnREMOVEME.Location = New System.Drawing.Point(10, 351)
		Me.btnREMOVEME.Name = "btnREMOVEME"
		Me.btnREMOVEME.Size = New System.Drawing.Size(217, 65)
		Me.btnREMOVEME.TabIndex = 28
		Me.btnREMOVEME.Text = "REMOVE ME"
		Me.btnREMOVEME.UseVisualStyleBackColor = True
		Me.gbAreaInfo.Controls.Add(Me.lblAddNewArea)
		Me.gbAreaInfo.Controls.Add(Me.btnAddNewPolygon)
		Me.gbAreaInfo.Controls.Add(Me.cbAreaLeadHands)
		Me.gbAreaInfo.Controls.Add(Me.lblPolygonManager)
		Me.gbAreaInfo.Controls.Add(Me.lblManager)
		Me.gbAreaInfo.Controls.Add(Me.lblPolygonAreaID)
		Me.gbAreaInfo.Controls.Add(Me.lblAreaID)
		Me.gbAreaInfo.Location = New System.Drawing.Point(8, 30)
		Me.gbAreaInfo.Name = "gbAreaInfo"
		Me.gbAreaInfo.Size = New System.Drawing.Size(225, 121)
		Me.gbAreaInfo.TabIndex = 27
		Me.gbAreaInfo.TabStop = False
		Me.gbAreaInfo.Text = "Area Info"
		Me.lblAddNewArea.AutoSize = True
		Me.lblAddNewArea.Location = New System.Drawing.Point(7, 75)
		Me.lblAddNewArea.Name = "lblAddNewArea"
		Me.lblAddNewArea.Size = New System.Drawing.Size(88, 13)
		Me.lblAddNewArea.TabIndex = 29
		Me.lblAddNewArea.Text = "Add New Area"
		Me.btnAddNewPolygon.Location = New System.Drawing.Point(181, 93)
		Me.btnAddNewPolygon.Name = "btnAddNewPolygon"
		Me.btnAddNewPolygon.Size = New System.Drawing.Size(38, 23)
		Me.btnAddNewPolygon.TabIndex = 28
		Me.btnAddNewPolygon.Text = "Add"
		Me.btnAddNewPolygon.UseVisualStyleBackColor = True
		Me.cbAreaLeadHands.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbAreaLeadHands.FormattingEnabled = True
		Me.cbAreaLeadHands.Location = New System.Drawing.Point(7, 94)
		Me.cbAreaLeadHands.Name = "cbAreaLeadHands"
		Me.cbAreaLeadHands.Size = New System.Drawing.Size(168, 21)
		Me.cbAreaLeadHands.TabIndex = 25
		Me.lblPolygonManager.AutoSize = True
		Me.lblPolygonManager.Location = New System.Drawing.Point(102, 46)
		Me.lblPolygonManager.Name = "lblPolygonManager"
		Me.lblPolygonManager.Size = New System.Drawing.Size(46, 13)
		Me.lblPolygonManager.TabIndex = 24
		Me.lblPolygonManager.Text = "default"
		Me.lblManager.AutoSize = True
		Me.lblManager.Location = New System.Drawing.Point(7, 46)
		Me.lblManager.Name = "lblManager"
		Me.lblManager.Size = New System.Drawing.Size(60, 13)
		Me.lblManager.TabIndex = 23
		Me.lblManager.Text = "Manager:"
		Me.lblPolygonAreaID.AutoSize = True
		Me.lblPolygonAreaID.Location = New System.Drawing.Point(102, 29)
		Me.lblPolygonAreaID.Name = "lblPolygonAreaID"
		Me.lblPolygonAreaID.Size = New System.Drawing.Size(46, 13)
		Me.lblPolygonAreaID.TabIndex = 22
		Me.lblPolygonAreaID.Text = "default"
		Me.lblAreaID.AutoSize = True
		Me.lblAreaID.Location = New System.Drawing.Point(8, 29)
		Me.lblAreaID.Name = "lblAreaID"
		Me.lblAreaID.Size = New System.Drawing.Size(50, 13)
		Me.lblAreaID.TabIndex = 21
		Me.lblAreaID.Text = "AreaID:"
		Me.btnSaveRegions.Location = New System.Drawing.Point(9, 260)
		Me.btnSaveRegions.Name = "btnSaveRegions"
		Me.btnSaveRegions.Size = New System.Drawing.Size(75, 23)
		Me.btnSaveRegions.TabIndex = 7
		Me.btnSaveRegions.Text = "Save"
		Me.btnSaveRegions.UseVisualStyleBackColor = True
		Me.gbMapInfo.Controls.Add(Me.lblRegion)
		Me.gbMapInfo.Controls.Add(Me.lblLocateRegion)
		Me.gbMapInfo.Controls.Add(Me.lblAssign)
		Me.gbMapInfo.Controls.Add(Me.lblLocateAssign)
		Me.gbMapInfo.Controls.Add(Me.lblRequest)
		Me.gbMapInfo.Controls.Add(Me.lblLocateRequest)
		Me.gbMapInfo.Controls.Add(Me.lblSubDivision)
		Me.gbMapInfo.Controls.Add(Me.lblLocateSubDivision)
		Me.gbMapInfo.Controls.Add(Me.lblCity)
		Me.gbMapInfo.Controls.Add(Me.lblLocateCity)
		Me.gbMapInfo.Controls.Add(Me.lblHouseNum)
		Me.gbMapInfo.Controls.Add(Me.lblLocateAddress)
		Me.gbMapInfo.Controls.Add(Me.lblAddress)
		Me.gbMapInfo.Location = New System.Drawing.Point(9, 54)
		Me.gbMapInfo.Name = "gbMapInfo"
		Me.gbMapInfo.Size = New System.Drawing.Size(225, 200)
		Me.gbMapInfo.TabIndex = 4
		Me.gbMapInfo.TabStop = False
		Me.gbMapInfo.Text = "Ticket Info"
		Me.gbMapInfo.Visible = False
		Me.lblRegion.AutoSize = True
		Me.lblRegion.Location = New System.Drawing.Point(101, 181)
		Me.lblRegion.Name = "lblRegion"
		Me.lblRegion.Size = New System.Drawing.Size(46, 13)
		Me.lblRegion.TabIndex = 26
		Me.lblRegion.Text = "default"
		Me.lblLocateRegion.AutoSize = True
		Me.lblLocateRegion.Location = New System.Drawing.Point(6, 181)
		Me.lblLocateRegion.Name = "lblLocateRegion"
		Me.lblLocateRegion.Size = New System.Drawing.Size(51, 13)
		Me.lblLocateRegion.TabIndex = 25
		Me.lblLocateRegion.Text = "Region:"
		Me.lblAssign.AutoSize = True
		Me.lblAssign.Location = New System.Drawing.Point(102, 46)
		Me.lblAssign.Name = "lblAssign"
		Me.lblAssign.Size = New System.Drawing.Size(46, 13)
		Me.lblAssign.TabIndex = 24
		Me.lblAssign.Text = "default"
		Me.lblLocateAssign.AutoSize = True
		Me.lblLocateAssign.Location = New System.Drawing.Point(7, 46)
		Me.lblLocateAssign.Name = "lblLocateAssign"
		Me.lblLocateAssign.Size = New System.Drawing.Size(75, 13)
		Me.lblLocateAssign.TabIndex = 23
		Me.lblLocateAssign.Text = "Assignment:"
		Me.lblRequest.AutoSize = True
		Me.lblRequest.Location = New System.Drawing.Point(102, 29)
		Me.lblRequest.Name = "lblRequest"
		Me.lblRequest.Size = New System.Drawing.Size(46, 13)
		Me.lblRequest.TabIndex = 22
		Me.lblRequest.Text = "default"
		Me.lblLocateRequest.AutoSize = True
		Me.lblLocateRequest.Location = New System.Drawing.Point(6, 29)
		Me.lblLocateRequest.Name = "lblLocateRequest"
		Me.lblLocateRequest.Size = New System.Drawing.Size(105, 13)
		Me.lblLocateRequest.TabIndex = 21
		Me.lblLocateRequest.Text = "Request Number:"
		Me.lblSubDivision.AutoSize = True
		Me.lblSubDivision.Location = New System.Drawing.Point(101, 134)
		Me.lblSubDivision.Name = "lblSubDivision"
		Me.lblSubDivision.Size = New System.Drawing.Size(46, 13)
		Me.lblSubDivision.TabIndex = 20
		Me.lblSubDivision.Text = "default"
		Me.lblLocateSubDivision.AutoSize = True
		Me.lblLocateSubDivision.Location = New System.Drawing.Point(6, 134)
		Me.lblLocateSubDivision.Name = "lblLocateSubDivision"
		Me.lblLocateSubDivision.Size = New System.Drawing.Size(76, 13)
		Me.lblLocateSubDivision.TabIndex = 19
		Me.lblLocateSubDivision.Text = "Subdivision:"
		Me.lblCity.AutoSize = True
		Me.lblCity.Location = New System.Drawing.Point(101, 117)
		Me.lblCity.Name = "lblCity"
		Me.lblCity.Size = New System.Drawing.Size(46, 13)
		Me.lblCity.TabIndex = 18
		Me.lblCity.Text = "default"
		Me.lblLocateCity.AutoSize = True
		Me.lblLocateCity.Location = New System.Drawing.Point(6, 117)
		Me.lblLocateCity.Name = "lblLocateCity"
		Me.lblLocateCity.Size = New System.Drawing.Size(32, 13)
		Me.lblLocateCity.TabIndex = 17
		Me.lblLocateCity.Text = "City:"
		Me.lblHouseNum.AutoSize = True
		Me.lblHouseNum.Location = New System.Drawing.Point(147, 100)
		Me.lblHouseNum.Name = "lblHouseNum"
		Me.lblHouseNum.Size = New System.Drawing.Size(46, 13)
		Me.lblHouseNum.TabIndex = 16
		Me.lblHouseNum.Text = "default"
		Me.lblLocateAddress.AutoSize = True
		Me.lblLocateAddress.Location = New System.Drawing.Point(5, 100)
		Me.lblLocateAddress.Name = "lblLocateAddress"
		Me.lblLocateAddress.Size = New System.Drawing.Size(56, 13)
		Me.lblLocateAddress.TabIndex = 15
		Me.lblLocateAddress.Text = "Address:"
		Me.lblAddress.AutoSize = True
		Me.lblAddress.Location = New System.Drawing.Point(102, 100)
		Me.lblAddress.Name = "lblAddress"
		Me.lblAddress.Size = New System.Drawing.Size(46, 13)
		Me.lblAddress.TabIndex = 14
		Me.lblAddress.Text = "default"
		Me.wbMap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.wbMap.Location = New System.Drawing.Point(239, 30)
		Me.wbMap.MinimumSize = New System.Drawing.Size(20, 20)
		Me.wbMap.Name = "wbMap"
		Me.wbMap.Size = New System.Drawing.Size(746, 529)
		Me.wbMap.TabIndex = 3
		Me.btnAssignByMap.BackColor = System.Drawing.SystemColors.Control
		Me.btnAssignByMap.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnAssignByMap.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAssignByMap.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnAssignByMap.Image = CType(resources.GetObject("btnAssignByMap.Image"), System.Drawing.Image)
		Me.btnAssignByMap.Location = New System.Drawing.Point(9, 6)
		Me.btnAssignByMap.Name = "btnAssignByMap"
		Me.btnAssignByMap.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnAssignByMap.Size = New System.Drawing.Size(42, 42)
		Me.btnAssignByMap.TabIndex = 6
		Me.gridRowSummary.SetToolTip(Me.btnAssignByMap, "Assign Locates")
		Me.btnAssignByMap.UseVisualStyleBackColor = False
		Me.btnAssignByMap.Visible = False
		Me.tpCompleted.Controls.Add(Me.dgvCompleted)
		Me.tpCompleted.Controls.Add(Me.cmdManualArchive)
		Me.tpCompleted.Font = New System.Drawing.Font("Tahoma", 8.0!)
		Me.tpCompleted.Location = New System.Drawing.Point(4, 22)
		Me.tpCompleted.Name = "tpCompleted"
		Me.tpCompleted.Size = New System.Drawing.Size(992, 589)
		Me.tpCompleted.TabIndex = 9
		Me.tpCompleted.Text = "Manual Process"
		Me.tpCompleted.UseVisualStyleBackColor = True
		Me.dgvCompleted.AllowUserToAddRows = False
		Me.dgvCompleted.AllowUserToDeleteRows = False
		Me.dgvCompleted.AllowUserToOrderColumns = True
		Me.dgvCompleted.AllowUserToResizeRows = False
		DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
		DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
		Me.dgvCompleted.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
		Me.dgvCompleted.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.dgvCompleted.BackgroundColor = System.Drawing.SystemColors.Control
		Me.dgvCompleted.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
		DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvCompleted.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
		Me.dgvCompleted.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle5.BackColor = System.Drawing.Color.Silver
		DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.SteelBlue
		DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvCompleted.DefaultCellStyle = DataGridViewCellStyle5
		Me.dgvCompleted.EnableHeadersVisualStyles = False
		Me.dgvCompleted.Location = New System.Drawing.Point(8, 55)
		Me.dgvCompleted.Name = "dgvCompleted"
		Me.dgvCompleted.ReadOnly = True
		Me.dgvCompleted.RowHeadersVisible = False
		Me.dgvCompleted.RowTemplate.Height = 19
		Me.dgvCompleted.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvCompleted.ShowCellToolTips = False
		Me.dgvCompleted.Size = New System.Drawing.Size(977, 531)
		Me.dgvCompleted.TabIndex = 255
		Me.cmdManualArchive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdManualArchive.BackColor = System.Drawing.SystemColors.Control
		Me.cmdManualArchive.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdManualArchive.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdManualArchive.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdManualArchive.Location = New System.Drawing.Point(943, 7)
		Me.cmdManualArchive.Name = "cmdManualArchive"
		Me.cmdManualArchive.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdManualArchive.Size = New System.Drawing.Size(42, 42)
		Me.cmdManualArchive.TabIndex = 23
		Me.gridRowSummary.SetToolTip(Me.cmdManualArchive, "Archive Tickets")
		Me.cmdManualArchive.UseVisualStyleBackColor = False
		Me.tpFaxCheck.Controls.Add(Me.dgvFaxed)
		Me.tpFaxCheck.Controls.Add(Me.dgvFaxCheck)
		Me.tpFaxCheck.Controls.Add(Me.Label13)
		Me.tpFaxCheck.Controls.Add(Me.Label30)
		Me.tpFaxCheck.Controls.Add(Me.Label29)
		Me.tpFaxCheck.Controls.Add(Me.dateFaxCheck)
		Me.tpFaxCheck.Font = New System.Drawing.Font("Tahoma", 8.0!)
		Me.tpFaxCheck.Location = New System.Drawing.Point(4, 22)
		Me.tpFaxCheck.Name = "tpFaxCheck"
		Me.tpFaxCheck.Size = New System.Drawing.Size(992, 589)
		Me.tpFaxCheck.TabIndex = 10
		Me.tpFaxCheck.Text = "Fax Check"
		Me.tpFaxCheck.UseVisualStyleBackColor = True
		Me.dgvFaxed.AllowUserToAddRows = False
		Me.dgvFaxed.AllowUserToDeleteRows = False
		Me.dgvFaxed.AllowUserToOrderColumns = True
		Me.dgvFaxed.AllowUserToResizeRows = False
		DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
		DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
		Me.dgvFaxed.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
		Me.dgvFaxed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.dgvFaxed.BackgroundColor = System.Drawing.SystemColors.Control
		Me.dgvFaxed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
		DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvFaxed.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
		Me.dgvFaxed.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.dgvFaxed.ContextMenuStrip = Me.CMSCellRightClick
		DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle8.BackColor = System.Drawing.Color.Silver
		DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.SteelBlue
		DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvFaxed.DefaultCellStyle = DataGridViewCellStyle8
		Me.dgvFaxed.EnableHeadersVisualStyles = False
		Me.dgvFaxed.Location = New System.Drawing.Point(8, 296)
		Me.dgvFaxed.Name = "dgvFaxed"
		Me.dgvFaxed.ReadOnly = True
		Me.dgvFaxed.RowHeadersVisible = False
		Me.dgvFaxed.RowTemplate.Height = 19
		Me.dgvFaxed.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvFaxed.ShowCellToolTips = False
		Me.dgvFaxed.Size = New System.Drawing.Size(976, 290)
		Me.dgvFaxed.TabIndex = 256
		Me.dgvFaxCheck.AllowUserToAddRows = False
		Me.dgvFaxCheck.AllowUserToDeleteRows = False
		Me.dgvFaxCheck.AllowUserToOrderColumns = True
		Me.dgvFaxCheck.AllowUserToResizeRows = False
		DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
		DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
		Me.dgvFaxCheck.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
		Me.dgvFaxCheck.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgvFaxCheck.BackgroundColor = System.Drawing.SystemColors.Control
		Me.dgvFaxCheck.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
		DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvFaxCheck.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
		Me.dgvFaxCheck.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.dgvFaxCheck.ContextMenuStrip = Me.CMSCellRightClick
		DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle11.BackColor = System.Drawing.Color.Silver
		DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.SteelBlue
		DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvFaxCheck.DefaultCellStyle = DataGridViewCellStyle11
		Me.dgvFaxCheck.EnableHeadersVisualStyles = False
		Me.dgvFaxCheck.Location = New System.Drawing.Point(8, 48)
		Me.dgvFaxCheck.Name = "dgvFaxCheck"
		Me.dgvFaxCheck.ReadOnly = True
		Me.dgvFaxCheck.RowHeadersVisible = False
		Me.dgvFaxCheck.RowTemplate.Height = 19
		Me.dgvFaxCheck.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvFaxCheck.ShowCellToolTips = False
		Me.dgvFaxCheck.Size = New System.Drawing.Size(976, 218)
		Me.dgvFaxCheck.TabIndex = 255
		Me.Label13.AutoSize = True
		Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.Location = New System.Drawing.Point(576, 16)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(97, 13)
		Me.Label13.TabIndex = 5
		Me.Label13.Text = "Date Completed"
		Me.Label30.AutoSize = True
		Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label30.Location = New System.Drawing.Point(0, 280)
		Me.Label30.Name = "Label30"
		Me.Label30.Size = New System.Drawing.Size(111, 13)
		Me.Label30.TabIndex = 4
		Me.Label30.Text = "Faxed (or emailed)"
		Me.Label29.AutoSize = True
		Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label29.Location = New System.Drawing.Point(0, 32)
		Me.Label29.Name = "Label29"
		Me.Label29.Size = New System.Drawing.Size(142, 13)
		Me.Label29.TabIndex = 2
		Me.Label29.Text = "Not Faxed (nor emailed)"
		Me.dateFaxCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dateFaxCheck.Location = New System.Drawing.Point(680, 16)
		Me.dateFaxCheck.Name = "dateFaxCheck"
		Me.dateFaxCheck.Size = New System.Drawing.Size(200, 20)
		Me.dateFaxCheck.TabIndex = 1
		Me.tpMyActivityLog.BackColor = System.Drawing.Color.WhiteSmoke
		Me.tpMyActivityLog.Controls.Add(Me.Label25)
		Me.tpMyActivityLog.Controls.Add(Me.cbAutologFilter)
		Me.tpMyActivityLog.Controls.Add(Me.dgvMyActivityLog)
		Me.tpMyActivityLog.Font = New System.Drawing.Font("Tahoma", 8.0!)
		Me.tpMyActivityLog.Location = New System.Drawing.Point(4, 22)
		Me.tpMyActivityLog.Name = "tpMyActivityLog"
		Me.tpMyActivityLog.Padding = New System.Windows.Forms.Padding(3)
		Me.tpMyActivityLog.Size = New System.Drawing.Size(992, 589)
		Me.tpMyActivityLog.TabIndex = 12
		Me.tpMyActivityLog.Text = "My Activity Log"
		Me.Label25.AutoSize = True
		Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label25.Location = New System.Drawing.Point(9, 12)
		Me.Label25.Name = "Label25"
		Me.Label25.Size = New System.Drawing.Size(82, 13)
		Me.Label25.TabIndex = 2
		Me.Label25.Text = "Filter by date"
		Me.cbAutologFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbAutologFilter.FormattingEnabled = True
		Me.cbAutologFilter.Items.AddRange(New Object() {"Today Only", "This Week Only", "This Month Only", "All Autolog Entries"})
		Me.cbAutologFilter.Location = New System.Drawing.Point(9, 28)
		Me.cbAutologFilter.Name = "cbAutologFilter"
		Me.cbAutologFilter.Size = New System.Drawing.Size(169, 21)
		Me.cbAutologFilter.TabIndex = 1
		Me.dgvMyActivityLog.AllowUserToAddRows = False
		Me.dgvMyActivityLog.AllowUserToDeleteRows = False
		Me.dgvMyActivityLog.AllowUserToResizeRows = False
		DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
		DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.ControlText
		Me.dgvMyActivityLog.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
		Me.dgvMyActivityLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.dgvMyActivityLog.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
		Me.dgvMyActivityLog.BackgroundColor = System.Drawing.SystemColors.Control
		Me.dgvMyActivityLog.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
		DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvMyActivityLog.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
		Me.dgvMyActivityLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle14.BackColor = System.Drawing.Color.Silver
		DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.SteelBlue
		DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvMyActivityLog.DefaultCellStyle = DataGridViewCellStyle14
		Me.dgvMyActivityLog.EnableHeadersVisualStyles = False
		Me.dgvMyActivityLog.Location = New System.Drawing.Point(8, 55)
		Me.dgvMyActivityLog.MultiSelect = False
		Me.dgvMyActivityLog.Name = "dgvMyActivityLog"
		Me.dgvMyActivityLog.ReadOnly = True
		Me.dgvMyActivityLog.RowHeadersVisible = False
		Me.dgvMyActivityLog.RowTemplate.Height = 19
		Me.dgvMyActivityLog.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvMyActivityLog.ShowCellToolTips = False
		Me.dgvMyActivityLog.Size = New System.Drawing.Size(977, 523)
		Me.dgvMyActivityLog.TabIndex = 0
		Me.timerRefreshOverview.Interval = 120000
		Me.lblDispatchOverview_NumberUnassigned2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblDispatchOverview_NumberUnassigned2.BackColor = System.Drawing.Color.Transparent
		Me.lblDispatchOverview_NumberUnassigned2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDispatchOverview_NumberUnassigned2.Location = New System.Drawing.Point(608, 26)
		Me.lblDispatchOverview_NumberUnassigned2.Name = "lblDispatchOverview_NumberUnassigned2"
		Me.lblDispatchOverview_NumberUnassigned2.Size = New System.Drawing.Size(166, 22)
		Me.lblDispatchOverview_NumberUnassigned2.TabIndex = 13
		Me.lblDispatchOverview_NumberUnassigned2.Text = "Unassigned Emergencies:"
		Me.lblDispatchOverview_NumberUnassigned2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.txtUnassignedEmergencies.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtUnassignedEmergencies.BackColor = System.Drawing.Color.Gainsboro
		Me.txtUnassignedEmergencies.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtUnassignedEmergencies.Location = New System.Drawing.Point(776, 31)
		Me.txtUnassignedEmergencies.Multiline = True
		Me.txtUnassignedEmergencies.Name = "txtUnassignedEmergencies"
		Me.txtUnassignedEmergencies.Size = New System.Drawing.Size(40, 17)
		Me.txtUnassignedEmergencies.TabIndex = 12
		Me.lblDispatchOverview_NumberUnassigned.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblDispatchOverview_NumberUnassigned.BackColor = System.Drawing.Color.Transparent
		Me.lblDispatchOverview_NumberUnassigned.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDispatchOverview_NumberUnassigned.Location = New System.Drawing.Point(611, 5)
		Me.lblDispatchOverview_NumberUnassigned.Name = "lblDispatchOverview_NumberUnassigned"
		Me.lblDispatchOverview_NumberUnassigned.Size = New System.Drawing.Size(163, 17)
		Me.lblDispatchOverview_NumberUnassigned.TabIndex = 11
		Me.lblDispatchOverview_NumberUnassigned.Text = "Unassigned Tickets:"
		Me.lblDispatchOverview_NumberUnassigned.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.txtNumUnassigned.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtNumUnassigned.BackColor = System.Drawing.Color.Gainsboro
		Me.txtNumUnassigned.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtNumUnassigned.Location = New System.Drawing.Point(776, 5)
		Me.txtNumUnassigned.Multiline = True
		Me.txtNumUnassigned.Name = "txtNumUnassigned"
		Me.txtNumUnassigned.Size = New System.Drawing.Size(40, 17)
		Me.txtNumUnassigned.TabIndex = 10
		Me.gridRowSummary.AutoPopDelay = 10000
		Me.gridRowSummary.InitialDelay = 500
		Me.gridRowSummary.ReshowDelay = 100
		Me.gridRowSummary.ShowAlways = True
		Me.cmdViewReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdViewReports.BackColor = System.Drawing.SystemColors.Control
		Me.cmdViewReports.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdViewReports.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdViewReports.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdViewReports.Image = CType(resources.GetObject("cmdViewReports.Image"), System.Drawing.Image)
		Me.cmdViewReports.Location = New System.Drawing.Point(824, 6)
		Me.cmdViewReports.Name = "cmdViewReports"
		Me.cmdViewReports.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdViewReports.Size = New System.Drawing.Size(42, 42)
		Me.cmdViewReports.TabIndex = 29
		Me.gridRowSummary.SetToolTip(Me.cmdViewReports, "View Route Sheet")
		Me.cmdViewReports.UseVisualStyleBackColor = False
		Me.cmdViewReports.Visible = False
		Me.cmdViewStandardReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdViewStandardReport.BackColor = System.Drawing.SystemColors.Control
		Me.cmdViewStandardReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdViewStandardReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdViewStandardReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdViewStandardReport.Image = My.Resources.Resources.viewReport
		Me.cmdViewStandardReport.Location = New System.Drawing.Point(868, 6)
		Me.cmdViewStandardReport.Name = "cmdViewStandardReport"
		Me.cmdViewStandardReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdViewStandardReport.Size = New System.Drawing.Size(42, 42)
		Me.cmdViewStandardReport.TabIndex = 18
		Me.gridRowSummary.SetToolTip(Me.cmdViewStandardReport, "View Standard Reports")
		Me.cmdViewStandardReport.UseVisualStyleBackColor = False
		Me.cmdRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdRefresh.BackColor = System.Drawing.SystemColors.Control
		Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRefresh.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRefresh.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
		Me.cmdRefresh.Location = New System.Drawing.Point(912, 6)
		Me.cmdRefresh.Name = "cmdRefresh"
		Me.cmdRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRefresh.Size = New System.Drawing.Size(42, 42)
		Me.cmdRefresh.TabIndex = 8
		Me.gridRowSummary.SetToolTip(Me.cmdRefresh, "Refresh")
		Me.cmdRefresh.UseVisualStyleBackColor = False
		Me.TabPage1.Controls.Add(Me.CheckBox1)
		Me.TabPage1.Controls.Add(Me.Button1)
		Me.TabPage1.Controls.Add(Me.Label15)
		Me.TabPage1.Controls.Add(Me.Button2)
		Me.TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TabPage1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.TabPage1.Location = New System.Drawing.Point(4, 22)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Size = New System.Drawing.Size(992, 602)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "Unassigned Tickets Screen"
		Me.TabPage1.UseVisualStyleBackColor = True
		Me.CheckBox1.AutoSize = True
		Me.CheckBox1.Location = New System.Drawing.Point(706, 29)
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.Size = New System.Drawing.Size(169, 17)
		Me.CheckBox1.TabIndex = 8
		Me.CheckBox1.Text = "Enable Popup Summaries"
		Me.CheckBox1.UseVisualStyleBackColor = True
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button1.Location = New System.Drawing.Point(881, 16)
		Me.Button1.Name = "Button1"
		Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button1.Size = New System.Drawing.Size(82, 42)
		Me.Button1.TabIndex = 7
		Me.Button1.Text = "Archive Tickets"
		Me.Button1.UseVisualStyleBackColor = False
		Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.Location = New System.Drawing.Point(96, 18)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(210, 23)
		Me.Label15.TabIndex = 6
		Me.Label15.Text = "Processing Request..."
		Me.Label15.Visible = False
		Me.Button2.BackColor = System.Drawing.SystemColors.Control
		Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button2.Location = New System.Drawing.Point(8, 8)
		Me.Button2.Name = "Button2"
		Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button2.Size = New System.Drawing.Size(82, 42)
		Me.Button2.TabIndex = 5
		Me.Button2.Text = "Assign Locates"
		Me.Button2.UseVisualStyleBackColor = False
		Me.TabPage2.Controls.Add(Me.Button3)
		Me.TabPage2.Controls.Add(Me.Button4)
		Me.TabPage2.Controls.Add(Me.Button5)
		Me.TabPage2.Controls.Add(Me.Label17)
		Me.TabPage2.Location = New System.Drawing.Point(4, 22)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Size = New System.Drawing.Size(992, 602)
		Me.TabPage2.TabIndex = 3
		Me.TabPage2.Text = "Tickets (Unprocessed)"
		Me.TabPage2.UseVisualStyleBackColor = True
		Me.Button3.BackColor = System.Drawing.SystemColors.Control
		Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button3.Location = New System.Drawing.Point(804, 12)
		Me.Button3.Name = "Button3"
		Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button3.Size = New System.Drawing.Size(90, 42)
		Me.Button3.TabIndex = 8
		Me.Button3.Text = "Group Tickets Together"
		Me.Button3.UseVisualStyleBackColor = False
		Me.Button4.BackColor = System.Drawing.SystemColors.Control
		Me.Button4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button4.Location = New System.Drawing.Point(900, 12)
		Me.Button4.Name = "Button4"
		Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button4.Size = New System.Drawing.Size(90, 42)
		Me.Button4.TabIndex = 7
		Me.Button4.Text = "Set Common Appointment"
		Me.Button4.UseVisualStyleBackColor = False
		Me.Button5.BackColor = System.Drawing.SystemColors.Control
		Me.Button5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button5.Location = New System.Drawing.Point(8, 12)
		Me.Button5.Name = "Button5"
		Me.Button5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button5.Size = New System.Drawing.Size(82, 42)
		Me.Button5.TabIndex = 6
		Me.Button5.Text = "Unassign Locates"
		Me.Button5.UseVisualStyleBackColor = False
		Me.Label17.Location = New System.Drawing.Point(96, 24)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(498, 19)
		Me.Label17.TabIndex = 3
		Me.Label17.Text = "These are your tickets that are assigned to you, but you have not yet processed. "
		Me.TabPage3.Controls.Add(Me.Button6)
		Me.TabPage3.Controls.Add(Me.Button7)
		Me.TabPage3.Controls.Add(Me.Label19)
		Me.TabPage3.Controls.Add(Me.Button8)
		Me.TabPage3.Location = New System.Drawing.Point(4, 22)
		Me.TabPage3.Name = "TabPage3"
		Me.TabPage3.Size = New System.Drawing.Size(992, 602)
		Me.TabPage3.TabIndex = 4
		Me.TabPage3.Text = "Tickets (Processed)"
		Me.TabPage3.UseVisualStyleBackColor = True
		Me.Button6.BackColor = System.Drawing.SystemColors.Control
		Me.Button6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button6.Location = New System.Drawing.Point(900, 12)
		Me.Button6.Name = "Button6"
		Me.Button6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button6.Size = New System.Drawing.Size(90, 42)
		Me.Button6.TabIndex = 11
		Me.Button6.Text = "Set Common Appointment"
		Me.Button6.UseVisualStyleBackColor = False
		Me.Button7.BackColor = System.Drawing.SystemColors.Control
		Me.Button7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button7.Location = New System.Drawing.Point(804, 12)
		Me.Button7.Name = "Button7"
		Me.Button7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button7.Size = New System.Drawing.Size(90, 42)
		Me.Button7.TabIndex = 10
		Me.Button7.Text = "Group Tickets Together"
		Me.Button7.UseVisualStyleBackColor = False
		Me.Label19.Location = New System.Drawing.Point(96, 24)
		Me.Label19.Name = "Label19"
		Me.Label19.Size = New System.Drawing.Size(519, 22)
		Me.Label19.TabIndex = 9
		Me.Label19.Text = "These are tickets you have processed completely, and are now ready to reassigned."
		Me.Button8.BackColor = System.Drawing.SystemColors.Control
		Me.Button8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button8.Location = New System.Drawing.Point(8, 12)
		Me.Button8.Name = "Button8"
		Me.Button8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button8.Size = New System.Drawing.Size(82, 42)
		Me.Button8.TabIndex = 7
		Me.Button8.Text = "Reassign Locates"
		Me.Button8.UseVisualStyleBackColor = False
		Me.TabPage4.Controls.Add(Me.Button9)
		Me.TabPage4.Controls.Add(Me.Label20)
		Me.TabPage4.Controls.Add(Me.TextBox1)
		Me.TabPage4.Controls.Add(Me.Label21)
		Me.TabPage4.Controls.Add(Me.Label22)
		Me.TabPage4.Controls.Add(Me.TextBox2)
		Me.TabPage4.Controls.Add(Me.Label23)
		Me.TabPage4.Controls.Add(Me.TextBox3)
		Me.TabPage4.Controls.Add(Me.Button10)
		Me.TabPage4.Controls.Add(Me.Button11)
		Me.TabPage4.Controls.Add(Me.Button12)
		Me.TabPage4.Controls.Add(Me.Button13)
		Me.TabPage4.Controls.Add(Me.TextBox4)
		Me.TabPage4.Location = New System.Drawing.Point(4, 22)
		Me.TabPage4.Name = "TabPage4"
		Me.TabPage4.Size = New System.Drawing.Size(992, 602)
		Me.TabPage4.TabIndex = 1
		Me.TabPage4.Text = "Search Database"
		Me.TabPage4.UseVisualStyleBackColor = True
		Me.Button9.BackColor = System.Drawing.SystemColors.Control
		Me.Button9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
	End Sub
End Class
