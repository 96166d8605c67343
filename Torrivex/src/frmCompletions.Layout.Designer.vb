Partial Class frmCompletions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    'First part: makes every control of the form, configures those the other parts leave, and joins the parts.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdAddAuxiliaryDrawing = New System.Windows.Forms.Button()
        Me.cmdRemoveDrawing = New System.Windows.Forms.Button()
        Me.picKeyPad = New System.Windows.Forms.Panel()
        Me._cmdKeyPad_14 = New System.Windows.Forms.Button()
        Me.txtKeyPadResult = New System.Windows.Forms.TextBox()
        Me._cmdKeyPad_13 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_12 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_11 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_10 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_9 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_8 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_7 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_6 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_5 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_4 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_3 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_2 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_1 = New System.Windows.Forms.Button()
        Me._cmdKeyPad_0 = New System.Windows.Forms.Button()
        Me.cmdPrintReports = New System.Windows.Forms.Button()
        Me.gbox_TempCompletions = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbLocators = New System.Windows.Forms.ComboBox()
        Me.cmdOfficeCompletionOngoing = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdOfficeCompletions = New System.Windows.Forms.Button()
        Me.cmdAddNewUtilityToLocate = New System.Windows.Forms.Button()
        Me.cmdCreatePrimaryLocateDrawingHeight = New System.Windows.Forms.Button()
        Me.cmdDeleteUtility = New System.Windows.Forms.Button()
        Me.tpWorkDetails = New System.Windows.Forms.TabPage()
        Me.gBoxAssignmentData = New System.Windows.Forms.GroupBox()
        Me.frmCompletions_WorkDetails = New System.Windows.Forms.GroupBox()
        Me.Typeofwork = New System.Windows.Forms.TextBox()
        Me.WorkDoneFor = New System.Windows.Forms.TextBox()
        Me.DepthofWork = New System.Windows.Forms.TextBox()
        Me.DispatcherRemarks = New System.Windows.Forms.TextBox()
        Me.lblCompletions_WorkDetails_Type = New System.Windows.Forms.Label()
        Me.lblCompletions_WorkDetails_Done = New System.Windows.Forms.Label()
        Me.lblCompletions_WorkDetails_DepthOfWork = New System.Windows.Forms.Label()
        Me.lblCompletions_WorkDetails_Extent = New System.Windows.Forms.Label()
        Me.lblCompletions_WorkDetails_WorkRemarks = New System.Windows.Forms.Label()
        Me.ExtentOfWork = New System.Windows.Forms.TextBox()
        Me.gbMiscellaneousDetails = New System.Windows.Forms.GroupBox()
        Me.bPrivateProperty = New System.Windows.Forms.CheckBox()
        Me.UnitLot = New System.Windows.Forms.TextBox()
        Me.NoSegments = New System.Windows.Forms.TextBox()
        Me.lblCompletions_WorkDetails_NumberSegments = New System.Windows.Forms.Label()
        Me.blCompletions_UnitLotNum = New System.Windows.Forms.Label()
        Me.bPublicProperty = New System.Windows.Forms.CheckBox()
        Me.bMarkandFax = New System.Windows.Forms.CheckBox()
        Me.bSiteMeetRequired = New System.Windows.Forms.CheckBox()
        Me.bPremarked = New System.Windows.Forms.CheckBox()
        Me.bMachineDig = New System.Windows.Forms.CheckBox()
        Me.bHandDig = New System.Windows.Forms.CheckBox()
        Me.bAreaNotMarked = New System.Windows.Forms.CheckBox()
        Me.gBoxPolygons = New System.Windows.Forms.GroupBox()
        Me.txtUStatMemo = New System.Windows.Forms.TextBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.OriginalExcavationDate = New System.Windows.Forms.TextBox()
        Me.TransmitDate = New System.Windows.Forms.TextBox()
        Me.CallDate = New System.Windows.Forms.TextBox()
        Me.EntryDate = New System.Windows.Forms.TextBox()
        Me.ExcavationDate = New System.Windows.Forms.TextBox()
        Me.AppointmentDate = New System.Windows.Forms.TextBox()
        Me.lblCompletions_OrgExcavationDate = New System.Windows.Forms.Label()
        Me.lblCompletions_CallDate = New System.Windows.Forms.Label()
        Me.lblCompletions_TransmitDate = New System.Windows.Forms.Label()
        Me.AppointmentAreaDesc = New System.Windows.Forms.TextBox()
        Me.AppointmentArea = New System.Windows.Forms.TextBox()
        Me.lblCompletions_AppointmentDate = New System.Windows.Forms.Label()
        Me.MeetLocation = New System.Windows.Forms.TextBox()
        Me.cmdCancelAppointment = New System.Windows.Forms.Button()
        Me.lblCompletions_MeetLocationInformation = New System.Windows.Forms.Label()
        Me.lblCompletions_WorkDetails_AppointmentDate = New System.Windows.Forms.Label()
        Me.lblCompletions_ExcavationDate = New System.Windows.Forms.Label()
        Me.lblCompletions_U2EntryDate = New System.Windows.Forms.Label()
        Me.cmdChangeAppointment = New System.Windows.Forms.Button()
        Me.cmdAddAppointment = New System.Windows.Forms.Button()
        Me.lbMeetIsRequested = New System.Windows.Forms.Label()
        Me.frmCompletions_ExcavatorDetails = New System.Windows.Forms.GroupBox()
        Me.ExcavatorCity = New System.Windows.Forms.TextBox()
        Me.Frame19 = New System.Windows.Forms.GroupBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.fraCallType = New System.Windows.Forms.GroupBox()
        Me.LocateStatusDesc = New System.Windows.Forms.TextBox()
        Me.LocateTypeDesc = New System.Windows.Forms.TextBox()
        Me.CallTypeDesc = New System.Windows.Forms.TextBox()
        Me.txtAssignedUserInformation = New System.Windows.Forms.TextBox()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.PrimaryReportViewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.tpCompletionDetails = New System.Windows.Forms.TabPage()
        Me.CompletedBy = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DateCompleted = New System.Windows.Forms.TextBox()
        Me.lblCompletions_Date = New System.Windows.Forms.Label()
        Me.cmdRecordTimeOut = New System.Windows.Forms.Button()
        Me.cmdRecordTimeIn = New System.Windows.Forms.Button()
        Me.TimeOut = New System.Windows.Forms.TextBox()
        Me.TimeIn = New System.Windows.Forms.TextBox()
        Me.lblCompletions_CompletionTimeOut = New System.Windows.Forms.Label()
        Me.lblCompletions_CompletionTime = New System.Windows.Forms.Label()
        Me.lblCompletions_CommentsToDispatch = New System.Windows.Forms.Label()
        Me.CommentsToDispatch = New System.Windows.Forms.TextBox()
        Me.tpBillingAndDrawing = New System.Windows.Forms.TabPage()
        Me.frUtilityData = New System.Windows.Forms.GroupBox()
        Me.AcceptedBy = New System.Windows.Forms.TextBox()
        Me.ExcavatorCopyStatus = New System.Windows.Forms.TextBox()
        Me.lblCompletions_ExcavatorCopy = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Mileage = New System.Windows.Forms.TextBox()
        Me.Cyvivo = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CostCode = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.JobNumber = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.PONum = New System.Windows.Forms.TextBox()
        Me.ProjectNum = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_SecondCrossStreet = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_LocateCrossStreet = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ExcavatorAddress = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblCompletions_ExcavatorFax = New System.Windows.Forms.Label()
        Me.email = New System.Windows.Forms.TextBox()
        Me.AlternateContact = New System.Windows.Forms.TextBox()
        Me.CallerName = New System.Windows.Forms.TextBox()
        Me.ExcavatorName = New System.Windows.Forms.TextBox()
        Me.PhoneExtension = New System.Windows.Forms.TextBox()
        Me.RequesterTypeDesc = New System.Windows.Forms.TextBox()
        Me.lblCompletions_ExcavatorCallbackTime = New System.Windows.Forms.Label()
        Me.lblCompletions_ExcavatorCell = New System.Windows.Forms.Label()
        Me.lblCompletions_ExcavatorAltContact = New System.Windows.Forms.Label()
        Me.lblCompletions_Excavator_CallerName = New System.Windows.Forms.Label()
        Me.lblCompletions_Excavator = New System.Windows.Forms.Label()
        Me.lblCompletions_ExcavatorAltNumber = New System.Windows.Forms.Label()
        Me._lblFieldName_32 = New System.Windows.Forms.Label()
        Me.lblCompletions_ExcavatorPhoneNumber = New System.Windows.Forms.Label()
        Me.lblCompletions_RequesterType = New System.Windows.Forms.Label()
        Me.tabControl_Completions = New System.Windows.Forms.TabControl()
        Me.gbStartEndTimes = New System.Windows.Forms.GroupBox()
        Me.cmdAddBaseMap = New System.Windows.Forms.Button()
        Me.CurrentLocatorID = New System.Windows.Forms.TextBox()
        Me.bDirectionalDrilling = New System.Windows.Forms.CheckBox()
        Me.calExcavationDate = New Torrivex.Calendar()
        Me.calAppointmentDate = New Torrivex.Calendar()
        Me.calDateCompleted = New Torrivex.Calendar()
        Me.btnNewPrivate = New System.Windows.Forms.Button()
        Me.AlternativeNumber = New System.Windows.Forms.MaskedTextBox()
        Me.PhoneNumber = New System.Windows.Forms.MaskedTextBox()
        Me.CellNumber = New System.Windows.Forms.MaskedTextBox()
        Me.FaxNumber = New System.Windows.Forms.MaskedTextBox()
        Me.CommentsToExcavator = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAddNonFaxDocument = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Remarks = New System.Windows.Forms.TextBox()
        Me.gBoxHeaderData = New System.Windows.Forms.GroupBox()
        Me.txtFullAddress = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.LocateSecondCrossStreet = New System.Windows.Forms.TextBox()
        Me.SubRegionDesc = New System.Windows.Forms.TextBox()
        Me.LocateCrossStreet = New System.Windows.Forms.TextBox()
        Me.locateSubDivision = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.MapReference = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmdAddInternal = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tbNewFaxOrEmail = New System.Windows.Forms.TextBox()
        Me.rbNewEmail = New System.Windows.Forms.RadioButton()
        Me.rbOldEmail = New System.Windows.Forms.RadioButton()
        Me.btnAddEmail = New System.Windows.Forms.Button()
        Me.btnAddFax = New System.Windows.Forms.Button()
        Me.btnKMLMap = New System.Windows.Forms.Button()
        Me.cmdMarkAsReadyForDispatch = New System.Windows.Forms.Button()
        Me.gbAdditionalInformation = New System.Windows.Forms.GroupBox()
        Me.DigAreaAlteredCheckbox = New System.Windows.Forms.CheckBox()
        Me.DigAreaAlteredPerson = New System.Windows.Forms.TextBox()
        Me.lblEVBENORCompletionDetails = New System.Windows.Forms.Label()
        Me.pnlExtendedInfo = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.AtlasPlates = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.DatapackNum = New System.Windows.Forms.TextBox()
        Me.NetworkXNum = New System.Windows.Forms.TextBox()
        Me.FieldNotes = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Other = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.DiameterOfMain = New System.Windows.Forms.TextBox()
        Me.panDocumentType = New System.Windows.Forms.Panel()
        Me.cbDocumentType = New System.Windows.Forms.ComboBox()
        Me.lblDocumentType = New System.Windows.Forms.Label()
        Me.gbCompletionMethod = New System.Windows.Forms.GroupBox()
        Me.cmdCompletionMethod = New System.Windows.Forms.Button()
        Me.cbCompletionMethod = New System.Windows.Forms.ComboBox()
        Me.cmdVerify = New System.Windows.Forms.Button()
        Me.cmdAddUtility = New System.Windows.Forms.Button()
        Me.cmdRemoveUtility = New System.Windows.Forms.Button()
        Me.txtManagerArea = New System.Windows.Forms.TextBox()
        Me.gbSubStatus = New System.Windows.Forms.GroupBox()
        Me.SubStatus = New System.Windows.Forms.ComboBox()
        Me.btnPrintAutolog = New System.Windows.Forms.Button()
        Me.cmdChangeCallType = New System.Windows.Forms.Button()
        Me.rbMailbox = New System.Windows.Forms.RadioButton()
        Me.rbLeftOnSite = New System.Windows.Forms.RadioButton()
        Me.btnAddDrawingFromDocument = New System.Windows.Forms.Button()
        Me.lblCustomAutolog = New System.Windows.Forms.Label()
        Me.tbCustomAutolog = New System.Windows.Forms.TextBox()
        Me.btnAddCustomAutolog = New System.Windows.Forms.Button()
        Me.btnPrintPDFs = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rbNoDetail = New System.Windows.Forms.RadioButton()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblResendFaxEmail = New System.Windows.Forms.Label()
        Me.btnResendAgain = New System.Windows.Forms.Button()
        Me.gbAutologFilters = New System.Windows.Forms.GroupBox()
        Me.cbAutologFilterDownUps = New System.Windows.Forms.CheckBox()
        Me.cbAutologFilterExamines = New System.Windows.Forms.CheckBox()
        Me.TicketTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.TicketUpdater = New System.Windows.Forms.Timer(Me.components)
        Me.dgvAutolog = New System.Windows.Forms.DataGridView()
        Me.dgvDocuments = New System.Windows.Forms.DataGridView()
        Me.dgvAuxiliaryDetails = New System.Windows.Forms.DataGridView()
        Me.dgvDrawingDetails = New System.Windows.Forms.DataGridView()
        Me.dgvCommonDetails = New System.Windows.Forms.DataGridView()
        Me.dgvPrimaryDetails = New System.Windows.Forms.DataGridView()
        Me.dgvNavigationSideBar = New System.Windows.Forms.DataGridView()
        Me.pbPreview = New System.Windows.Forms.PictureBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReqNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbOutputRequested = New System.Windows.Forms.GroupBox()
        Me.bOutput_CADFile = New System.Windows.Forms.CheckBox()
        Me.bOutput_ElectronicSketch = New System.Windows.Forms.CheckBox()
        Me.bOutput_MarkedUpDrawing = New System.Windows.Forms.CheckBox()
        Me.bOutput_PaintAndFlag = New System.Windows.Forms.CheckBox()
        Me.lblTDLocateEntry_MiscellaneousDetails = New System.Windows.Forms.GroupBox()
        Me.bServiceReq_PowerSweep = New System.Windows.Forms.CheckBox()
        Me.bServiceReq_EMLocateMap = New System.Windows.Forms.CheckBox()
        Me.bServiceReq_GPR = New System.Windows.Forms.CheckBox()
        Me.bServiceReq_CameraInspect = New System.Windows.Forms.CheckBox()
        Me.bServiceReq_FaultLocate = New System.Windows.Forms.CheckBox()
        Me.bServiceReq_SondeLocate = New System.Windows.Forms.CheckBox()
        Me.bServiceReq_InspectMeasure = New System.Windows.Forms.CheckBox()
        Me.bServiceReq_GPS = New System.Windows.Forms.CheckBox()
        Me.btnSearchDrawings = New System.Windows.Forms.Button()
        Me.tcUSTAT = New System.Windows.Forms.TabControl()
        Me.tpStat = New System.Windows.Forms.TabPage()
        Me.tpQTR = New System.Windows.Forms.TabPage()
        Me.tbQTR = New System.Windows.Forms.TextBox()
        Me.bRestrictedAccess = New System.Windows.Forms.CheckBox()
        Me.bPremarkedPaint = New System.Windows.Forms.CheckBox()
        Me.bPremarkedStake = New System.Windows.Forms.CheckBox()
        Me.bVacantLot = New System.Windows.Forms.CheckBox()
        Me.bPrivateCommercial = New System.Windows.Forms.CheckBox()
        Me.bPrivateResidential = New System.Windows.Forms.CheckBox()
        Me.txtAssignedArea = New System.Windows.Forms.TextBox()
        Me.cbAutologFilterTicketProtection = New System.Windows.Forms.CheckBox()
        Me.txtCustomer = New System.Windows.Forms.TextBox()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.btnAddOOC = New System.Windows.Forms.Button()
        Me.btnTakePicture = New System.Windows.Forms.Button()
        Me.btnAddInternal = New System.Windows.Forms.Button()
        Me.btnMGRS = New System.Windows.Forms.Button()
        Me.tpPrivate = New System.Windows.Forms.TabPage()
        Me.gBoxRequestNumberData = New System.Windows.Forms.GroupBox()
        Me.UpdateOf = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCompletions_UpdateOf = New System.Windows.Forms.Label()
        Me.RequestNumber = New System.Windows.Forms.TextBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.cmdReassignLocate = New System.Windows.Forms.Button()
        Me.gbReassignLocates = New System.Windows.Forms.GroupBox()
        Me.lblCompletions_WAP = New System.Windows.Forms.Label()
        Me.SubRequestNumber = New System.Windows.Forms.TextBox()
        Me.PrimaryID = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tpAutologNew = New System.Windows.Forms.TabPage()
        Me.tpSupplementalDocuments = New System.Windows.Forms.TabPage()
        Me.cmdViewDoc = New System.Windows.Forms.Button()
        Me.cmdAddDoc = New System.Windows.Forms.Button()
        Me.cmdRemoveDoc = New System.Windows.Forms.Button()
        Me.lblCompletions_Docs_SupplementalDocs = New System.Windows.Forms.Label()
        Me.tpAuxilaryDrawings = New System.Windows.Forms.TabPage()
        Me.tpPrimaryDrawings = New System.Windows.Forms.TabPage()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblCompletions_Details_GeneralDetails = New System.Windows.Forms.Label()
        Me.gBoxPrimary = New System.Windows.Forms.GroupBox()
        Me.gBox_LocatorCommands = New System.Windows.Forms.GroupBox()
        Me.cmdMarkAssistanceRequired = New System.Windows.Forms.Button()
        Me.cmdMarkAsLocateCompleted = New System.Windows.Forms.Button()
        Me.cmdMarkAsInTheField = New System.Windows.Forms.Button()
        Me.cmdMarkAsLocateOnGoing = New System.Windows.Forms.Button()
        Me.lblCompletions_CompletionDate = New System.Windows.Forms.GroupBox()
        Me.gbAcceptance = New System.Windows.Forms.GroupBox()
        Me.lblAcceptedBy = New System.Windows.Forms.Label()
        Me.lblCompletions_DrawingDetails_LocateDrawings = New System.Windows.Forms.Label()
        Me.lblCompletions_DrawingDetails_BillingInformation = New System.Windows.Forms.Label()
        Me.cmdAddPrimaryDrawing = New System.Windows.Forms.Button()
        Me.ShowHiddenDocs = New System.Windows.Forms.CheckBox()
        Me.btnDuplicate = New System.Windows.Forms.Button()
        Me.btnSendToLSP = New System.Windows.Forms.Button()
        Me.picKeyPad.SuspendLayout()
        Me.gbox_TempCompletions.SuspendLayout()
        Me.tpWorkDetails.SuspendLayout()
        Me.gBoxAssignmentData.SuspendLayout()
        Me.frmCompletions_WorkDetails.SuspendLayout()
        Me.gbMiscellaneousDetails.SuspendLayout()
        Me.gBoxPolygons.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.frmCompletions_ExcavatorDetails.SuspendLayout()
        Me.Frame19.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.fraCallType.SuspendLayout()
        Me.tpCompletionDetails.SuspendLayout()
        Me.tpBillingAndDrawing.SuspendLayout()
        Me.frUtilityData.SuspendLayout()
        Me.tabControl_Completions.SuspendLayout()
        Me.gbStartEndTimes.SuspendLayout()
        Me.gBoxHeaderData.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gbAdditionalInformation.SuspendLayout()
        Me.pnlExtendedInfo.SuspendLayout()
        Me.panDocumentType.SuspendLayout()
        Me.gbCompletionMethod.SuspendLayout()
        Me.gbSubStatus.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.gbAutologFilters.SuspendLayout()
        Me.gbOutputRequested.SuspendLayout()
        Me.lblTDLocateEntry_MiscellaneousDetails.SuspendLayout()
        Me.tcUSTAT.SuspendLayout()
        Me.tpStat.SuspendLayout()
        Me.tpQTR.SuspendLayout()
        Me.tpPrivate.SuspendLayout()
        Me.gBoxRequestNumberData.SuspendLayout()
        Me.gbReassignLocates.SuspendLayout()
        Me.tpAutologNew.SuspendLayout()
        Me.tpSupplementalDocuments.SuspendLayout()
        Me.tpAuxilaryDrawings.SuspendLayout()
        Me.tpPrimaryDrawings.SuspendLayout()
        Me.gBoxPrimary.SuspendLayout()
        Me.gBox_LocatorCommands.SuspendLayout()
        Me.lblCompletions_CompletionDate.SuspendLayout()
        Me.gbAcceptance.SuspendLayout()
        CType(Me.dgvAutolog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAuxiliaryDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDrawingDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCommonDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPrimaryDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvNavigationSideBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvNavigationSideBar
        '
        Me.dgvNavigationSideBar.AllowUserToAddRows = False
        Me.dgvNavigationSideBar.AllowUserToDeleteRows = False
        Me.dgvNavigationSideBar.AllowUserToResizeRows = False
        Me.dgvNavigationSideBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvNavigationSideBar.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvNavigationSideBar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNavigationSideBar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.A, Me.ReqNum, Me.SubNum})
        Me.dgvNavigationSideBar.MultiSelect = False
        Me.dgvNavigationSideBar.ReadOnly = True
        Me.dgvNavigationSideBar.RowHeadersVisible = False
        Me.dgvNavigationSideBar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNavigationSideBar.Location = New System.Drawing.Point(2, 2)
        Me.dgvNavigationSideBar.Name = "dgvNavigationSideBar"
        Me.dgvNavigationSideBar.Size = New System.Drawing.Size(116, 724)
        Me.dgvNavigationSideBar.TabIndex = 3001
        '
        'A
        '
        Me.A.HeaderText = "AssignmentID"
        Me.A.Name = "A"
        Me.A.ReadOnly = True
        Me.A.Width = 60
        Me.A.Visible = False
        '
        'ReqNum
        '
        Me.ReqNum.HeaderText = "Request #"
        Me.ReqNum.Name = "ReqNum"
        Me.ReqNum.ReadOnly = True
        Me.ReqNum.Width = 72
        '
        'SubNum
        '
        Me.SubNum.HeaderText = "Sub"
        Me.SubNum.Name = "SubNum"
        Me.SubNum.ReadOnly = True
        Me.SubNum.Width = 40
        '
        'gBoxRequestNumberData
        '
        Me.gBoxRequestNumberData.Controls.Add(Me.Label1)
        Me.gBoxRequestNumberData.Controls.Add(Me.RequestNumber)
        Me.gBoxRequestNumberData.Controls.Add(Me.SubRequestNumber)
        Me.gBoxRequestNumberData.Controls.Add(Me.PrimaryID)
        Me.gBoxRequestNumberData.Controls.Add(Me.lblCompletions_UpdateOf)
        Me.gBoxRequestNumberData.Controls.Add(Me.UpdateOf)
        Me.gBoxRequestNumberData.Controls.Add(Me.cmdChangeCallType)
        Me.gBoxRequestNumberData.Controls.Add(Me.fraCallType)
        Me.gBoxRequestNumberData.Controls.Add(Me.Frame3)
        Me.gBoxRequestNumberData.Controls.Add(Me.Frame19)
        Me.gBoxRequestNumberData.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gBoxRequestNumberData.Location = New System.Drawing.Point(120, 0)
        Me.gBoxRequestNumberData.Name = "gBoxRequestNumberData"
        Me.gBoxRequestNumberData.Size = New System.Drawing.Size(300, 106)
        Me.gBoxRequestNumberData.TabIndex = 3002
        Me.gBoxRequestNumberData.Text = "Ticket"
        '
        'Label1
        '
        Me.Label1.AutoSize = False
        Me.Label1.Location = New System.Drawing.Point(6, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 14)
        Me.Label1.TabIndex = 3003
        Me.Label1.Text = "Request Number:"
        '
        'RequestNumber
        '
        Me.RequestNumber.ReadOnly = True
        Me.RequestNumber.BackColor = System.Drawing.SystemColors.Window
        Me.RequestNumber.Location = New System.Drawing.Point(100, 15)
        Me.RequestNumber.Name = "RequestNumber"
        Me.RequestNumber.Size = New System.Drawing.Size(110, 20)
        Me.RequestNumber.TabIndex = 3004
        '
        'SubRequestNumber
        '
        Me.SubRequestNumber.ReadOnly = True
        Me.SubRequestNumber.Location = New System.Drawing.Point(212, 15)
        Me.SubRequestNumber.Name = "SubRequestNumber"
        Me.SubRequestNumber.Size = New System.Drawing.Size(36, 20)
        Me.SubRequestNumber.TabIndex = 3005
        '
        'PrimaryID
        '
        Me.PrimaryID.ReadOnly = True
        Me.PrimaryID.Location = New System.Drawing.Point(250, 15)
        Me.PrimaryID.Name = "PrimaryID"
        Me.PrimaryID.Size = New System.Drawing.Size(44, 20)
        Me.PrimaryID.TabIndex = 3006
        '
        'lblCompletions_UpdateOf
        '
        Me.lblCompletions_UpdateOf.AutoSize = False
        Me.lblCompletions_UpdateOf.Location = New System.Drawing.Point(6, 42)
        Me.lblCompletions_UpdateOf.Name = "lblCompletions_UpdateOf"
        Me.lblCompletions_UpdateOf.Size = New System.Drawing.Size(92, 14)
        Me.lblCompletions_UpdateOf.TabIndex = 3007
        Me.lblCompletions_UpdateOf.Text = "Update Of:"
        '
        'UpdateOf
        '
        Me.UpdateOf.ReadOnly = True
        Me.UpdateOf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UpdateOf.ForeColor = System.Drawing.Color.Blue
        Me.UpdateOf.Location = New System.Drawing.Point(100, 39)
        Me.UpdateOf.Name = "UpdateOf"
        Me.UpdateOf.Size = New System.Drawing.Size(110, 20)
        Me.UpdateOf.TabIndex = 3008
        '
        'cmdChangeCallType
        '
        Me.cmdChangeCallType.UseVisualStyleBackColor = True
        Me.cmdChangeCallType.Visible = False
        Me.cmdChangeCallType.Location = New System.Drawing.Point(212, 38)
        Me.cmdChangeCallType.Name = "cmdChangeCallType"
        Me.cmdChangeCallType.Size = New System.Drawing.Size(82, 22)
        Me.cmdChangeCallType.TabIndex = 3009
        Me.cmdChangeCallType.Text = "Call Type"
        Me.ToolTip1.SetToolTip(Me.cmdChangeCallType, "Change Call Type")
        '
        'fraCallType
        '
        Me.fraCallType.Controls.Add(Me.CallTypeDesc)
        Me.fraCallType.Location = New System.Drawing.Point(4, 60)
        Me.fraCallType.Name = "fraCallType"
        Me.fraCallType.Size = New System.Drawing.Size(96, 42)
        Me.fraCallType.TabIndex = 3010
        Me.fraCallType.Text = "Call Type"
        '
        'CallTypeDesc
        '
        Me.CallTypeDesc.ReadOnly = True
        Me.CallTypeDesc.Location = New System.Drawing.Point(6, 16)
        Me.CallTypeDesc.Name = "CallTypeDesc"
        Me.CallTypeDesc.Size = New System.Drawing.Size(84, 20)
        Me.CallTypeDesc.TabIndex = 3011
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.LocateTypeDesc)
        Me.Frame3.Location = New System.Drawing.Point(102, 60)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(96, 42)
        Me.Frame3.TabIndex = 3012
        Me.Frame3.Text = "Locate Type"
        '
        'LocateTypeDesc
        '
        Me.LocateTypeDesc.ReadOnly = True
        Me.LocateTypeDesc.Location = New System.Drawing.Point(6, 16)
        Me.LocateTypeDesc.Name = "LocateTypeDesc"
        Me.LocateTypeDesc.Size = New System.Drawing.Size(84, 20)
        Me.LocateTypeDesc.TabIndex = 3013
        '
        'Frame19
        '
        Me.Frame19.Controls.Add(Me.LocateStatusDesc)
        Me.Frame19.Location = New System.Drawing.Point(200, 60)
        Me.Frame19.Name = "Frame19"
        Me.Frame19.Size = New System.Drawing.Size(96, 42)
        Me.Frame19.TabIndex = 3014
        Me.Frame19.Text = "Status"
        '
        'LocateStatusDesc
        '
        Me.LocateStatusDesc.ReadOnly = True
        Me.LocateStatusDesc.Location = New System.Drawing.Point(6, 16)
        Me.LocateStatusDesc.Name = "LocateStatusDesc"
        Me.LocateStatusDesc.Size = New System.Drawing.Size(84, 20)
        Me.LocateStatusDesc.TabIndex = 3015
        '
        'gbSubStatus
        '
        Me.gbSubStatus.Controls.Add(Me.SubStatus)
        Me.gbSubStatus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbSubStatus.Location = New System.Drawing.Point(120, 106)
        Me.gbSubStatus.Name = "gbSubStatus"
        Me.gbSubStatus.Size = New System.Drawing.Size(300, 48)
        Me.gbSubStatus.TabIndex = 3016
        Me.gbSubStatus.Text = "Sub-Status"
        '
        'SubStatus
        '
        Me.SubStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SubStatus.FormattingEnabled = True
        Me.SubStatus.Location = New System.Drawing.Point(6, 18)
        Me.SubStatus.Name = "SubStatus"
        Me.SubStatus.Size = New System.Drawing.Size(288, 21)
        Me.SubStatus.TabIndex = 3017
        '
        'gBoxHeaderData
        '
        Me.gBoxHeaderData.Controls.Add(Me.Label9)
        Me.gBoxHeaderData.Controls.Add(Me.txtFullAddress)
        Me.gBoxHeaderData.Controls.Add(Me.Label10)
        Me.gBoxHeaderData.Controls.Add(Me.LocateCrossStreet)
        Me.gBoxHeaderData.Controls.Add(Me.Label11)
        Me.gBoxHeaderData.Controls.Add(Me.LocateSecondCrossStreet)
        Me.gBoxHeaderData.Controls.Add(Me.Label12)
        Me.gBoxHeaderData.Controls.Add(Me.SubRegionDesc)
        Me.gBoxHeaderData.Controls.Add(Me.Label13)
        Me.gBoxHeaderData.Controls.Add(Me.locateSubDivision)
        Me.gBoxHeaderData.Controls.Add(Me.blCompletions_UnitLotNum)
        Me.gBoxHeaderData.Controls.Add(Me.UnitLot)
        Me.gBoxHeaderData.Controls.Add(Me.Label14)
        Me.gBoxHeaderData.Controls.Add(Me.MapReference)
        Me.gBoxHeaderData.Controls.Add(Me.Button2)
        Me.gBoxHeaderData.Controls.Add(Me.btnKMLMap)
        Me.gBoxHeaderData.Controls.Add(Me.btnMGRS)
        Me.gBoxHeaderData.Controls.Add(Me.txtAssignedArea)
        Me.gBoxHeaderData.Controls.Add(Me.txtManagerArea)
        Me.gBoxHeaderData.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gBoxHeaderData.Location = New System.Drawing.Point(422, 0)
        Me.gBoxHeaderData.Name = "gBoxHeaderData"
        Me.gBoxHeaderData.Size = New System.Drawing.Size(372, 154)
        Me.gBoxHeaderData.TabIndex = 3018
        Me.gBoxHeaderData.Text = "Locate Address"
        '
        'Label9
        '
        Me.Label9.AutoSize = False
        Me.Label9.Location = New System.Drawing.Point(4, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 14)
        Me.Label9.TabIndex = 3019
        Me.Label9.Text = "Address:"
        '
        'txtFullAddress
        '
        Me.txtFullAddress.ReadOnly = True
        Me.txtFullAddress.Location = New System.Drawing.Point(78, 14)
        Me.txtFullAddress.Name = "txtFullAddress"
        Me.txtFullAddress.Size = New System.Drawing.Size(200, 20)
        Me.txtFullAddress.TabIndex = 3020
        '
        'Label10
        '
        Me.Label10.AutoSize = False
        Me.Label10.Location = New System.Drawing.Point(4, 39)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 14)
        Me.Label10.TabIndex = 3021
        Me.Label10.Text = "Cross Street:"
        '
        'LocateCrossStreet
        '
        Me.LocateCrossStreet.ReadOnly = True
        Me.LocateCrossStreet.Location = New System.Drawing.Point(78, 36)
        Me.LocateCrossStreet.Name = "LocateCrossStreet"
        Me.LocateCrossStreet.Size = New System.Drawing.Size(200, 20)
        Me.LocateCrossStreet.TabIndex = 3022
        '
        'Label11
        '
        Me.Label11.AutoSize = False
        Me.Label11.Location = New System.Drawing.Point(4, 61)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 14)
        Me.Label11.TabIndex = 3023
        Me.Label11.Text = "2nd Cross St.:"
        '
        'LocateSecondCrossStreet
        '
        Me.LocateSecondCrossStreet.ReadOnly = True
        Me.LocateSecondCrossStreet.Location = New System.Drawing.Point(78, 58)
        Me.LocateSecondCrossStreet.Name = "LocateSecondCrossStreet"
        Me.LocateSecondCrossStreet.Size = New System.Drawing.Size(200, 20)
        Me.LocateSecondCrossStreet.TabIndex = 3024
        '
        'Label12
        '
        Me.Label12.AutoSize = False
        Me.Label12.Location = New System.Drawing.Point(4, 83)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 14)
        Me.Label12.TabIndex = 3025
        Me.Label12.Text = "Municipality:"
        '
        'SubRegionDesc
        '
        Me.SubRegionDesc.ReadOnly = True
        Me.SubRegionDesc.Location = New System.Drawing.Point(78, 80)
        Me.SubRegionDesc.Name = "SubRegionDesc"
        Me.SubRegionDesc.Size = New System.Drawing.Size(200, 20)
        Me.SubRegionDesc.TabIndex = 3026
        '
        'Label13
        '
        Me.Label13.AutoSize = False
        Me.Label13.Location = New System.Drawing.Point(4, 105)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 14)
        Me.Label13.TabIndex = 3027
        Me.Label13.Text = "Subdivision:"
        '
        'locateSubDivision
        '
        Me.locateSubDivision.ReadOnly = True
        Me.locateSubDivision.Location = New System.Drawing.Point(78, 102)
        Me.locateSubDivision.Name = "locateSubDivision"
        Me.locateSubDivision.Size = New System.Drawing.Size(110, 20)
        Me.locateSubDivision.TabIndex = 3028
        '
        'Label14
        '
        Me.Label14.AutoSize = False
        Me.Label14.Location = New System.Drawing.Point(4, 127)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 14)
        Me.Label14.TabIndex = 3029
        Me.Label14.Text = "Map Ref.:"
        '
        'MapReference
        '
        Me.MapReference.ReadOnly = True
        Me.MapReference.Location = New System.Drawing.Point(78, 124)
        Me.MapReference.Name = "MapReference"
        Me.MapReference.Size = New System.Drawing.Size(200, 20)
        Me.MapReference.TabIndex = 3030
        '
        'blCompletions_UnitLotNum
        '
        Me.blCompletions_UnitLotNum.AutoSize = False
        Me.blCompletions_UnitLotNum.Location = New System.Drawing.Point(190, 105)
        Me.blCompletions_UnitLotNum.Name = "blCompletions_UnitLotNum"
        Me.blCompletions_UnitLotNum.Size = New System.Drawing.Size(40, 14)
        Me.blCompletions_UnitLotNum.TabIndex = 3031
        Me.blCompletions_UnitLotNum.Text = "Unit:"
        '
        'UnitLot
        '
        Me.UnitLot.ReadOnly = True
        Me.UnitLot.Location = New System.Drawing.Point(232, 102)
        Me.UnitLot.Name = "UnitLot"
        Me.UnitLot.Size = New System.Drawing.Size(46, 20)
        Me.UnitLot.TabIndex = 3032
        '
        'Button2
        '
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Location = New System.Drawing.Point(284, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 36)
        Me.Button2.TabIndex = 3033
        Me.Button2.Text = "Map"
        Me.ToolTip1.SetToolTip(Me.Button2, "Show the locate on Google Maps")
        '
        'btnKMLMap
        '
        Me.btnKMLMap.UseVisualStyleBackColor = True
        Me.btnKMLMap.Visible = False
        Me.btnKMLMap.Location = New System.Drawing.Point(326, 12)
        Me.btnKMLMap.Name = "btnKMLMap"
        Me.btnKMLMap.Size = New System.Drawing.Size(40, 36)
        Me.btnKMLMap.TabIndex = 3034
        Me.btnKMLMap.Text = "GIS"
        Me.ToolTip1.SetToolTip(Me.btnKMLMap, "Show the locate in the GIS")
        '
        'btnMGRS
        '
        Me.btnMGRS.UseVisualStyleBackColor = True
        Me.btnMGRS.Visible = False
        Me.btnMGRS.Location = New System.Drawing.Point(284, 52)
        Me.btnMGRS.Name = "btnMGRS"
        Me.btnMGRS.Size = New System.Drawing.Size(82, 22)
        Me.btnMGRS.TabIndex = 3035
        Me.btnMGRS.Text = "MGRS"
        Me.ToolTip1.SetToolTip(Me.btnMGRS, "Copy the MGRS reference")
        '
        'txtAssignedArea
        '
        Me.txtAssignedArea.ReadOnly = True
        Me.txtAssignedArea.Visible = False
        Me.txtAssignedArea.Location = New System.Drawing.Point(284, 102)
        Me.txtAssignedArea.Name = "txtAssignedArea"
        Me.txtAssignedArea.Size = New System.Drawing.Size(82, 20)
        Me.txtAssignedArea.TabIndex = 3036
        '
        'txtManagerArea
        '
        Me.txtManagerArea.ReadOnly = True
        Me.txtManagerArea.Visible = False
        Me.txtManagerArea.Location = New System.Drawing.Point(284, 124)
        Me.txtManagerArea.Name = "txtManagerArea"
        Me.txtManagerArea.Size = New System.Drawing.Size(82, 20)
        Me.txtManagerArea.TabIndex = 3037
        '
        'gbReassignLocates
        '
        Me.gbReassignLocates.Controls.Add(Me.lblCompletions_WAP)
        Me.gbReassignLocates.Controls.Add(Me.txtAssignedUserInformation)
        Me.gbReassignLocates.Controls.Add(Me.CurrentLocatorID)
        Me.gbReassignLocates.Controls.Add(Me.cmdReassignLocate)
        Me.gbReassignLocates.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbReassignLocates.Visible = False
        Me.gbReassignLocates.Location = New System.Drawing.Point(797, 0)
        Me.gbReassignLocates.Name = "gbReassignLocates"
        Me.gbReassignLocates.Size = New System.Drawing.Size(215, 70)
        Me.gbReassignLocates.TabIndex = 3038
        Me.gbReassignLocates.Text = "Assigned To"
        '
        'lblCompletions_WAP
        '
        Me.lblCompletions_WAP.AutoSize = False
        Me.lblCompletions_WAP.Location = New System.Drawing.Point(6, 19)
        Me.lblCompletions_WAP.Name = "lblCompletions_WAP"
        Me.lblCompletions_WAP.Size = New System.Drawing.Size(40, 14)
        Me.lblCompletions_WAP.TabIndex = 3039
        Me.lblCompletions_WAP.Text = "Name:"
        '
        'txtAssignedUserInformation
        '
        Me.txtAssignedUserInformation.ReadOnly = True
        Me.txtAssignedUserInformation.Location = New System.Drawing.Point(48, 16)
        Me.txtAssignedUserInformation.Name = "txtAssignedUserInformation"
        Me.txtAssignedUserInformation.Size = New System.Drawing.Size(161, 20)
        Me.txtAssignedUserInformation.TabIndex = 3040
        '
        'CurrentLocatorID
        '
        Me.CurrentLocatorID.ReadOnly = True
        Me.CurrentLocatorID.Visible = False
        Me.CurrentLocatorID.Location = New System.Drawing.Point(6, 42)
        Me.CurrentLocatorID.Name = "CurrentLocatorID"
        Me.CurrentLocatorID.Size = New System.Drawing.Size(40, 20)
        Me.CurrentLocatorID.TabIndex = 3041
        '
        'cmdReassignLocate
        '
        Me.cmdReassignLocate.UseVisualStyleBackColor = True
        Me.cmdReassignLocate.Location = New System.Drawing.Point(48, 40)
        Me.cmdReassignLocate.Name = "cmdReassignLocate"
        Me.cmdReassignLocate.Size = New System.Drawing.Size(161, 26)
        Me.cmdReassignLocate.TabIndex = 3042
        Me.cmdReassignLocate.Text = "Reassign Locate"
        '
        'btnClear
        '
        Me.btnClear.UseVisualStyleBackColor = True
        Me.btnClear.Location = New System.Drawing.Point(797, 128)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(60, 26)
        Me.btnClear.TabIndex = 3043
        Me.btnClear.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.btnClear, "Clear the ticket: nothing to locate")
        '
        'cmdMarkAsReadyForDispatch
        '
        Me.cmdMarkAsReadyForDispatch.UseVisualStyleBackColor = True
        Me.cmdMarkAsReadyForDispatch.Visible = False
        Me.cmdMarkAsReadyForDispatch.Location = New System.Drawing.Point(859, 128)
        Me.cmdMarkAsReadyForDispatch.Name = "cmdMarkAsReadyForDispatch"
        Me.cmdMarkAsReadyForDispatch.Size = New System.Drawing.Size(80, 26)
        Me.cmdMarkAsReadyForDispatch.TabIndex = 3044
        Me.cmdMarkAsReadyForDispatch.Text = "Ready"
        Me.ToolTip1.SetToolTip(Me.cmdMarkAsReadyForDispatch, "Mark as Ready for Dispatch")
        '
        'btnNewPrivate
        '
        Me.btnNewPrivate.UseVisualStyleBackColor = True
        Me.btnNewPrivate.Visible = False
        Me.btnNewPrivate.Location = New System.Drawing.Point(941, 128)
        Me.btnNewPrivate.Name = "btnNewPrivate"
        Me.btnNewPrivate.Size = New System.Drawing.Size(71, 26)
        Me.btnNewPrivate.TabIndex = 3045
        Me.btnNewPrivate.Text = "New Private"
        Me.ToolTip1.SetToolTip(Me.btnNewPrivate, "New private ticket from this one")
        '
        'tabControl_Completions
        '
        Me.tabControl_Completions.Controls.Add(Me.tpWorkDetails)
        Me.tabControl_Completions.Controls.Add(Me.tpBillingAndDrawing)
        Me.tabControl_Completions.Controls.Add(Me.tpCompletionDetails)
        Me.tabControl_Completions.Controls.Add(Me.tpSupplementalDocuments)
        Me.tabControl_Completions.Controls.Add(Me.tpPrimaryDrawings)
        Me.tabControl_Completions.Controls.Add(Me.tpAuxilaryDrawings)
        Me.tabControl_Completions.Controls.Add(Me.tpAutologNew)
        Me.tabControl_Completions.SelectedIndex = 0
        Me.tabControl_Completions.Location = New System.Drawing.Point(120, 156)
        Me.tabControl_Completions.Name = "tabControl_Completions"
        Me.tabControl_Completions.Size = New System.Drawing.Size(896, 570)
        Me.tabControl_Completions.TabIndex = 3046
        '
        'frmCompletions_ExcavatorDetails
        '
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.lblCompletions_Excavator)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.ExcavatorName)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.Label16)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.ExcavatorAddress)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me._lblFieldName_32)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.ExcavatorCity)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.lblCompletions_Excavator_CallerName)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.CallerName)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.lblCompletions_ExcavatorPhoneNumber)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.PhoneNumber)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.lblCompletions_ExcavatorCallbackTime)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.PhoneExtension)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.lblCompletions_ExcavatorCell)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.CellNumber)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.lblCompletions_ExcavatorAltNumber)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.AlternativeNumber)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.lblCompletions_ExcavatorAltContact)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.AlternateContact)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.lblCompletions_ExcavatorFax)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.FaxNumber)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.Label15)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.email)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.lblCompletions_RequesterType)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.RequesterTypeDesc)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.lblCustomer)
        Me.frmCompletions_ExcavatorDetails.Controls.Add(Me.txtCustomer)
        Me.frmCompletions_ExcavatorDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.frmCompletions_ExcavatorDetails.Location = New System.Drawing.Point(566, 234)
        Me.frmCompletions_ExcavatorDetails.Name = "frmCompletions_ExcavatorDetails"
        Me.frmCompletions_ExcavatorDetails.Size = New System.Drawing.Size(312, 304)
        Me.frmCompletions_ExcavatorDetails.TabIndex = 3047
        Me.frmCompletions_ExcavatorDetails.Text = "Excavator"
        '
        'lblCompletions_Excavator
        '
        Me.lblCompletions_Excavator.AutoSize = False
        Me.lblCompletions_Excavator.Location = New System.Drawing.Point(6, 21)
        Me.lblCompletions_Excavator.Name = "lblCompletions_Excavator"
        Me.lblCompletions_Excavator.Size = New System.Drawing.Size(84, 14)
        Me.lblCompletions_Excavator.TabIndex = 3048
        Me.lblCompletions_Excavator.Text = "Excavator:"
        '
        'ExcavatorName
        '
        Me.ExcavatorName.ReadOnly = True
        Me.ExcavatorName.Location = New System.Drawing.Point(92, 18)
        Me.ExcavatorName.Name = "ExcavatorName"
        Me.ExcavatorName.Size = New System.Drawing.Size(214, 20)
        Me.ExcavatorName.TabIndex = 3049
        '
        'Label16
        '
        Me.Label16.AutoSize = False
        Me.Label16.Location = New System.Drawing.Point(6, 45)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(84, 14)
        Me.Label16.TabIndex = 3050
        Me.Label16.Text = "Address:"
        '
        'ExcavatorAddress
        '
        Me.ExcavatorAddress.ReadOnly = True
        Me.ExcavatorAddress.Location = New System.Drawing.Point(92, 42)
        Me.ExcavatorAddress.Name = "ExcavatorAddress"
        Me.ExcavatorAddress.Size = New System.Drawing.Size(214, 20)
        Me.ExcavatorAddress.TabIndex = 3051
        '
        '_lblFieldName_32
        '
        Me._lblFieldName_32.AutoSize = False
        Me._lblFieldName_32.Location = New System.Drawing.Point(6, 69)
        Me._lblFieldName_32.Name = "_lblFieldName_32"
        Me._lblFieldName_32.Size = New System.Drawing.Size(84, 14)
        Me._lblFieldName_32.TabIndex = 3052
        Me._lblFieldName_32.Text = "City:"
        '
        'ExcavatorCity
        '
        Me.ExcavatorCity.ReadOnly = True
        Me.ExcavatorCity.Location = New System.Drawing.Point(92, 66)
        Me.ExcavatorCity.Name = "ExcavatorCity"
        Me.ExcavatorCity.Size = New System.Drawing.Size(214, 20)
        Me.ExcavatorCity.TabIndex = 3053
        '
        'lblCompletions_Excavator_CallerName
        '
        Me.lblCompletions_Excavator_CallerName.AutoSize = False
        Me.lblCompletions_Excavator_CallerName.Location = New System.Drawing.Point(6, 93)
        Me.lblCompletions_Excavator_CallerName.Name = "lblCompletions_Excavator_CallerName"
        Me.lblCompletions_Excavator_CallerName.Size = New System.Drawing.Size(84, 14)
        Me.lblCompletions_Excavator_CallerName.TabIndex = 3054
        Me.lblCompletions_Excavator_CallerName.Text = "Caller:"
        '
        'CallerName
        '
        Me.CallerName.Location = New System.Drawing.Point(92, 90)
        Me.CallerName.Name = "CallerName"
        Me.CallerName.Size = New System.Drawing.Size(214, 20)
        Me.CallerName.TabIndex = 3055
        '
        'lblCompletions_ExcavatorPhoneNumber
        '
        Me.lblCompletions_ExcavatorPhoneNumber.AutoSize = False
        Me.lblCompletions_ExcavatorPhoneNumber.Location = New System.Drawing.Point(6, 117)
        Me.lblCompletions_ExcavatorPhoneNumber.Name = "lblCompletions_ExcavatorPhoneNumber"
        Me.lblCompletions_ExcavatorPhoneNumber.Size = New System.Drawing.Size(84, 14)
        Me.lblCompletions_ExcavatorPhoneNumber.TabIndex = 3056
        Me.lblCompletions_ExcavatorPhoneNumber.Text = "Phone:"
        '
        'PhoneNumber
        '
        Me.PhoneNumber.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PhoneNumber.Location = New System.Drawing.Point(92, 114)
        Me.PhoneNumber.Name = "PhoneNumber"
        Me.PhoneNumber.Size = New System.Drawing.Size(120, 20)
        Me.PhoneNumber.TabIndex = 3057
        '
        'lblCompletions_ExcavatorCell
        '
        Me.lblCompletions_ExcavatorCell.AutoSize = False
        Me.lblCompletions_ExcavatorCell.Location = New System.Drawing.Point(6, 141)
        Me.lblCompletions_ExcavatorCell.Name = "lblCompletions_ExcavatorCell"
        Me.lblCompletions_ExcavatorCell.Size = New System.Drawing.Size(84, 14)
        Me.lblCompletions_ExcavatorCell.TabIndex = 3058
        Me.lblCompletions_ExcavatorCell.Text = "Cell:"
        '
        'CellNumber
        '
        Me.CellNumber.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CellNumber.Location = New System.Drawing.Point(92, 138)
        Me.CellNumber.Name = "CellNumber"
        Me.CellNumber.Size = New System.Drawing.Size(120, 20)
        Me.CellNumber.TabIndex = 3059
        '
        'lblCompletions_ExcavatorAltNumber
        '
        Me.lblCompletions_ExcavatorAltNumber.AutoSize = False
        Me.lblCompletions_ExcavatorAltNumber.Location = New System.Drawing.Point(6, 165)
        Me.lblCompletions_ExcavatorAltNumber.Name = "lblCompletions_ExcavatorAltNumber"
        Me.lblCompletions_ExcavatorAltNumber.Size = New System.Drawing.Size(84, 14)
        Me.lblCompletions_ExcavatorAltNumber.TabIndex = 3060
        Me.lblCompletions_ExcavatorAltNumber.Text = "Alt. Number:"
        '
        'AlternativeNumber
        '
        Me.AlternativeNumber.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AlternativeNumber.Location = New System.Drawing.Point(92, 162)
        Me.AlternativeNumber.Name = "AlternativeNumber"
        Me.AlternativeNumber.Size = New System.Drawing.Size(120, 20)
        Me.AlternativeNumber.TabIndex = 3061
        '
        'lblCompletions_ExcavatorAltContact
        '
        Me.lblCompletions_ExcavatorAltContact.AutoSize = False
        Me.lblCompletions_ExcavatorAltContact.Location = New System.Drawing.Point(6, 189)
        Me.lblCompletions_ExcavatorAltContact.Name = "lblCompletions_ExcavatorAltContact"
        Me.lblCompletions_ExcavatorAltContact.Size = New System.Drawing.Size(84, 14)
        Me.lblCompletions_ExcavatorAltContact.TabIndex = 3062
        Me.lblCompletions_ExcavatorAltContact.Text = "Alt. Contact:"
        '
        'AlternateContact
        '
        Me.AlternateContact.Location = New System.Drawing.Point(92, 186)
        Me.AlternateContact.Name = "AlternateContact"
        Me.AlternateContact.Size = New System.Drawing.Size(214, 20)
        Me.AlternateContact.TabIndex = 3063
        '
        'lblCompletions_ExcavatorFax
        '
        Me.lblCompletions_ExcavatorFax.AutoSize = False
        Me.lblCompletions_ExcavatorFax.Location = New System.Drawing.Point(6, 213)
        Me.lblCompletions_ExcavatorFax.Name = "lblCompletions_ExcavatorFax"
        Me.lblCompletions_ExcavatorFax.Size = New System.Drawing.Size(84, 14)
        Me.lblCompletions_ExcavatorFax.TabIndex = 3064
        Me.lblCompletions_ExcavatorFax.Text = "Fax:"
        '
        'FaxNumber
        '
        Me.FaxNumber.ReadOnly = True
        Me.FaxNumber.Location = New System.Drawing.Point(92, 210)
        Me.FaxNumber.Name = "FaxNumber"
        Me.FaxNumber.Size = New System.Drawing.Size(120, 20)
        Me.FaxNumber.TabIndex = 3065
        '
        'Label15
        '
        Me.Label15.AutoSize = False
        Me.Label15.Location = New System.Drawing.Point(6, 237)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(84, 14)
        Me.Label15.TabIndex = 3066
        Me.Label15.Text = "E-mail:"
        '
        'email
        '
        Me.email.ReadOnly = True
        Me.email.Location = New System.Drawing.Point(92, 234)
        Me.email.Name = "email"
        Me.email.Size = New System.Drawing.Size(214, 20)
        Me.email.TabIndex = 3067
        '
        'lblCompletions_RequesterType
        '
        Me.lblCompletions_RequesterType.AutoSize = False
        Me.lblCompletions_RequesterType.Location = New System.Drawing.Point(6, 261)
        Me.lblCompletions_RequesterType.Name = "lblCompletions_RequesterType"
        Me.lblCompletions_RequesterType.Size = New System.Drawing.Size(84, 14)
        Me.lblCompletions_RequesterType.TabIndex = 3068
        Me.lblCompletions_RequesterType.Text = "Requester:"
        '
        'RequesterTypeDesc
        '
        Me.RequesterTypeDesc.ReadOnly = True
        Me.RequesterTypeDesc.Location = New System.Drawing.Point(92, 258)
        Me.RequesterTypeDesc.Name = "RequesterTypeDesc"
        Me.RequesterTypeDesc.Size = New System.Drawing.Size(214, 20)
        Me.RequesterTypeDesc.TabIndex = 3069
        '
        'lblCompletions_ExcavatorCallbackTime
        '
        Me.lblCompletions_ExcavatorCallbackTime.AutoSize = False
        Me.lblCompletions_ExcavatorCallbackTime.Location = New System.Drawing.Point(216, 117)
        Me.lblCompletions_ExcavatorCallbackTime.Name = "lblCompletions_ExcavatorCallbackTime"
        Me.lblCompletions_ExcavatorCallbackTime.Size = New System.Drawing.Size(30, 14)
        Me.lblCompletions_ExcavatorCallbackTime.TabIndex = 3070
        Me.lblCompletions_ExcavatorCallbackTime.Text = "Ext:"
        '
        'PhoneExtension
        '
        Me.PhoneExtension.Location = New System.Drawing.Point(248, 114)
        Me.PhoneExtension.Name = "PhoneExtension"
        Me.PhoneExtension.Size = New System.Drawing.Size(58, 20)
        Me.PhoneExtension.TabIndex = 3071
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = False
        Me.lblCustomer.Visible = False
        Me.lblCustomer.Location = New System.Drawing.Point(6, 261)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(84, 14)
        Me.lblCustomer.TabIndex = 3072
        Me.lblCustomer.Text = "Customer:"
        '
        'txtCustomer
        '
        Me.txtCustomer.ReadOnly = True
        Me.txtCustomer.Visible = False
        Me.txtCustomer.Location = New System.Drawing.Point(92, 258)
        Me.txtCustomer.Name = "txtCustomer"
        Me.txtCustomer.Size = New System.Drawing.Size(214, 20)
        Me.txtCustomer.TabIndex = 3073
        '
        'gBoxPolygons
        '
        Me.gBoxPolygons.Controls.Add(Me.tcUSTAT)
        Me.gBoxPolygons.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gBoxPolygons.Location = New System.Drawing.Point(6, 234)
        Me.gBoxPolygons.Name = "gBoxPolygons"
        Me.gBoxPolygons.Size = New System.Drawing.Size(558, 82)
        Me.gBoxPolygons.TabIndex = 3074
        Me.gBoxPolygons.Text = "Ticket Notes"
        '
        'tcUSTAT
        '
        Me.tcUSTAT.Controls.Add(Me.tpStat)
        Me.tcUSTAT.Controls.Add(Me.tpQTR)
        Me.tcUSTAT.Controls.Add(Me.tpPrivate)
        Me.tcUSTAT.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tcUSTAT.SelectedIndex = 0
        Me.tcUSTAT.Location = New System.Drawing.Point(4, 12)
        Me.tcUSTAT.Name = "tcUSTAT"
        Me.tcUSTAT.Size = New System.Drawing.Size(550, 68)
        Me.tcUSTAT.TabIndex = 3075
        '
        'tpStat
        '
        Me.tpStat.Controls.Add(Me.txtUStatMemo)
        Me.tpStat.UseVisualStyleBackColor = True
        Me.tpStat.Location = New System.Drawing.Point(4, 22)
        Me.tpStat.Name = "tpStat"
        Me.tpStat.Size = New System.Drawing.Size(542, 42)
        Me.tpStat.TabIndex = 3076
        Me.tpStat.Text = "USTAT"
        '
        'txtUStatMemo
        '
        Me.txtUStatMemo.ReadOnly = True
        Me.txtUStatMemo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUStatMemo.Multiline = True
        Me.txtUStatMemo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtUStatMemo.Name = "txtUStatMemo"
        Me.txtUStatMemo.TabIndex = 3077
        '
        'tpQTR
        '
        Me.tpQTR.Controls.Add(Me.tbQTR)
        Me.tpQTR.UseVisualStyleBackColor = True
        Me.tpQTR.Location = New System.Drawing.Point(4, 22)
        Me.tpQTR.Name = "tpQTR"
        Me.tpQTR.Size = New System.Drawing.Size(542, 42)
        Me.tpQTR.TabIndex = 3078
        Me.tpQTR.Text = "QTR/LSD"
        '
        'tbQTR
        '
        Me.tbQTR.ReadOnly = True
        Me.tbQTR.Location = New System.Drawing.Point(6, 10)
        Me.tbQTR.Name = "tbQTR"
        Me.tbQTR.Size = New System.Drawing.Size(300, 20)
        Me.tbQTR.TabIndex = 3079
        '
        'tpPrivate
        '
        Me.tpPrivate.Controls.Add(Me.lblPrivateEntry_LocateCrossStreet)
        Me.tpPrivate.Controls.Add(Me.ProjectNum)
        Me.tpPrivate.Controls.Add(Me.lblPrivateEntry_SecondCrossStreet)
        Me.tpPrivate.Controls.Add(Me.PONum)
        Me.tpPrivate.Controls.Add(Me.Label25)
        Me.tpPrivate.Controls.Add(Me.JobNumber)
        Me.tpPrivate.Controls.Add(Me.Label26)
        Me.tpPrivate.Controls.Add(Me.CostCode)
        Me.tpPrivate.Controls.Add(Me.Label27)
        Me.tpPrivate.Controls.Add(Me.Mileage)
        Me.tpPrivate.Controls.Add(Me.Label28)
        Me.tpPrivate.Controls.Add(Me.Cyvivo)
        Me.tpPrivate.UseVisualStyleBackColor = True
        Me.tpPrivate.Location = New System.Drawing.Point(4, 22)
        Me.tpPrivate.Name = "tpPrivate"
        Me.tpPrivate.Size = New System.Drawing.Size(542, 42)
        Me.tpPrivate.TabIndex = 3080
        Me.tpPrivate.Text = "Private"
        '
        'lblPrivateEntry_LocateCrossStreet
        '
        Me.lblPrivateEntry_LocateCrossStreet.AutoSize = False
        Me.lblPrivateEntry_LocateCrossStreet.Location = New System.Drawing.Point(4, 4)
        Me.lblPrivateEntry_LocateCrossStreet.Name = "lblPrivateEntry_LocateCrossStreet"
        Me.lblPrivateEntry_LocateCrossStreet.Size = New System.Drawing.Size(60, 14)
        Me.lblPrivateEntry_LocateCrossStreet.TabIndex = 3081
        Me.lblPrivateEntry_LocateCrossStreet.Text = "Project #:"
        '
        'ProjectNum
        '
        Me.ProjectNum.Location = New System.Drawing.Point(66, 1)
        Me.ProjectNum.Name = "ProjectNum"
        Me.ProjectNum.Size = New System.Drawing.Size(110, 20)
        Me.ProjectNum.TabIndex = 3082
        '
        'lblPrivateEntry_SecondCrossStreet
        '
        Me.lblPrivateEntry_SecondCrossStreet.AutoSize = False
        Me.lblPrivateEntry_SecondCrossStreet.Location = New System.Drawing.Point(184, 4)
        Me.lblPrivateEntry_SecondCrossStreet.Name = "lblPrivateEntry_SecondCrossStreet"
        Me.lblPrivateEntry_SecondCrossStreet.Size = New System.Drawing.Size(60, 14)
        Me.lblPrivateEntry_SecondCrossStreet.TabIndex = 3083
        Me.lblPrivateEntry_SecondCrossStreet.Text = "PO #:"
        '
        'PONum
        '
        Me.PONum.Location = New System.Drawing.Point(246, 1)
        Me.PONum.Name = "PONum"
        Me.PONum.Size = New System.Drawing.Size(110, 20)
        Me.PONum.TabIndex = 3084
        '
        'Label25
        '
        Me.Label25.AutoSize = False
        Me.Label25.Location = New System.Drawing.Point(364, 4)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(60, 14)
        Me.Label25.TabIndex = 3085
        Me.Label25.Text = "Job #:"
        '
        'JobNumber
        '
        Me.JobNumber.Location = New System.Drawing.Point(426, 1)
        Me.JobNumber.Name = "JobNumber"
        Me.JobNumber.Size = New System.Drawing.Size(110, 20)
        Me.JobNumber.TabIndex = 3086
        '
        'Label26
        '
        Me.Label26.AutoSize = False
        Me.Label26.Location = New System.Drawing.Point(4, 25)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(60, 14)
        Me.Label26.TabIndex = 3087
        Me.Label26.Text = "Cost Code:"
        '
        'CostCode
        '
        Me.CostCode.Location = New System.Drawing.Point(66, 22)
        Me.CostCode.Name = "CostCode"
        Me.CostCode.Size = New System.Drawing.Size(110, 20)
        Me.CostCode.TabIndex = 3088
        '
        'Label27
        '
        Me.Label27.AutoSize = False
        Me.Label27.Location = New System.Drawing.Point(184, 25)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(60, 14)
        Me.Label27.TabIndex = 3089
        Me.Label27.Text = "Mileage:"
        '
        'Mileage
        '
        Me.Mileage.Location = New System.Drawing.Point(246, 22)
        Me.Mileage.Name = "Mileage"
        Me.Mileage.Size = New System.Drawing.Size(110, 20)
        Me.Mileage.TabIndex = 3090
        '
        'Label28
        '
        Me.Label28.AutoSize = False
        Me.Label28.Location = New System.Drawing.Point(364, 25)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(60, 14)
        Me.Label28.TabIndex = 3091
        Me.Label28.Text = "Cyvivo:"
        '
        'Cyvivo
        '
        Me.Cyvivo.Location = New System.Drawing.Point(426, 22)
        Me.Cyvivo.Name = "Cyvivo"
        Me.Cyvivo.Size = New System.Drawing.Size(110, 20)
        Me.Cyvivo.TabIndex = 3092
        '
        'gbOutputRequested
        '
        Me.gbOutputRequested.Controls.Add(Me.bOutput_PaintAndFlag)
        Me.gbOutputRequested.Controls.Add(Me.bOutput_MarkedUpDrawing)
        Me.gbOutputRequested.Controls.Add(Me.bOutput_ElectronicSketch)
        Me.gbOutputRequested.Controls.Add(Me.bOutput_CADFile)
        Me.gbOutputRequested.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbOutputRequested.Visible = False
        Me.gbOutputRequested.Location = New System.Drawing.Point(6, 234)
        Me.gbOutputRequested.Name = "gbOutputRequested"
        Me.gbOutputRequested.Size = New System.Drawing.Size(180, 82)
        Me.gbOutputRequested.TabIndex = 3093
        Me.gbOutputRequested.Text = "Output Requested"
        '
        'bOutput_PaintAndFlag
        '
        Me.bOutput_PaintAndFlag.UseVisualStyleBackColor = True
        Me.bOutput_PaintAndFlag.Location = New System.Drawing.Point(8, 14)
        Me.bOutput_PaintAndFlag.Name = "bOutput_PaintAndFlag"
        Me.bOutput_PaintAndFlag.Size = New System.Drawing.Size(160, 17)
        Me.bOutput_PaintAndFlag.TabIndex = 3094
        Me.bOutput_PaintAndFlag.Text = "Paint and Flag"
        '
        'bOutput_MarkedUpDrawing
        '
        Me.bOutput_MarkedUpDrawing.UseVisualStyleBackColor = True
        Me.bOutput_MarkedUpDrawing.Location = New System.Drawing.Point(8, 30)
        Me.bOutput_MarkedUpDrawing.Name = "bOutput_MarkedUpDrawing"
        Me.bOutput_MarkedUpDrawing.Size = New System.Drawing.Size(160, 17)
        Me.bOutput_MarkedUpDrawing.TabIndex = 3095
        Me.bOutput_MarkedUpDrawing.Text = "Marked-up Drawing"
        '
        'bOutput_ElectronicSketch
        '
        Me.bOutput_ElectronicSketch.UseVisualStyleBackColor = True
        Me.bOutput_ElectronicSketch.Location = New System.Drawing.Point(8, 46)
        Me.bOutput_ElectronicSketch.Name = "bOutput_ElectronicSketch"
        Me.bOutput_ElectronicSketch.Size = New System.Drawing.Size(160, 17)
        Me.bOutput_ElectronicSketch.TabIndex = 3096
        Me.bOutput_ElectronicSketch.Text = "Electronic Sketch"
        '
        'bOutput_CADFile
        '
        Me.bOutput_CADFile.UseVisualStyleBackColor = True
        Me.bOutput_CADFile.Location = New System.Drawing.Point(8, 62)
        Me.bOutput_CADFile.Name = "bOutput_CADFile"
        Me.bOutput_CADFile.Size = New System.Drawing.Size(160, 17)
        Me.bOutput_CADFile.TabIndex = 3097
        Me.bOutput_CADFile.Text = "CAD File"
        '
        'lblTDLocateEntry_MiscellaneousDetails
        '
        Me.lblTDLocateEntry_MiscellaneousDetails.Controls.Add(Me.bServiceReq_GPS)
        Me.lblTDLocateEntry_MiscellaneousDetails.Controls.Add(Me.bServiceReq_InspectMeasure)
        Me.lblTDLocateEntry_MiscellaneousDetails.Controls.Add(Me.bServiceReq_SondeLocate)
        Me.lblTDLocateEntry_MiscellaneousDetails.Controls.Add(Me.bServiceReq_FaultLocate)
        Me.lblTDLocateEntry_MiscellaneousDetails.Controls.Add(Me.bServiceReq_CameraInspect)
        Me.lblTDLocateEntry_MiscellaneousDetails.Controls.Add(Me.bServiceReq_GPR)
        Me.lblTDLocateEntry_MiscellaneousDetails.Controls.Add(Me.bServiceReq_EMLocateMap)
        Me.lblTDLocateEntry_MiscellaneousDetails.Controls.Add(Me.bServiceReq_PowerSweep)
        Me.lblTDLocateEntry_MiscellaneousDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTDLocateEntry_MiscellaneousDetails.Visible = False
        Me.lblTDLocateEntry_MiscellaneousDetails.Location = New System.Drawing.Point(190, 234)
        Me.lblTDLocateEntry_MiscellaneousDetails.Name = "lblTDLocateEntry_MiscellaneousDetails"
        Me.lblTDLocateEntry_MiscellaneousDetails.Size = New System.Drawing.Size(374, 82)
        Me.lblTDLocateEntry_MiscellaneousDetails.TabIndex = 3098
        Me.lblTDLocateEntry_MiscellaneousDetails.Text = "Services Requested"
        '
        'bServiceReq_GPS
        '
        Me.bServiceReq_GPS.UseVisualStyleBackColor = True
        Me.bServiceReq_GPS.Location = New System.Drawing.Point(8, 14)
        Me.bServiceReq_GPS.Name = "bServiceReq_GPS"
        Me.bServiceReq_GPS.Size = New System.Drawing.Size(170, 17)
        Me.bServiceReq_GPS.TabIndex = 3099
        Me.bServiceReq_GPS.Text = "GPS"
        '
        'bServiceReq_InspectMeasure
        '
        Me.bServiceReq_InspectMeasure.UseVisualStyleBackColor = True
        Me.bServiceReq_InspectMeasure.Location = New System.Drawing.Point(8, 30)
        Me.bServiceReq_InspectMeasure.Name = "bServiceReq_InspectMeasure"
        Me.bServiceReq_InspectMeasure.Size = New System.Drawing.Size(170, 17)
        Me.bServiceReq_InspectMeasure.TabIndex = 3100
        Me.bServiceReq_InspectMeasure.Text = "Inspect and Measure"
        '
        'bServiceReq_SondeLocate
        '
        Me.bServiceReq_SondeLocate.UseVisualStyleBackColor = True
        Me.bServiceReq_SondeLocate.Location = New System.Drawing.Point(8, 46)
        Me.bServiceReq_SondeLocate.Name = "bServiceReq_SondeLocate"
        Me.bServiceReq_SondeLocate.Size = New System.Drawing.Size(170, 17)
        Me.bServiceReq_SondeLocate.TabIndex = 3101
        Me.bServiceReq_SondeLocate.Text = "Sonde Locate"
        '
        'bServiceReq_FaultLocate
        '
        Me.bServiceReq_FaultLocate.UseVisualStyleBackColor = True
        Me.bServiceReq_FaultLocate.Location = New System.Drawing.Point(8, 62)
        Me.bServiceReq_FaultLocate.Name = "bServiceReq_FaultLocate"
        Me.bServiceReq_FaultLocate.Size = New System.Drawing.Size(170, 17)
        Me.bServiceReq_FaultLocate.TabIndex = 3102
        Me.bServiceReq_FaultLocate.Text = "Fault Locate"
        '
        'bServiceReq_CameraInspect
        '
        Me.bServiceReq_CameraInspect.UseVisualStyleBackColor = True
        Me.bServiceReq_CameraInspect.Location = New System.Drawing.Point(188, 14)
        Me.bServiceReq_CameraInspect.Name = "bServiceReq_CameraInspect"
        Me.bServiceReq_CameraInspect.Size = New System.Drawing.Size(170, 17)
        Me.bServiceReq_CameraInspect.TabIndex = 3103
        Me.bServiceReq_CameraInspect.Text = "Camera Inspection"
        '
        'bServiceReq_GPR
        '
        Me.bServiceReq_GPR.UseVisualStyleBackColor = True
        Me.bServiceReq_GPR.Location = New System.Drawing.Point(188, 30)
        Me.bServiceReq_GPR.Name = "bServiceReq_GPR"
        Me.bServiceReq_GPR.Size = New System.Drawing.Size(170, 17)
        Me.bServiceReq_GPR.TabIndex = 3104
        Me.bServiceReq_GPR.Text = "GPR"
        '
        'bServiceReq_EMLocateMap
        '
        Me.bServiceReq_EMLocateMap.UseVisualStyleBackColor = True
        Me.bServiceReq_EMLocateMap.Location = New System.Drawing.Point(188, 46)
        Me.bServiceReq_EMLocateMap.Name = "bServiceReq_EMLocateMap"
        Me.bServiceReq_EMLocateMap.Size = New System.Drawing.Size(170, 17)
        Me.bServiceReq_EMLocateMap.TabIndex = 3105
        Me.bServiceReq_EMLocateMap.Text = "EM Locate Map"
        '
        'bServiceReq_PowerSweep
        '
        Me.bServiceReq_PowerSweep.UseVisualStyleBackColor = True
        Me.bServiceReq_PowerSweep.Location = New System.Drawing.Point(188, 62)
        Me.bServiceReq_PowerSweep.Name = "bServiceReq_PowerSweep"
        Me.bServiceReq_PowerSweep.Size = New System.Drawing.Size(170, 17)
        Me.bServiceReq_PowerSweep.TabIndex = 3106
        Me.bServiceReq_PowerSweep.Text = "Power Sweep"
        '
        'lblCompletions_CallDate
        '
        Me.lblCompletions_CallDate.AutoSize = False
        Me.lblCompletions_CallDate.Location = New System.Drawing.Point(6, 20)
        Me.lblCompletions_CallDate.Name = "lblCompletions_CallDate"
        Me.lblCompletions_CallDate.Size = New System.Drawing.Size(115, 14)
        Me.lblCompletions_CallDate.TabIndex = 3107
        Me.lblCompletions_CallDate.Text = "Call Date:"
        '
        'lblCompletions_TransmitDate
        '
        Me.lblCompletions_TransmitDate.AutoSize = False
        Me.lblCompletions_TransmitDate.Location = New System.Drawing.Point(6, 62)
        Me.lblCompletions_TransmitDate.Name = "lblCompletions_TransmitDate"
        Me.lblCompletions_TransmitDate.Size = New System.Drawing.Size(115, 14)
        Me.lblCompletions_TransmitDate.TabIndex = 3108
        Me.lblCompletions_TransmitDate.Text = "Transmit Date:"
        '
        'lblCompletions_U2EntryDate
        '
        Me.lblCompletions_U2EntryDate.AutoSize = False
        Me.lblCompletions_U2EntryDate.Location = New System.Drawing.Point(6, 104)
        Me.lblCompletions_U2EntryDate.Name = "lblCompletions_U2EntryDate"
        Me.lblCompletions_U2EntryDate.Size = New System.Drawing.Size(115, 14)
        Me.lblCompletions_U2EntryDate.TabIndex = 3109
        Me.lblCompletions_U2EntryDate.Text = "Entry Date:"
        '
        'lblCompletions_OrgExcavationDate
        '
        Me.lblCompletions_OrgExcavationDate.AutoSize = False
        Me.lblCompletions_OrgExcavationDate.Location = New System.Drawing.Point(6, 146)
        Me.lblCompletions_OrgExcavationDate.Name = "lblCompletions_OrgExcavationDate"
        Me.lblCompletions_OrgExcavationDate.Size = New System.Drawing.Size(115, 14)
        Me.lblCompletions_OrgExcavationDate.TabIndex = 3110
        Me.lblCompletions_OrgExcavationDate.Text = "Original Excavation:"
        '
        'Label7
        '
        Me.Label7.AutoSize = False
        Me.Label7.Location = New System.Drawing.Point(6, 186)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(115, 14)
        Me.Label7.TabIndex = 3111
        Me.Label7.Text = "Excavation Date:"
        '
        'lblCompletions_ExcavationDate
        '
        Me.lblCompletions_ExcavationDate.AutoSize = False
        Me.lblCompletions_ExcavationDate.Location = New System.Drawing.Point(127, 8)
        Me.lblCompletions_ExcavationDate.Name = "lblCompletions_ExcavationDate"
        Me.lblCompletions_ExcavationDate.Size = New System.Drawing.Size(210, 14)
        Me.lblCompletions_ExcavationDate.TabIndex = 3112
        Me.lblCompletions_ExcavationDate.Text = "Excavation Date"
        '
        'lblCompletions_WorkDetails_AppointmentDate
        '
        Me.lblCompletions_WorkDetails_AppointmentDate.AutoSize = False
        Me.lblCompletions_WorkDetails_AppointmentDate.Location = New System.Drawing.Point(352, 8)
        Me.lblCompletions_WorkDetails_AppointmentDate.Name = "lblCompletions_WorkDetails_AppointmentDate"
        Me.lblCompletions_WorkDetails_AppointmentDate.Size = New System.Drawing.Size(210, 14)
        Me.lblCompletions_WorkDetails_AppointmentDate.TabIndex = 3113
        Me.lblCompletions_WorkDetails_AppointmentDate.Text = "Appointment Date"
        '
        'lblCompletions_AppointmentDate
        '
        Me.lblCompletions_AppointmentDate.AutoSize = False
        Me.lblCompletions_AppointmentDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCompletions_AppointmentDate.Location = New System.Drawing.Point(250, 205)
        Me.lblCompletions_AppointmentDate.Name = "lblCompletions_AppointmentDate"
        Me.lblCompletions_AppointmentDate.Size = New System.Drawing.Size(100, 14)
        Me.lblCompletions_AppointmentDate.TabIndex = 3114
        Me.lblCompletions_AppointmentDate.Text = "Appointment:"
        '
        'lblCompletions_MeetLocationInformation
        '
        Me.lblCompletions_MeetLocationInformation.AutoSize = False
        Me.lblCompletions_MeetLocationInformation.Location = New System.Drawing.Point(568, 8)
        Me.lblCompletions_MeetLocationInformation.Name = "lblCompletions_MeetLocationInformation"
        Me.lblCompletions_MeetLocationInformation.Size = New System.Drawing.Size(176, 14)
        Me.lblCompletions_MeetLocationInformation.TabIndex = 3115
        Me.lblCompletions_MeetLocationInformation.Text = "Appointment Area / Meet Location:"
        '
        'AppointmentArea
        '
        Me.AppointmentArea.ReadOnly = True
        Me.AppointmentArea.Visible = False
        Me.AppointmentArea.Location = New System.Drawing.Point(568, 24)
        Me.AppointmentArea.Name = "AppointmentArea"
        Me.AppointmentArea.Size = New System.Drawing.Size(30, 20)
        Me.AppointmentArea.TabIndex = 3116
        '
        'AppointmentAreaDesc
        '
        Me.AppointmentAreaDesc.ReadOnly = True
        Me.AppointmentAreaDesc.Location = New System.Drawing.Point(568, 24)
        Me.AppointmentAreaDesc.Name = "AppointmentAreaDesc"
        Me.AppointmentAreaDesc.Size = New System.Drawing.Size(176, 20)
        Me.AppointmentAreaDesc.TabIndex = 3117
        '
        'MeetLocation
        '
        Me.MeetLocation.Multiline = True
        Me.MeetLocation.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MeetLocation.Location = New System.Drawing.Point(568, 48)
        Me.MeetLocation.Name = "MeetLocation"
        Me.MeetLocation.Size = New System.Drawing.Size(176, 62)
        Me.MeetLocation.TabIndex = 3118
        '
        'bSiteMeetRequired
        '
        Me.bSiteMeetRequired.UseVisualStyleBackColor = True
        Me.bSiteMeetRequired.Location = New System.Drawing.Point(568, 114)
        Me.bSiteMeetRequired.Name = "bSiteMeetRequired"
        Me.bSiteMeetRequired.Size = New System.Drawing.Size(176, 17)
        Me.bSiteMeetRequired.TabIndex = 3119
        Me.bSiteMeetRequired.Text = "Site Meet Required"
        '
        'lbMeetIsRequested
        '
        Me.lbMeetIsRequested.AutoSize = False
        Me.lbMeetIsRequested.Visible = False
        Me.lbMeetIsRequested.Location = New System.Drawing.Point(568, 134)
        Me.lbMeetIsRequested.Name = "lbMeetIsRequested"
        Me.lbMeetIsRequested.Size = New System.Drawing.Size(176, 14)
        Me.lbMeetIsRequested.TabIndex = 3120
        Me.lbMeetIsRequested.Text = ""
        '
        'cmdAddAppointment
        '
        Me.cmdAddAppointment.UseVisualStyleBackColor = True
        Me.cmdAddAppointment.Location = New System.Drawing.Point(568, 154)
        Me.cmdAddAppointment.Name = "cmdAddAppointment"
        Me.cmdAddAppointment.Size = New System.Drawing.Size(86, 30)
        Me.cmdAddAppointment.TabIndex = 3121
        Me.cmdAddAppointment.Text = "Add Appointment"
        '
        'cmdChangeAppointment
        '
        Me.cmdChangeAppointment.UseVisualStyleBackColor = True
        Me.cmdChangeAppointment.Visible = False
        Me.cmdChangeAppointment.Location = New System.Drawing.Point(568, 154)
        Me.cmdChangeAppointment.Name = "cmdChangeAppointment"
        Me.cmdChangeAppointment.Size = New System.Drawing.Size(86, 30)
        Me.cmdChangeAppointment.TabIndex = 3122
        Me.cmdChangeAppointment.Text = "Change"
        '
        'cmdCancelAppointment
        '
        Me.cmdCancelAppointment.UseVisualStyleBackColor = True
        Me.cmdCancelAppointment.Visible = False
        Me.cmdCancelAppointment.Location = New System.Drawing.Point(658, 154)
        Me.cmdCancelAppointment.Name = "cmdCancelAppointment"
        Me.cmdCancelAppointment.Size = New System.Drawing.Size(86, 30)
        Me.cmdCancelAppointment.TabIndex = 3123
        Me.cmdCancelAppointment.Text = "Cancel Appt."
        '
        'Button1
        '
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        Me.Button1.Location = New System.Drawing.Point(658, 190)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(86, 30)
        Me.Button1.TabIndex = 3124
        Me.Button1.Text = "Button1"
        Me.AppointmentDate.Name = "AppointmentDate"
        Me.AppointmentDate.ReadOnly = True
        Me.AppointmentDate.Size = New System.Drawing.Size(114, 20)
        Me.AppointmentDate.TabIndex = 56
        '
        'cmdAddUtility
        '
        Me.cmdAddUtility.UseVisualStyleBackColor = True
        Me.cmdAddUtility.Image = My.Resources.Resources.addUtility
        Me.cmdAddUtility.Visible = False
        Me.cmdAddUtility.Location = New System.Drawing.Point(382, 40)
        Me.cmdAddUtility.Name = "cmdAddUtility"
        Me.cmdAddUtility.Size = New System.Drawing.Size(54, 42)
        Me.cmdAddUtility.TabIndex = 3125
        Me.cmdAddUtility.Text = ""
        Me.ToolTip1.SetToolTip(Me.cmdAddUtility, "Add Utility")
        '
        'cmdRemoveUtility
        '
        Me.cmdRemoveUtility.UseVisualStyleBackColor = True
        Me.cmdRemoveUtility.Image = My.Resources.Resources.cancel
        Me.cmdRemoveUtility.Visible = False
        Me.cmdRemoveUtility.Location = New System.Drawing.Point(382, 88)
        Me.cmdRemoveUtility.Name = "cmdRemoveUtility"
        Me.cmdRemoveUtility.Size = New System.Drawing.Size(54, 42)
        Me.cmdRemoveUtility.TabIndex = 3126
        Me.cmdRemoveUtility.Text = ""
        Me.ToolTip1.SetToolTip(Me.cmdRemoveUtility, "Remove Utility")
        '
        'cmdVerify
        '
        Me.cmdVerify.UseVisualStyleBackColor = True
        Me.cmdVerify.Image = My.Resources.Resources.tick
        Me.cmdVerify.Visible = False
        Me.cmdVerify.Location = New System.Drawing.Point(382, 136)
        Me.cmdVerify.Name = "cmdVerify"
        Me.cmdVerify.Size = New System.Drawing.Size(54, 42)
        Me.cmdVerify.TabIndex = 3127
        Me.cmdVerify.Text = ""
        Me.ToolTip1.SetToolTip(Me.cmdVerify, "Verify Completion Information")
        '
        'cmdRemoveDrawing
        '
        Me.cmdRemoveDrawing.UseVisualStyleBackColor = True
        Me.cmdRemoveDrawing.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdRemoveDrawing.Location = New System.Drawing.Point(794, 208)
        Me.cmdRemoveDrawing.Name = "cmdRemoveDrawing"
        Me.cmdRemoveDrawing.Size = New System.Drawing.Size(80, 36)
        Me.cmdRemoveDrawing.TabIndex = 3128
        Me.cmdRemoveDrawing.Text = "Remove Drawing"
        '
        'cmdPrintReports
        '
        Me.cmdPrintReports.UseVisualStyleBackColor = True
        Me.cmdPrintReports.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdPrintReports.Location = New System.Drawing.Point(794, 250)
        Me.cmdPrintReports.Name = "cmdPrintReports"
        Me.cmdPrintReports.Size = New System.Drawing.Size(80, 36)
        Me.cmdPrintReports.TabIndex = 3129
        Me.cmdPrintReports.Text = "Print Reports"
        '
        'btnSearchDrawings
        '
        Me.btnSearchDrawings.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnSearchDrawings.Image = My.Resources.Resources.Search
        Me.btnSearchDrawings.UseVisualStyleBackColor = True
        Me.btnSearchDrawings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchDrawings.Location = New System.Drawing.Point(631, 215)
        Me.btnSearchDrawings.Name = "btnSearchDrawings"
        Me.btnSearchDrawings.Size = New System.Drawing.Size(42, 42)
        Me.btnSearchDrawings.TabIndex = 3130
        Me.ToolTip1.SetToolTip(Me.btnSearchDrawings, "Search Drawings of Other Tickets")
        '
        'btnPrintPDFs
        '
        Me.btnPrintPDFs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnPrintPDFs.Image = My.Resources.Resources.print
        Me.btnPrintPDFs.UseVisualStyleBackColor = True
        Me.btnPrintPDFs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintPDFs.Location = New System.Drawing.Point(631, 263)
        Me.btnPrintPDFs.Name = "btnPrintPDFs"
        Me.btnPrintPDFs.Size = New System.Drawing.Size(42, 42)
        Me.btnPrintPDFs.TabIndex = 3131
        Me.ToolTip1.SetToolTip(Me.btnPrintPDFs, "Print Documents")
        '
        'btnAddEmail
        '
        Me.btnAddEmail.UseVisualStyleBackColor = True
        Me.btnAddEmail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAddEmail.Location = New System.Drawing.Point(4, 108)
        Me.btnAddEmail.Name = "btnAddEmail"
        Me.btnAddEmail.Size = New System.Drawing.Size(82, 42)
        Me.btnAddEmail.TabIndex = 3132
        Me.btnAddEmail.Text = "Add Email"
        Me.ToolTip1.SetToolTip(Me.btnAddEmail, "Send the ticket to the listed e-mail address")
        '
        'btnAddFax
        '
        Me.btnAddFax.UseVisualStyleBackColor = True
        Me.btnAddFax.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAddFax.Location = New System.Drawing.Point(90, 108)
        Me.btnAddFax.Name = "btnAddFax"
        Me.btnAddFax.Size = New System.Drawing.Size(82, 42)
        Me.btnAddFax.TabIndex = 3133
        Me.btnAddFax.Text = "Add Fax"
        Me.ToolTip1.SetToolTip(Me.btnAddFax, "Send the ticket to the listed fax number")
        '
        'btnResendAgain
        '
        Me.btnResendAgain.UseVisualStyleBackColor = True
        Me.btnResendAgain.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnResendAgain.Location = New System.Drawing.Point(78, 90)
        Me.btnResendAgain.Name = "btnResendAgain"
        Me.btnResendAgain.Size = New System.Drawing.Size(90, 36)
        Me.btnResendAgain.TabIndex = 3134
        Me.btnResendAgain.Text = "Resend"
        '
        'cmdCompletionMethod
        '
        Me.cmdCompletionMethod.UseVisualStyleBackColor = True
        Me.cmdCompletionMethod.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCompletionMethod.Location = New System.Drawing.Point(163, 16)
        Me.cmdCompletionMethod.Name = "cmdCompletionMethod"
        Me.cmdCompletionMethod.Size = New System.Drawing.Size(48, 30)
        Me.cmdCompletionMethod.TabIndex = 3135
        Me.cmdCompletionMethod.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.cmdCompletionMethod, "Clear with the chosen completion method")
        '
        'TicketTimeout / TicketUpdater
        '
        Me.TicketTimeout.Interval = 300000
        Me.TicketUpdater.Interval = 60000
        Me.PrintDialog1.UseEXDialog = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        '
        'frmCompletions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 728)
        Me.Controls.Add(Me.gbCompletionMethod)
        Me.Controls.Add(Me.gbStartEndTimes)
        Me.Controls.Add(Me.gbReassignLocates)
        Me.Controls.Add(Me.btnNewPrivate)
        Me.Controls.Add(Me.cmdMarkAsReadyForDispatch)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.gbSubStatus)
        Me.Controls.Add(Me.gBoxHeaderData)
        Me.Controls.Add(Me.gBoxRequestNumberData)
        Me.Controls.Add(Me.tabControl_Completions)
        Me.Controls.Add(Me.dgvNavigationSideBar)
        Me.Name = "frmCompletions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Completions"
        CType(Me.dgvAutolog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAuxiliaryDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDrawingDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCommonDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPrimaryDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvNavigationSideBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAcceptance.ResumeLayout(False)
        Me.lblCompletions_CompletionDate.ResumeLayout(False)
        Me.gBox_LocatorCommands.ResumeLayout(False)
        Me.gBoxPrimary.ResumeLayout(False)
        Me.tpPrimaryDrawings.ResumeLayout(False)
        Me.tpAuxilaryDrawings.ResumeLayout(False)
        Me.tpSupplementalDocuments.ResumeLayout(False)
        Me.tpAutologNew.ResumeLayout(False)
        Me.gbReassignLocates.ResumeLayout(False)
        Me.gBoxRequestNumberData.ResumeLayout(False)
        Me.tpPrivate.ResumeLayout(False)
        Me.tpQTR.ResumeLayout(False)
        Me.tpStat.ResumeLayout(False)
        Me.tcUSTAT.ResumeLayout(False)
        Me.lblTDLocateEntry_MiscellaneousDetails.ResumeLayout(False)
        Me.gbOutputRequested.ResumeLayout(False)
        Me.gbAutologFilters.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.gbSubStatus.ResumeLayout(False)
        Me.gbCompletionMethod.ResumeLayout(False)
        Me.panDocumentType.ResumeLayout(False)
        Me.pnlExtendedInfo.ResumeLayout(False)
        Me.gbAdditionalInformation.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.gBoxHeaderData.ResumeLayout(False)
        Me.gbStartEndTimes.ResumeLayout(False)
        Me.tabControl_Completions.ResumeLayout(False)
        Me.frUtilityData.ResumeLayout(False)
        Me.tpBillingAndDrawing.ResumeLayout(False)
        Me.tpCompletionDetails.ResumeLayout(False)
        Me.fraCallType.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame19.ResumeLayout(False)
        Me.frmCompletions_ExcavatorDetails.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.gBoxPolygons.ResumeLayout(False)
        Me.gbMiscellaneousDetails.ResumeLayout(False)
        Me.frmCompletions_WorkDetails.ResumeLayout(False)
        Me.gBoxAssignmentData.ResumeLayout(False)
        Me.tpWorkDetails.ResumeLayout(False)
        Me.gbox_TempCompletions.ResumeLayout(False)
        Me.picKeyPad.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
