Partial Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRouteSheet))
        Me.tcRouteSheets = New System.Windows.Forms.TabControl()
        Me.tpRouteSheetCriteria = New System.Windows.Forms.TabPage()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.btnAuditFixHalton = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.btnAlroniaReports = New System.Windows.Forms.Button()
        Me.btnSoldaliaOEB = New System.Windows.Forms.Button()
        Me.btnDegreeLateness = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.btnDamagesCompliance = New System.Windows.Forms.Button()
        Me.btnNewBellLAC = New System.Windows.Forms.Button()
        Me.billingPanel = New System.Windows.Forms.Panel()
        Me.btnIncentivePerTicket = New System.Windows.Forms.Button()
        Me.btnBillingArea8 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnCalvilix = New System.Windows.Forms.Button()
        Me.btnBrateroBilling = New System.Windows.Forms.Button()
        Me.cmdIncentiveProgramReport = New System.Windows.Forms.Button()
        Me.btnIncentive2 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdCreateBillingSummary = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.EndDate = New System.Windows.Forms.TextBox()
        Me.calEndDate = New Calendar()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnRegHaltonSt = New System.Windows.Forms.Button()
        Me.btnTownSoldaliaSt = New System.Windows.Forms.Button()
        Me.cmdLACWeeklyReport = New System.Windows.Forms.Button()
        Me.cmdStreetLighting = New System.Windows.Forms.Button()
        Me.cmdCompletionsReport = New System.Windows.Forms.Button()
        Me.cmdOutstandingReport = New System.Windows.Forms.Button()
        Me.cmdLateReport = New System.Windows.Forms.Button()
        Me.cbUtility = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdCreateLACReport = New System.Windows.Forms.Button()
        Me.StartDate = New System.Windows.Forms.TextBox()
        Me.lblCompletions_ExcavationDate = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radHamilton = New System.Windows.Forms.RadioButton()
        Me.radNiagara = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbSpecificLocator = New System.Windows.Forms.ComboBox()
        Me.cmdCreateBellSummary = New System.Windows.Forms.Button()
        Me.cmdCreateRouteSheet = New System.Windows.Forms.Button()
        Me.rbSelectedLocator = New System.Windows.Forms.RadioButton()
        Me.rbHamiliton = New System.Windows.Forms.RadioButton()
        Me.rbNiagram = New System.Windows.Forms.RadioButton()
        Me.calStartDate = New Calendar()
        Me.tpRouteSheetDisplay = New System.Windows.Forms.TabPage()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.tpReportDisplay2 = New System.Windows.Forms.TabPage()
        Me.CrystalReportViewer2 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.btnResetLates = New System.Windows.Forms.TabPage()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.btnAuditClears = New System.Windows.Forms.Button()
        Me.lblZeroes = New System.Windows.Forms.Label()
        Me.ProgressBarZeroes = New System.Windows.Forms.ProgressBar()
        Me.btnZeroes = New System.Windows.Forms.Button()
        Me.lblLacDetails = New System.Windows.Forms.Label()
        Me.ProgressBarLacDetails = New System.Windows.Forms.ProgressBar()
        Me.btnLacDetailsThread = New System.Windows.Forms.Button()
        Me.lblLates = New System.Windows.Forms.Label()
        Me.ProgressBarLates = New System.Windows.Forms.ProgressBar()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.fgLateUtilities = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Utility = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LateFile = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Details = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LACPopup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Zeroes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnLatetReportThread = New System.Windows.Forms.Button()
        Me.threadRunLates = New System.ComponentModel.BackgroundWorker()
        Me.threadRunLacDetails = New System.ComponentModel.BackgroundWorker()
        Me.threadRunBillingSummary = New System.ComponentModel.BackgroundWorker()
        Me.threadZeroes = New System.ComponentModel.BackgroundWorker()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.tcRouteSheets.SuspendLayout()
        Me.tpRouteSheetCriteria.SuspendLayout()
        Me.billingPanel.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tpRouteSheetDisplay.SuspendLayout()
        Me.tpReportDisplay2.SuspendLayout()
        Me.btnResetLates.SuspendLayout()
        CType(Me.fgLateUtilities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcRouteSheets
        '
        Me.tcRouteSheets.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcRouteSheets.Controls.Add(Me.tpRouteSheetCriteria)
        Me.tcRouteSheets.Controls.Add(Me.tpRouteSheetDisplay)
        Me.tcRouteSheets.Controls.Add(Me.tpReportDisplay2)
        Me.tcRouteSheets.Controls.Add(Me.btnResetLates)
        Me.tcRouteSheets.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcRouteSheets.Location = New System.Drawing.Point(12, 29)
        Me.tcRouteSheets.Name = "tcRouteSheets"
        Me.tcRouteSheets.SelectedIndex = 0
        Me.tcRouteSheets.Size = New System.Drawing.Size(974, 678)
        Me.tcRouteSheets.TabIndex = 0
        '
        'tpRouteSheetCriteria
        '
        Me.tpRouteSheetCriteria.BackColor = System.Drawing.Color.Gainsboro
        Me.tpRouteSheetCriteria.Controls.Add(Me.Button12)
        Me.tpRouteSheetCriteria.Controls.Add(Me.Button11)
        Me.tpRouteSheetCriteria.Controls.Add(Me.Button9)
        Me.tpRouteSheetCriteria.Controls.Add(Me.btnAuditFixHalton)
        Me.tpRouteSheetCriteria.Controls.Add(Me.Button8)
        Me.tpRouteSheetCriteria.Controls.Add(Me.Button6)
        Me.tpRouteSheetCriteria.Controls.Add(Me.btnAlroniaReports)
        Me.tpRouteSheetCriteria.Controls.Add(Me.btnSoldaliaOEB)
        Me.tpRouteSheetCriteria.Controls.Add(Me.btnDegreeLateness)
        Me.tpRouteSheetCriteria.Controls.Add(Me.Button5)
        Me.tpRouteSheetCriteria.Controls.Add(Me.btnDamagesCompliance)
        Me.tpRouteSheetCriteria.Controls.Add(Me.btnNewBellLAC)
        Me.tpRouteSheetCriteria.Controls.Add(Me.billingPanel)
        Me.tpRouteSheetCriteria.Controls.Add(Me.Label4)
        Me.tpRouteSheetCriteria.Controls.Add(Me.Label3)
        Me.tpRouteSheetCriteria.Controls.Add(Me.EndDate)
        Me.tpRouteSheetCriteria.Controls.Add(Me.calEndDate)
        Me.tpRouteSheetCriteria.Controls.Add(Me.Panel3)
        Me.tpRouteSheetCriteria.Controls.Add(Me.StartDate)
        Me.tpRouteSheetCriteria.Controls.Add(Me.lblCompletions_ExcavationDate)
        Me.tpRouteSheetCriteria.Controls.Add(Me.Panel1)
        Me.tpRouteSheetCriteria.Controls.Add(Me.calStartDate)
        Me.tpRouteSheetCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpRouteSheetCriteria.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.tpRouteSheetCriteria.Location = New System.Drawing.Point(4, 22)
        Me.tpRouteSheetCriteria.Name = "tpRouteSheetCriteria"
        Me.tpRouteSheetCriteria.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRouteSheetCriteria.Size = New System.Drawing.Size(966, 652)
        Me.tpRouteSheetCriteria.TabIndex = 0
        Me.tpRouteSheetCriteria.Text = "Report Criteria"
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Gainsboro
        Me.Button12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button12.ForeColor = System.Drawing.Color.Black
        Me.Button12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button12.Location = New System.Drawing.Point(6, 533)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(130, 42)
        Me.Button12.TabIndex = 283
        Me.Button12.Text = " EVBENOR - Is Invoiced"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.Gainsboro
        Me.Button11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button11.ForeColor = System.Drawing.Color.Black
        Me.Button11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button11.Location = New System.Drawing.Point(415, 590)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(134, 42)
        Me.Button11.TabIndex = 282
        Me.Button11.Text = "Area 8 Requests"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button9.ForeColor = System.Drawing.Color.Maroon
        Me.Button9.Location = New System.Drawing.Point(659, 533)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(107, 42)
        Me.Button9.TabIndex = 281
        Me.Button9.Text = "Audit/Fix Halton Water Clears"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'btnAuditFixHalton
        '
        Me.btnAuditFixHalton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAuditFixHalton.ForeColor = System.Drawing.Color.Maroon
        Me.btnAuditFixHalton.Location = New System.Drawing.Point(785, 533)
        Me.btnAuditFixHalton.Name = "btnAuditFixHalton"
        Me.btnAuditFixHalton.Size = New System.Drawing.Size(107, 42)
        Me.btnAuditFixHalton.TabIndex = 280
        Me.btnAuditFixHalton.Text = "Audit/Fix Halton Waste Clears"
        Me.btnAuditFixHalton.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Gainsboro
        Me.Button8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button8.ForeColor = System.Drawing.Color.Black
        Me.Button8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button8.Location = New System.Drawing.Point(415, 533)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(134, 42)
        Me.Button8.TabIndex = 279
        Me.Button8.Text = " SubContractor Summary"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Gainsboro
        Me.Button6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button6.ForeColor = System.Drawing.Color.Black
        Me.Button6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button6.Location = New System.Drawing.Point(6, 392)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(130, 42)
        Me.Button6.TabIndex = 276
        Me.Button6.Text = " EVBENOR - AlroNia Reports"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'btnAlroniaReports
        '
        Me.btnAlroniaReports.BackColor = System.Drawing.Color.Gainsboro
        Me.btnAlroniaReports.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAlroniaReports.ForeColor = System.Drawing.Color.Black
        Me.btnAlroniaReports.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAlroniaReports.Location = New System.Drawing.Point(9, 234)
        Me.btnAlroniaReports.Name = "btnAlroniaReports"
        Me.btnAlroniaReports.Size = New System.Drawing.Size(96, 42)
        Me.btnAlroniaReports.TabIndex = 273
        Me.btnAlroniaReports.Text = " AlroNia Reports"
        Me.btnAlroniaReports.UseVisualStyleBackColor = False
        '
        'btnSoldaliaOEB
        '
        Me.btnSoldaliaOEB.BackColor = System.Drawing.Color.Gainsboro
        Me.btnSoldaliaOEB.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnSoldaliaOEB.ForeColor = System.Drawing.Color.Black
        Me.btnSoldaliaOEB.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSoldaliaOEB.Location = New System.Drawing.Point(672, 410)
        Me.btnSoldaliaOEB.Name = "btnSoldaliaOEB"
        Me.btnSoldaliaOEB.Size = New System.Drawing.Size(94, 42)
        Me.btnSoldaliaOEB.TabIndex = 275
        Me.btnSoldaliaOEB.Text = "Soldalia OEB"
        Me.btnSoldaliaOEB.UseVisualStyleBackColor = False
        '
        'btnDegreeLateness
        '
        Me.btnDegreeLateness.BackColor = System.Drawing.Color.Gainsboro
        Me.btnDegreeLateness.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnDegreeLateness.ForeColor = System.Drawing.Color.Black
        Me.btnDegreeLateness.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnDegreeLateness.Location = New System.Drawing.Point(776, 470)
        Me.btnDegreeLateness.Name = "btnDegreeLateness"
        Me.btnDegreeLateness.Size = New System.Drawing.Size(94, 42)
        Me.btnDegreeLateness.TabIndex = 274
        Me.btnDegreeLateness.Text = "Degree of Lateness"
        Me.btnDegreeLateness.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Gainsboro
        Me.Button5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button5.Location = New System.Drawing.Point(672, 470)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(94, 42)
        Me.Button5.TabIndex = 273
        Me.Button5.Text = "Utility Completions"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'btnDamagesCompliance
        '
        Me.btnDamagesCompliance.BackColor = System.Drawing.Color.Gainsboro
        Me.btnDamagesCompliance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnDamagesCompliance.ForeColor = System.Drawing.Color.Black
        Me.btnDamagesCompliance.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnDamagesCompliance.Location = New System.Drawing.Point(776, 352)
        Me.btnDamagesCompliance.Name = "btnDamagesCompliance"
        Me.btnDamagesCompliance.Size = New System.Drawing.Size(94, 42)
        Me.btnDamagesCompliance.TabIndex = 272
        Me.btnDamagesCompliance.Text = "Damages Compliance"
        Me.btnDamagesCompliance.UseVisualStyleBackColor = False
        '
        'btnNewBellLAC
        '
        Me.btnNewBellLAC.BackColor = System.Drawing.Color.Gainsboro
        Me.btnNewBellLAC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnNewBellLAC.ForeColor = System.Drawing.Color.Black
        Me.btnNewBellLAC.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnNewBellLAC.Location = New System.Drawing.Point(672, 352)
        Me.btnNewBellLAC.Name = "btnNewBellLAC"
        Me.btnNewBellLAC.Size = New System.Drawing.Size(94, 42)
        Me.btnNewBellLAC.TabIndex = 271
        Me.btnNewBellLAC.Text = "New Bell LAC"
        Me.btnNewBellLAC.UseVisualStyleBackColor = False
        '
        'billingPanel
        '
        Me.billingPanel.Controls.Add(Me.btnIncentivePerTicket)
        Me.billingPanel.Controls.Add(Me.btnBillingArea8)
        Me.billingPanel.Controls.Add(Me.Button4)
        Me.billingPanel.Controls.Add(Me.Button1)
        Me.billingPanel.Controls.Add(Me.Button3)
        Me.billingPanel.Controls.Add(Me.btnCalvilix)
        Me.billingPanel.Controls.Add(Me.btnBrateroBilling)
        Me.billingPanel.Controls.Add(Me.cmdIncentiveProgramReport)
        Me.billingPanel.Controls.Add(Me.btnIncentive2)
        Me.billingPanel.Controls.Add(Me.Button2)
        Me.billingPanel.Controls.Add(Me.cmdCreateBillingSummary)
        Me.billingPanel.Location = New System.Drawing.Point(312, 280)
        Me.billingPanel.Name = "billingPanel"
        Me.billingPanel.Size = New System.Drawing.Size(344, 232)
        Me.billingPanel.TabIndex = 265
        '
        'btnIncentivePerTicket
        '
        Me.btnIncentivePerTicket.Location = New System.Drawing.Point(119, 168)
        Me.btnIncentivePerTicket.Name = "btnIncentivePerTicket"
        Me.btnIncentivePerTicket.Size = New System.Drawing.Size(104, 48)
        Me.btnIncentivePerTicket.TabIndex = 277
        Me.btnIncentivePerTicket.Text = "Incentive Breakdown"
        Me.btnIncentivePerTicket.UseVisualStyleBackColor = True
        '
        'btnBillingArea8
        '
        Me.btnBillingArea8.BackColor = System.Drawing.Color.Gainsboro
        Me.btnBillingArea8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnBillingArea8.ForeColor = System.Drawing.Color.Black
        Me.btnBillingArea8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBillingArea8.Location = New System.Drawing.Point(238, 166)
        Me.btnBillingArea8.Name = "btnBillingArea8"
        Me.btnBillingArea8.Size = New System.Drawing.Size(93, 42)
        Me.btnBillingArea8.TabIndex = 276
        Me.btnBillingArea8.Text = "Area 8 Billing Summary"
        Me.btnBillingArea8.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Gainsboro
        Me.Button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button4.ForeColor = System.Drawing.Color.Black
        Me.Button4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button4.Location = New System.Drawing.Point(238, 6)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(93, 42)
        Me.Button4.TabIndex = 274
        Me.Button4.Text = "Halton Billing "
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Gainsboro
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(112, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(115, 42)
        Me.Button1.TabIndex = 273
        Me.Button1.Text = "City of Burlington Billing"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Gainsboro
        Me.Button3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button3.Location = New System.Drawing.Point(238, 110)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(93, 42)
        Me.Button3.TabIndex = 272
        Me.Button3.Text = "Main Flush Billing"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'btnCalvilix
        '
        Me.btnCalvilix.BackColor = System.Drawing.Color.Gainsboro
        Me.btnCalvilix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCalvilix.ForeColor = System.Drawing.Color.Black
        Me.btnCalvilix.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCalvilix.Location = New System.Drawing.Point(238, 54)
        Me.btnCalvilix.Name = "btnCalvilix"
        Me.btnCalvilix.Size = New System.Drawing.Size(93, 42)
        Me.btnCalvilix.TabIndex = 271
        Me.btnCalvilix.Text = "No Bratero Calvilix"
        Me.btnCalvilix.UseVisualStyleBackColor = False
        '
        'btnBrateroBilling
        '
        Me.btnBrateroBilling.BackColor = System.Drawing.Color.Gainsboro
        Me.btnBrateroBilling.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnBrateroBilling.ForeColor = System.Drawing.Color.Black
        Me.btnBrateroBilling.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBrateroBilling.Location = New System.Drawing.Point(128, 56)
        Me.btnBrateroBilling.Name = "btnBrateroBilling"
        Me.btnBrateroBilling.Size = New System.Drawing.Size(93, 42)
        Me.btnBrateroBilling.TabIndex = 270
        Me.btnBrateroBilling.Text = " Bratero Billing"
        Me.btnBrateroBilling.UseVisualStyleBackColor = False
        '
        'cmdIncentiveProgramReport
        '
        Me.cmdIncentiveProgramReport.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdIncentiveProgramReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdIncentiveProgramReport.ForeColor = System.Drawing.Color.Black
        Me.cmdIncentiveProgramReport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdIncentiveProgramReport.Location = New System.Drawing.Point(8, 6)
        Me.cmdIncentiveProgramReport.Name = "cmdIncentiveProgramReport"
        Me.cmdIncentiveProgramReport.Size = New System.Drawing.Size(93, 42)
        Me.cmdIncentiveProgramReport.TabIndex = 267
        Me.cmdIncentiveProgramReport.Text = " Incentive Program"
        Me.cmdIncentiveProgramReport.UseVisualStyleBackColor = False
        '
        'btnIncentive2
        '
        Me.btnIncentive2.Location = New System.Drawing.Point(8, 168)
        Me.btnIncentive2.Name = "btnIncentive2"
        Me.btnIncentive2.Size = New System.Drawing.Size(104, 48)
        Me.btnIncentive2.TabIndex = 266
        Me.btnIncentive2.Text = "Incentive Version 2.1"
        Me.btnIncentive2.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Gainsboro
        Me.Button2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(8, 112)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(133, 42)
        Me.Button2.TabIndex = 269
        Me.Button2.Text = " Incentive Program with Total"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'cmdCreateBillingSummary
        '
        Me.cmdCreateBillingSummary.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCreateBillingSummary.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCreateBillingSummary.ForeColor = System.Drawing.Color.Black
        Me.cmdCreateBillingSummary.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCreateBillingSummary.Location = New System.Drawing.Point(8, 56)
        Me.cmdCreateBillingSummary.Name = "cmdCreateBillingSummary"
        Me.cmdCreateBillingSummary.Size = New System.Drawing.Size(93, 42)
        Me.cmdCreateBillingSummary.TabIndex = 263
        Me.cmdCreateBillingSummary.Text = " &Billing Summary"
        Me.cmdCreateBillingSummary.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(663, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 13)
        Me.Label4.TabIndex = 264
        Me.Label4.Text = "Utility Based Reports"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(450, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 263
        Me.Label3.Text = "Area Based Reports"
        '
        'EndDate
        '
        Me.EndDate.AcceptsReturn = True
        Me.EndDate.BackColor = System.Drawing.SystemColors.Window
        Me.EndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EndDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.EndDate.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.EndDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.EndDate.Location = New System.Drawing.Point(239, 204)
        Me.EndDate.MaxLength = 20
        Me.EndDate.Name = "EndDate"
        Me.EndDate.ReadOnly = True
        Me.EndDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EndDate.Size = New System.Drawing.Size(200, 20)
        Me.EndDate.TabIndex = 262
        Me.EndDate.Text = "RouteSheetDate"
        '
        'calEndDate
        '
        Me.calEndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calEndDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calEndDate.Location = New System.Drawing.Point(229, 30)
        Me.calEndDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calEndDate.MinimumSize = New System.Drawing.Size(168, 145)
        Me.calEndDate.Name = "calEndDate"
        Me.calEndDate.SelectedDate = New Date(2014, 12, 16, 9, 30, 25, 183)
        Me.calEndDate.Size = New System.Drawing.Size(210, 168)
        Me.calEndDate.TabIndex = 261
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.btnRegHaltonSt)
        Me.Panel3.Controls.Add(Me.btnTownSoldaliaSt)
        Me.Panel3.Controls.Add(Me.cmdLACWeeklyReport)
        Me.Panel3.Controls.Add(Me.cmdStreetLighting)
        Me.Panel3.Controls.Add(Me.cmdCompletionsReport)
        Me.Panel3.Controls.Add(Me.cmdOutstandingReport)
        Me.Panel3.Controls.Add(Me.cmdLateReport)
        Me.Panel3.Controls.Add(Me.cbUtility)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.cmdCreateLACReport)
        Me.Panel3.Location = New System.Drawing.Point(665, 36)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(214, 311)
        Me.Panel3.TabIndex = 260
        '
        'btnRegHaltonSt
        '
        Me.btnRegHaltonSt.BackColor = System.Drawing.Color.Gainsboro
        Me.btnRegHaltonSt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnRegHaltonSt.ForeColor = System.Drawing.Color.Black
        Me.btnRegHaltonSt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRegHaltonSt.Location = New System.Drawing.Point(8, 248)
        Me.btnRegHaltonSt.Name = "btnRegHaltonSt"
        Me.btnRegHaltonSt.Size = New System.Drawing.Size(96, 42)
        Me.btnRegHaltonSt.TabIndex = 272
        Me.btnRegHaltonSt.Text = "Region of Halton St."
        Me.btnRegHaltonSt.UseVisualStyleBackColor = False
        '
        'btnTownSoldaliaSt
        '
        Me.btnTownSoldaliaSt.BackColor = System.Drawing.Color.Gainsboro
        Me.btnTownSoldaliaSt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnTownSoldaliaSt.ForeColor = System.Drawing.Color.Black
        Me.btnTownSoldaliaSt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnTownSoldaliaSt.Location = New System.Drawing.Point(107, 248)
        Me.btnTownSoldaliaSt.Name = "btnTownSoldaliaSt"
        Me.btnTownSoldaliaSt.Size = New System.Drawing.Size(96, 42)
        Me.btnTownSoldaliaSt.TabIndex = 271
        Me.btnTownSoldaliaSt.Text = "Town of Soldalia St."
        Me.btnTownSoldaliaSt.UseVisualStyleBackColor = False
        '
        'cmdLACWeeklyReport
        '
        Me.cmdLACWeeklyReport.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdLACWeeklyReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdLACWeeklyReport.ForeColor = System.Drawing.Color.Black
        Me.cmdLACWeeklyReport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdLACWeeklyReport.Location = New System.Drawing.Point(107, 51)
        Me.cmdLACWeeklyReport.Name = "cmdLACWeeklyReport"
        Me.cmdLACWeeklyReport.Size = New System.Drawing.Size(96, 42)
        Me.cmdLACWeeklyReport.TabIndex = 269
        Me.cmdLACWeeklyReport.Text = " &LAC Weekly Report"
        Me.cmdLACWeeklyReport.UseVisualStyleBackColor = False
        '
        'cmdStreetLighting
        '
        Me.cmdStreetLighting.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdStreetLighting.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdStreetLighting.ForeColor = System.Drawing.Color.Black
        Me.cmdStreetLighting.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdStreetLighting.Location = New System.Drawing.Point(107, 196)
        Me.cmdStreetLighting.Name = "cmdStreetLighting"
        Me.cmdStreetLighting.Size = New System.Drawing.Size(96, 42)
        Me.cmdStreetLighting.TabIndex = 267
        Me.cmdStreetLighting.Text = " &Street Lighting"
        Me.cmdStreetLighting.UseVisualStyleBackColor = False
        '
        'cmdCompletionsReport
        '
        Me.cmdCompletionsReport.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCompletionsReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCompletionsReport.ForeColor = System.Drawing.Color.Black
        Me.cmdCompletionsReport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCompletionsReport.Location = New System.Drawing.Point(7, 196)
        Me.cmdCompletionsReport.Name = "cmdCompletionsReport"
        Me.cmdCompletionsReport.Size = New System.Drawing.Size(96, 42)
        Me.cmdCompletionsReport.TabIndex = 266
        Me.cmdCompletionsReport.Text = " &Completions Report"
        Me.cmdCompletionsReport.UseVisualStyleBackColor = False
        '
        'cmdOutstandingReport
        '
        Me.cmdOutstandingReport.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdOutstandingReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdOutstandingReport.ForeColor = System.Drawing.Color.Black
        Me.cmdOutstandingReport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdOutstandingReport.Location = New System.Drawing.Point(6, 99)
        Me.cmdOutstandingReport.Name = "cmdOutstandingReport"
        Me.cmdOutstandingReport.Size = New System.Drawing.Size(95, 42)
        Me.cmdOutstandingReport.TabIndex = 265
        Me.cmdOutstandingReport.Text = " &Outstanding Report"
        Me.cmdOutstandingReport.UseVisualStyleBackColor = False
        '
        'cmdLateReport
        '
        Me.cmdLateReport.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdLateReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdLateReport.ForeColor = System.Drawing.Color.Black
        Me.cmdLateReport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdLateReport.Location = New System.Drawing.Point(7, 148)
        Me.cmdLateReport.Name = "cmdLateReport"
        Me.cmdLateReport.Size = New System.Drawing.Size(94, 42)
        Me.cmdLateReport.TabIndex = 264
        Me.cmdLateReport.Text = " L&ate Report"
        Me.cmdLateReport.UseVisualStyleBackColor = False
        '
        'cbUtility
        '
        Me.cbUtility.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbUtility.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbUtility.FormattingEnabled = True
        Me.cbUtility.Location = New System.Drawing.Point(6, 24)
        Me.cbUtility.Name = "cbUtility"
        Me.cbUtility.Size = New System.Drawing.Size(201, 21)
        Me.cbUtility.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(144, 18)
        Me.Label2.TabIndex = 262
        Me.Label2.Text = "Selected Utility"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdCreateLACReport
        '
        Me.cmdCreateLACReport.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCreateLACReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCreateLACReport.ForeColor = System.Drawing.Color.Black
        Me.cmdCreateLACReport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCreateLACReport.Location = New System.Drawing.Point(7, 51)
        Me.cmdCreateLACReport.Name = "cmdCreateLACReport"
        Me.cmdCreateLACReport.Size = New System.Drawing.Size(94, 42)
        Me.cmdCreateLACReport.TabIndex = 261
        Me.cmdCreateLACReport.Text = " &LAC Detail Report"
        Me.cmdCreateLACReport.UseVisualStyleBackColor = False
        '
        'StartDate
        '
        Me.StartDate.AcceptsReturn = True
        Me.StartDate.BackColor = System.Drawing.SystemColors.Window
        Me.StartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StartDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.StartDate.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.StartDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.StartDate.Location = New System.Drawing.Point(12, 208)
        Me.StartDate.MaxLength = 20
        Me.StartDate.Name = "StartDate"
        Me.StartDate.ReadOnly = True
        Me.StartDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartDate.Size = New System.Drawing.Size(200, 20)
        Me.StartDate.TabIndex = 256
        Me.StartDate.Text = "RouteSheetDate"
        '
        'lblCompletions_ExcavationDate
        '
        Me.lblCompletions_ExcavationDate.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_ExcavationDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompletions_ExcavationDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_ExcavationDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblCompletions_ExcavationDate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCompletions_ExcavationDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_ExcavationDate.Location = New System.Drawing.Point(6, 15)
        Me.lblCompletions_ExcavationDate.Name = "lblCompletions_ExcavationDate"
        Me.lblCompletions_ExcavationDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompletions_ExcavationDate.Size = New System.Drawing.Size(96, 15)
        Me.lblCompletions_ExcavationDate.TabIndex = 257
        Me.lblCompletions_ExcavationDate.Text = "Selected Date:"
        Me.lblCompletions_ExcavationDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cbSpecificLocator)
        Me.Panel1.Controls.Add(Me.cmdCreateBellSummary)
        Me.Panel1.Controls.Add(Me.cmdCreateRouteSheet)
        Me.Panel1.Controls.Add(Me.rbSelectedLocator)
        Me.Panel1.Controls.Add(Me.rbHamiliton)
        Me.Panel1.Controls.Add(Me.rbNiagram)
        Me.Panel1.Location = New System.Drawing.Point(453, 36)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(206, 228)
        Me.Panel1.TabIndex = 255
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radHamilton)
        Me.Panel2.Controls.Add(Me.radNiagara)
        Me.Panel2.Location = New System.Drawing.Point(1, 114)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 48)
        Me.Panel2.TabIndex = 272
        '
        'radHamilton
        '
        Me.radHamilton.AutoSize = True
        Me.radHamilton.Location = New System.Drawing.Point(104, 16)
        Me.radHamilton.Name = "radHamilton"
        Me.radHamilton.Size = New System.Drawing.Size(74, 17)
        Me.radHamilton.TabIndex = 260
        Me.radHamilton.TabStop = True
        Me.radHamilton.Text = "Hamilton"
        Me.radHamilton.UseVisualStyleBackColor = True
        '
        'radNiagara
        '
        Me.radNiagara.AutoSize = True
        Me.radNiagara.Location = New System.Drawing.Point(16, 16)
        Me.radNiagara.Name = "radNiagara"
        Me.radNiagara.Size = New System.Drawing.Size(69, 17)
        Me.radNiagara.TabIndex = 261
        Me.radNiagara.TabStop = True
        Me.radNiagara.Text = "Niagara"
        Me.radNiagara.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(144, 18)
        Me.Label1.TabIndex = 258
        Me.Label1.Text = "Selected Locators:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbSpecificLocator
        '
        Me.cbSpecificLocator.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbSpecificLocator.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbSpecificLocator.FormattingEnabled = True
        Me.cbSpecificLocator.Location = New System.Drawing.Point(26, 90)
        Me.cbSpecificLocator.Name = "cbSpecificLocator"
        Me.cbSpecificLocator.Size = New System.Drawing.Size(173, 21)
        Me.cbSpecificLocator.TabIndex = 3
        '
        'cmdCreateBellSummary
        '
        Me.cmdCreateBellSummary.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCreateBellSummary.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCreateBellSummary.ForeColor = System.Drawing.Color.Black
        Me.cmdCreateBellSummary.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCreateBellSummary.Location = New System.Drawing.Point(104, 168)
        Me.cmdCreateBellSummary.Name = "cmdCreateBellSummary"
        Me.cmdCreateBellSummary.Size = New System.Drawing.Size(96, 42)
        Me.cmdCreateBellSummary.TabIndex = 259
        Me.cmdCreateBellSummary.Text = "Create &Bell Summary"
        Me.cmdCreateBellSummary.UseVisualStyleBackColor = False
        '
        'cmdCreateRouteSheet
        '
        Me.cmdCreateRouteSheet.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCreateRouteSheet.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCreateRouteSheet.ForeColor = System.Drawing.Color.Black
        Me.cmdCreateRouteSheet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCreateRouteSheet.Location = New System.Drawing.Point(0, 168)
        Me.cmdCreateRouteSheet.Name = "cmdCreateRouteSheet"
        Me.cmdCreateRouteSheet.Size = New System.Drawing.Size(96, 42)
        Me.cmdCreateRouteSheet.TabIndex = 231
        Me.cmdCreateRouteSheet.Text = "&Create Route Sheet"
        Me.cmdCreateRouteSheet.UseVisualStyleBackColor = False
        '
        'rbSelectedLocator
        '
        Me.rbSelectedLocator.AutoSize = True
        Me.rbSelectedLocator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSelectedLocator.Location = New System.Drawing.Point(4, 67)
        Me.rbSelectedLocator.Name = "rbSelectedLocator"
        Me.rbSelectedLocator.Size = New System.Drawing.Size(118, 17)
        Me.rbSelectedLocator.TabIndex = 2
        Me.rbSelectedLocator.Text = "Specific Locator"
        Me.rbSelectedLocator.UseVisualStyleBackColor = True
        '
        'rbHamiliton
        '
        Me.rbHamiliton.AutoSize = True
        Me.rbHamiliton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbHamiliton.Location = New System.Drawing.Point(3, 44)
        Me.rbHamiliton.Name = "rbHamiliton"
        Me.rbHamiliton.Size = New System.Drawing.Size(135, 17)
        Me.rbHamiliton.TabIndex = 1
        Me.rbHamiliton.Text = "All in Hamilton Only"
        Me.rbHamiliton.UseVisualStyleBackColor = True
        '
        'rbNiagram
        '
        Me.rbNiagram.AutoSize = True
        Me.rbNiagram.Checked = True
        Me.rbNiagram.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbNiagram.Location = New System.Drawing.Point(4, 21)
        Me.rbNiagram.Name = "rbNiagram"
        Me.rbNiagram.Size = New System.Drawing.Size(130, 17)
        Me.rbNiagram.TabIndex = 0
        Me.rbNiagram.TabStop = True
        Me.rbNiagram.Text = "All in Niagara Only"
        Me.rbNiagram.UseVisualStyleBackColor = True
        '
        'calStartDate
        '
        Me.calStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calStartDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calStartDate.Location = New System.Drawing.Point(2, 30)
        Me.calStartDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calStartDate.MinimumSize = New System.Drawing.Size(168, 145)
        Me.calStartDate.Name = "calStartDate"
        Me.calStartDate.SelectedDate = New Date(2014, 12, 16, 9, 30, 25, 237)
        Me.calStartDate.Size = New System.Drawing.Size(210, 168)
        Me.calStartDate.TabIndex = 254
        '
        'tpRouteSheetDisplay
        '
        Me.tpRouteSheetDisplay.Controls.Add(Me.CrystalReportViewer1)
        Me.tpRouteSheetDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpRouteSheetDisplay.Location = New System.Drawing.Point(4, 22)
        Me.tpRouteSheetDisplay.Name = "tpRouteSheetDisplay"
        Me.tpRouteSheetDisplay.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRouteSheetDisplay.Size = New System.Drawing.Size(966, 652)
        Me.tpRouteSheetDisplay.TabIndex = 1
        Me.tpRouteSheetDisplay.Text = "Report Display 1"
        Me.tpRouteSheetDisplay.UseVisualStyleBackColor = True
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewer1.DisplayStatusBar = False
        Me.CrystalReportViewer1.DisplayToolbar = False
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(3, 3)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(888, 646)
        Me.CrystalReportViewer1.TabIndex = 2
        '
        'tpReportDisplay2
        '
        Me.tpReportDisplay2.Controls.Add(Me.CrystalReportViewer2)
        Me.tpReportDisplay2.Location = New System.Drawing.Point(4, 22)
        Me.tpReportDisplay2.Name = "tpReportDisplay2"
        Me.tpReportDisplay2.Size = New System.Drawing.Size(966, 652)
        Me.tpReportDisplay2.TabIndex = 2
        Me.tpReportDisplay2.Text = "Report Display 2"
        Me.tpReportDisplay2.UseVisualStyleBackColor = True
        '
        'CrystalReportViewer2
        '
        Me.CrystalReportViewer2.ActiveViewIndex = -1
        Me.CrystalReportViewer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewer2.DisplayStatusBar = False
        Me.CrystalReportViewer2.DisplayToolbar = False
        Me.CrystalReportViewer2.Location = New System.Drawing.Point(0, 3)
        Me.CrystalReportViewer2.Name = "CrystalReportViewer2"
        Me.CrystalReportViewer2.Size = New System.Drawing.Size(970, 646)
        Me.CrystalReportViewer2.TabIndex = 3
        '
        'btnResetLates
        '
        Me.btnResetLates.Controls.Add(Me.Button10)
        Me.btnResetLates.Controls.Add(Me.btnAuditClears)
        Me.btnResetLates.Controls.Add(Me.lblZeroes)
        Me.btnResetLates.Controls.Add(Me.ProgressBarZeroes)
        Me.btnResetLates.Controls.Add(Me.btnZeroes)
        Me.btnResetLates.Controls.Add(Me.lblLacDetails)
        Me.btnResetLates.Controls.Add(Me.ProgressBarLacDetails)
        Me.btnResetLates.Controls.Add(Me.btnLacDetailsThread)
        Me.btnResetLates.Controls.Add(Me.lblLates)
        Me.btnResetLates.Controls.Add(Me.ProgressBarLates)
        Me.btnResetLates.Controls.Add(Me.Button7)
        Me.btnResetLates.Controls.Add(Me.fgLateUtilities)
        Me.btnResetLates.Controls.Add(Me.btnLatetReportThread)
        Me.btnResetLates.Location = New System.Drawing.Point(4, 22)
        Me.btnResetLates.Name = "btnResetLates"
        Me.btnResetLates.Size = New System.Drawing.Size(966, 652)
        Me.btnResetLates.TabIndex = 4
        Me.btnResetLates.Text = "Late Reports"
        Me.btnResetLates.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(772, 419)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(110, 23)
        Me.Button10.TabIndex = 240
        Me.Button10.Text = "Weekly Backlog"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'btnAuditClears
        '
        Me.btnAuditClears.Location = New System.Drawing.Point(771, 385)
        Me.btnAuditClears.Name = "btnAuditClears"
        Me.btnAuditClears.Size = New System.Drawing.Size(110, 23)
        Me.btnAuditClears.TabIndex = 239
        Me.btnAuditClears.Text = "Audit Clears"
        Me.btnAuditClears.UseVisualStyleBackColor = True
        '
        'lblZeroes
        '
        Me.lblZeroes.AutoSize = True
        Me.lblZeroes.Location = New System.Drawing.Point(771, 347)
        Me.lblZeroes.Name = "lblZeroes"
        Me.lblZeroes.Size = New System.Drawing.Size(74, 13)
        Me.lblZeroes.TabIndex = 238
        Me.lblZeroes.Text = "Nothing Yet"
        '
        'ProgressBarZeroes
        '
        Me.ProgressBarZeroes.Location = New System.Drawing.Point(771, 317)
        Me.ProgressBarZeroes.MarqueeAnimationSpeed = 0
        Me.ProgressBarZeroes.Name = "ProgressBarZeroes"
        Me.ProgressBarZeroes.Size = New System.Drawing.Size(172, 23)
        Me.ProgressBarZeroes.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarZeroes.TabIndex = 237
        '
        'btnZeroes
        '
        Me.btnZeroes.Location = New System.Drawing.Point(771, 278)
        Me.btnZeroes.Name = "btnZeroes"
        Me.btnZeroes.Size = New System.Drawing.Size(110, 23)
        Me.btnZeroes.TabIndex = 236
        Me.btnZeroes.Text = "Zeroes"
        Me.btnZeroes.UseVisualStyleBackColor = True
        '
        'lblLacDetails
        '
        Me.lblLacDetails.AutoSize = True
        Me.lblLacDetails.Location = New System.Drawing.Point(771, 239)
        Me.lblLacDetails.Name = "lblLacDetails"
        Me.lblLacDetails.Size = New System.Drawing.Size(74, 13)
        Me.lblLacDetails.TabIndex = 235
        Me.lblLacDetails.Text = "Nothing Yet"
        '
        'ProgressBarLacDetails
        '
        Me.ProgressBarLacDetails.Location = New System.Drawing.Point(771, 209)
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 0
        Me.ProgressBarLacDetails.Name = "ProgressBarLacDetails"
        Me.ProgressBarLacDetails.Size = New System.Drawing.Size(172, 23)
        Me.ProgressBarLacDetails.Step = 1
        Me.ProgressBarLacDetails.TabIndex = 234
        '
        'btnLacDetailsThread
        '
        Me.btnLacDetailsThread.Location = New System.Drawing.Point(771, 168)
        Me.btnLacDetailsThread.Name = "btnLacDetailsThread"
        Me.btnLacDetailsThread.Size = New System.Drawing.Size(110, 23)
        Me.btnLacDetailsThread.TabIndex = 233
        Me.btnLacDetailsThread.Text = "Lac Details"
        Me.btnLacDetailsThread.UseVisualStyleBackColor = True
        '
        'lblLates
        '
        Me.lblLates.AutoSize = True
        Me.lblLates.Location = New System.Drawing.Point(777, 88)
        Me.lblLates.Name = "lblLates"
        Me.lblLates.Size = New System.Drawing.Size(74, 13)
        Me.lblLates.TabIndex = 232
        Me.lblLates.Text = "Nothing Yet"
        '
        'ProgressBarLates
        '
        Me.ProgressBarLates.Location = New System.Drawing.Point(771, 50)
        Me.ProgressBarLates.MarqueeAnimationSpeed = 0
        Me.ProgressBarLates.Name = "ProgressBarLates"
        Me.ProgressBarLates.Size = New System.Drawing.Size(172, 23)
        Me.ProgressBarLates.Step = 1
        Me.ProgressBarLates.TabIndex = 231
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(877, 111)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 230
        Me.Button7.Text = "Reset"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'fgLateUtilities
        '
        Me.fgLateUtilities.AllowUserToAddRows = False
        Me.fgLateUtilities.AllowUserToDeleteRows = False
        Me.fgLateUtilities.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fgLateUtilities.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.fgLateUtilities.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Utility, Me.LateFile, Me.Details, Me.LACPopup, Me.Zeroes})
        Me.fgLateUtilities.Location = New System.Drawing.Point(3, 0)
        Me.fgLateUtilities.Name = "fgLateUtilities"
        Me.fgLateUtilities.ReadOnly = True
        Me.fgLateUtilities.RowHeadersVisible = False
        Me.fgLateUtilities.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.fgLateUtilities.Size = New System.Drawing.Size(752, 641)
        Me.fgLateUtilities.TabIndex = 229
        '
        'ID
        '
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Width = 40
        '
        'Utility
        '
        Me.Utility.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Utility.HeaderText = "Utility"
        Me.Utility.Name = "Utility"
        Me.Utility.ReadOnly = True
        Me.Utility.Width = 64
        '
        'LateFile
        '
        Me.LateFile.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LateFile.DefaultCellStyle = DataGridViewCellStyle1
        Me.LateFile.HeaderText = "Late File"
        Me.LateFile.Name = "LateFile"
        Me.LateFile.ReadOnly = True
        Me.LateFile.Width = 81
        '
        'Details
        '
        Me.Details.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Details.DefaultCellStyle = DataGridViewCellStyle2
        Me.Details.HeaderText = "Details File"
        Me.Details.Name = "Details"
        Me.Details.ReadOnly = True
        Me.Details.Width = 95
        '
        'LACPopup
        '
        Me.LACPopup.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LACPopup.DefaultCellStyle = DataGridViewCellStyle3
        Me.LACPopup.HeaderText = "LAC Popup"
        Me.LACPopup.Name = "LACPopup"
        Me.LACPopup.ReadOnly = True
        Me.LACPopup.Width = 95
        '
        'Zeroes
        '
        Me.Zeroes.HeaderText = "Zeroes"
        Me.Zeroes.Name = "Zeroes"
        Me.Zeroes.ReadOnly = True
        '
        'btnLatetReportThread
        '
        Me.btnLatetReportThread.Location = New System.Drawing.Point(771, 21)
        Me.btnLatetReportThread.Name = "btnLatetReportThread"
        Me.btnLatetReportThread.Size = New System.Drawing.Size(110, 23)
        Me.btnLatetReportThread.TabIndex = 228
        Me.btnLatetReportThread.Text = "Late Reports"
        Me.btnLatetReportThread.UseVisualStyleBackColor = True
        '
        'threadRunLates
        '
        Me.threadRunLates.WorkerReportsProgress = True
        '
        'threadRunLacDetails
        '
        Me.threadRunLacDetails.WorkerReportsProgress = True
        '
        'threadRunBillingSummary
        '
        Me.threadRunBillingSummary.WorkerReportsProgress = True
        '
        'threadZeroes
        '
        Me.threadZeroes.WorkerReportsProgress = True
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = Global.Torrivex.My.Resources.Resources._exit
        Me.cmdExit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdExit.Location = New System.Drawing.Point(944, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(42, 42)
        Me.cmdExit.TabIndex = 260
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'frmRouteSheet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(992, 710)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.tcRouteSheets)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRouteSheet"
        Me.Text = "Route Sheet Generator"
        Me.tcRouteSheets.ResumeLayout(False)
        Me.tpRouteSheetCriteria.ResumeLayout(False)
        Me.tpRouteSheetCriteria.PerformLayout()
        Me.billingPanel.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tpRouteSheetDisplay.ResumeLayout(False)
        Me.tpReportDisplay2.ResumeLayout(False)
        Me.btnResetLates.ResumeLayout(False)
        Me.btnResetLates.PerformLayout()
        CType(Me.fgLateUtilities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
