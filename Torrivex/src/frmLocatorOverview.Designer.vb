<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLocatorOverview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLocatorOverview))
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.txtLocator = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.tpAssignments = New System.Windows.Forms.TabPage()
		Me.dgvOutstandingWork = New Torrivex.CustomDataGridView()
		Me.tcLeadHandFunctions = New System.Windows.Forms.TabControl()
		Me.tpLocalMap = New System.Windows.Forms.TabPage()
		Me.wbMap = New System.Windows.Forms.WebBrowser()
		Me.btnNewPrivate = New System.Windows.Forms.Button()
		Me.btnDown = New System.Windows.Forms.Button()
		Me.btnUp = New System.Windows.Forms.Button()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label31 = New System.Windows.Forms.Label()
		Me.Label34 = New System.Windows.Forms.Label()
		Me.Label35 = New System.Windows.Forms.Label()
		Me.Label38 = New System.Windows.Forms.Label()
		Me.Label39 = New System.Windows.Forms.Label()
		Me.Label40 = New System.Windows.Forms.Label()
		Me.Label41 = New System.Windows.Forms.Label()
		Me.Label42 = New System.Windows.Forms.Label()
		Me.Label43 = New System.Windows.Forms.Label()
		Me.Label44 = New System.Windows.Forms.Label()
		Me.Label45 = New System.Windows.Forms.Label()
		Me.Label46 = New System.Windows.Forms.Label()
		Me.Label47 = New System.Windows.Forms.Label()
		Me.Label48 = New System.Windows.Forms.Label()
		Me.dgvLocatorSummary = New Torrivex.CustomDataGridView()
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.CMSDataGridView = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.tpAssignments.SuspendLayout()
		CType(Me.dgvOutstandingWork, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tcLeadHandFunctions.SuspendLayout()
		Me.tpLocalMap.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		CType(Me.dgvLocatorSummary, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdExit
		'
		Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Location = New System.Drawing.Point(912, 5)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(82, 42)
		Me.cmdExit.TabIndex = 4
		Me.cmdExit.Text = "Exit"
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'txtLocator
		'
		Me.txtLocator.AcceptsReturn = True
		Me.txtLocator.BackColor = System.Drawing.Color.White
		Me.txtLocator.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtLocator.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLocator.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
		Me.txtLocator.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLocator.Location = New System.Drawing.Point(695, 5)
		Me.txtLocator.MaxLength = 0
		Me.txtLocator.Name = "txtLocator"
		Me.txtLocator.ReadOnly = True
		Me.txtLocator.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLocator.Size = New System.Drawing.Size(180, 16)
		Me.txtLocator.TabIndex = 200
		Me.txtLocator.Text = "Locator"
		'
		'Label4
		'
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.DarkRed
		Me.Label4.Location = New System.Drawing.Point(610, 2)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(79, 23)
		Me.Label4.TabIndex = 10
		Me.Label4.Text = "Locator:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tpAssignments
		'
		Me.tpAssignments.BackColor = System.Drawing.Color.Transparent
		Me.tpAssignments.Controls.Add(Me.dgvOutstandingWork)
		Me.tpAssignments.Font = New System.Drawing.Font("Tahoma", 8.0!)
		Me.tpAssignments.Location = New System.Drawing.Point(4, 22)
		Me.tpAssignments.Name = "tpAssignments"
		Me.tpAssignments.Padding = New System.Windows.Forms.Padding(3)
		Me.tpAssignments.Size = New System.Drawing.Size(991, 535)
		Me.tpAssignments.TabIndex = 0
		Me.tpAssignments.Text = "Current Work"
		Me.tpAssignments.UseVisualStyleBackColor = True
		'
		'dgvOutstandingWork
		'
		Me.dgvOutstandingWork.AllowUserToAddRows = False
		Me.dgvOutstandingWork.AllowUserToDeleteRows = False
		Me.dgvOutstandingWork.AllowUserToOrderColumns = True
		Me.dgvOutstandingWork.AllowUserToResizeRows = False
		DataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
		DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlText
		Me.dgvOutstandingWork.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
		Me.dgvOutstandingWork.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgvOutstandingWork.BackgroundColor = System.Drawing.SystemColors.Control
		Me.dgvOutstandingWork.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle19.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
		DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvOutstandingWork.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
		Me.dgvOutstandingWork.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle17.BackColor = System.Drawing.Color.Silver
		DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.SteelBlue
		DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvOutstandingWork.DefaultCellStyle = DataGridViewCellStyle17
		Me.dgvOutstandingWork.EnableHeadersVisualStyles = False
		Me.dgvOutstandingWork.Location = New System.Drawing.Point(6, 6)
		Me.dgvOutstandingWork.Name = "dgvOutstandingWork"
		Me.dgvOutstandingWork.ReadOnly = True
		Me.dgvOutstandingWork.RowHeadersVisible = False
		Me.dgvOutstandingWork.RowTemplate.Height = 19
		Me.dgvOutstandingWork.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvOutstandingWork.ShowCellToolTips = False
		Me.dgvOutstandingWork.Size = New System.Drawing.Size(977, 523)
		Me.dgvOutstandingWork.TabIndex = 252
		'
		'tcLeadHandFunctions
		'
		Me.tcLeadHandFunctions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tcLeadHandFunctions.Controls.Add(Me.tpAssignments)
		Me.tcLeadHandFunctions.Controls.Add(Me.tpLocalMap)
		Me.tcLeadHandFunctions.Location = New System.Drawing.Point(8, 125)
		Me.tcLeadHandFunctions.Name = "tcLeadHandFunctions"
		Me.tcLeadHandFunctions.SelectedIndex = 0
		Me.tcLeadHandFunctions.Size = New System.Drawing.Size(999, 561)
		Me.tcLeadHandFunctions.TabIndex = 9
		'
		'tpLocalMap
		'
		Me.tpLocalMap.BackColor = System.Drawing.SystemColors.Control
		Me.tpLocalMap.Controls.Add(Me.wbMap)
		Me.tpLocalMap.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tpLocalMap.Location = New System.Drawing.Point(4, 22)
		Me.tpLocalMap.Name = "tpLocalMap"
		Me.tpLocalMap.Size = New System.Drawing.Size(991, 535)
		Me.tpLocalMap.TabIndex = 10
		Me.tpLocalMap.Text = "Map Screen"
		'
		'wbMap
		'
		Me.wbMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.wbMap.Location = New System.Drawing.Point(0, 0)
		Me.wbMap.MinimumSize = New System.Drawing.Size(20, 20)
		Me.wbMap.Name = "wbMap"
		Me.wbMap.Size = New System.Drawing.Size(991, 535)
		Me.wbMap.TabIndex = 1
		'
		'btnNewPrivate
		'
		Me.btnNewPrivate.ForeColor = System.Drawing.Color.MediumBlue
		Me.btnNewPrivate.Location = New System.Drawing.Point(270, 91)
		Me.btnNewPrivate.Name = "btnNewPrivate"
		Me.btnNewPrivate.Size = New System.Drawing.Size(127, 23)
		Me.btnNewPrivate.TabIndex = 203
		Me.btnNewPrivate.Text = "Blank Private Locate"
		Me.btnNewPrivate.UseVisualStyleBackColor = True
		'
		'btnDown
		'
		Me.btnDown.Location = New System.Drawing.Point(931, 114)
		Me.btnDown.Name = "btnDown"
		Me.btnDown.Size = New System.Drawing.Size(30, 29)
		Me.btnDown.TabIndex = 205
		Me.btnDown.Text = "d"
		Me.btnDown.UseVisualStyleBackColor = True
		Me.btnDown.Visible = False
		'
		'btnUp
		'
		Me.btnUp.Location = New System.Drawing.Point(964, 114)
		Me.btnUp.Name = "btnUp"
		Me.btnUp.Size = New System.Drawing.Size(30, 29)
		Me.btnUp.TabIndex = 204
		Me.btnUp.Text = "u"
		Me.btnUp.UseVisualStyleBackColor = True
		Me.btnUp.Visible = False
		'
		'GroupBox1
		'
		Me.GroupBox1.BackColor = System.Drawing.Color.White
		Me.GroupBox1.Controls.Add(Me.Label14)
		Me.GroupBox1.Controls.Add(Me.Label16)
		Me.GroupBox1.Controls.Add(Me.Label11)
		Me.GroupBox1.Controls.Add(Me.Label12)
		Me.GroupBox1.Controls.Add(Me.Label9)
		Me.GroupBox1.Controls.Add(Me.Label10)
		Me.GroupBox1.Controls.Add(Me.Label31)
		Me.GroupBox1.Controls.Add(Me.Label34)
		Me.GroupBox1.Controls.Add(Me.Label35)
		Me.GroupBox1.Controls.Add(Me.Label38)
		Me.GroupBox1.Controls.Add(Me.Label39)
		Me.GroupBox1.Controls.Add(Me.Label40)
		Me.GroupBox1.Controls.Add(Me.Label41)
		Me.GroupBox1.Controls.Add(Me.Label42)
		Me.GroupBox1.Controls.Add(Me.Label43)
		Me.GroupBox1.Controls.Add(Me.Label44)
		Me.GroupBox1.Controls.Add(Me.Label45)
		Me.GroupBox1.Controls.Add(Me.Label46)
		Me.GroupBox1.Controls.Add(Me.Label47)
		Me.GroupBox1.Controls.Add(Me.Label48)
		Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.GroupBox1.Location = New System.Drawing.Point(12, 5)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(385, 80)
		Me.GroupBox1.TabIndex = 206
		Me.GroupBox1.TabStop = False
		'
		'Label14
		'
		Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.ForeColor = System.Drawing.Color.Black
		Me.Label14.Location = New System.Drawing.Point(157, 63)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(127, 15)
		Me.Label14.TabIndex = 30
		Me.Label14.Text = "Revised Excavation"
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.SandyBrown
		Me.Label16.Location = New System.Drawing.Point(120, 63)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(34, 12)
		Me.Label16.TabIndex = 29
		'
		'Label11
		'
		Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.Color.Black
		Me.Label11.Location = New System.Drawing.Point(156, 11)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(85, 15)
		Me.Label11.TabIndex = 27
		Me.Label11.Text = "Sewer Lateral"
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.DeepSkyBlue
		Me.Label12.Location = New System.Drawing.Point(120, 11)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(34, 12)
		Me.Label12.TabIndex = 28
		'
		'Label9
		'
		Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.Color.Black
		Me.Label9.Location = New System.Drawing.Point(311, 29)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(68, 15)
		Me.Label9.TabIndex = 26
		Me.Label9.Text = "Planning"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Violet
		Me.Label10.Location = New System.Drawing.Point(275, 29)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(34, 12)
		Me.Label10.TabIndex = 25
		'
		'Label31
		'
		Me.Label31.BackColor = System.Drawing.Color.YellowGreen
		Me.Label31.Location = New System.Drawing.Point(275, 11)
		Me.Label31.Name = "Label31"
		Me.Label31.Size = New System.Drawing.Size(34, 12)
		Me.Label31.TabIndex = 13
		'
		'Label34
		'
		Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label34.ForeColor = System.Drawing.Color.Black
		Me.Label34.Location = New System.Drawing.Point(157, 46)
		Me.Label34.Name = "Label34"
		Me.Label34.Size = New System.Drawing.Size(127, 15)
		Me.Label34.TabIndex = 21
		Me.Label34.Text = "Assistance Required"
		'
		'Label35
		'
		Me.Label35.BackColor = System.Drawing.Color.DarkMagenta
		Me.Label35.Location = New System.Drawing.Point(120, 46)
		Me.Label35.Name = "Label35"
		Me.Label35.Size = New System.Drawing.Size(34, 12)
		Me.Label35.TabIndex = 20
		'
		'Label38
		'
		Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label38.ForeColor = System.Drawing.Color.Black
		Me.Label38.Location = New System.Drawing.Point(40, 63)
		Me.Label38.Name = "Label38"
		Me.Label38.Size = New System.Drawing.Size(68, 12)
		Me.Label38.TabIndex = 17
		Me.Label38.Text = "Completed"
		'
		'Label39
		'
		Me.Label39.BackColor = System.Drawing.Color.Blue
		Me.Label39.Location = New System.Drawing.Point(6, 63)
		Me.Label39.Name = "Label39"
		Me.Label39.Size = New System.Drawing.Size(34, 12)
		Me.Label39.TabIndex = 16
		'
		'Label40
		'
		Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label40.ForeColor = System.Drawing.Color.Black
		Me.Label40.Location = New System.Drawing.Point(311, 11)
		Me.Label40.Name = "Label40"
		Me.Label40.Size = New System.Drawing.Size(66, 18)
		Me.Label40.TabIndex = 14
		Me.Label40.Text = "Printed"
		'
		'Label41
		'
		Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label41.ForeColor = System.Drawing.Color.Black
		Me.Label41.Location = New System.Drawing.Point(156, 29)
		Me.Label41.Name = "Label41"
		Me.Label41.Size = New System.Drawing.Size(127, 18)
		Me.Label41.TabIndex = 12
		Me.Label41.Text = "Meet Requested"
		'
		'Label42
		'
		Me.Label42.BackColor = System.Drawing.Color.Green
		Me.Label42.Location = New System.Drawing.Point(120, 29)
		Me.Label42.Name = "Label42"
		Me.Label42.Size = New System.Drawing.Size(34, 12)
		Me.Label42.TabIndex = 11
		'
		'Label43
		'
		Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label43.ForeColor = System.Drawing.Color.Black
		Me.Label43.Location = New System.Drawing.Point(40, 29)
		Me.Label43.Name = "Label43"
		Me.Label43.Size = New System.Drawing.Size(78, 18)
		Me.Label43.TabIndex = 10
		Me.Label43.Text = "Emergency"
		'
		'Label44
		'
		Me.Label44.BackColor = System.Drawing.Color.Yellow
		Me.Label44.Location = New System.Drawing.Point(6, 29)
		Me.Label44.Name = "Label44"
		Me.Label44.Size = New System.Drawing.Size(34, 12)
		Me.Label44.TabIndex = 9
		'
		'Label45
		'
		Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label45.ForeColor = System.Drawing.Color.Black
		Me.Label45.Location = New System.Drawing.Point(40, 12)
		Me.Label45.Name = "Label45"
		Me.Label45.Size = New System.Drawing.Size(73, 11)
		Me.Label45.TabIndex = 8
		Me.Label45.Text = "Late"
		'
		'Label46
		'
		Me.Label46.BackColor = System.Drawing.Color.Red
		Me.Label46.Location = New System.Drawing.Point(6, 12)
		Me.Label46.Name = "Label46"
		Me.Label46.Size = New System.Drawing.Size(34, 12)
		Me.Label46.TabIndex = 7
		'
		'Label47
		'
		Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label47.ForeColor = System.Drawing.Color.Black
		Me.Label47.Location = New System.Drawing.Point(40, 46)
		Me.Label47.Name = "Label47"
		Me.Label47.Size = New System.Drawing.Size(78, 15)
		Me.Label47.TabIndex = 15
		Me.Label47.Text = "Priority Call"
		'
		'Label48
		'
		Me.Label48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Label48.Location = New System.Drawing.Point(6, 46)
		Me.Label48.Name = "Label48"
		Me.Label48.Size = New System.Drawing.Size(34, 12)
		Me.Label48.TabIndex = 14
		'
		'dgvLocatorSummary
		'
		Me.dgvLocatorSummary.AllowUserToAddRows = False
		Me.dgvLocatorSummary.AllowUserToDeleteRows = False
		Me.dgvLocatorSummary.AllowUserToResizeColumns = False
		Me.dgvLocatorSummary.AllowUserToResizeRows = False
		DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
		DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.ControlText
		Me.dgvLocatorSummary.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle18
		Me.dgvLocatorSummary.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
		Me.dgvLocatorSummary.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
		Me.dgvLocatorSummary.BackgroundColor = System.Drawing.Color.GhostWhite
		Me.dgvLocatorSummary.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
		DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgvLocatorSummary.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
		Me.dgvLocatorSummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgvLocatorSummary.ColumnHeadersVisible = False
		Me.dgvLocatorSummary.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
		DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.0!)
		DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.SteelBlue
		DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.dgvLocatorSummary.DefaultCellStyle = DataGridViewCellStyle13
		Me.dgvLocatorSummary.EnableHeadersVisualStyles = False
		Me.dgvLocatorSummary.Location = New System.Drawing.Point(403, 11)
		Me.dgvLocatorSummary.MultiSelect = False
		Me.dgvLocatorSummary.Name = "dgvLocatorSummary"
		Me.dgvLocatorSummary.ReadOnly = True
		Me.dgvLocatorSummary.RowHeadersVisible = False
		DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.dgvLocatorSummary.RowsDefaultCellStyle = DataGridViewCellStyle14
		Me.dgvLocatorSummary.RowTemplate.Height = 19
		Me.dgvLocatorSummary.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
		Me.dgvLocatorSummary.ShowCellToolTips = False
		Me.dgvLocatorSummary.Size = New System.Drawing.Size(192, 103)
		Me.dgvLocatorSummary.TabIndex = 268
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
		Me.Column2.MinimumWidth = 30
		Me.Column2.Name = "Column2"
		Me.Column2.ReadOnly = True
		'
		'CMSDataGridView
		'
		Me.CMSDataGridView.ImageScalingSize = New System.Drawing.Size(20, 20)
		Me.CMSDataGridView.Name = "CMSDataGridView"
		Me.CMSDataGridView.Size = New System.Drawing.Size(61, 4)
		'
		'frmLocatorOverview
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.ClientSize = New System.Drawing.Size(1006, 696)
		Me.Controls.Add(Me.dgvLocatorSummary)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.btnDown)
		Me.Controls.Add(Me.btnUp)
		Me.Controls.Add(Me.btnNewPrivate)
		Me.Controls.Add(Me.txtLocator)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.tcLeadHandFunctions)
		Me.Controls.Add(Me.cmdExit)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmLocatorOverview"
		Me.Text = "U2 Locator Overview Screen"
		Me.tpAssignments.ResumeLayout(False)
		CType(Me.dgvOutstandingWork, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tcLeadHandFunctions.ResumeLayout(False)
		Me.tpLocalMap.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		CType(Me.dgvLocatorSummary, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents txtLocator As System.Windows.Forms.TextBox
	Friend WithEvents tpAssignments As System.Windows.Forms.TabPage
    Friend WithEvents tcLeadHandFunctions As System.Windows.Forms.TabControl
	Friend WithEvents btnNewPrivate As System.Windows.Forms.Button
	Friend WithEvents btnDown As System.Windows.Forms.Button
	Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents tpLocalMap As System.Windows.Forms.TabPage
    Friend WithEvents wbMap As System.Windows.Forms.WebBrowser
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CMSDataGridView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents dgvOutstandingWork As Torrivex.CustomDataGridView
    Friend WithEvents dgvLocatorSummary As Torrivex.CustomDataGridView
End Class
