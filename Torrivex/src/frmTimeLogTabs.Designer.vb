<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeLogTabs
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle
        Me.tcTimeLogTabs = New System.Windows.Forms.TabControl
        Me.tpUnassignedTravel = New System.Windows.Forms.TabPage
        Me.dgvUnassignedTravel = New System.Windows.Forms.DataGridView
        Me.TimeLogID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Locator = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.StartDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.StartTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EndTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnTravelAssign = New System.Windows.Forms.Button
        Me.tpEditTravel = New System.Windows.Forms.TabPage
        Me.btnDone = New System.Windows.Forms.Button
        Me.txtEditTravel = New System.Windows.Forms.TextBox
        Me.btnLoadTravel = New System.Windows.Forms.Button
        Me.btnEditTravelAssign = New System.Windows.Forms.Button
        Me.dgvEditTravel = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tpPayrollAdj = New System.Windows.Forms.TabPage
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnPayrollAdjust = New System.Windows.Forms.Button
        Me.txtPayrollComments = New System.Windows.Forms.TextBox
        Me.cbLocators = New System.Windows.Forms.ComboBox
        Me.txtPayrollHours = New System.Windows.Forms.TextBox
        Me.datePayrollAdjustment = New System.Windows.Forms.DateTimePicker
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.radioBillable = New System.Windows.Forms.RadioButton
        Me.radioNonBillable = New System.Windows.Forms.RadioButton
        Me.tpInvoice = New System.Windows.Forms.TabPage
        Me.btnSaveInvoice = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.btnInsertInvoice = New System.Windows.Forms.Button
        Me.btnViewInvoice = New System.Windows.Forms.Button
        Me.dgvInvoice = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtInvoiceNumber = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPONumber = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.btnLoadInvoice = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.tpWorksheet = New System.Windows.Forms.TabPage
        Me.dgvWorksheet = New System.Windows.Forms.DataGridView
        Me.txtWAP = New System.Windows.Forms.TextBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.btnLoadSaved = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.txtLocateAddress = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCustomerInfo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSubDivision = New System.Windows.Forms.TextBox
        Me.btnInsert = New System.Windows.Forms.Button
        Me.btnFinalize = New System.Windows.Forms.Button
        Me.btnLoadData = New System.Windows.Forms.Button
        Me.txtRequestNumber = New System.Windows.Forms.TextBox
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tcTimeLogTabs.SuspendLayout()
        Me.tpUnassignedTravel.SuspendLayout()
        CType(Me.dgvUnassignedTravel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpEditTravel.SuspendLayout()
        CType(Me.dgvEditTravel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpPayrollAdj.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tpInvoice.SuspendLayout()
        CType(Me.dgvInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpWorksheet.SuspendLayout()
        CType(Me.dgvWorksheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcTimeLogTabs
        '
        Me.tcTimeLogTabs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tcTimeLogTabs.Controls.Add(Me.tpUnassignedTravel)
        Me.tcTimeLogTabs.Controls.Add(Me.tpEditTravel)
        Me.tcTimeLogTabs.Controls.Add(Me.tpPayrollAdj)
        Me.tcTimeLogTabs.Controls.Add(Me.tpInvoice)
        Me.tcTimeLogTabs.Controls.Add(Me.tpWorksheet)
        Me.tcTimeLogTabs.Location = New System.Drawing.Point(13, 13)
        Me.tcTimeLogTabs.Name = "tcTimeLogTabs"
        Me.tcTimeLogTabs.SelectedIndex = 0
        Me.tcTimeLogTabs.Size = New System.Drawing.Size(845, 790)
        Me.tcTimeLogTabs.TabIndex = 0
        '
        'tpUnassignedTravel
        '
        Me.tpUnassignedTravel.Controls.Add(Me.dgvUnassignedTravel)
        Me.tpUnassignedTravel.Controls.Add(Me.btnTravelAssign)
        Me.tpUnassignedTravel.Location = New System.Drawing.Point(4, 22)
        Me.tpUnassignedTravel.Name = "tpUnassignedTravel"
        Me.tpUnassignedTravel.Padding = New System.Windows.Forms.Padding(3)
        Me.tpUnassignedTravel.Size = New System.Drawing.Size(837, 764)
        Me.tpUnassignedTravel.TabIndex = 0
        Me.tpUnassignedTravel.Text = "Unnassigned Travel"
        Me.tpUnassignedTravel.UseVisualStyleBackColor = True
        '
        'dgvUnassignedTravel
        '
        Me.dgvUnassignedTravel.AllowUserToAddRows = False
        Me.dgvUnassignedTravel.AllowUserToDeleteRows = False
        Me.dgvUnassignedTravel.AllowUserToOrderColumns = True
        Me.dgvUnassignedTravel.AllowUserToResizeRows = False
        DataGridViewCellStyle6 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvUnassignedTravel.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvUnassignedTravel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle10 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvUnassignedTravel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvUnassignedTravel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvUnassignedTravel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TimeLogID, Me.Locator, Me.StartDate, Me.StartTime, Me.EndTime, Me.T})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvUnassignedTravel.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvUnassignedTravel.EnableHeadersVisualStyles = False
        Me.dgvUnassignedTravel.Location = New System.Drawing.Point(6, 36)
        Me.dgvUnassignedTravel.Name = "dgvUnassignedTravel"
        Me.dgvUnassignedTravel.ReadOnly = True
        Me.dgvUnassignedTravel.RowHeadersVisible = False
        Me.dgvUnassignedTravel.RowTemplate.Height = 19
        Me.dgvUnassignedTravel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUnassignedTravel.ShowCellToolTips = False
        Me.dgvUnassignedTravel.Size = New System.Drawing.Size(825, 722)
        Me.dgvUnassignedTravel.TabIndex = 252
        '
        'TimeLogID
        '
        Me.TimeLogID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TimeLogID.FillWeight = 20.0!
        Me.TimeLogID.HeaderText = "TimeLogID"
        Me.TimeLogID.Name = "TimeLogID"
        Me.TimeLogID.ReadOnly = True
        Me.TimeLogID.Visible = False
        '
        'Locator
        '
        Me.Locator.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Locator.FillWeight = 20.0!
        Me.Locator.HeaderText = "Locator"
        Me.Locator.Name = "Locator"
        Me.Locator.ReadOnly = True
        '
        'StartDate
        '
        Me.StartDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.StartDate.FillWeight = 20.0!
        Me.StartDate.HeaderText = "Date"
        Me.StartDate.Name = "StartDate"
        Me.StartDate.ReadOnly = True
        '
        'StartTime
        '
        Me.StartTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.StartTime.FillWeight = 20.0!
        Me.StartTime.HeaderText = "Start Time"
        Me.StartTime.Name = "StartTime"
        Me.StartTime.ReadOnly = True
        '
        'EndTime
        '
        Me.EndTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.EndTime.FillWeight = 20.0!
        Me.EndTime.HeaderText = "End Time"
        Me.EndTime.Name = "EndTime"
        Me.EndTime.ReadOnly = True
        '
        'T
        '
        Me.T.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.T.FillWeight = 20.0!
        Me.T.HeaderText = "Unassigned Hours"
        Me.T.Name = "T"
        Me.T.ReadOnly = True
        '
        'btnTravelAssign
        '
        Me.btnTravelAssign.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTravelAssign.Location = New System.Drawing.Point(756, 6)
        Me.btnTravelAssign.Name = "btnTravelAssign"
        Me.btnTravelAssign.Size = New System.Drawing.Size(75, 23)
        Me.btnTravelAssign.TabIndex = 4
        Me.btnTravelAssign.Text = "Assign"
        Me.btnTravelAssign.UseVisualStyleBackColor = True
        '
        'tpEditTravel
        '
        Me.tpEditTravel.Controls.Add(Me.btnDone)
        Me.tpEditTravel.Controls.Add(Me.txtEditTravel)
        Me.tpEditTravel.Controls.Add(Me.btnLoadTravel)
        Me.tpEditTravel.Controls.Add(Me.btnEditTravelAssign)
        Me.tpEditTravel.Controls.Add(Me.dgvEditTravel)
        Me.tpEditTravel.Location = New System.Drawing.Point(4, 22)
        Me.tpEditTravel.Name = "tpEditTravel"
        Me.tpEditTravel.Padding = New System.Windows.Forms.Padding(3)
        Me.tpEditTravel.Size = New System.Drawing.Size(837, 764)
        Me.tpEditTravel.TabIndex = 1
        Me.tpEditTravel.Text = "Edit Travel"
        Me.tpEditTravel.UseVisualStyleBackColor = True
        '
        'btnDone
        '
        Me.btnDone.Location = New System.Drawing.Point(262, 6)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(75, 23)
        Me.btnDone.TabIndex = 257
        Me.btnDone.Text = "Done"
        Me.btnDone.UseVisualStyleBackColor = True
        '
        'txtEditTravel
        '
        Me.txtEditTravel.Location = New System.Drawing.Point(156, 8)
        Me.txtEditTravel.Name = "txtEditTravel"
        Me.txtEditTravel.Size = New System.Drawing.Size(100, 20)
        Me.txtEditTravel.TabIndex = 256
        '
        'btnLoadTravel
        '
        Me.btnLoadTravel.Location = New System.Drawing.Point(6, 6)
        Me.btnLoadTravel.Name = "btnLoadTravel"
        Me.btnLoadTravel.Size = New System.Drawing.Size(144, 23)
        Me.btnLoadTravel.TabIndex = 255
        Me.btnLoadTravel.Text = "Load Travel"
        Me.btnLoadTravel.UseVisualStyleBackColor = True
        '
        'btnEditTravelAssign
        '
        Me.btnEditTravelAssign.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditTravelAssign.Location = New System.Drawing.Point(756, 6)
        Me.btnEditTravelAssign.Name = "btnEditTravelAssign"
        Me.btnEditTravelAssign.Size = New System.Drawing.Size(75, 23)
        Me.btnEditTravelAssign.TabIndex = 254
        Me.btnEditTravelAssign.Text = "Assign"
        Me.btnEditTravelAssign.UseVisualStyleBackColor = True
        '
        'dgvEditTravel
        '
        Me.dgvEditTravel.AllowUserToAddRows = False
        Me.dgvEditTravel.AllowUserToDeleteRows = False
        Me.dgvEditTravel.AllowUserToOrderColumns = True
        Me.dgvEditTravel.AllowUserToResizeRows = False
        DataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvEditTravel.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvEditTravel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle14 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvEditTravel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvEditTravel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvEditTravel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvEditTravel.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgvEditTravel.EnableHeadersVisualStyles = False
        Me.dgvEditTravel.Location = New System.Drawing.Point(6, 36)
        Me.dgvEditTravel.Name = "dgvEditTravel"
        Me.dgvEditTravel.ReadOnly = True
        Me.dgvEditTravel.RowHeadersVisible = False
        Me.dgvEditTravel.RowTemplate.Height = 19
        Me.dgvEditTravel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEditTravel.ShowCellToolTips = False
        Me.dgvEditTravel.Size = New System.Drawing.Size(825, 722)
        Me.dgvEditTravel.TabIndex = 253
        '
        'Column1
        '
        Me.Column1.HeaderText = "TimeLogID"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Visible = False
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Locator"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = "Date"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column4.HeaderText = "Start Time"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column5.HeaderText = "End Time"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column6.HeaderText = "Hours"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        'Column7
        '
        Me.Column7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column7.HeaderText = "Request #"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        '
        'tpPayrollAdj
        '
        Me.tpPayrollAdj.Controls.Add(Me.Label28)
        Me.tpPayrollAdj.Controls.Add(Me.Label27)
        Me.tpPayrollAdj.Controls.Add(Me.Label26)
        Me.tpPayrollAdj.Controls.Add(Me.Label8)
        Me.tpPayrollAdj.Controls.Add(Me.btnPayrollAdjust)
        Me.tpPayrollAdj.Controls.Add(Me.txtPayrollComments)
        Me.tpPayrollAdj.Controls.Add(Me.cbLocators)
        Me.tpPayrollAdj.Controls.Add(Me.txtPayrollHours)
        Me.tpPayrollAdj.Controls.Add(Me.datePayrollAdjustment)
        Me.tpPayrollAdj.Controls.Add(Me.GroupBox1)
        Me.tpPayrollAdj.Location = New System.Drawing.Point(4, 22)
        Me.tpPayrollAdj.Name = "tpPayrollAdj"
        Me.tpPayrollAdj.Size = New System.Drawing.Size(837, 764)
        Me.tpPayrollAdj.TabIndex = 2
        Me.tpPayrollAdj.Text = "Payroll Adj"
        Me.tpPayrollAdj.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(515, 143)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 13)
        Me.Label28.TabIndex = 45
        Me.Label28.Text = "Comments"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(515, 111)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(64, 13)
        Me.Label27.TabIndex = 44
        Me.Label27.Text = "Hours (+ / -)"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(515, 79)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(29, 13)
        Me.Label26.TabIndex = 43
        Me.Label26.Text = "User"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(515, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 13)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Date"
        '
        'btnPayrollAdjust
        '
        Me.btnPayrollAdjust.Location = New System.Drawing.Point(515, 175)
        Me.btnPayrollAdjust.Name = "btnPayrollAdjust"
        Me.btnPayrollAdjust.Size = New System.Drawing.Size(75, 23)
        Me.btnPayrollAdjust.TabIndex = 40
        Me.btnPayrollAdjust.Text = "Save"
        Me.btnPayrollAdjust.UseVisualStyleBackColor = True
        '
        'txtPayrollComments
        '
        Me.txtPayrollComments.Location = New System.Drawing.Point(107, 143)
        Me.txtPayrollComments.Name = "txtPayrollComments"
        Me.txtPayrollComments.Size = New System.Drawing.Size(384, 20)
        Me.txtPayrollComments.TabIndex = 39
        '
        'cbLocators
        '
        Me.cbLocators.FormattingEnabled = True
        Me.cbLocators.Location = New System.Drawing.Point(307, 79)
        Me.cbLocators.Name = "cbLocators"
        Me.cbLocators.Size = New System.Drawing.Size(186, 21)
        Me.cbLocators.TabIndex = 37
        '
        'txtPayrollHours
        '
        Me.txtPayrollHours.Location = New System.Drawing.Point(443, 111)
        Me.txtPayrollHours.Name = "txtPayrollHours"
        Me.txtPayrollHours.Size = New System.Drawing.Size(48, 20)
        Me.txtPayrollHours.TabIndex = 38
        '
        'datePayrollAdjustment
        '
        Me.datePayrollAdjustment.Location = New System.Drawing.Point(291, 47)
        Me.datePayrollAdjustment.Name = "datePayrollAdjustment"
        Me.datePayrollAdjustment.Size = New System.Drawing.Size(200, 20)
        Me.datePayrollAdjustment.TabIndex = 36
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radioBillable)
        Me.GroupBox1.Controls.Add(Me.radioNonBillable)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(283, 167)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 48)
        Me.GroupBox1.TabIndex = 41
        Me.GroupBox1.TabStop = False
        '
        'radioBillable
        '
        Me.radioBillable.AutoSize = True
        Me.radioBillable.Location = New System.Drawing.Point(8, 16)
        Me.radioBillable.Name = "radioBillable"
        Me.radioBillable.Size = New System.Drawing.Size(58, 17)
        Me.radioBillable.TabIndex = 29
        Me.radioBillable.Text = "Billable"
        Me.radioBillable.UseVisualStyleBackColor = True
        '
        'radioNonBillable
        '
        Me.radioNonBillable.AutoSize = True
        Me.radioNonBillable.Checked = True
        Me.radioNonBillable.Location = New System.Drawing.Point(112, 16)
        Me.radioNonBillable.Name = "radioNonBillable"
        Me.radioNonBillable.Size = New System.Drawing.Size(81, 17)
        Me.radioNonBillable.TabIndex = 30
        Me.radioNonBillable.TabStop = True
        Me.radioNonBillable.Text = "Non Billable"
        Me.radioNonBillable.UseVisualStyleBackColor = True
        '
        'tpInvoice
        '
        Me.tpInvoice.BackColor = System.Drawing.SystemColors.Control
        Me.tpInvoice.Controls.Add(Me.btnSaveInvoice)
        Me.tpInvoice.Controls.Add(Me.Label12)
        Me.tpInvoice.Controls.Add(Me.TextBox4)
        Me.tpInvoice.Controls.Add(Me.btnInsertInvoice)
        Me.tpInvoice.Controls.Add(Me.btnViewInvoice)
        Me.tpInvoice.Controls.Add(Me.dgvInvoice)
        Me.tpInvoice.Controls.Add(Me.Label11)
        Me.tpInvoice.Controls.Add(Me.TextBox1)
        Me.tpInvoice.Controls.Add(Me.Label6)
        Me.tpInvoice.Controls.Add(Me.txtInvoiceNumber)
        Me.tpInvoice.Controls.Add(Me.Label7)
        Me.tpInvoice.Controls.Add(Me.Label9)
        Me.tpInvoice.Controls.Add(Me.txtPONumber)
        Me.tpInvoice.Controls.Add(Me.Label10)
        Me.tpInvoice.Controls.Add(Me.TextBox2)
        Me.tpInvoice.Controls.Add(Me.btnLoadInvoice)
        Me.tpInvoice.Controls.Add(Me.TextBox3)
        Me.tpInvoice.Location = New System.Drawing.Point(4, 22)
        Me.tpInvoice.Name = "tpInvoice"
        Me.tpInvoice.Size = New System.Drawing.Size(837, 764)
        Me.tpInvoice.TabIndex = 4
        Me.tpInvoice.Text = "Invoice"
        '
        'btnSaveInvoice
        '
        Me.btnSaveInvoice.Location = New System.Drawing.Point(653, 637)
        Me.btnSaveInvoice.Name = "btnSaveInvoice"
        Me.btnSaveInvoice.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveInvoice.TabIndex = 259
        Me.btnSaveInvoice.Text = "Save"
        Me.btnSaveInvoice.UseVisualStyleBackColor = True
        Me.btnSaveInvoice.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(14, 669)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 13)
        Me.Label12.TabIndex = 258
        Me.Label12.Text = "Note:"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(13, 685)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(634, 76)
        Me.TextBox4.TabIndex = 257
        '
        'btnInsertInvoice
        '
        Me.btnInsertInvoice.Location = New System.Drawing.Point(13, 637)
        Me.btnInsertInvoice.Name = "btnInsertInvoice"
        Me.btnInsertInvoice.Size = New System.Drawing.Size(75, 23)
        Me.btnInsertInvoice.TabIndex = 256
        Me.btnInsertInvoice.Text = "Insert Row"
        Me.btnInsertInvoice.UseVisualStyleBackColor = True
        '
        'btnViewInvoice
        '
        Me.btnViewInvoice.Location = New System.Drawing.Point(653, 664)
        Me.btnViewInvoice.Name = "btnViewInvoice"
        Me.btnViewInvoice.Size = New System.Drawing.Size(75, 23)
        Me.btnViewInvoice.TabIndex = 255
        Me.btnViewInvoice.Text = "View"
        Me.btnViewInvoice.UseVisualStyleBackColor = True
        '
        'dgvInvoice
        '
        Me.dgvInvoice.AllowUserToAddRows = False
        Me.dgvInvoice.AllowUserToDeleteRows = False
        Me.dgvInvoice.AllowUserToOrderColumns = True
        Me.dgvInvoice.AllowUserToResizeRows = False
        DataGridViewCellStyle3 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvInvoice.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvInvoice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle4 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInvoice.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvInvoice.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvInvoice.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12})
        DataGridViewCellStyle11 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInvoice.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvInvoice.EnableHeadersVisualStyles = False
        Me.dgvInvoice.Location = New System.Drawing.Point(13, 110)
        Me.dgvInvoice.Name = "dgvInvoice"
        Me.dgvInvoice.RowHeadersVisible = False
        Me.dgvInvoice.RowTemplate.Height = 19
        Me.dgvInvoice.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInvoice.ShowCellToolTips = False
        Me.dgvInvoice.Size = New System.Drawing.Size(715, 521)
        Me.dgvInvoice.TabIndex = 254
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn7.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn7.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Visible = False
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn8.FillWeight = 60.0!
        Me.DataGridViewTextBoxColumn8.HeaderText = "ITEM"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn9.FillWeight = 40.0!
        Me.DataGridViewTextBoxColumn9.HeaderText = "RESOURCE"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn10.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn10.HeaderText = "RATE"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn11.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn11.HeaderText = "HOURS"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn12.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn12.HeaderText = "AMOUNT"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(429, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Request Number:"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Location = New System.Drawing.Point(13, 28)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(388, 76)
        Me.TextBox1.TabIndex = 32
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(632, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Invoice No."
        '
        'txtInvoiceNumber
        '
        Me.txtInvoiceNumber.Location = New System.Drawing.Point(700, 6)
        Me.txtInvoiceNumber.Name = "txtInvoiceNumber"
        Me.txtInvoiceNumber.Size = New System.Drawing.Size(134, 20)
        Me.txtInvoiceNumber.TabIndex = 23
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Bill To:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(626, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "P.O. Number"
        '
        'txtPONumber
        '
        Me.txtPONumber.Location = New System.Drawing.Point(700, 59)
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.Size = New System.Drawing.Size(134, 20)
        Me.txtPONumber.TabIndex = 19
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(593, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(101, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Project/SubDivision"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(700, 32)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(134, 20)
        Me.TextBox2.TabIndex = 17
        '
        'btnLoadInvoice
        '
        Me.btnLoadInvoice.Location = New System.Drawing.Point(429, 51)
        Me.btnLoadInvoice.Name = "btnLoadInvoice"
        Me.btnLoadInvoice.Size = New System.Drawing.Size(106, 23)
        Me.btnLoadInvoice.TabIndex = 16
        Me.btnLoadInvoice.Text = "Load Request"
        Me.btnLoadInvoice.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(429, 25)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(135, 20)
        Me.TextBox3.TabIndex = 15
        '
        'tpWorksheet
        '
        Me.tpWorksheet.BackColor = System.Drawing.SystemColors.Control
        Me.tpWorksheet.Controls.Add(Me.dgvWorksheet)
        Me.tpWorksheet.Controls.Add(Me.txtWAP)
        Me.tpWorksheet.Controls.Add(Me.ListBox1)
        Me.tpWorksheet.Controls.Add(Me.btnLoadSaved)
        Me.tpWorksheet.Controls.Add(Me.Label5)
        Me.tpWorksheet.Controls.Add(Me.txtMessage)
        Me.tpWorksheet.Controls.Add(Me.txtLocateAddress)
        Me.tpWorksheet.Controls.Add(Me.Label3)
        Me.tpWorksheet.Controls.Add(Me.Label1)
        Me.tpWorksheet.Controls.Add(Me.btnSave)
        Me.tpWorksheet.Controls.Add(Me.Label4)
        Me.tpWorksheet.Controls.Add(Me.txtCustomerInfo)
        Me.tpWorksheet.Controls.Add(Me.Label2)
        Me.tpWorksheet.Controls.Add(Me.txtSubDivision)
        Me.tpWorksheet.Controls.Add(Me.btnInsert)
        Me.tpWorksheet.Controls.Add(Me.btnFinalize)
        Me.tpWorksheet.Controls.Add(Me.btnLoadData)
        Me.tpWorksheet.Controls.Add(Me.txtRequestNumber)
        Me.tpWorksheet.Location = New System.Drawing.Point(4, 22)
        Me.tpWorksheet.Name = "tpWorksheet"
        Me.tpWorksheet.Size = New System.Drawing.Size(837, 764)
        Me.tpWorksheet.TabIndex = 3
        Me.tpWorksheet.Text = "Worksheet"
        '
        'dgvWorksheet
        '
        Me.dgvWorksheet.AllowUserToAddRows = False
        Me.dgvWorksheet.AllowUserToDeleteRows = False
        Me.dgvWorksheet.AllowUserToOrderColumns = True
        Me.dgvWorksheet.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvWorksheet.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvWorksheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle7 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvWorksheet.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvWorksheet.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvWorksheet.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn6})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvWorksheet.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvWorksheet.EnableHeadersVisualStyles = False
        Me.dgvWorksheet.Location = New System.Drawing.Point(13, 110)
        Me.dgvWorksheet.Name = "dgvWorksheet"
        Me.dgvWorksheet.RowHeadersVisible = False
        Me.dgvWorksheet.RowTemplate.Height = 19
        Me.dgvWorksheet.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvWorksheet.ShowCellToolTips = False
        Me.dgvWorksheet.Size = New System.Drawing.Size(715, 521)
        Me.dgvWorksheet.TabIndex = 253
        '
        'txtWAP
        '
        Me.txtWAP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWAP.Location = New System.Drawing.Point(751, 84)
        Me.txtWAP.Name = "txtWAP"
        Me.txtWAP.Size = New System.Drawing.Size(80, 20)
        Me.txtWAP.TabIndex = 42
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(751, 108)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(80, 238)
        Me.ListBox1.TabIndex = 41
        '
        'btnLoadSaved
        '
        Me.btnLoadSaved.Enabled = False
        Me.btnLoadSaved.Location = New System.Drawing.Point(590, 38)
        Me.btnLoadSaved.Name = "btnLoadSaved"
        Me.btnLoadSaved.Size = New System.Drawing.Size(138, 23)
        Me.btnLoadSaved.TabIndex = 40
        Me.btnLoadSaved.Text = "Load Previously Saved"
        Me.btnLoadSaved.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 669)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Remarks:"
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(13, 685)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(634, 76)
        Me.txtMessage.TabIndex = 38
        '
        'txtLocateAddress
        '
        Me.txtLocateAddress.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLocateAddress.Location = New System.Drawing.Point(513, 86)
        Me.txtLocateAddress.Name = "txtLocateAddress"
        Me.txtLocateAddress.ReadOnly = True
        Me.txtLocateAddress.Size = New System.Drawing.Size(232, 13)
        Me.txtLocateAddress.TabIndex = 37
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(409, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Locate Address:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(429, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Request Number:"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(653, 637)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 33
        Me.btnSave.Text = "Save edits"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Work Done For:"
        '
        'txtCustomerInfo
        '
        Me.txtCustomerInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCustomerInfo.Location = New System.Drawing.Point(13, 28)
        Me.txtCustomerInfo.Multiline = True
        Me.txtCustomerInfo.Name = "txtCustomerInfo"
        Me.txtCustomerInfo.Size = New System.Drawing.Size(388, 76)
        Me.txtCustomerInfo.TabIndex = 31
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(409, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Project/SubDivision:"
        '
        'txtSubDivision
        '
        Me.txtSubDivision.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSubDivision.Location = New System.Drawing.Point(513, 70)
        Me.txtSubDivision.Name = "txtSubDivision"
        Me.txtSubDivision.ReadOnly = True
        Me.txtSubDivision.Size = New System.Drawing.Size(232, 13)
        Me.txtSubDivision.TabIndex = 29
        '
        'btnInsert
        '
        Me.btnInsert.Location = New System.Drawing.Point(13, 637)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(75, 23)
        Me.btnInsert.TabIndex = 28
        Me.btnInsert.Text = "Insert Row"
        Me.btnInsert.UseVisualStyleBackColor = True
        '
        'btnFinalize
        '
        Me.btnFinalize.Location = New System.Drawing.Point(653, 664)
        Me.btnFinalize.Name = "btnFinalize"
        Me.btnFinalize.Size = New System.Drawing.Size(75, 23)
        Me.btnFinalize.TabIndex = 27
        Me.btnFinalize.Text = "View"
        Me.btnFinalize.UseVisualStyleBackColor = True
        '
        'btnLoadData
        '
        Me.btnLoadData.Location = New System.Drawing.Point(590, 6)
        Me.btnLoadData.Name = "btnLoadData"
        Me.btnLoadData.Size = New System.Drawing.Size(138, 23)
        Me.btnLoadData.TabIndex = 26
        Me.btnLoadData.Text = "Load Original Data"
        Me.btnLoadData.UseVisualStyleBackColor = True
        '
        'txtRequestNumber
        '
        Me.txtRequestNumber.Location = New System.Drawing.Point(429, 25)
        Me.txtRequestNumber.Name = "txtRequestNumber"
        Me.txtRequestNumber.Size = New System.Drawing.Size(135, 20)
        Me.txtRequestNumber.TabIndex = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "TimeLogID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.FillWeight = 20.0!
        Me.DataGridViewTextBoxColumn3.HeaderText = "Locator / Resource"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.FillWeight = 60.0!
        Me.DataGridViewTextBoxColumn4.HeaderText = "Work Performed"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.FillWeight = 10.0!
        Me.DataGridViewTextBoxColumn6.HeaderText = "HOURS"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'frmTimeLogTabs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(870, 815)
        Me.Controls.Add(Me.tcTimeLogTabs)
        Me.Name = "frmTimeLogTabs"
        Me.Text = "frmTimeLogTabs"
        Me.tcTimeLogTabs.ResumeLayout(False)
        Me.tpUnassignedTravel.ResumeLayout(False)
        CType(Me.dgvUnassignedTravel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpEditTravel.ResumeLayout(False)
        Me.tpEditTravel.PerformLayout()
        CType(Me.dgvEditTravel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpPayrollAdj.ResumeLayout(False)
        Me.tpPayrollAdj.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpInvoice.ResumeLayout(False)
        Me.tpInvoice.PerformLayout()
        CType(Me.dgvInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpWorksheet.ResumeLayout(False)
        Me.tpWorksheet.PerformLayout()
        CType(Me.dgvWorksheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcTimeLogTabs As System.Windows.Forms.TabControl
    Friend WithEvents tpUnassignedTravel As System.Windows.Forms.TabPage
    Friend WithEvents btnTravelAssign As System.Windows.Forms.Button
    Friend WithEvents tpEditTravel As System.Windows.Forms.TabPage
    Friend WithEvents tpPayrollAdj As System.Windows.Forms.TabPage
    Friend WithEvents dgvUnassignedTravel As System.Windows.Forms.DataGridView
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents txtEditTravel As System.Windows.Forms.TextBox
    Friend WithEvents btnLoadTravel As System.Windows.Forms.Button
    Friend WithEvents btnEditTravelAssign As System.Windows.Forms.Button
    Friend WithEvents dgvEditTravel As System.Windows.Forms.DataGridView
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnPayrollAdjust As System.Windows.Forms.Button
    Friend WithEvents txtPayrollComments As System.Windows.Forms.TextBox
    Friend WithEvents cbLocators As System.Windows.Forms.ComboBox
    Friend WithEvents txtPayrollHours As System.Windows.Forms.TextBox
    Friend WithEvents datePayrollAdjustment As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radioBillable As System.Windows.Forms.RadioButton
    Friend WithEvents radioNonBillable As System.Windows.Forms.RadioButton
    Friend WithEvents TimeLogID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Locator As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StartDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StartTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EndTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tpWorksheet As System.Windows.Forms.TabPage
    Friend WithEvents tpInvoice As System.Windows.Forms.TabPage
    Friend WithEvents dgvWorksheet As System.Windows.Forms.DataGridView
    Friend WithEvents txtWAP As System.Windows.Forms.TextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents btnLoadSaved As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtLocateAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerInfo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSubDivision As System.Windows.Forms.TextBox
    Friend WithEvents btnInsert As System.Windows.Forms.Button
    Friend WithEvents btnFinalize As System.Windows.Forms.Button
    Friend WithEvents btnLoadData As System.Windows.Forms.Button
    Friend WithEvents txtRequestNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtInvoiceNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPONumber As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents btnLoadInvoice As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveInvoice As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents btnInsertInvoice As System.Windows.Forms.Button
    Friend WithEvents btnViewInvoice As System.Windows.Forms.Button
    Friend WithEvents dgvInvoice As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
