''' <summary>
''' The program's globals: the connections, the logged-in user, the Settings dictionary (setting number to
''' value, filled at login from tbAdmin_Settings), the row colours and the ids the SQL uses.
''' Enum values are the database ids (tbAdmin_LocateStatus, tbAdmin_CallType, tbAdmin_AutologDesc, ...).
''' </summary>
Public Module modGV

    ' Connections: cnn is the local SQLite database (locators, administrators) or the server (everyone else).
    Public cnn As IVelviDexDB
    Public cnnServerConnection As MySQLDB
    Public cnnDocConnection As IVelviDexDB
    Public ServerConnectionString As String = String.Empty
    Public DocumentsConnectionString As String = String.Empty
    Public ConnectedToServer As Boolean = False
    Public SQLGathering As Boolean = False

    ' The logged-in user and computer.
    Public UserID As Integer
    Public UserName As String = String.Empty
    Public UserCategoryID As Integer
    Public EmployeeID As Integer
    Public UserPhoneNum As String = String.Empty
    Public firstLogIn As Boolean = False
    Public ComputerID As Integer
    Public Const UnassignedUserID As Long = 0
    Public Const maxAllowedUserID As Integer = 999999

    Public Settings As New Dictionary(Of Integer, Integer)
    Public MyClearOptions As New List(Of ClearOptions)
    Public AdvancedData As New DataTable
    Public AllowedLocatorUploadSubStatusIDs As New List(Of Integer)
    Public OverrideLocatorUploadSubStatusIDs As New List(Of Integer)

    ' State shared between screens.
    Public LastAssignmentID As Long
    Public LastDrawingIDAdded As Integer
    Public OfficeClearBillingID As Integer
    Public FieldClearBillingID As Integer
    Public TicketDetailsWindowState As FormWindowState = FormWindowState.Normal
    Public StreetlightEmailAddress As String = String.Empty
    Public AutoEmailAddress As String = String.Empty
    Public GIS As String = String.Empty
    Public DrawFormType As Integer
    Public LocatingForType As Integer
    Public AdditionalDetailsType As Integer
    Public PrivatesFormType As Integer
    Public AutoDispatchType As Integer
    Public ActiveFilterType As Integer
    Public OOCMaxAllowedMinutes As Integer = 60

    ' Setting numbers read by name.
    Public Const AllowCreateDrawing As Integer = 101
    Public Const AllowChangePolygonChanges As Integer = 102

    ' Row colours.
    Public EmergColour As Color = Color.Yellow
    Public LateColour As Color = Color.Red
    Public DoneColour As Color = Color.Blue
    Public PriorityCallColour As Color = Color.Orange
    Public MeetReqColour As Color = Color.Green
    Public ReadyForDispatchingColour As Color = Color.LightSeaGreen
    Public ArchivedColour As Color = Color.LightGray
    Public SewerColour As Color = Color.Tan
    Public PrivateColour As Color = Color.Plum
    Public PrivateColourSelected As Color = Color.Purple
    Public PrivateColourText As Color = Color.Purple
    Public PrintedColour As Color = Color.LightBlue
    Public CancelledColour As Color = Color.Silver
    Public AssistanceNeededColour As Color = Color.Pink
    Public ArchivedColourDark As Color = ControlPaint.Dark(ArchivedColour)
    Public SewerColourDark As Color = ControlPaint.Dark(SewerColour)
    Public PriorityCallColourDark As Color = ControlPaint.Dark(PriorityCallColour)
    Public DoneColourDark As Color = ControlPaint.Dark(DoneColour)
    Public CancelledColourDark As Color = ControlPaint.Dark(CancelledColour)
    Public AssistanceNeededColourDark As Color = ControlPaint.Dark(AssistanceNeededColour)

    ' GetConnectionString cases.
    Public Enum ConnectionType
        Local = 1
        Server = 2
        ServerDatabase = 2
        Documents = 3
        Drawing = 4
    End Enum
    Public Enum databaseType
        u2Data = 2
    End Enum
    Public Enum DBErrorCode
        UserAbort = 1
    End Enum
    Public Enum errTypes
        NO_RECORDS_FOUND = 2
    End Enum

    ' tbLogin_UserCategories: 1 locator, 2 lead hand, 3 office/dispatcher, 4 supervisor, 5 administrator, 6 manager, 7 billing.
    Public Enum UserCategoryType
        Locator = 1
        Manager = 6
    End Enum
    Public Enum UserCategory
        Locator = 1
    End Enum
    Public Enum Categories
        Locator = 1
        LeadHand = 2
    End Enum
    Public Enum GroupTypes
        Locator = 1
        LeadHand = 2
    End Enum
    Public Enum EnumUserCategoryID
        Locator = 1
        Lead = 2
        Dispatcher = 3
        GARTEVO = 4
        GarteVoLite = 6
    End Enum
    Public Enum guUserCategory
        Locator = 1
        Leadhand = 2
        Dispatcher = 3
        Supervisor = 4
        Administrator = 5
    End Enum
    Public Enum UserCategories
        Locator = 1
        Developer = 1
        Admin = 1
        Marker = 3
        Dispatch = 3
        LocateManager = 4
        OperationsSupervisor = 4
        Locator_Spotter = 8
        DataEntry = 9
        LSP = 10
    End Enum

    ' tbAdmin_LocateStatus.
    Public Enum LocateStatusType
        NoShow = 12
        NotStarted = 14
        ReadyForDispatching = 15
        DispatchedToLocator = 17
        DigCompleted = 18
        ProjectFinished = 19
        LocateCompleted = 20
        InTheField = 22
        ProjectOnGoing = 23
        LocateOnGoing = 24
        OfficeCancelled = 25
        AssistanceNeeded = 26
    End Enum
    Public Enum LocateStatusTypes
        ProjectCompleted = 19
        Completed = 20
        ProjectOngoing = 23
        LocateOngoin = 24
    End Enum
    Public Enum LocateStatus
        NoJp = 14
        Field_Verified = 18
        LocateCompletedByCity = 19
        Completed_Stop = 19
        Completed = 20
        LocateCompleted = 20
        Non_Mappable_Field_Verify = 20
        OnHold = 21
        WorkInTheFieldCompleted = 22
        Completed_Proceed = 23
        Non_Mappable_Not_In_District_Field_Verify = 24
        Canceled = 25
        Cancelled = 25
        PastTheDate = 26
        Pending = 31
        Processed = 32
        Available = 33
        OutSourced = 34
        ReturnToDispatch = 35
        OOCJeopardy = 36
        CompletedPending = 37
        KL = 38
        Clear = 39
        ClearNoSketch = 40
    End Enum
    Public Enum LocateStatuses
        Locate_Completed = 20
        Ticket_Cancelled = 25
        Ticket_Archived = 27
        Completed_Without_Pickup_Confirmation_Call = 41
        Completed_Without_Waste_Documentation = 42
        Maintenance_Only = 43
        Locate_Assigned_To_Ralsarix = 44
        Ralsarix_Assign_To_Locator = 45
        RalsaRix_Assign_To_Locator_Spotter = 46
        Ralsarix_Sent_To_Supervisor = 47
        RalsaRix_Sent_To_Data_Entry = 48
    End Enum
    Public Enum LocateStatusEnum
        InPrepStatus = 13
        Deleted = 49
    End Enum
    Public Enum DBDamageAgreementStatus
        Completed = 20
    End Enum

    ' tbAdmin_SubStatus.
    Public Enum SubStatusType
        NoSubstatus = 0
        Emergency = 1
        PrivateCall = 2
        SSIEscalation = 3
    End Enum
    Public Enum LocateSubStatuses
        No_Substatus = 0
        Telrelia_Ticket = 4
        Telrelia_NNX = 5
    End Enum
    Public Enum LocateSubStatusTypes
        None = 0
    End Enum

    ' tbAdmin_CallType.
    Public Enum CallType
        Emergency = 1
        Priority0 = 2
        Priority1 = 3
        Priority2 = 4
        Priority3 = 5
        Priority4 = 6
        Standard = 7
        ProjectWork = 8
        PrivateCall = 9
        Planning = 10
        SewerLateral = 12
        W = 14
        Rebel_WG = 15
    End Enum
    ' The reports compare ranges: Highpriority To EmergencyEvening are the priority calls, Standard up to EveningShift the late-counted ones.
    Public Enum CallTypes
        Emergency = 1
        Highpriority = 2
        Priority1Hr = 2
        Priority2Hr = 3
        Priority3Hr = 4
        Priority4Hr = 5
        Priority5Hr = 6
        EmergencyEvening = 6
        Standard = 7
        Project = 8
        [Private] = 9
        PrivateOther = 9
        Planning = 10
        EveningShift = 11
        SewerLateral = 12
        Sewer_Lateral = 12
        Maintenance = 13
        NewTickets = 16
        Updates = 17
    End Enum
    Public Enum CallTypeEnum
        ProjectCall = 8
    End Enum
    Public Enum LocateCallTypeTypes
        UtiliMap_AccuMap_SketchMap = 18
    End Enum

    ' tbAdmin_AssignmentType, tbAdmin_LocateType, tbAdmin_RequesterType.
    Public Enum AssignmentType
        Request = 2
    End Enum
    Public Enum CallOrigin
        New_Request = 2
    End Enum
    Public Enum LocateType
        [Private] = 12
        CANCELLED = 13
    End Enum
    Public Enum LocateTypeEnum
        WorkOrder = 14
    End Enum
    Public Enum LocateTypeIDs
        Locate = 1
        GPSMapping = 2
        HouseholdSewer = 3
        SewerInspection = 11
    End Enum
    Public Enum LocateCompletionModeTypes
        Project = 8
    End Enum
    Public Enum RequesterType
        LocalUs = 4
    End Enum
    Public Enum ConstructionType
        Construction_Locate = 1
    End Enum

    ' tbAdmin_AutologDesc.
    Public Enum AutologType
        AddedDocument = 4
        ChangeStatus = 9
        Override = 18
        Loaded_Ticket = 19
        Printed = 23
        AddedEmailAddress = 32
        RemovedDocument = 63
        TicketInfoChanged = 64
        LogFromOther = 65
    End Enum
    Public Enum AutologTypes
        Reassignment = 6
        PrivateCreated = 66
        Security = 66
    End Enum
    Public Enum AutoLogStatus
        Assignment = 6
        FaxCompleted = 24
        EmailCompleted = 29
        OutOfTownNotified = 32
        AutoCallCenterDepartment = 33
    End Enum
    Public Enum EnumAutoLogTypes
        alTicketPrinted = 23
    End Enum
    Public Enum eAutoLogType
        LocatesAndSketchesPrint = 23
    End Enum
    Public Enum LogDescription
        AssignedBy = 6
        AutoDispatchDispatched = 67
        EmailFailed = 68
        InTheFieldEmailSent = 69
    End Enum
    Public Enum LogTypeActions
        StartDateRevisedPerUserRequest = 1
        UserRequestAction = 9
        UserRequestOngoingAction = 9
    End Enum
    Public Enum TypeOfLogEntry
        UtilityAdded = 70
        UtilityDeleted = 71
        AppointmentSet = 72
        AppointmentCanceled = 73
    End Enum
    Public Enum AutologDesc
        Cancelled = 9
        Completed = 24
        NoFaxFound = 28
    End Enum
    Public Enum EnumTaskTypes
        ttDispatch = 6
    End Enum

    ' tbAdmin_AssignmentDrawingCategories (primary drawings 1,4,5,8,9,21; auxiliary 2,6,11,14,15,16,17,22).
    Public Enum DrawingType
        AuxilaryLocateReport = 2
        PrimaryWithDisclaimer = 4
        ProceedPrimarySewer = 7
        PrivateWithDisclaimer = 9
        StopPrimarySewer = 10
        AuxSewer = 11
        Line = 21
    End Enum
    Public Enum Drawingcategory
        Primary_Paper_Map = 1
        Primary_Paper_Map_RP = 5
        Primary_FieldVerified_Map = 8
    End Enum
    Public Enum AuxillaryReports
        GeoGraphic_Background = 3
        Sketch_Basic = 14
        Sketch_Expanded = 15
        UtiliMap_AccuMap_SketchMap = 16
    End Enum
    Public Enum PrimaryReportType
        Standard = 1
        Warranty = 2
        Rebel = 3
    End Enum
    ' tbAdmin_DrawingStatus.
    Public Enum DrawingStatus
        OasisOnline = 5
    End Enum

    ' tbCompletions_Documents.DocumentTypeID.
    Public Enum SupplementalDocType
        Supplemental = 2
        DrawingDocImage = 3
        OOC = 4
        Drawing = 5
        PDF = 6
        Internal = 7
        MapDiscrepancy = 8
        OldDocument = 9
    End Enum
    Public Enum SupplementalDocumentTypes
        CompletionLocateDocument = 3
    End Enum
    Public Enum DocumentGroupIDs
        DrawingDocImage = 3
        LocatorSubmittedImage = 10
    End Enum
    Public Enum EnumDocumentType
        FaxSent = 11
    End Enum
    Public Enum FileType
        OTHER = 12
    End Enum
    Public Enum ExcavatorStatusCopyStatus
        LeftOnSite = 2
        Coming = 3
        InMailbox = 4
    End Enum
    Public Enum EnumSentTo
        NoOne = 0
        ExcavatorGIS = 1
        GISOnly = 2
    End Enum
    Public Enum dgvDetailsColumn
        ValueDescription = 6
        ValueDescriptionType = 7
    End Enum
    Public Enum PrivateForms
        BillingLog = 3
    End Enum
    Public Enum MainMapHazardEmail
        Emergency = 1
    End Enum

    ' Setting numbers (keys of Settings).
    Public Enum EnumSettings
        e_LspApiDetails = 25
        e_RequesterEmailFAX = 29
        e_ClearMethod = 35
        e_AreaVisibility = 37
        e_ExcavationDate = 50
        e_TDLocationEntry = 56
        e_HidePrimaryDrawing = 57
        e_ShowQTR = 62
        e_CustomerName = 72
        e_ManagerArea = 95
        e_TDEnabled = 103
        e_LspAPI = 104
        e_Kml = 105
        e_MGRS = 106
        e_ShowPrimaryDrawing = 107
        e_AcceptedBy = 108
        e_VerifyUtilities = 109
        e_SubStatusVisibility = 110
        e_ShowPrivateTicket = 111
        e_UpdateCallType = 112
        e_AllowDuplicate = 113
        e_SwapAddDocumentButtons = 114
        e_LimitDeleteDrawing = 115
        e_LimitedClear = 116
        e_PrivateTicketOptions = 117
        e_AddInternalDrawing = 118
    End Enum
    Public Enum SettingType
        PromptExpiration = 2
        PromptFortEriteHydro = 3
        DontArchiveTickets = 15
        AddAuxClearMessageToTickets = 78
    End Enum
    Public Enum SettingTypes
        EnableEcpirationPrompt = 2
        EnableAnyHydroPrompt = 3
    End Enum
    Public Enum SettingListType
        RequireLocatingFor = 28
        SendFullPDFPrimaryWithFigure = 57
    End Enum
    Public Enum SettingsType
        PrivateLocateJobTypeByButton = 80
        PrivateMapReferenceSource = 85
    End Enum
    Public Enum Setting
        ShowMapRefInApps = 19
        SampleOrAssignmentModeEnabled = 37
        ShowTownshipInAppsPages = 83
    End Enum
    Public Enum guSetting
        AutoDispatchEnabled = 37
        LSMEnabled = 119
        ImmediateAttentionEnabled = 120
    End Enum
    Public Enum ManagerSettings
        LocateAccess = 121
    End Enum
    Public Enum Settings_Keys
        intLocatorControlsLocateStatus = 121
        SharpAutoLSPContractorForLocateAssignments = 122
        SelsaTra_Create_Manual_Stationcodes = 123
    End Enum
    Public Enum MySettings
        LocateFormEnabled = 124
    End Enum
    Public Enum PrinterSettings
        DontPrintMultiplePrimaryDrawingType = 125
    End Enum
    Public Enum PrimarySettings
        StreetlightEmail = 126
    End Enum
    Public Enum SettingsUserLevel
        One = 1
    End Enum
    Public Enum VistaRoleSwitchSetting
        TurnedOn = 1
    End Enum

    ' tbAdmin_UtilityBillingCategories.
    Public Enum BillingCategories
        M = 1
        MARKED = 1
        S = 2
        P = 3
        NotApplicable = 4
        CLEARED = 5
        OC = 6
        FC = 7
        FieldClear = 7
        PreviouslyCharged = 8
        CB = 9
        V = 10
        UnmarkedClear = 11
        STREET = 12
        LookupCleared = 13
        Reassign = 14
        HaltonStreet = 15
        UnassumedFC = 16
        MainFlush = 17
        MitatorStreet = 18
    End Enum
    ' Billing categories that do not raise a ticket's utility count (frmEVBENORInvoicing.DoesCountToIncreaseBillingRate).
    Public Enum BillingStatus
        REASSIGN = 14
        NONBILLABLE_AO = 19
        Administrative = 20
        BillingLocate_Overtime_General = 21
        BillingLocate_Overtime_TimeOfCheck = 22
        PRIVATELOCATE = 23
        WIRE_TO_WIRE = 24
        Emergency_Projects = 25
        MANUAL = 26
        BILLINGLOCATE_MULTIPLECREWS = 27
    End Enum

    ' tbAdmin_Utilities.UtilityID (pinned by the reports' literals: 1 gas, 5 Cogeco, 12 Milton, 21 Rogers, 23, 26 Soldalia, 38-55 Halton, 56-59 Burlington).
    Public Enum Utilities
        CalvilixGas = 1
        Enbridge = 1
        EnbridgeGas = 1
        BellCanada = 2
        BellAliant = 3
        BellHourly = 4
        Cogeco = 5
        BellToronto = 6
        BellFibreToTheHome = 7
        Bell = 8
        AlreTia = 9
        SyreRex = 10
        EnbridgePipeline = 11
        MiltonHydro = 12
        BlinkCommunications = 13
        WellandHydro = 14
        UnionGas = 15
        UnionGasALACritical = 16
        TownofNOTL = 17
        SyroRen = 18
        StCatharinesHydroElectricCommission = 19
        StCatharinesCityWatersDepartment = 20
        Rogers = 21
        PelhamWater = 22
        BobMelritor = 23
        NiagaraFallsHydro = 24
        NRBN = 25
        Soldalia = 26
        SoldaliaHydro = 26
        MountainCable = 27
        HydroOneHaldimand = 28
        HydroOne = 29
        HydroNOTL = 30
        HamiltonHydro = 31
        CityOfThorold = 32
        CalvilixGasToronto = 33
        VinelandPower = 34
        TownOfSoldaliaTraffic = 35
        TownOfSoldaliaStorm = 36
        TownOfSoldaliaBus = 37
        HaltonRegionWater = 38
        HaltonRegionWaste = 39
        HaltonRegionTraffic_Oakvile = 40
        HaltonRegionTraffic_HaltonHills = 41
        HaltonRegionTraffic_Burlington = 42
        HaltonRegionStreet_Soldalia = 43
        HaltonRegionStreet_HaltonHills = 44
        HaltonRegionStreet_Burlington = 45
        HaltonRegionStorm_Soldalia = 46
        HaltonRegionStorm_HaltonHills = 47
        HaltonRegionStorm_Burlington = 48
        HaltonRegionFibre_HaltonHills = 49
        HaltonRegionFibre_Burlington = 50
        BurlingtonTraffic = 56
        BurlingtonStreet = 57
        BurlingtonStorm = 58
        BurlingtonFibre = 59
        TorontoHydro = 60
        SolroVia = 61
        NiagaraWasteWaterManagement = 62
        MeltaLioHaldimand = 63
        MeltaLio = 64
        LorvaLio = 65
        GrimsbyPower = 66
        BURLINGTONHYDRO = 67
        AlreTiaGas = 96
        BellTelephone = 97
    End Enum

End Module
