Partial Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDispatchOverviewScreen))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tcOverviewScreen = New System.Windows.Forms.TabControl()
        Me.tpLookupRequired = New System.Windows.Forms.TabPage()
        Me.btnTimeLogTabsLookup = New System.Windows.Forms.Button()
        Me.btnPlannerViewLookup = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbLookupResults = New System.Windows.Forms.TextBox()
        Me.btnOnHoldLookup = New System.Windows.Forms.Button()
        Me.btnDispatcherRemarksLookup = New System.Windows.Forms.Button()
        Me.btnRuralManagerLookup = New System.Windows.Forms.Button()
        Me.btnSendToLSPLookup = New System.Windows.Forms.Button()
        Me.btnCancelTicketLookup = New System.Windows.Forms.Button()
        Me.btnPrintTicketsLookup = New System.Windows.Forms.Button()
        Me.btnCustomerManagerLookup = New System.Windows.Forms.Button()
        Me.btnNewLocateLookup = New System.Windows.Forms.Button()
        Me.btnAutoDispatchLookup = New System.Windows.Forms.Button()
        Me.btnArchiveLookup = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmdAssignLocatesLookup = New System.Windows.Forms.Button()
        Me.dgvLookupRequired = New Torrivex.CustomDataGridView()
        Me.CMSCellRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MIOpenInNewWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpOverviewScreen = New System.Windows.Forms.TabPage()
        Me.btnGoMetro = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.tbUnassignedResults = New System.Windows.Forms.TextBox()
        Me.btnTimeLogTabs = New System.Windows.Forms.Button()
        Me.btnPlannerView = New System.Windows.Forms.Button()
        Me.btnOnHoldUnassigned = New System.Windows.Forms.Button()
        Me.btnDispatcherRemarks = New System.Windows.Forms.Button()
        Me.btnRuralManager = New System.Windows.Forms.Button()
        Me.btnCustomerManager = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.lbUnassignedTicketsTab_ProcessingRequest = New System.Windows.Forms.Label()
        Me.btnCancelTicket = New System.Windows.Forms.Button()
        Me.btnPrintTickets = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.cmdAssignLocates = New System.Windows.Forms.Button()
        Me.dgvOverviewScreen = New Torrivex.CustomDataGridView()
        Me.tpYourTickets_UnProcessed = New System.Windows.Forms.TabPage()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.tbUnprocessedResults = New System.Windows.Forms.TextBox()
        Me.btnOnHoldUnprocessed = New System.Windows.Forms.Button()
        Me.btnDispatcherRemarksUnproc = New System.Windows.Forms.Button()
        Me.lblDispatchOverview_TicketsAssigned = New System.Windows.Forms.Label()
        Me.btnCancelUnprocTicket = New System.Windows.Forms.Button()
        Me.cmdMarkAsProcessed = New System.Windows.Forms.Button()
        Me.cmdGroupUnProcessedTicketsTogether = New System.Windows.Forms.Button()
        Me.SetUnprocessedCommonAppointment = New System.Windows.Forms.Button()
        Me.cmdUnassignLocate = New System.Windows.Forms.Button()
        Me.dgvYourTickets_Unprocessed = New Torrivex.CustomDataGridView()
        Me.tpYourTickets_Processed = New System.Windows.Forms.TabPage()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.tbMyTicketsResults = New System.Windows.Forms.TextBox()
        Me.btnOnHoldProcessed = New System.Windows.Forms.Button()
        Me.btnDispatcherRemarksProc = New System.Windows.Forms.Button()
        Me.btnArchiveMyTickets = New System.Windows.Forms.Button()
        Me.btnCancelMyTicket = New System.Windows.Forms.Button()
        Me.btnPrintMyTickets = New System.Windows.Forms.Button()
        Me.cmdProcessedSetCommonAppointment = New System.Windows.Forms.Button()
        Me.cmdGroupProcessedTicketsTogether = New System.Windows.Forms.Button()
        Me.cmdReassignYourTickets = New System.Windows.Forms.Button()
        Me.dgvYourTickets_Processed = New Torrivex.CustomDataGridView()
        Me.tpSearchScreen = New System.Windows.Forms.TabPage()
        Me.btnExportPDFS = New System.Windows.Forms.Button()
        Me.btnOnHoldSearch = New System.Windows.Forms.Button()
        Me.btnDispatcherRemarksSearch = New System.Windows.Forms.Button()
        Me.btnExportCSV = New System.Windows.Forms.Button()
        Me.pbSearchBar = New System.Windows.Forms.ProgressBar()
        Me.cbSearchLocator = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSearchResultsFeedback = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSearchID = New System.Windows.Forms.TextBox()
        Me.txtSearchRequestNum = New System.Windows.Forms.TextBox()
        Me.tcSearchControl = New System.Windows.Forms.TabControl()
        Me.tpSearch1 = New System.Windows.Forms.TabPage()
        Me.dgvSearch1 = New Torrivex.CustomDataGridView()
        Me.tpNewSearchTab = New System.Windows.Forms.TabPage()
        Me.btnCancelSearchTicket = New System.Windows.Forms.Button()
        Me.btnPrintSearch = New System.Windows.Forms.Button()
        Me.cmdSearchForLocatorOrLeadHand = New System.Windows.Forms.Button()
        Me.cmdUncomplete = New System.Windows.Forms.Button()
        Me.cmdUnarchive = New System.Windows.Forms.Button()
        Me.cmdOverrideAssignment = New System.Windows.Forms.Button()
        Me.cmdIDSearch = New System.Windows.Forms.Button()
        Me.cmdRequestNumSearch = New System.Windows.Forms.Button()
        Me.cmdFullSearch = New System.Windows.Forms.Button()
        Me.tpActive = New System.Windows.Forms.TabPage()
        Me.btnMergeTicketUtilities = New System.Windows.Forms.Button()
        Me.btnSplitTicketUtilities = New System.Windows.Forms.Button()
        Me.dgvActiveTickets = New Torrivex.CustomDataGridView()
        Me.cbUsers = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tbActiveResults = New System.Windows.Forms.TextBox()
        Me.btnOnHoldActive = New System.Windows.Forms.Button()
        Me.btnDispatcherRemarksActive = New System.Windows.Forms.Button()
        Me.chkMapRef = New System.Windows.Forms.CheckBox()
        Me.dgvLocatorSummary = New Torrivex.CustomDataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cbMapReference = New System.Windows.Forms.ComboBox()
        Me.lblMapReference = New System.Windows.Forms.Label()
        Me.chkUsers = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCancelActiveTicket = New System.Windows.Forms.Button()
        Me.btnPrintActive = New System.Windows.Forms.Button()
        Me.btnActiveReassign = New System.Windows.Forms.Button()
        Me.tpTicketsSpecial = New System.Windows.Forms.TabPage()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.tbSpecialResults = New System.Windows.Forms.TextBox()
        Me.btnOnHoldSpecial = New System.Windows.Forms.Button()
        Me.btnDispatcherRemarksSpecial = New System.Windows.Forms.Button()
        Me.btnCancelSpecialTicket = New System.Windows.Forms.Button()
        Me.cmdReassignSpecialTickets = New System.Windows.Forms.Button()
        Me.cmdArchiveTickets = New System.Windows.Forms.Button()
        Me.dgvTicketsSpecial = New Torrivex.CustomDataGridView()
        Me.tpFax = New System.Windows.Forms.TabPage()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.btnFaxNow = New System.Windows.Forms.Button()
        Me.btnFaxManual = New System.Windows.Forms.Button()
        Me.btnFaxAbandon = New System.Windows.Forms.Button()
        Me.dgvFax = New Torrivex.CustomDataGridView()
        Me.tpDamages = New System.Windows.Forms.TabPage()
        Me.dgvDamages = New Torrivex.CustomDataGridView()
        Me.lblCompletions_WorkDetails_DispatcherRemarks = New System.Windows.Forms.Label()
        Me.frmCompletions_WorkDetails = New System.Windows.Forms.GroupBox()
        Me.TransmitDate = New System.Windows.Forms.TextBox()
        Me.DispatcherRemarks = New System.Windows.Forms.TextBox()
        Me.cmdMarkDamageAsComplete = New System.Windows.Forms.Button()
        Me.CallDate = New System.Windows.Forms.TextBox()
        Me.EntryDate = New System.Windows.Forms.TextBox()
        Me.lblCompletions_CallDate = New System.Windows.Forms.Label()
        Me.lblCompletions_TransmitDate = New System.Windows.Forms.Label()
        Me.lblCompletions_U2EntryDate = New System.Windows.Forms.Label()
        Me.Remarks = New System.Windows.Forms.TextBox()
        Me.lblCompletions_WorkDetails_Remarks = New System.Windows.Forms.Label()
        Me.Typeofwork = New System.Windows.Forms.TextBox()
        Me.WorkDoneFor = New System.Windows.Forms.TextBox()
        Me.DepthofWork = New System.Windows.Forms.TextBox()
        Me.lblCompletions_WorkDetails_Type = New System.Windows.Forms.Label()
        Me.lblCompletions_WorkDetails_Done = New System.Windows.Forms.Label()
        Me.lblCompletions_WorkDetails_DepthOfWork = New System.Windows.Forms.Label()
        Me.lblCompletions_WorkDetails_Extent = New System.Windows.Forms.Label()
        Me.ExtentOfWork = New System.Windows.Forms.TextBox()
        Me.tpLocalMap = New System.Windows.Forms.TabPage()
        Me.btnREMOVEME = New System.Windows.Forms.Button()
        Me.gbAreaInfo = New System.Windows.Forms.GroupBox()
        Me.lblAddNewArea = New System.Windows.Forms.Label()
        Me.btnAddNewPolygon = New System.Windows.Forms.Button()
        Me.cbAreaLeadHands = New System.Windows.Forms.ComboBox()
        Me.lblPolygonManager = New System.Windows.Forms.Label()
        Me.lblManager = New System.Windows.Forms.Label()
        Me.lblPolygonAreaID = New System.Windows.Forms.Label()
        Me.lblAreaID = New System.Windows.Forms.Label()
        Me.btnSaveRegions = New System.Windows.Forms.Button()
        Me.gbMapInfo = New System.Windows.Forms.GroupBox()
        Me.lblRegion = New System.Windows.Forms.Label()
        Me.lblLocateRegion = New System.Windows.Forms.Label()
        Me.lblAssign = New System.Windows.Forms.Label()
        Me.lblLocateAssign = New System.Windows.Forms.Label()
        Me.lblRequest = New System.Windows.Forms.Label()
        Me.lblLocateRequest = New System.Windows.Forms.Label()
        Me.lblSubDivision = New System.Windows.Forms.Label()
        Me.lblLocateSubDivision = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblLocateCity = New System.Windows.Forms.Label()
        Me.lblHouseNum = New System.Windows.Forms.Label()
        Me.lblLocateAddress = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.wbMap = New System.Windows.Forms.WebBrowser()
        Me.btnAssignByMap = New System.Windows.Forms.Button()
        Me.tpCompleted = New System.Windows.Forms.TabPage()
        Me.dgvCompleted = New Torrivex.CustomDataGridView()
        Me.cmdManualArchive = New System.Windows.Forms.Button()
        Me.tpFaxCheck = New System.Windows.Forms.TabPage()
        Me.dgvFaxed = New Torrivex.CustomDataGridView()
        Me.dgvFaxCheck = New Torrivex.CustomDataGridView()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.dateFaxCheck = New System.Windows.Forms.DateTimePicker()
        Me.tpMyActivityLog = New System.Windows.Forms.TabPage()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cbAutologFilter = New System.Windows.Forms.ComboBox()
        Me.dgvMyActivityLog = New Torrivex.CustomDataGridView()
        Me.timerRefreshOverview = New System.Windows.Forms.Timer(Me.components)
        Me.lblDispatchOverview_NumberUnassigned2 = New System.Windows.Forms.Label()
        Me.txtUnassignedEmergencies = New System.Windows.Forms.TextBox()
        Me.lblDispatchOverview_NumberUnassigned = New System.Windows.Forms.Label()
        Me.txtNumUnassigned = New System.Windows.Forms.TextBox()
        Me.gridRowSummary = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdViewReports = New System.Windows.Forms.Button()
        Me.cmdViewStandardReport = New System.Windows.Forms.Button()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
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
        Me.txtFaxCount = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.lblUnassignedSewer = New System.Windows.Forms.Label()
        Me.txtUnassignedSewers = New System.Windows.Forms.TextBox()
        Me.lblUnassignedDamages = New System.Windows.Forms.Label()
        Me.txtUnassignedDamages = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.timerRefreshSummary = New System.Windows.Forms.Timer(Me.components)
        Me.CMSDataGridView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMSTabControl = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMIAddSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMIRemoveSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.txtOOCMinutes = New System.Windows.Forms.TextBox()
        Me.lblOOCMin = New System.Windows.Forms.Label()
        Me.tcOverviewScreen.SuspendLayout()
        Me.tpLookupRequired.SuspendLayout()
        CType(Me.dgvLookupRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMSCellRightClick.SuspendLayout()
        Me.tpOverviewScreen.SuspendLayout()
        CType(Me.dgvOverviewScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpYourTickets_UnProcessed.SuspendLayout()
        CType(Me.dgvYourTickets_Unprocessed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpYourTickets_Processed.SuspendLayout()
        CType(Me.dgvYourTickets_Processed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSearchScreen.SuspendLayout()
        Me.tcSearchControl.SuspendLayout()
        Me.tpSearch1.SuspendLayout()
        CType(Me.dgvSearch1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpActive.SuspendLayout()
        CType(Me.dgvActiveTickets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLocatorSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpTicketsSpecial.SuspendLayout()
        CType(Me.dgvTicketsSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpFax.SuspendLayout()
        CType(Me.dgvFax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpDamages.SuspendLayout()
        CType(Me.dgvDamages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmCompletions_WorkDetails.SuspendLayout()
        Me.tpLocalMap.SuspendLayout()
        Me.gbAreaInfo.SuspendLayout()
        Me.gbMapInfo.SuspendLayout()
        Me.tpCompleted.SuspendLayout()
        CType(Me.dgvCompleted, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpFaxCheck.SuspendLayout()
        CType(Me.dgvFaxed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvFaxCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpMyActivityLog.SuspendLayout()
        CType(Me.dgvMyActivityLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.CMSTabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcOverviewScreen
        '
        Me.tcOverviewScreen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tcOverviewScreen.Controls.Add(Me.tpLookupRequired)
        Me.tcOverviewScreen.Controls.Add(Me.tpOverviewScreen)
        Me.tcOverviewScreen.Controls.Add(Me.tpYourTickets_UnProcessed)
        Me.tcOverviewScreen.Controls.Add(Me.tpYourTickets_Processed)
        Me.tcOverviewScreen.Controls.Add(Me.tpSearchScreen)
        Me.tcOverviewScreen.Controls.Add(Me.tpActive)
        Me.tcOverviewScreen.Controls.Add(Me.tpTicketsSpecial)
        Me.tcOverviewScreen.Controls.Add(Me.tpFax)
        Me.tcOverviewScreen.Controls.Add(Me.tpDamages)
        Me.tcOverviewScreen.Controls.Add(Me.tpLocalMap)
        Me.tcOverviewScreen.Controls.Add(Me.tpCompleted)
        Me.tcOverviewScreen.Controls.Add(Me.tpFaxCheck)
        Me.tcOverviewScreen.Controls.Add(Me.tpMyActivityLog)
        Me.tcOverviewScreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcOverviewScreen.ItemSize = New System.Drawing.Size(18, 18)
        Me.tcOverviewScreen.Location = New System.Drawing.Point(-1, 73)
        Me.tcOverviewScreen.Name = "tcOverviewScreen"
        Me.tcOverviewScreen.SelectedIndex = 0
        Me.tcOverviewScreen.Size = New System.Drawing.Size(1000, 615)
        Me.tcOverviewScreen.TabIndex = 4
        '
        'tpLookupRequired
        '
        Me.tpLookupRequired.BackColor = System.Drawing.Color.Gainsboro
        Me.tpLookupRequired.Controls.Add(Me.btnTimeLogTabsLookup)
        Me.tpLookupRequired.Controls.Add(Me.btnPlannerViewLookup)
        Me.tpLookupRequired.Controls.Add(Me.Label8)
        Me.tpLookupRequired.Controls.Add(Me.tbLookupResults)
        Me.tpLookupRequired.Controls.Add(Me.btnOnHoldLookup)
        Me.tpLookupRequired.Controls.Add(Me.btnDispatcherRemarksLookup)
        Me.tpLookupRequired.Controls.Add(Me.btnRuralManagerLookup)
        Me.tpLookupRequired.Controls.Add(Me.btnSendToLSPLookup)
        Me.tpLookupRequired.Controls.Add(Me.btnCancelTicketLookup)
        Me.tpLookupRequired.Controls.Add(Me.btnPrintTicketsLookup)
        Me.tpLookupRequired.Controls.Add(Me.btnCustomerManagerLookup)
        Me.tpLookupRequired.Controls.Add(Me.btnNewLocateLookup)
        Me.tpLookupRequired.Controls.Add(Me.btnAutoDispatchLookup)
        Me.tpLookupRequired.Controls.Add(Me.btnArchiveLookup)
        Me.tpLookupRequired.Controls.Add(Me.Label18)
        Me.tpLookupRequired.Controls.Add(Me.cmdAssignLocatesLookup)
        Me.tpLookupRequired.Controls.Add(Me.dgvLookupRequired)
        Me.tpLookupRequired.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpLookupRequired.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tpLookupRequired.Location = New System.Drawing.Point(4, 22)
        Me.tpLookupRequired.Name = "tpLookupRequired"
        Me.tpLookupRequired.Size = New System.Drawing.Size(992, 589)
        Me.tpLookupRequired.TabIndex = 11
        Me.tpLookupRequired.Text = "Lookup Required"
        Me.tpLookupRequired.UseVisualStyleBackColor = True
        '
        'btnTimeLogTabsLookup
        '
        Me.btnTimeLogTabsLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnTimeLogTabsLookup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnTimeLogTabsLookup.Location = New System.Drawing.Point(295, 7)
        Me.btnTimeLogTabsLookup.Name = "btnTimeLogTabsLookup"
        Me.btnTimeLogTabsLookup.Size = New System.Drawing.Size(123, 23)
        Me.btnTimeLogTabsLookup.TabIndex = 255
        Me.btnTimeLogTabsLookup.Text = "Time Logs"
        Me.btnTimeLogTabsLookup.UseVisualStyleBackColor = True
        Me.btnTimeLogTabsLookup.Visible = False
        '
        'btnPlannerViewLookup
        '
        Me.btnPlannerViewLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnPlannerViewLookup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPlannerViewLookup.Location = New System.Drawing.Point(295, 28)
        Me.btnPlannerViewLookup.Name = "btnPlannerViewLookup"
        Me.btnPlannerViewLookup.Size = New System.Drawing.Size(123, 23)
        Me.btnPlannerViewLookup.TabIndex = 252
        Me.btnPlannerViewLookup.Text = "Scheduler"
        Me.btnPlannerViewLookup.UseVisualStyleBackColor = True
        Me.btnPlannerViewLookup.Visible = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(6, 565)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 18)
        Me.Label8.TabIndex = 249
        Me.Label8.Text = "Number of Results:"
        '
        'tbLookupResults
        '
        Me.tbLookupResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbLookupResults.Location = New System.Drawing.Point(130, 562)
        Me.tbLookupResults.Name = "tbLookupResults"
        Me.tbLookupResults.Size = New System.Drawing.Size(842, 20)
        Me.tbLookupResults.TabIndex = 250
        '
        'btnOnHoldLookup
        '
        Me.btnOnHoldLookup.BackColor = System.Drawing.Color.Gainsboro
        Me.btnOnHoldLookup.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOnHoldLookup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnOnHoldLookup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOnHoldLookup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOnHoldLookup.Location = New System.Drawing.Point(895, 7)
        Me.btnOnHoldLookup.Name = "btnOnHoldLookup"
        Me.btnOnHoldLookup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOnHoldLookup.Size = New System.Drawing.Size(42, 42)
        Me.btnOnHoldLookup.TabIndex = 246
        Me.btnOnHoldLookup.Text = "On Hold"
        Me.gridRowSummary.SetToolTip(Me.btnOnHoldLookup, "Place Tickets On Hold")
        Me.btnOnHoldLookup.UseVisualStyleBackColor = False
        '
        'btnDispatcherRemarksLookup
        '
        Me.btnDispatcherRemarksLookup.Font = New System.Drawing.Font("Arial", 7.25!, System.Drawing.FontStyle.Bold)
        Me.btnDispatcherRemarksLookup.ForeColor = System.Drawing.Color.Black
        Me.btnDispatcherRemarksLookup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnDispatcherRemarksLookup.Location = New System.Drawing.Point(847, 7)
        Me.btnDispatcherRemarksLookup.Name = "btnDispatcherRemarksLookup"
        Me.btnDispatcherRemarksLookup.Size = New System.Drawing.Size(42, 42)
        Me.btnDispatcherRemarksLookup.TabIndex = 243
        Me.btnDispatcherRemarksLookup.Text = "Notes"
        Me.gridRowSummary.SetToolTip(Me.btnDispatcherRemarksLookup, "Add Notes to Multiple Tickets")
        '
        'btnRuralManagerLookup
        '
        Me.btnRuralManagerLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRuralManagerLookup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnRuralManagerLookup.Location = New System.Drawing.Point(430, 7)
        Me.btnRuralManagerLookup.Name = "btnRuralManagerLookup"
        Me.btnRuralManagerLookup.Size = New System.Drawing.Size(131, 23)
        Me.btnRuralManagerLookup.TabIndex = 242
        Me.btnRuralManagerLookup.Text = "Rural Manager"
        Me.btnRuralManagerLookup.UseVisualStyleBackColor = True
        Me.btnRuralManagerLookup.Visible = False
        '
        'btnSendToLSPLookup
        '
        Me.btnSendToLSPLookup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnSendToLSPLookup.ForeColor = System.Drawing.Color.Black
        Me.btnSendToLSPLookup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSendToLSPLookup.Location = New System.Drawing.Point(799, 7)
        Me.btnSendToLSPLookup.Name = "btnSendToLSPLookup"
        Me.btnSendToLSPLookup.Size = New System.Drawing.Size(42, 42)
        Me.btnSendToLSPLookup.TabIndex = 241
        Me.btnSendToLSPLookup.Text = "TO LSP"
        Me.gridRowSummary.SetToolTip(Me.btnSendToLSPLookup, "Send To LSP")
        Me.btnSendToLSPLookup.Visible = False
        '
        'btnCancelTicketLookup
        '
        Me.btnCancelTicketLookup.BackColor = System.Drawing.Color.Gainsboro
        Me.btnCancelTicketLookup.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancelTicketLookup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCancelTicketLookup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelTicketLookup.Image = My.Resources.Resources.cancel
        Me.btnCancelTicketLookup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancelTicketLookup.Location = New System.Drawing.Point(751, 7)
        Me.btnCancelTicketLookup.Name = "btnCancelTicketLookup"
        Me.btnCancelTicketLookup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancelTicketLookup.Size = New System.Drawing.Size(42, 42)
        Me.btnCancelTicketLookup.TabIndex = 171
        Me.btnCancelTicketLookup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(Me.btnCancelTicketLookup, "Cancel")
        Me.btnCancelTicketLookup.UseVisualStyleBackColor = False
        '
        'btnPrintTicketsLookup
        '
        Me.btnPrintTicketsLookup.BackColor = System.Drawing.Color.Gainsboro
        Me.btnPrintTicketsLookup.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrintTicketsLookup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnPrintTicketsLookup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrintTicketsLookup.Image = CType(resources.GetObject("btnPrintTicketsLookup.Image"), System.Drawing.Image)
        Me.btnPrintTicketsLookup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPrintTicketsLookup.Location = New System.Drawing.Point(703, 7)
        Me.btnPrintTicketsLookup.Name = "btnPrintTicketsLookup"
        Me.btnPrintTicketsLookup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrintTicketsLookup.Size = New System.Drawing.Size(42, 42)
        Me.btnPrintTicketsLookup.TabIndex = 169
        Me.btnPrintTicketsLookup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(Me.btnPrintTicketsLookup, "Print")
        Me.btnPrintTicketsLookup.UseVisualStyleBackColor = False
        '
        'btnCustomerManagerLookup
        '
        Me.btnCustomerManagerLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCustomerManagerLookup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCustomerManagerLookup.Location = New System.Drawing.Point(574, 7)
        Me.btnCustomerManagerLookup.Name = "btnCustomerManagerLookup"
        Me.btnCustomerManagerLookup.Size = New System.Drawing.Size(123, 23)
        Me.btnCustomerManagerLookup.TabIndex = 13
        Me.btnCustomerManagerLookup.Text = "Customer Manager"
        Me.btnCustomerManagerLookup.UseVisualStyleBackColor = True
        '
        'btnNewLocateLookup
        '
        Me.btnNewLocateLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnNewLocateLookup.ForeColor = System.Drawing.Color.MediumBlue
        Me.btnNewLocateLookup.Location = New System.Drawing.Point(574, 28)
        Me.btnNewLocateLookup.Name = "btnNewLocateLookup"
        Me.btnNewLocateLookup.Size = New System.Drawing.Size(123, 23)
        Me.btnNewLocateLookup.TabIndex = 12
        Me.btnNewLocateLookup.Text = "New Locate"
        Me.btnNewLocateLookup.UseVisualStyleBackColor = True
        '
        'btnAutoDispatchLookup
        '
        Me.btnAutoDispatchLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAutoDispatchLookup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnAutoDispatchLookup.Location = New System.Drawing.Point(430, 28)
        Me.btnAutoDispatchLookup.Name = "btnAutoDispatchLookup"
        Me.btnAutoDispatchLookup.Size = New System.Drawing.Size(131, 23)
        Me.btnAutoDispatchLookup.TabIndex = 11
        Me.btnAutoDispatchLookup.Text = "Auto Dispatch table"
        Me.btnAutoDispatchLookup.UseVisualStyleBackColor = True
        Me.btnAutoDispatchLookup.Visible = False
        '
        'btnArchiveLookup
        '
        Me.btnArchiveLookup.BackColor = System.Drawing.SystemColors.Control
        Me.btnArchiveLookup.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnArchiveLookup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArchiveLookup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnArchiveLookup.Image = CType(resources.GetObject("btnArchiveLookup.Image"), System.Drawing.Image)
        Me.btnArchiveLookup.Location = New System.Drawing.Point(943, 7)
        Me.btnArchiveLookup.Name = "btnArchiveLookup"
        Me.btnArchiveLookup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnArchiveLookup.Size = New System.Drawing.Size(42, 42)
        Me.btnArchiveLookup.TabIndex = 10
        Me.gridRowSummary.SetToolTip(Me.btnArchiveLookup, "Archive Tickets")
        Me.btnArchiveLookup.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(56, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(188, 22)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Processing Request..."
        Me.Label18.Visible = False
        '
        'cmdAssignLocatesLookup
        '
        Me.cmdAssignLocatesLookup.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAssignLocatesLookup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAssignLocatesLookup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAssignLocatesLookup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAssignLocatesLookup.Image = CType(resources.GetObject("cmdAssignLocatesLookup.Image"), System.Drawing.Image)
        Me.cmdAssignLocatesLookup.Location = New System.Drawing.Point(8, 7)
        Me.cmdAssignLocatesLookup.Name = "cmdAssignLocatesLookup"
        Me.cmdAssignLocatesLookup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAssignLocatesLookup.Size = New System.Drawing.Size(42, 42)
        Me.cmdAssignLocatesLookup.TabIndex = 5
        Me.gridRowSummary.SetToolTip(Me.cmdAssignLocatesLookup, "Assign Locates")
        Me.cmdAssignLocatesLookup.UseVisualStyleBackColor = False
        '
        'dgvLookupRequired
        '
        Me.dgvLookupRequired.AllowUserToAddRows = False
        Me.dgvLookupRequired.AllowUserToDeleteRows = False
        Me.dgvLookupRequired.AllowUserToOrderColumns = True
        Me.dgvLookupRequired.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvLookupRequired.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvLookupRequired.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLookupRequired.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvLookupRequired.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLookupRequired.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvLookupRequired.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvLookupRequired.ContextMenuStrip = Me.CMSCellRightClick
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLookupRequired.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvLookupRequired.EnableHeadersVisualStyles = False
        Me.dgvLookupRequired.Location = New System.Drawing.Point(8, 55)
        Me.dgvLookupRequired.Name = "dgvLookupRequired"
        Me.dgvLookupRequired.ReadOnly = True
        Me.dgvLookupRequired.RowHeadersVisible = False
        Me.dgvLookupRequired.RowTemplate.Height = 19
        Me.dgvLookupRequired.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLookupRequired.ShowCellToolTips = False
        Me.dgvLookupRequired.Size = New System.Drawing.Size(977, 501)
        Me.dgvLookupRequired.TabIndex = 256
        '
        'CMSCellRightClick
        '
        Me.CMSCellRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MIOpenInNewWindow})
        Me.CMSCellRightClick.Name = "CMSCellRightClick"
        Me.CMSCellRightClick.Size = New System.Drawing.Size(187, 26)
        '
        'MIOpenInNewWindow
        '
        Me.MIOpenInNewWindow.Name = "MIOpenInNewWindow"
        Me.MIOpenInNewWindow.Size = New System.Drawing.Size(186, 22)
        Me.MIOpenInNewWindow.Text = "Open in new window"
        '
        'tpOverviewScreen
        '
        Me.tpOverviewScreen.BackColor = System.Drawing.Color.Gainsboro
        Me.tpOverviewScreen.Controls.Add(Me.btnGoMetro)
        Me.tpOverviewScreen.Controls.Add(Me.Label27)
        Me.tpOverviewScreen.Controls.Add(Me.tbUnassignedResults)
        Me.tpOverviewScreen.Controls.Add(Me.btnTimeLogTabs)
        Me.tpOverviewScreen.Controls.Add(Me.btnPlannerView)
        Me.tpOverviewScreen.Controls.Add(Me.btnOnHoldUnassigned)
        Me.tpOverviewScreen.Controls.Add(Me.btnDispatcherRemarks)
        Me.tpOverviewScreen.Controls.Add(Me.btnRuralManager)
        Me.tpOverviewScreen.Controls.Add(Me.btnCustomerManager)
        Me.tpOverviewScreen.Controls.Add(Me.Button17)
        Me.tpOverviewScreen.Controls.Add(Me.Button16)
        Me.tpOverviewScreen.Controls.Add(Me.lbUnassignedTicketsTab_ProcessingRequest)
        Me.tpOverviewScreen.Controls.Add(Me.btnCancelTicket)
        Me.tpOverviewScreen.Controls.Add(Me.btnPrintTickets)
        Me.tpOverviewScreen.Controls.Add(Me.Button15)
        Me.tpOverviewScreen.Controls.Add(Me.cmdAssignLocates)
        Me.tpOverviewScreen.Controls.Add(Me.dgvOverviewScreen)
        Me.tpOverviewScreen.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpOverviewScreen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tpOverviewScreen.Location = New System.Drawing.Point(4, 22)
        Me.tpOverviewScreen.Name = "tpOverviewScreen"
        Me.tpOverviewScreen.Size = New System.Drawing.Size(992, 589)
        Me.tpOverviewScreen.TabIndex = 0
        Me.tpOverviewScreen.Text = "Unassigned Tickets"
        Me.tpOverviewScreen.UseVisualStyleBackColor = True
        '
        'btnGoMetro
        '
        Me.btnGoMetro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnGoMetro.ForeColor = System.Drawing.Color.MediumBlue
        Me.btnGoMetro.Location = New System.Drawing.Point(130, 28)
        Me.btnGoMetro.Name = "btnGoMetro"
        Me.btnGoMetro.Size = New System.Drawing.Size(123, 23)
        Me.btnGoMetro.TabIndex = 260
        Me.btnGoMetro.Text = "Go Metro Locate"
        Me.btnGoMetro.UseVisualStyleBackColor = True
        Me.btnGoMetro.Visible = False
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(6, 565)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(118, 18)
        Me.Label27.TabIndex = 255
        Me.Label27.Text = "Number of Results:"
        '
        'tbUnassignedResults
        '
        Me.tbUnassignedResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUnassignedResults.Location = New System.Drawing.Point(130, 562)
        Me.tbUnassignedResults.Name = "tbUnassignedResults"
        Me.tbUnassignedResults.Size = New System.Drawing.Size(842, 20)
        Me.tbUnassignedResults.TabIndex = 256
        '
        'btnTimeLogTabs
        '
        Me.btnTimeLogTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnTimeLogTabs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnTimeLogTabs.Location = New System.Drawing.Point(295, 7)
        Me.btnTimeLogTabs.Name = "btnTimeLogTabs"
        Me.btnTimeLogTabs.Size = New System.Drawing.Size(123, 23)
        Me.btnTimeLogTabs.TabIndex = 254
        Me.btnTimeLogTabs.Text = "Time Logs"
        Me.btnTimeLogTabs.UseVisualStyleBackColor = True
        Me.btnTimeLogTabs.Visible = False
        '
        'btnPlannerView
        '
        Me.btnPlannerView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnPlannerView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPlannerView.Location = New System.Drawing.Point(295, 28)
        Me.btnPlannerView.Name = "btnPlannerView"
        Me.btnPlannerView.Size = New System.Drawing.Size(123, 23)
        Me.btnPlannerView.TabIndex = 253
        Me.btnPlannerView.Text = "Scheduler"
        Me.btnPlannerView.UseVisualStyleBackColor = True
        Me.btnPlannerView.Visible = False
        '
        'btnOnHoldUnassigned
        '
        Me.btnOnHoldUnassigned.BackColor = System.Drawing.Color.Gainsboro
        Me.btnOnHoldUnassigned.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOnHoldUnassigned.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnOnHoldUnassigned.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOnHoldUnassigned.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOnHoldUnassigned.Location = New System.Drawing.Point(895, 7)
        Me.btnOnHoldUnassigned.Name = "btnOnHoldUnassigned"
        Me.btnOnHoldUnassigned.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOnHoldUnassigned.Size = New System.Drawing.Size(42, 42)
        Me.btnOnHoldUnassigned.TabIndex = 246
        Me.btnOnHoldUnassigned.Text = "On Hold"
        Me.gridRowSummary.SetToolTip(Me.btnOnHoldUnassigned, "Place Tickets On Hold")
        Me.btnOnHoldUnassigned.UseVisualStyleBackColor = False
        '
        'btnDispatcherRemarks
        '
        Me.btnDispatcherRemarks.Font = New System.Drawing.Font("Arial", 7.25!, System.Drawing.FontStyle.Bold)
        Me.btnDispatcherRemarks.ForeColor = System.Drawing.Color.Black
        Me.btnDispatcherRemarks.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnDispatcherRemarks.Location = New System.Drawing.Point(847, 7)
        Me.btnDispatcherRemarks.Name = "btnDispatcherRemarks"
        Me.btnDispatcherRemarks.Size = New System.Drawing.Size(42, 42)
        Me.btnDispatcherRemarks.TabIndex = 243
        Me.btnDispatcherRemarks.Text = "Notes"
        Me.gridRowSummary.SetToolTip(Me.btnDispatcherRemarks, "Add Notes to Multiple Tickets")
        '
        'btnRuralManager
        '
        Me.btnRuralManager.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRuralManager.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnRuralManager.Location = New System.Drawing.Point(430, 7)
        Me.btnRuralManager.Name = "btnRuralManager"
        Me.btnRuralManager.Size = New System.Drawing.Size(131, 23)
        Me.btnRuralManager.TabIndex = 242
        Me.btnRuralManager.Text = "Rural Manager"
        Me.btnRuralManager.UseVisualStyleBackColor = True
        Me.btnRuralManager.Visible = False
        '
        'btnCustomerManager
        '
        Me.btnCustomerManager.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustomerManager.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCustomerManager.Location = New System.Drawing.Point(574, 7)
        Me.btnCustomerManager.Name = "btnCustomerManager"
        Me.btnCustomerManager.Size = New System.Drawing.Size(123, 23)
        Me.btnCustomerManager.TabIndex = 13
        Me.btnCustomerManager.Text = "Customer Manager"
        Me.btnCustomerManager.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.ForeColor = System.Drawing.Color.MediumBlue
        Me.Button17.Location = New System.Drawing.Point(574, 28)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(123, 23)
        Me.Button17.TabIndex = 12
        Me.Button17.Text = "New Locate"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button16.Location = New System.Drawing.Point(430, 28)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(131, 23)
        Me.Button16.TabIndex = 11
        Me.Button16.Text = "Auto Dispatch table"
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button16.Visible = False
        '
        'lbUnassignedTicketsTab_ProcessingRequest
        '
        Me.lbUnassignedTicketsTab_ProcessingRequest.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUnassignedTicketsTab_ProcessingRequest.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lbUnassignedTicketsTab_ProcessingRequest.Location = New System.Drawing.Point(56, 16)
        Me.lbUnassignedTicketsTab_ProcessingRequest.Name = "lbUnassignedTicketsTab_ProcessingRequest"
        Me.lbUnassignedTicketsTab_ProcessingRequest.Size = New System.Drawing.Size(188, 22)
        Me.lbUnassignedTicketsTab_ProcessingRequest.TabIndex = 6
        Me.lbUnassignedTicketsTab_ProcessingRequest.Text = "Processing Request..."
        Me.lbUnassignedTicketsTab_ProcessingRequest.Visible = False
        '
        'btnCancelTicket
        '
        Me.btnCancelTicket.BackColor = System.Drawing.Color.Gainsboro
        Me.btnCancelTicket.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancelTicket.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCancelTicket.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelTicket.Image = My.Resources.Resources.cancel
        Me.btnCancelTicket.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancelTicket.Location = New System.Drawing.Point(751, 7)
        Me.btnCancelTicket.Name = "btnCancelTicket"
        Me.btnCancelTicket.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancelTicket.Size = New System.Drawing.Size(42, 42)
        Me.btnCancelTicket.TabIndex = 171
        Me.btnCancelTicket.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(Me.btnCancelTicket, "Cancel")
        Me.btnCancelTicket.UseVisualStyleBackColor = False
        '
        'btnPrintTickets
        '
        Me.btnPrintTickets.BackColor = System.Drawing.Color.Gainsboro
        Me.btnPrintTickets.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrintTickets.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnPrintTickets.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrintTickets.Image = CType(resources.GetObject("btnPrintTickets.Image"), System.Drawing.Image)
        Me.btnPrintTickets.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPrintTickets.Location = New System.Drawing.Point(703, 7)
        Me.btnPrintTickets.Name = "btnPrintTickets"
        Me.btnPrintTickets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrintTickets.Size = New System.Drawing.Size(42, 42)
        Me.btnPrintTickets.TabIndex = 169
        Me.btnPrintTickets.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.gridRowSummary.SetToolTip(Me.btnPrintTickets, "Print")
        Me.btnPrintTickets.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.SystemColors.Control
        Me.Button15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button15.Image = CType(resources.GetObject("Button15.Image"), System.Drawing.Image)
        Me.Button15.Location = New System.Drawing.Point(943, 7)
        Me.Button15.Name = "Button15"
        Me.Button15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button15.Size = New System.Drawing.Size(42, 42)
        Me.Button15.TabIndex = 10
        Me.gridRowSummary.SetToolTip(Me.Button15, "Archive Tickets")
        Me.Button15.UseVisualStyleBackColor = False
        '
        'cmdAssignLocates
        '
        Me.cmdAssignLocates.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAssignLocates.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAssignLocates.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAssignLocates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAssignLocates.Image = CType(resources.GetObject("cmdAssignLocates.Image"), System.Drawing.Image)
        Me.cmdAssignLocates.Location = New System.Drawing.Point(8, 7)
        Me.cmdAssignLocates.Name = "cmdAssignLocates"
        Me.cmdAssignLocates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAssignLocates.Size = New System.Drawing.Size(42, 42)
        Me.cmdAssignLocates.TabIndex = 5
        Me.gridRowSummary.SetToolTip(Me.cmdAssignLocates, "Assign Locates")
        Me.cmdAssignLocates.UseVisualStyleBackColor = False
        '
        'dgvOverviewScreen
        '
        Me.dgvOverviewScreen.AllowUserToAddRows = False
        Me.dgvOverviewScreen.AllowUserToDeleteRows = False
        Me.dgvOverviewScreen.AllowUserToOrderColumns = True
        Me.dgvOverviewScreen.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvOverviewScreen.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvOverviewScreen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvOverviewScreen.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvOverviewScreen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvOverviewScreen.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvOverviewScreen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvOverviewScreen.ContextMenuStrip = Me.CMSCellRightClick
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvOverviewScreen.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvOverviewScreen.EnableHeadersVisualStyles = False
        Me.dgvOverviewScreen.Location = New System.Drawing.Point(8, 55)
        Me.dgvOverviewScreen.Name = "dgvOverviewScreen"
        Me.dgvOverviewScreen.ReadOnly = True
        Me.dgvOverviewScreen.RowHeadersVisible = False
        Me.dgvOverviewScreen.RowTemplate.Height = 19
        Me.dgvOverviewScreen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOverviewScreen.ShowCellToolTips = False
        Me.dgvOverviewScreen.Size = New System.Drawing.Size(977, 501)
        Me.dgvOverviewScreen.TabIndex = 252
        '
        'tpYourTickets_UnProcessed
        '
        Me.tpYourTickets_UnProcessed.BackColor = System.Drawing.Color.Gainsboro
        Me.tpYourTickets_UnProcessed.Controls.Add(Me.Label28)
        Me.tpYourTickets_UnProcessed.Controls.Add(Me.tbUnprocessedResults)
        Me.tpYourTickets_UnProcessed.Controls.Add(Me.btnOnHoldUnprocessed)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
