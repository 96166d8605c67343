Partial Class frmLeadHand
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLeadHand))
        Me.cmdExit = New System.Windows.Forms.Button
        Me.lblDispatchOverview_Legend = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblDispatchOverview_Legend_Meet = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblDispatchOverview_Legend_Emergency = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblDispatchOverview_Legend_Late = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblDispatchOverview_Legend_Priority = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.tcLeadHandFunctions = New System.Windows.Forms.TabControl
        Me.tpNewAssignments = New System.Windows.Forms.TabPage
        Me.dgvLocatesToAssign = New Torrivex.CustomDataGridView
        Me.cbEnablePopupSummaries = New System.Windows.Forms.CheckBox
        Me.cmdQuickAssign = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmdAssignNewWork = New System.Windows.Forms.Button
        Me.cbTeamMembers = New System.Windows.Forms.ComboBox
        Me.dgvLocatorSummary = New Torrivex.CustomDataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tpOutstandingWork = New System.Windows.Forms.TabPage
        Me.dgvOutstandingWork = New Torrivex.CustomDataGridView
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdReassignOutstandingWork = New System.Windows.Forms.Button
        Me.tpTeamPerformance = New System.Windows.Forms.TabPage
        Me.calTeamPerformanceEndDate = New Calendar
        Me.calTeamPerformanceStartDate = New Calendar
        Me.cmdRegnerateEval = New System.Windows.Forms.Button
        Me.cmdExportToExcel = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbHamilton = New System.Windows.Forms.RadioButton
        Me.rbNiagara = New System.Windows.Forms.RadioButton
        Me.rbMyTeam = New System.Windows.Forms.RadioButton
        Me.rbAllLocators = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.dgvTeamSummary = New Torrivex.CustomDataGridView
        Me.Title = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NumRequests = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LacUnits = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NonLacUnits = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NumLates = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvTeamGraph = New Torrivex.CustomDataGridView
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvAllLeadHandSummary = New Torrivex.CustomDataGridView
        Me.Area = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Num = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Lates = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Day1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Day2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Day3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Day4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Day5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tpLocatorPerformance = New System.Windows.Forms.TabPage
        Me.calExcavationDate = New Calendar
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.dgvLocatorPerformance = New Torrivex.CustomDataGridView
        Me.dgvLocatorRouteSheet = New Torrivex.CustomDataGridView
        Me.dgvLocatorStatistics = New Torrivex.CustomDataGridView
        Me.dgvCurrentOutstandingWork = New Torrivex.CustomDataGridView
        Me.tpMap = New System.Windows.Forms.TabPage
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtMapLocateInfo = New System.Windows.Forms.TextBox
        Me.cmdAssignFromMap = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.cbMapTeamMembers = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtLocateAreaDesc = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CMSDataGridView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.lblDispatchOverview_Legend.SuspendLayout()
        Me.tcLeadHandFunctions.SuspendLayout()
        Me.tpNewAssignments.SuspendLayout()
        CType(Me.dgvLocatesToAssign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLocatorSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOutstandingWork.SuspendLayout()
        CType(Me.dgvOutstandingWork, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpTeamPerformance.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvTeamSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvTeamGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAllLeadHandSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpLocatorPerformance.SuspendLayout()
        CType(Me.dgvLocatorPerformance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLocatorRouteSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLocatorStatistics, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCurrentOutstandingWork, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpMap.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = My.Resources.Resources._exit
        Me.cmdExit.Location = New System.Drawing.Point(961, 6)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(42, 42)
        Me.cmdExit.TabIndex = 4
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'lblDispatchOverview_Legend
        '
        Me.lblDispatchOverview_Legend.Controls.Add(Me.Label1)
        Me.lblDispatchOverview_Legend.Controls.Add(Me.Label2)
        Me.lblDispatchOverview_Legend.Controls.Add(Me.lblDispatchOverview_Legend_Meet)
        Me.lblDispatchOverview_Legend.Controls.Add(Me.Label16)
        Me.lblDispatchOverview_Legend.Controls.Add(Me.lblDispatchOverview_Legend_Emergency)
        Me.lblDispatchOverview_Legend.Controls.Add(Me.Label12)
        Me.lblDispatchOverview_Legend.Controls.Add(Me.lblDispatchOverview_Legend_Late)
        Me.lblDispatchOverview_Legend.Controls.Add(Me.Label9)
        Me.lblDispatchOverview_Legend.Controls.Add(Me.lblDispatchOverview_Legend_Priority)
        Me.lblDispatchOverview_Legend.Controls.Add(Me.Label18)
        Me.lblDispatchOverview_Legend.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDispatchOverview_Legend.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDispatchOverview_Legend.Location = New System.Drawing.Point(8, 2)
        Me.lblDispatchOverview_Legend.Name = "lblDispatchOverview_Legend"
        Me.lblDispatchOverview_Legend.Size = New System.Drawing.Size(703, 38)
        Me.lblDispatchOverview_Legend.TabIndex = 8
        Me.lblDispatchOverview_Legend.TabStop = False
        Me.lblDispatchOverview_Legend.Text = "Legend"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(618, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 18)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Completed"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(552, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 12)
        Me.Label2.TabIndex = 16
        '
        'lblDispatchOverview_Legend_Meet
        '
        Me.lblDispatchOverview_Legend_Meet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDispatchOverview_Legend_Meet.ForeColor = System.Drawing.Color.Black
        Me.lblDispatchOverview_Legend_Meet.Location = New System.Drawing.Point(446, 18)
        Me.lblDispatchOverview_Legend_Meet.Name = "lblDispatchOverview_Legend_Meet"
        Me.lblDispatchOverview_Legend_Meet.Size = New System.Drawing.Size(100, 18)
        Me.lblDispatchOverview_Legend_Meet.TabIndex = 12
        Me.lblDispatchOverview_Legend_Meet.Text = "Meet Requested"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Green
        Me.Label16.Location = New System.Drawing.Point(380, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 12)
        Me.Label16.TabIndex = 11
        '
        'lblDispatchOverview_Legend_Emergency
        '
        Me.lblDispatchOverview_Legend_Emergency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDispatchOverview_Legend_Emergency.ForeColor = System.Drawing.Color.Black
        Me.lblDispatchOverview_Legend_Emergency.Location = New System.Drawing.Point(172, 18)
        Me.lblDispatchOverview_Legend_Emergency.Name = "lblDispatchOverview_Legend_Emergency"
        Me.lblDispatchOverview_Legend_Emergency.Size = New System.Drawing.Size(78, 18)
        Me.lblDispatchOverview_Legend_Emergency.TabIndex = 10
        Me.lblDispatchOverview_Legend_Emergency.Text = "Emergency"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Yellow
        Me.Label12.Location = New System.Drawing.Point(106, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 12)
        Me.Label12.TabIndex = 9
        '
        'lblDispatchOverview_Legend_Late
        '
        Me.lblDispatchOverview_Legend_Late.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDispatchOverview_Legend_Late.ForeColor = System.Drawing.Color.Black
        Me.lblDispatchOverview_Legend_Late.Location = New System.Drawing.Point(72, 18)
        Me.lblDispatchOverview_Legend_Late.Name = "lblDispatchOverview_Legend_Late"
        Me.lblDispatchOverview_Legend_Late.Size = New System.Drawing.Size(73, 11)
        Me.lblDispatchOverview_Legend_Late.TabIndex = 8
        Me.lblDispatchOverview_Legend_Late.Text = "Late"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(6, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 12)
        Me.Label9.TabIndex = 7
        '
        'lblDispatchOverview_Legend_Priority
        '
        Me.lblDispatchOverview_Legend_Priority.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDispatchOverview_Legend_Priority.ForeColor = System.Drawing.Color.Black
        Me.lblDispatchOverview_Legend_Priority.Location = New System.Drawing.Point(306, 18)
        Me.lblDispatchOverview_Legend_Priority.Name = "lblDispatchOverview_Legend_Priority"
        Me.lblDispatchOverview_Legend_Priority.Size = New System.Drawing.Size(78, 18)
        Me.lblDispatchOverview_Legend_Priority.TabIndex = 15
        Me.lblDispatchOverview_Legend_Priority.Text = "Priority Call"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(240, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(60, 12)
        Me.Label18.TabIndex = 14
        '
        'tcLeadHandFunctions
        '
        Me.tcLeadHandFunctions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcLeadHandFunctions.Controls.Add(Me.tpNewAssignments)
        Me.tcLeadHandFunctions.Controls.Add(Me.tpOutstandingWork)
        Me.tcLeadHandFunctions.Controls.Add(Me.tpTeamPerformance)
        Me.tcLeadHandFunctions.Controls.Add(Me.tpLocatorPerformance)
        Me.tcLeadHandFunctions.Controls.Add(Me.tpMap)
        Me.tcLeadHandFunctions.Location = New System.Drawing.Point(8, 51)
        Me.tcLeadHandFunctions.Name = "tcLeadHandFunctions"
        Me.tcLeadHandFunctions.SelectedIndex = 0
        Me.tcLeadHandFunctions.Size = New System.Drawing.Size(999, 635)
        Me.tcLeadHandFunctions.TabIndex = 9
        '
        'tpNewAssignments
        '
        Me.tpNewAssignments.BackColor = System.Drawing.Color.Transparent
        Me.tpNewAssignments.Controls.Add(Me.dgvLocatesToAssign)
        Me.tpNewAssignments.Controls.Add(Me.cbEnablePopupSummaries)
        Me.tpNewAssignments.Controls.Add(Me.cmdQuickAssign)
        Me.tpNewAssignments.Controls.Add(Me.Label15)
        Me.tpNewAssignments.Controls.Add(Me.cmdAssignNewWork)
        Me.tpNewAssignments.Controls.Add(Me.cbTeamMembers)
        Me.tpNewAssignments.Controls.Add(Me.dgvLocatorSummary)
        Me.tpNewAssignments.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpNewAssignments.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tpNewAssignments.Location = New System.Drawing.Point(4, 22)
        Me.tpNewAssignments.Name = "tpNewAssignments"
        Me.tpNewAssignments.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNewAssignments.Size = New System.Drawing.Size(991, 609)
        Me.tpNewAssignments.TabIndex = 0
        Me.tpNewAssignments.Text = "New Work"
        Me.tpNewAssignments.UseVisualStyleBackColor = True
        '
        'dgvLocatesToAssign
        '
        Me.dgvLocatesToAssign.AllowUserToAddRows = False
        Me.dgvLocatesToAssign.AllowUserToDeleteRows = False
        Me.dgvLocatesToAssign.AllowUserToOrderColumns = True
        Me.dgvLocatesToAssign.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvLocatesToAssign.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLocatesToAssign.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLocatesToAssign.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvLocatesToAssign.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatesToAssign.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLocatesToAssign.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatesToAssign.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvLocatesToAssign.EnableHeadersVisualStyles = False
        Me.dgvLocatesToAssign.Location = New System.Drawing.Point(7, 54)
        Me.dgvLocatesToAssign.Name = "dgvLocatesToAssign"
        Me.dgvLocatesToAssign.ReadOnly = True
        Me.dgvLocatesToAssign.RowHeadersVisible = False
        Me.dgvLocatesToAssign.RowTemplate.Height = 19
        Me.dgvLocatesToAssign.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLocatesToAssign.ShowCellToolTips = False
        Me.dgvLocatesToAssign.Size = New System.Drawing.Size(796, 549)
        Me.dgvLocatesToAssign.TabIndex = 254
        '
        'cbEnablePopupSummaries
        '
        Me.cbEnablePopupSummaries.AutoSize = True
        Me.cbEnablePopupSummaries.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEnablePopupSummaries.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cbEnablePopupSummaries.Location = New System.Drawing.Point(638, 29)
        Me.cbEnablePopupSummaries.Name = "cbEnablePopupSummaries"
        Me.cbEnablePopupSummaries.Size = New System.Drawing.Size(169, 17)
        Me.cbEnablePopupSummaries.TabIndex = 13
        Me.cbEnablePopupSummaries.Text = "Enable Popup Summaries"
        Me.cbEnablePopupSummaries.UseVisualStyleBackColor = True
        Me.cbEnablePopupSummaries.Visible = False
        '
        'cmdQuickAssign
        '
        Me.cmdQuickAssign.BackColor = System.Drawing.SystemColors.Control
        Me.cmdQuickAssign.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdQuickAssign.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuickAssign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdQuickAssign.Location = New System.Drawing.Point(550, 6)
        Me.cmdQuickAssign.Name = "cmdQuickAssign"
        Me.cmdQuickAssign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQuickAssign.Size = New System.Drawing.Size(82, 42)
        Me.cmdQuickAssign.TabIndex = 12
        Me.cmdQuickAssign.Text = "&Quick Assign"
        Me.cmdQuickAssign.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(252, 13)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(133, 23)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "Team Member:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAssignNewWork
        '
        Me.cmdAssignNewWork.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAssignNewWork.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAssignNewWork.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAssignNewWork.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAssignNewWork.Location = New System.Drawing.Point(7, 6)
        Me.cmdAssignNewWork.Name = "cmdAssignNewWork"
        Me.cmdAssignNewWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAssignNewWork.Size = New System.Drawing.Size(82, 42)
        Me.cmdAssignNewWork.TabIndex = 8
        Me.cmdAssignNewWork.Text = "Assign Locates"
        Me.cmdAssignNewWork.UseVisualStyleBackColor = False
        '
        'cbTeamMembers
        '
        Me.cbTeamMembers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTeamMembers.Location = New System.Drawing.Point(388, 15)
        Me.cbTeamMembers.Name = "cbTeamMembers"
        Me.cbTeamMembers.Size = New System.Drawing.Size(156, 21)
        Me.cbTeamMembers.TabIndex = 9
        '
        'dgvLocatorSummary
        '
        Me.dgvLocatorSummary.AllowUserToAddRows = False
        Me.dgvLocatorSummary.AllowUserToDeleteRows = False
        Me.dgvLocatorSummary.AllowUserToResizeColumns = False
        Me.dgvLocatorSummary.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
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
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatorSummary.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvLocatorSummary.EnableHeadersVisualStyles = False
        Me.dgvLocatorSummary.Location = New System.Drawing.Point(809, 6)
        Me.dgvLocatorSummary.Name = "dgvLocatorSummary"
        Me.dgvLocatorSummary.ReadOnly = True
        Me.dgvLocatorSummary.RowHeadersVisible = False
        Me.dgvLocatorSummary.RowTemplate.Height = 19
        Me.dgvLocatorSummary.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLocatorSummary.ShowCellToolTips = False
        Me.dgvLocatorSummary.Size = New System.Drawing.Size(176, 597)
        Me.dgvLocatorSummary.TabIndex = 253
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.FillWeight = 50.0!
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.FillWeight = 50.0!
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'tpOutstandingWork
        '
        Me.tpOutstandingWork.BackColor = System.Drawing.Color.Transparent
        Me.tpOutstandingWork.Controls.Add(Me.dgvOutstandingWork)
        Me.tpOutstandingWork.Controls.Add(Me.Label3)
        Me.tpOutstandingWork.Controls.Add(Me.cmdReassignOutstandingWork)
        Me.tpOutstandingWork.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpOutstandingWork.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tpOutstandingWork.Location = New System.Drawing.Point(4, 22)
        Me.tpOutstandingWork.Name = "tpOutstandingWork"
        Me.tpOutstandingWork.Size = New System.Drawing.Size(991, 609)
        Me.tpOutstandingWork.TabIndex = 4
        Me.tpOutstandingWork.Text = "Assigned Work"
        Me.tpOutstandingWork.UseVisualStyleBackColor = True
        '
        'dgvOutstandingWork
        '
        Me.dgvOutstandingWork.AllowUserToAddRows = False
        Me.dgvOutstandingWork.AllowUserToDeleteRows = False
        Me.dgvOutstandingWork.AllowUserToOrderColumns = True
        Me.dgvOutstandingWork.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvOutstandingWork.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvOutstandingWork.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvOutstandingWork.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvOutstandingWork.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvOutstandingWork.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvOutstandingWork.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvOutstandingWork.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvOutstandingWork.EnableHeadersVisualStyles = False
        Me.dgvOutstandingWork.Location = New System.Drawing.Point(7, 54)
        Me.dgvOutstandingWork.Name = "dgvOutstandingWork"
        Me.dgvOutstandingWork.ReadOnly = True
        Me.dgvOutstandingWork.RowHeadersVisible = False
        Me.dgvOutstandingWork.RowTemplate.Height = 19
        Me.dgvOutstandingWork.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOutstandingWork.ShowCellToolTips = False
        Me.dgvOutstandingWork.Size = New System.Drawing.Size(975, 549)
        Me.dgvOutstandingWork.TabIndex = 253
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkRed
        Me.Label3.Location = New System.Drawing.Point(101, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(210, 23)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Outstanding Work"
        Me.Label3.Visible = False
        '
        'cmdReassignOutstandingWork
        '
        Me.cmdReassignOutstandingWork.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReassignOutstandingWork.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReassignOutstandingWork.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReassignOutstandingWork.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReassignOutstandingWork.Location = New System.Drawing.Point(7, 6)
        Me.cmdReassignOutstandingWork.Name = "cmdReassignOutstandingWork"
        Me.cmdReassignOutstandingWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReassignOutstandingWork.Size = New System.Drawing.Size(82, 42)
        Me.cmdReassignOutstandingWork.TabIndex = 7
        Me.cmdReassignOutstandingWork.Text = "Reassign Locates"
        Me.cmdReassignOutstandingWork.UseVisualStyleBackColor = False
        '
        'tpTeamPerformance
        '
        Me.tpTeamPerformance.BackColor = System.Drawing.Color.Transparent
        Me.tpTeamPerformance.Controls.Add(Me.calTeamPerformanceEndDate)
        Me.tpTeamPerformance.Controls.Add(Me.calTeamPerformanceStartDate)
        Me.tpTeamPerformance.Controls.Add(Me.cmdRegnerateEval)
        Me.tpTeamPerformance.Controls.Add(Me.cmdExportToExcel)
        Me.tpTeamPerformance.Controls.Add(Me.Panel1)
        Me.tpTeamPerformance.Controls.Add(Me.Label7)
        Me.tpTeamPerformance.Controls.Add(Me.Label6)
        Me.tpTeamPerformance.Controls.Add(Me.Label5)
        Me.tpTeamPerformance.Controls.Add(Me.dgvTeamSummary)
        Me.tpTeamPerformance.Controls.Add(Me.dgvTeamGraph)
        Me.tpTeamPerformance.Controls.Add(Me.dgvAllLeadHandSummary)
        Me.tpTeamPerformance.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpTeamPerformance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tpTeamPerformance.Location = New System.Drawing.Point(4, 22)
        Me.tpTeamPerformance.Name = "tpTeamPerformance"
        Me.tpTeamPerformance.Size = New System.Drawing.Size(991, 609)
        Me.tpTeamPerformance.TabIndex = 3
        Me.tpTeamPerformance.Text = "Team Performance"
        Me.tpTeamPerformance.UseVisualStyleBackColor = True
        '
        'calTeamPerformanceEndDate
        '
        Me.calTeamPerformanceEndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calTeamPerformanceEndDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calTeamPerformanceEndDate.Location = New System.Drawing.Point(666, 25)
        Me.calTeamPerformanceEndDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calTeamPerformanceEndDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calTeamPerformanceEndDate.Name = "calTeamPerformanceEndDate"
        Me.calTeamPerformanceEndDate.SelectedDate = New Date(2012, 4, 4, 14, 23, 23, 293)
        Me.calTeamPerformanceEndDate.Size = New System.Drawing.Size(210, 168)
        Me.calTeamPerformanceEndDate.TabIndex = 259
        '
        'calTeamPerformanceStartDate
        '
        Me.calTeamPerformanceStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calTeamPerformanceStartDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calTeamPerformanceStartDate.Location = New System.Drawing.Point(452, 25)
        Me.calTeamPerformanceStartDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calTeamPerformanceStartDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calTeamPerformanceStartDate.Name = "calTeamPerformanceStartDate"
        Me.calTeamPerformanceStartDate.SelectedDate = New Date(2012, 4, 4, 14, 23, 8, 988)
        Me.calTeamPerformanceStartDate.Size = New System.Drawing.Size(210, 168)
        Me.calTeamPerformanceStartDate.TabIndex = 258
        '
        'cmdRegnerateEval
        '
        Me.cmdRegnerateEval.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRegnerateEval.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRegnerateEval.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegnerateEval.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegnerateEval.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegnerateEval.Image = My.Resources.Resources.markAsProcessed
        Me.cmdRegnerateEval.Location = New System.Drawing.Point(927, 151)
        Me.cmdRegnerateEval.Name = "cmdRegnerateEval"
        Me.cmdRegnerateEval.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegnerateEval.Size = New System.Drawing.Size(42, 42)
        Me.cmdRegnerateEval.TabIndex = 257
        Me.cmdRegnerateEval.UseVisualStyleBackColor = False
        '
        'cmdExportToExcel
        '
        Me.cmdExportToExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExportToExcel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExportToExcel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExportToExcel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportToExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExportToExcel.Image = My.Resources.Resources.archieve
        Me.cmdExportToExcel.Location = New System.Drawing.Point(878, 151)
        Me.cmdExportToExcel.Name = "cmdExportToExcel"
        Me.cmdExportToExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExportToExcel.Size = New System.Drawing.Size(42, 42)
        Me.cmdExportToExcel.TabIndex = 201
        Me.cmdExportToExcel.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbHamilton)
        Me.Panel1.Controls.Add(Me.rbNiagara)
        Me.Panel1.Controls.Add(Me.rbMyTeam)
        Me.Panel1.Controls.Add(Me.rbAllLocators)
        Me.Panel1.Location = New System.Drawing.Point(878, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(110, 125)
        Me.Panel1.TabIndex = 256
        '
        'rbHamilton
        '
        Me.rbHamilton.AutoSize = True
        Me.rbHamilton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbHamilton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.rbHamilton.Location = New System.Drawing.Point(5, 49)
        Me.rbHamilton.Name = "rbHamilton"
        Me.rbHamilton.Size = New System.Drawing.Size(74, 17)
        Me.rbHamilton.TabIndex = 3
        Me.rbHamilton.TabStop = True
        Me.rbHamilton.Text = "Hamilton"
        Me.rbHamilton.UseVisualStyleBackColor = True
        '
        'rbNiagara
        '
        Me.rbNiagara.AutoSize = True
        Me.rbNiagara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbNiagara.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.rbNiagara.Location = New System.Drawing.Point(5, 26)
        Me.rbNiagara.Name = "rbNiagara"
        Me.rbNiagara.Size = New System.Drawing.Size(69, 17)
        Me.rbNiagara.TabIndex = 2
        Me.rbNiagara.TabStop = True
        Me.rbNiagara.Text = "Niagara"
        Me.rbNiagara.UseVisualStyleBackColor = True
        '
        'rbMyTeam
        '
        Me.rbMyTeam.AutoSize = True
        Me.rbMyTeam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMyTeam.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.rbMyTeam.Location = New System.Drawing.Point(5, 72)
        Me.rbMyTeam.Name = "rbMyTeam"
        Me.rbMyTeam.Size = New System.Drawing.Size(76, 17)
        Me.rbMyTeam.TabIndex = 1
        Me.rbMyTeam.TabStop = True
        Me.rbMyTeam.Text = "My Team"
        Me.rbMyTeam.UseVisualStyleBackColor = True
        Me.rbMyTeam.Visible = False
        '
        'rbAllLocators
        '
        Me.rbAllLocators.AutoSize = True
        Me.rbAllLocators.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAllLocators.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.rbAllLocators.Location = New System.Drawing.Point(5, 3)
        Me.rbAllLocators.Name = "rbAllLocators"
        Me.rbAllLocators.Size = New System.Drawing.Size(92, 17)
        Me.rbAllLocators.TabIndex = 0
        Me.rbAllLocators.TabStop = True
        Me.rbAllLocators.Text = "All Locators"
        Me.rbAllLocators.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(3, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Summary"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(453, 207)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(157, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Breakdown of Outstanding"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(0, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(158, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Recent Team Performance"
        '
        'dgvTeamSummary
        '
        Me.dgvTeamSummary.AllowUserToAddRows = False
        Me.dgvTeamSummary.AllowUserToDeleteRows = False
        Me.dgvTeamSummary.AllowUserToResizeColumns = False
        Me.dgvTeamSummary.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvTeamSummary.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvTeamSummary.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvTeamSummary.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTeamSummary.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvTeamSummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTeamSummary.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Title, Me.NumRequests, Me.LacUnits, Me.NonLacUnits, Me.NumLates})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTeamSummary.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgvTeamSummary.EnableHeadersVisualStyles = False
        Me.dgvTeamSummary.Location = New System.Drawing.Point(3, 25)
        Me.dgvTeamSummary.Name = "dgvTeamSummary"
        Me.dgvTeamSummary.ReadOnly = True
        Me.dgvTeamSummary.RowHeadersVisible = False
        Me.dgvTeamSummary.RowTemplate.Height = 19
        Me.dgvTeamSummary.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTeamSummary.ShowCellToolTips = False
        Me.dgvTeamSummary.Size = New System.Drawing.Size(445, 66)
        Me.dgvTeamSummary.TabIndex = 260
        '
        'Title
        '
        Me.Title.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Title.FillWeight = 20.0!
        Me.Title.HeaderText = "Name"
        Me.Title.Name = "Title"
        Me.Title.ReadOnly = True
        '
        'NumRequests
        '
        Me.NumRequests.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NumRequests.FillWeight = 20.0!
        Me.NumRequests.HeaderText = "NumRequests"
        Me.NumRequests.Name = "NumRequests"
        Me.NumRequests.ReadOnly = True
        '
        'LacUnits
        '
        Me.LacUnits.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.LacUnits.FillWeight = 20.0!
        Me.LacUnits.HeaderText = "LacUnits"
        Me.LacUnits.Name = "LacUnits"
        Me.LacUnits.ReadOnly = True
        '
        'NonLacUnits
        '
        Me.NonLacUnits.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NonLacUnits.FillWeight = 20.0!
        Me.NonLacUnits.HeaderText = "NonLacUnits"
        Me.NonLacUnits.Name = "NonLacUnits"
        Me.NonLacUnits.ReadOnly = True
        '
        'NumLates
        '
        Me.NumLates.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NumLates.FillWeight = 20.0!
        Me.NumLates.HeaderText = "NumLates"
        Me.NumLates.Name = "NumLates"
        Me.NumLates.ReadOnly = True
        '
        'dgvTeamGraph
        '
        Me.dgvTeamGraph.AllowUserToAddRows = False
        Me.dgvTeamGraph.AllowUserToDeleteRows = False
        Me.dgvTeamGraph.AllowUserToResizeColumns = False
        Me.dgvTeamGraph.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvTeamGraph.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvTeamGraph.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvTeamGraph.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvTeamGraph.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTeamGraph.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvTeamGraph.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTeamGraph.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTeamGraph.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgvTeamGraph.EnableHeadersVisualStyles = False
        Me.dgvTeamGraph.Location = New System.Drawing.Point(3, 110)
        Me.dgvTeamGraph.Name = "dgvTeamGraph"
        Me.dgvTeamGraph.ReadOnly = True
        Me.dgvTeamGraph.RowHeadersVisible = False
        Me.dgvTeamGraph.RowTemplate.Height = 19
        Me.dgvTeamGraph.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTeamGraph.ShowCellToolTips = False
        Me.dgvTeamGraph.Size = New System.Drawing.Size(445, 496)
        Me.dgvTeamGraph.TabIndex = 261
        '
        'ID
        '
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "NumRequests"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn3.HeaderText = "LacUnits"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn4.HeaderText = "NonLacUnits"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn5.HeaderText = "NumLates"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'dgvAllLeadHandSummary
        '
        Me.dgvAllLeadHandSummary.AllowUserToAddRows = False
        Me.dgvAllLeadHandSummary.AllowUserToDeleteRows = False
        Me.dgvAllLeadHandSummary.AllowUserToOrderColumns = True
        Me.dgvAllLeadHandSummary.AllowUserToResizeRows = False
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvAllLeadHandSummary.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvAllLeadHandSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAllLeadHandSummary.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvAllLeadHandSummary.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAllLeadHandSummary.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgvAllLeadHandSummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvAllLeadHandSummary.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Area, Me.Num, Me.Lates, Me.Day1, Me.Day2, Me.Day3, Me.Day4, Me.Day5})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAllLeadHandSummary.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgvAllLeadHandSummary.EnableHeadersVisualStyles = False
        Me.dgvAllLeadHandSummary.Location = New System.Drawing.Point(453, 224)
        Me.dgvAllLeadHandSummary.Name = "dgvAllLeadHandSummary"
        Me.dgvAllLeadHandSummary.ReadOnly = True
        Me.dgvAllLeadHandSummary.RowHeadersVisible = False
        Me.dgvAllLeadHandSummary.RowTemplate.Height = 19
        Me.dgvAllLeadHandSummary.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAllLeadHandSummary.ShowCellToolTips = False
        Me.dgvAllLeadHandSummary.Size = New System.Drawing.Size(516, 209)
        Me.dgvAllLeadHandSummary.TabIndex = 262
        '
        'Area
        '
        Me.Area.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Area.FillWeight = 15.0!
        Me.Area.HeaderText = "Area"
        Me.Area.MinimumWidth = 190
        Me.Area.Name = "Area"
        Me.Area.ReadOnly = True
        Me.Area.Width = 190
        '
        'Num
        '
        Me.Num.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Num.FillWeight = 16.0!
        Me.Num.HeaderText = "Num"
        Me.Num.Name = "Num"
        Me.Num.ReadOnly = True
        '
        'Lates
        '
        Me.Lates.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Lates.FillWeight = 16.0!
        Me.Lates.HeaderText = "Lates"
        Me.Lates.Name = "Lates"
        Me.Lates.ReadOnly = True
        '
        'Day1
        '
        Me.Day1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Day1.FillWeight = 16.0!
        Me.Day1.HeaderText = "1 Day"
        Me.Day1.Name = "Day1"
        Me.Day1.ReadOnly = True
        '
        'Day2
        '
        Me.Day2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Day2.FillWeight = 16.0!
        Me.Day2.HeaderText = "2 Day"
        Me.Day2.Name = "Day2"
        Me.Day2.ReadOnly = True
        '
        'Day3
        '
        Me.Day3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Day3.FillWeight = 16.0!
        Me.Day3.HeaderText = "3 Day"
        Me.Day3.Name = "Day3"
        Me.Day3.ReadOnly = True
        '
        'Day4
        '
        Me.Day4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Day4.FillWeight = 16.0!
        Me.Day4.HeaderText = "4 Day"
        Me.Day4.Name = "Day4"
        Me.Day4.ReadOnly = True
        '
        'Day5
        '
        Me.Day5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Day5.FillWeight = 16.0!
        Me.Day5.HeaderText = "5 Day"
        Me.Day5.Name = "Day5"
        Me.Day5.ReadOnly = True
        '
        'tpLocatorPerformance
        '
        Me.tpLocatorPerformance.BackColor = System.Drawing.Color.Transparent
        Me.tpLocatorPerformance.Controls.Add(Me.calExcavationDate)
        Me.tpLocatorPerformance.Controls.Add(Me.ComboBox1)
        Me.tpLocatorPerformance.Controls.Add(Me.Label14)
        Me.tpLocatorPerformance.Controls.Add(Me.Label13)
        Me.tpLocatorPerformance.Controls.Add(Me.Label11)
        Me.tpLocatorPerformance.Controls.Add(Me.Label10)
        Me.tpLocatorPerformance.Controls.Add(Me.Label8)
        Me.tpLocatorPerformance.Controls.Add(Me.dgvLocatorPerformance)
        Me.tpLocatorPerformance.Controls.Add(Me.dgvLocatorRouteSheet)
        Me.tpLocatorPerformance.Controls.Add(Me.dgvLocatorStatistics)
        Me.tpLocatorPerformance.Controls.Add(Me.dgvCurrentOutstandingWork)
        Me.tpLocatorPerformance.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpLocatorPerformance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tpLocatorPerformance.Location = New System.Drawing.Point(4, 22)
        Me.tpLocatorPerformance.Name = "tpLocatorPerformance"
        Me.tpLocatorPerformance.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLocatorPerformance.Size = New System.Drawing.Size(991, 609)
        Me.tpLocatorPerformance.TabIndex = 1
        Me.tpLocatorPerformance.Text = "Locator Performance"
        Me.tpLocatorPerformance.UseVisualStyleBackColor = True
        '
        'calExcavationDate
        '
        Me.calExcavationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calExcavationDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calExcavationDate.Location = New System.Drawing.Point(781, 324)
        Me.calExcavationDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calExcavationDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calExcavationDate.Name = "calExcavationDate"
        Me.calExcavationDate.SelectedDate = New Date(2012, 4, 4, 14, 23, 56, 584)
        Me.calExcavationDate.Size = New System.Drawing.Size(210, 168)
        Me.calExcavationDate.TabIndex = 262
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(66, 14)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(190, 21)
        Me.ComboBox1.TabIndex = 261
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.DarkRed
        Me.Label14.Location = New System.Drawing.Point(6, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 260
        Me.Label14.Text = "Locator:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkRed
        Me.Label13.Location = New System.Drawing.Point(343, 292)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(154, 13)
        Me.Label13.TabIndex = 259
        Me.Label13.Text = "Current Outstanding Work"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkRed
        Me.Label11.Location = New System.Drawing.Point(6, 292)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 13)
        Me.Label11.TabIndex = 257
        Me.Label11.Text = "Summary"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkRed
        Me.Label10.Location = New System.Drawing.Point(6, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(182, 13)
        Me.Label10.TabIndex = 256
        Me.Label10.Text = "Recent Individual Performance"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.DarkRed
        Me.Label8.Location = New System.Drawing.Point(742, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 255
        Me.Label8.Text = "Daily Activities"
        '
        'dgvLocatorPerformance
        '
        Me.dgvLocatorPerformance.AllowUserToAddRows = False
        Me.dgvLocatorPerformance.AllowUserToDeleteRows = False
        Me.dgvLocatorPerformance.AllowUserToOrderColumns = True
        Me.dgvLocatorPerformance.AllowUserToResizeRows = False
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvLocatorPerformance.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvLocatorPerformance.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatorPerformance.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.dgvLocatorPerformance.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatorPerformance.DefaultCellStyle = DataGridViewCellStyle21
        Me.dgvLocatorPerformance.EnableHeadersVisualStyles = False
        Me.dgvLocatorPerformance.Location = New System.Drawing.Point(6, 74)
        Me.dgvLocatorPerformance.Name = "dgvLocatorPerformance"
        Me.dgvLocatorPerformance.ReadOnly = True
        Me.dgvLocatorPerformance.RowHeadersVisible = False
        Me.dgvLocatorPerformance.RowTemplate.Height = 19
        Me.dgvLocatorPerformance.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLocatorPerformance.ShowCellToolTips = False
        Me.dgvLocatorPerformance.Size = New System.Drawing.Size(733, 215)
        Me.dgvLocatorPerformance.TabIndex = 263
        '
        'dgvLocatorRouteSheet
        '
        Me.dgvLocatorRouteSheet.AllowUserToAddRows = False
        Me.dgvLocatorRouteSheet.AllowUserToDeleteRows = False
        Me.dgvLocatorRouteSheet.AllowUserToOrderColumns = True
        Me.dgvLocatorRouteSheet.AllowUserToResizeRows = False
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvLocatorRouteSheet.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle22
        Me.dgvLocatorRouteSheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLocatorRouteSheet.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatorRouteSheet.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.dgvLocatorRouteSheet.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatorRouteSheet.DefaultCellStyle = DataGridViewCellStyle24
        Me.dgvLocatorRouteSheet.EnableHeadersVisualStyles = False
        Me.dgvLocatorRouteSheet.Location = New System.Drawing.Point(745, 74)
        Me.dgvLocatorRouteSheet.Name = "dgvLocatorRouteSheet"
        Me.dgvLocatorRouteSheet.ReadOnly = True
        Me.dgvLocatorRouteSheet.RowHeadersVisible = False
        Me.dgvLocatorRouteSheet.RowTemplate.Height = 19
        Me.dgvLocatorRouteSheet.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLocatorRouteSheet.ShowCellToolTips = False
        Me.dgvLocatorRouteSheet.Size = New System.Drawing.Size(240, 344)
        Me.dgvLocatorRouteSheet.TabIndex = 264
        '
        'dgvLocatorStatistics
        '
        Me.dgvLocatorStatistics.AllowUserToAddRows = False
        Me.dgvLocatorStatistics.AllowUserToDeleteRows = False
        Me.dgvLocatorStatistics.AllowUserToOrderColumns = True
        Me.dgvLocatorStatistics.AllowUserToResizeRows = False
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvLocatorStatistics.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle25
        Me.dgvLocatorStatistics.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvLocatorStatistics.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatorStatistics.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle26
        Me.dgvLocatorStatistics.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocatorStatistics.DefaultCellStyle = DataGridViewCellStyle27
        Me.dgvLocatorStatistics.EnableHeadersVisualStyles = False
        Me.dgvLocatorStatistics.Location = New System.Drawing.Point(9, 308)
        Me.dgvLocatorStatistics.Name = "dgvLocatorStatistics"
        Me.dgvLocatorStatistics.ReadOnly = True
        Me.dgvLocatorStatistics.RowHeadersVisible = False
        Me.dgvLocatorStatistics.RowTemplate.Height = 19
        Me.dgvLocatorStatistics.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLocatorStatistics.ShowCellToolTips = False
        Me.dgvLocatorStatistics.Size = New System.Drawing.Size(331, 278)
        Me.dgvLocatorStatistics.TabIndex = 265
        '
        'dgvCurrentOutstandingWork
        '
        Me.dgvCurrentOutstandingWork.AllowUserToAddRows = False
        Me.dgvCurrentOutstandingWork.AllowUserToDeleteRows = False
        Me.dgvCurrentOutstandingWork.AllowUserToOrderColumns = True
        Me.dgvCurrentOutstandingWork.AllowUserToResizeRows = False
        DataGridViewCellStyle28.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvCurrentOutstandingWork.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle28
        Me.dgvCurrentOutstandingWork.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvCurrentOutstandingWork.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCurrentOutstandingWork.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle29
        Me.dgvCurrentOutstandingWork.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle30.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCurrentOutstandingWork.DefaultCellStyle = DataGridViewCellStyle30
        Me.dgvCurrentOutstandingWork.EnableHeadersVisualStyles = False
        Me.dgvCurrentOutstandingWork.Location = New System.Drawing.Point(346, 308)
        Me.dgvCurrentOutstandingWork.Name = "dgvCurrentOutstandingWork"
        Me.dgvCurrentOutstandingWork.ReadOnly = True
        Me.dgvCurrentOutstandingWork.RowHeadersVisible = False
        Me.dgvCurrentOutstandingWork.RowTemplate.Height = 19
        Me.dgvCurrentOutstandingWork.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCurrentOutstandingWork.ShowCellToolTips = False
        Me.dgvCurrentOutstandingWork.Size = New System.Drawing.Size(393, 278)
        Me.dgvCurrentOutstandingWork.TabIndex = 266
        '
        'tpMap
        '
        Me.tpMap.BackColor = System.Drawing.Color.Silver
        Me.tpMap.Controls.Add(Me.Label19)
        Me.tpMap.Controls.Add(Me.txtMapLocateInfo)
        Me.tpMap.Controls.Add(Me.cmdAssignFromMap)
        Me.tpMap.Controls.Add(Me.Label17)
        Me.tpMap.Controls.Add(Me.cbMapTeamMembers)
        Me.tpMap.Location = New System.Drawing.Point(4, 22)
        Me.tpMap.Name = "tpMap"
        Me.tpMap.Size = New System.Drawing.Size(991, 609)
        Me.tpMap.TabIndex = 2
        Me.tpMap.Text = "Map"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(9, 124)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(133, 14)
        Me.Label19.TabIndex = 202
        Me.Label19.Text = "Locate Info:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMapLocateInfo
        '
        Me.txtMapLocateInfo.Location = New System.Drawing.Point(10, 141)
        Me.txtMapLocateInfo.Multiline = True
        Me.txtMapLocateInfo.Name = "txtMapLocateInfo"
        Me.txtMapLocateInfo.Size = New System.Drawing.Size(131, 306)
        Me.txtMapLocateInfo.TabIndex = 201
        '
        'cmdAssignFromMap
        '
        Me.cmdAssignFromMap.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAssignFromMap.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAssignFromMap.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAssignFromMap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAssignFromMap.Image = My.Resources.Resources.addUtility
        Me.cmdAssignFromMap.Location = New System.Drawing.Point(100, 60)
        Me.cmdAssignFromMap.Name = "cmdAssignFromMap"
        Me.cmdAssignFromMap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAssignFromMap.Size = New System.Drawing.Size(42, 42)
        Me.cmdAssignFromMap.TabIndex = 201
        Me.cmdAssignFromMap.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.Location = New System.Drawing.Point(8, 7)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(133, 17)
        Me.Label17.TabIndex = 13
        Me.Label17.Text = "Team Member:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbMapTeamMembers
        '
        Me.cbMapTeamMembers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMapTeamMembers.Location = New System.Drawing.Point(10, 27)
        Me.cbMapTeamMembers.Name = "cbMapTeamMembers"
        Me.cbMapTeamMembers.Size = New System.Drawing.Size(131, 21)
        Me.cbMapTeamMembers.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(491, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 23)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Locate Area:"
        '
        'txtLocateAreaDesc
        '
        Me.txtLocateAreaDesc.AcceptsReturn = True
        Me.txtLocateAreaDesc.BackColor = System.Drawing.Color.White
        Me.txtLocateAreaDesc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLocateAreaDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLocateAreaDesc.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtLocateAreaDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLocateAreaDesc.Location = New System.Drawing.Point(610, 51)
        Me.txtLocateAreaDesc.MaxLength = 0
        Me.txtLocateAreaDesc.Name = "txtLocateAreaDesc"
        Me.txtLocateAreaDesc.ReadOnly = True
        Me.txtLocateAreaDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLocateAreaDesc.Size = New System.Drawing.Size(170, 16)
        Me.txtLocateAreaDesc.TabIndex = 200
        Me.txtLocateAreaDesc.Text = "Locate Area"
        '
        'CMSDataGridView
        '
        Me.CMSDataGridView.Name = "CMSDataGridView"
        Me.CMSDataGridView.Size = New System.Drawing.Size(153, 26)
        '
        'frmLeadHand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1006, 696)
        Me.Controls.Add(Me.txtLocateAreaDesc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tcLeadHandFunctions)
        Me.Controls.Add(Me.lblDispatchOverview_Legend)
        Me.Controls.Add(Me.cmdExit)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLeadHand"
        Me.Text = "U2 LeadHand Assignment Screen"
        Me.lblDispatchOverview_Legend.ResumeLayout(False)
        Me.tcLeadHandFunctions.ResumeLayout(False)
        Me.tpNewAssignments.ResumeLayout(False)
        Me.tpNewAssignments.PerformLayout()
        CType(Me.dgvLocatesToAssign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLocatorSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOutstandingWork.ResumeLayout(False)
        CType(Me.dgvOutstandingWork, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpTeamPerformance.ResumeLayout(False)
        Me.tpTeamPerformance.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvTeamSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvTeamGraph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAllLeadHandSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpLocatorPerformance.ResumeLayout(False)
        Me.tpLocatorPerformance.PerformLayout()
        CType(Me.dgvLocatorPerformance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLocatorRouteSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLocatorStatistics, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCurrentOutstandingWork, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpMap.ResumeLayout(False)
        Me.tpMap.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
