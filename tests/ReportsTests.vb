Imports CrystalDecisions.Windows.Forms
Imports Torrivex

''' <summary>
''' Reports, route sheets and invoicing: each test opens the screen as the program does, sets
''' it as a user would, presses the button and reads the report the viewer shows, the file written or
''' the rows stored in the server database. Tickets are of March 2019, away from the other areas' data.
''' </summary>
<Collection("Database")>
Public Class ReportsTests
    Implements IDisposable
    Private ReadOnly db As TestDatabase
    Private ReadOnly late As String = Path.Combine(Application.StartupPath, "LateReports")

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        db.LoadSchema()
        db.PointSettings()
        ServerConnectionString = GetConnectionString(2)
        cnnServerConnection = New VelviDex.MySQLDB(ServerConnectionString)
        cnn = cnnServerConnection
        UserID = 7100 : UserCategoryID = 4
        LocalSettings.ReportExportFolder = New VelviDex.Setting(db.Folder)
        ' The program finds its layouts beside the executable (here the test runner); errors are not shown.
        My.Computer.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reports"), Path.Combine(Application.StartupPath, "Reports"), True)
        If Directory.Exists(late) Then Directory.Delete(late, True)
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.runSilent
        If CInt(db.Scalar("SELECT COUNT(*) FROM tbCompletions_Assignments WHERE AssignmentID = 71001")) = 0 Then db.Execute(Data)
        db.Execute("UPDATE tbCompletions_AuxiliaryDetails SET isInvoiced = 0 WHERE AuxiliaryDetailID BETWEEN 71001 AND 71030")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
    End Sub

    ''' <summary>
    ''' Tickets 20197101-20197108 of 1-7 March 2019 (7104 still open, 7108 cancelled; 7103 in Niagara; 7106 by a second locator),
    ''' 20197109-20197110 of 2-3 April 2019 (7109, the last, on one SoldaliaHydro line; 7110 for the Bell utilities 2, 4, 6 and
    ''' Bell Toronto's LAC utility 98), their utilities, billing rows, polygons and rates.
    ''' </summary>
    Private Const Data As String = "INSERT IGNORE INTO tbLogin_Users (UserID, EmployeeID, UserCategoryID, FirstName, LastName) VALUES (7100, 500, 4, 'Sam', 'Super'), (7101, 501, 1, 'Lou', 'Locator'), (7102, 502, 2, 'Lea', 'Lead'), (7103, 503, 1, 'Zoe', 'Zimmer');
INSERT IGNORE INTO tbAdmin_Excavators (ExcavatorID, ExcavatorName) VALUES (7101, 'Acme Digging'), (28092, 'Linkline');
INSERT IGNORE INTO tbAdmin_RegionList VALUES (1, 'Hamilton'), (17, 'Niagara'); INSERT IGNORE INTO tbAdmin_SubRegionsList VALUES (1, 1, 'Hamilton'), (2, 17, 'Niagara Falls');
INSERT IGNORE INTO DispatchAreas (AreaID, AreaNameShort) VALUES (7101, 'H1'); INSERT IGNORE INTO DispatchNNX (NNXID, NNX, AreaID) VALUES (7101, 'H7101', 7101);
INSERT INTO tbCompletions_Assignments (AssignmentID, RequestNumber, CurrentLocatorID, CallTypeID, LocateTypeID, LocateStatusID, RegionID, SubRegionID, AreaID, ExcavatorID, EntryDate, CallDate, TransmitDate, OriginalExcavationDate, ExcavationDate, LocateAddress, LocateSubRegionName, LocateSubDivision, MapReference, Latitude, Longitude, bHandDig) VALUES (71001, '20197101', 7101, 7, 1, 20, 1, 1, 7101, 7101, '2019-03-01 08:00', '2019-03-01 08:00', '2019-03-01 08:00', '2019-03-04', '2019-03-04', '10 King St', 'Hamilton', 'West', 'H7101', 43.25, -79.87, 0), (71002, '20197102', 7101, 1, 1, 20, 1, 1, 7101, 28092, '2019-03-03 20:00', '2019-03-03 20:00', '2019-03-03 20:00', '2019-03-03', '2019-03-03', '22 Main St', 'Hamilton', 'West', 'H7101', 43.26, -79.86, 0), (71003, '20197103', 7101, 7, 1, 20, 17, 2, 7101, 7101, '2019-03-04 09:00', '2019-03-04 09:00', '2019-03-04 09:00', '2019-03-07', '2019-03-07', '5 Falls Ave', 'Niagara Falls', 'West', 'H7101', 43.09, -79.07, 0), (71004, '20197104', 7101, 7, 1, 17, 1, 1, 7101, 7101, '2019-03-05 09:00', '2019-03-05 09:00', '2019-03-05 09:00', '2019-03-20', '2019-03-20', '7 Bay St', 'Hamilton', 'West', 'H7101', 43.27, -79.87, 0), (71005, '20197105', 7101, 7, 1, 20, 1, 1, 7101, 7101, '2019-03-05 10:00', '2019-03-05 10:00', '2019-03-05 10:00', '2019-03-06', '2019-03-06', '9 Lake Rd', 'Hamilton', 'West', 'H7101', 43.28, -79.8, 0), (71006, '20197106', 7101, 7, 1, 20, 1, 1, 7101, 7101, '2019-03-06 09:00', '2019-03-06 09:00', '2019-03-06 09:00', '2019-03-08', '2019-03-08', '3 Elm St', 'Hamilton', 'West', 'H7101', 43.24, -79.85, 0), (71007, '20197107', 7101, 7, 1, 20, 1, 1, 7101, 7101, '2019-03-06 10:00', '2019-03-06 10:00', '2019-03-06 10:00', '2019-03-08', '2019-03-08', '4 Oak St', 'Hamilton', 'West', 'H7101', 43.23, -79.84, 1), (71008, '20197108', 7101, 7, 1, 25, 1, 1, 7101, 7101, '2019-03-06 11:00', '2019-03-06 11:00', '2019-03-06 11:00', '2019-03-09', '2019-03-09', '8 Pine St', 'Hamilton', 'West', 'H7101', 43.22, -79.83, 0);
INSERT INTO tbCompletions_Primary (PrimaryID, AssignmentID, CompletingLocatorID, DateCompleted, TimeIn, TimeOut) VALUES (71001, 71001, 7101, '2019-03-02 10:00', '2019-03-02 09:30', '2019-03-02 10:00'), (71002, 71002, 7101, '2019-03-03 22:00', '2019-03-03 21:00', '2019-03-03 22:00'), (71003, 71003, 7101, '2019-03-04 11:00', '2019-03-04 10:15', '2019-03-04 11:00'), (71004, 71004, 0, NULL, NULL, NULL), (71005, 71005, 7101, '2019-03-07 12:00', '2019-03-07 11:00', '2019-03-07 12:00'), (71006, 71006, 7103, '2019-03-06 14:00', '2019-03-06 13:30', '2019-03-06 14:00'), (71007, 71007, 7101, '2019-03-06 15:00', '2019-03-06 14:30', '2019-03-06 15:00'), (71008, 71008, 0, NULL, NULL, NULL);
INSERT INTO tbCompletions_AuxiliaryDetails (AuxiliaryDetailID, PrimaryID, UtilityID) VALUES (71001, 71001, 12), (71002, 71001, 15), (71003, 71002, 31), (71004, 71002, 5), (71005, 71003, 15), (71006, 71003, 12), (71007, 71004, 12), (71008, 71005, 26), (71009, 71005, 12), (71010, 71001, 4), (71011, 71002, 4), (71012, 71005, 4), (71013, 71006, 4), (71014, 71007, 38), (71015, 71007, 39), (71016, 71001, 1), (71017, 71002, 1), (71018, 71005, 23), (71019, 71008, 26), (71020, 71001, 17), (71021, 71003, 5);
INSERT INTO tbCompletions_Billing (UtilityBillingCatID, AuxiliaryDetailID, FieldValue) VALUES (1, 71001, 1), (2, 71001, 3), (15, 71001, 1), (1, 71002, 1), (3, 71003, 1), (1, 71004, 1), (1, 71005, 1), (7, 71006, 1), (1, 71007, 1), (1, 71008, 1), (2, 71008, 2), (3, 71009, 1), (1, 71010, 1), (1, 71011, 1), (1, 71012, 1), (1, 71013, 1), (1, 71014, 1), (1, 71015, 1), (15, 71008, 1), (17, 71008, 1), (1, 71016, 1), (2, 71016, 1), (1, 71017, 1), (2, 71017, 1), (1, 71018, 1), (17, 71018, 2), (1, 71019, 1), (1, 71020, 1), (2, 71021, 0), (3, 71010, 1), (3, 71015, 1);
INSERT IGNORE INTO tbAdmin_UtilityPolygons (PolygonCode, UtilityID) VALUES ('MILT01', 12), ('UNIO01', 15), ('HAMH01', 31), ('CPVS1', 5), ('SOLD01', 26), ('BELL01', 4), ('HALW01', 38), ('HALS01', 39), ('ENB01', 1), ('BOB01', 23);
INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID, PolygonCode) VALUES (71001, 'MILT01'), (71001, 'UNIO01'), (71001, 'BELL01'), (71002, 'HAMH01'), (71002, 'CPVS1'), (71002, 'BELL01'), (71003, 'UNIO01'), (71003, 'MILT01'), (71004, 'MILT01'), (71005, 'SOLD01'), (71005, 'MILT01'), (71005, 'BELL01'), (71006, 'BELL01'), (71007, 'HALW01'), (71007, 'HALS01'), (71001, 'ENB01'), (71002, 'ENB01'), (71005, 'BOB01');
REPLACE INTO tbBilling_Rates (UtilityID, Type, OneRate, TwoRate, ThreeRate, FourRate, FiveRate, SixRate, OneOtherRate, CurbStopORBox, Reassign) VALUES (12, 'Standard', 10, 9, 8, 7, 6, 5, 2, 1.5, 1), (12, 'E', 20, 18, 16, 14, 12, 10, 2, 1.5, 1), (12, 'AE', 30, 27, 24, 21, 18, 15, 2, 1.5, 1), (12, 'PRIORITY', 15, 13.5, 12, 10.5, 9, 7.5, 2, 1.5, 1), (15, 'Standard', 11, 10, 9, 8, 7, 6, 2, 1.5, 1), (15, 'E', 22, 20, 18, 16, 14, 12, 2, 1.5, 1), (15, 'AE', 33, 30, 27, 24, 21, 18, 2, 1.5, 1), (15, 'PRIORITY', 16.5, 15, 13.5, 12, 10.5, 9, 2, 1.5, 1), (26, 'Standard', 12, 11, 10, 9, 8, 7, 2, 1.5, 1), (26, 'E', 24, 22, 20, 18, 16, 14, 2, 1.5, 1), (26, 'AE', 36, 33, 30, 27, 24, 21, 2, 1.5, 1), (26, 'PRIORITY', 18, 16.5, 15, 13.5, 12, 10.5, 2, 1.5, 1), (31, 'Standard', 13, 12, 11, 10, 9, 8, 2, 1.5, 1), (31, 'E', 26, 24, 22, 20, 18, 16, 2, 1.5, 1), (31, 'AE', 39, 36, 33, 30, 27, 24, 2, 1.5, 1), (31, 'PRIORITY', 19.5, 18, 16.5, 15, 13.5, 12, 2, 1.5, 1), (5, 'Standard', 14, 13, 12, 11, 10, 9, 2, 1.5, 1), (5, 'E', 28, 26, 24, 22, 20, 18, 2, 1.5, 1), (5, 'AE', 42, 39, 36, 33, 30, 27, 2, 1.5, 1), (5, 'PRIORITY', 21, 19.5, 18, 16.5, 15, 13.5, 2, 1.5, 1), (4, 'Standard', 9, 8, 7, 6, 5, 4, 2, 1.5, 1), (4, 'E', 18, 16, 14, 12, 10, 8, 2, 1.5, 1), (4, 'AE', 27, 24, 21, 18, 15, 12, 2, 1.5, 1), (4, 'PRIORITY', 13.5, 12, 10.5, 9, 7.5, 6, 2, 1.5, 1), (38, 'Standard', 8, 7, 6, 5, 4, 3, 2, 1.5, 1), (38, 'E', 16, 14, 12, 10, 8, 6, 2, 1.5, 1), (38, 'AE', 24, 21, 18, 15, 12, 9, 2, 1.5, 1), (38, 'PRIORITY', 12, 10.5, 9, 7.5, 6, 4.5, 2, 1.5, 1), (39, 'Standard', 8, 7, 6, 5, 4, 3, 2, 1.5, 1), (39, 'E', 16, 14, 12, 10, 8, 6, 2, 1.5, 1), (39, 'AE', 24, 21, 18, 15, 12, 9, 2, 1.5, 1), (39, 'PRIORITY', 12, 10.5, 9, 7.5, 6, 4.5, 2, 1.5, 1), (1, 'Standard', 9, 8, 7, 6, 5, 4, 2, 1.5, 1), (1, 'E', 18, 16, 14, 12, 10, 8, 2, 1.5, 1), (1, 'AE', 27, 24, 21, 18, 15, 12, 2, 1.5, 1), (1, 'PRIORITY', 13.5, 12, 10.5, 9, 7.5, 6, 2, 1.5, 1), (23, 'Standard', 10, 9, 8, 7, 6, 5, 2, 1.5, 1), (23, 'E', 20, 18, 16, 14, 12, 10, 2, 1.5, 1), (23, 'AE', 30, 27, 24, 21, 18, 15, 2, 1.5, 1), (23, 'PRIORITY', 15, 13.5, 12, 10.5, 9, 7.5, 2, 1.5, 1);
REPLACE INTO tbBilling_IncentiveRates (UtilityID, OneRate, TwoRate, ThreeRate, FourRate, FiveRate, OfficeClear, OneRateRural, OfficeClearRural, OneRateProject) VALUES (12, 5, 4, 3, 2, 1, 0.5, 6, 0.75, 7), (15, 6, 5, 4, 3, 2, 0.6, 7, 0.8, 8), (26, 4, 3, 2, 1, 1, 0.4, 5, 0.5, 6), (31, 3, 2, 1, 1, 1, 0.3, 4, 0.4, 5), (5, 2, 2, 1, 1, 1, 0.2, 3, 0.3, 4), (4, 1, 1, 1, 1, 1, 0.1, 1, 0.1, 1);
REPLACE INTO tbBilling_HourlyRates VALUES (23, 40); INSERT INTO tbCompletions_Autolog (AssignmentID, UserID, DescID, Explaination) VALUES (71001, 7101, 2, 'BELL marked');
INSERT IGNORE INTO IncentiveMapReferences (MapReference, isRural) VALUES ('H7101', 0);
INSERT IGNORE INTO LACAreas (LACAreaID, ColName) VALUES (7101, 'Hamilton LAC'), (7102, 'Niagara LAC'); INSERT IGNORE INTO LACAreaUtilities VALUES (7101, 12), (7101, 31), (7102, 15);
INSERT IGNORE INTO tbAdmin_Utilities (UtilityID, UtilityName) VALUES (98, 'BellTorontoLAC');
INSERT INTO tbCompletions_Assignments (AssignmentID, RequestNumber, CurrentLocatorID, CallTypeID, LocateTypeID, LocateStatusID, RegionID, SubRegionID, AreaID, ExcavatorID, EntryDate, CallDate, TransmitDate, OriginalExcavationDate, ExcavationDate, LocateAddress, LocateSubRegionName, LocateSubDivision, MapReference, Latitude, Longitude, bHandDig) VALUES (71009, '20197109', 7101, 7, 1, 20, 1, 1, 7101, 7101, '2019-04-01 08:00', '2019-04-01 08:00', '2019-04-01 08:00', '2019-04-04', '2019-04-04', '12 Elm St', 'Hamilton', 'West', 'H7101', 43.25, -79.87, 0), (71010, '20197110', 7101, 7, 1, 20, 1, 1, 7101, 7101, '2019-04-01 09:00', '2019-04-01 09:00', '2019-04-01 09:00', '2019-04-04', '2019-04-04', '14 Elm St', 'Hamilton', 'West', 'H7101', 43.25, -79.87, 0);
INSERT INTO tbCompletions_Primary (PrimaryID, AssignmentID, CompletingLocatorID, DateCompleted, TimeIn, TimeOut) VALUES (71009, 71009, 7101, '2019-04-03 13:00', '2019-04-03 12:30', '2019-04-03 13:15'), (71010, 71010, 7101, '2019-04-02 15:00', '2019-04-02 14:00', '2019-04-02 15:30');
INSERT INTO tbCompletions_AuxiliaryDetails (AuxiliaryDetailID, PrimaryID, UtilityID) VALUES (71022, 71009, 26), (71023, 71010, 2), (71024, 71010, 4), (71025, 71010, 6), (71026, 71010, 98);
INSERT INTO tbCompletions_Billing (UtilityBillingCatID, AuxiliaryDetailID, FieldValue) VALUES (2, 71022, 1), (2, 71023, 1), (2, 71024, 1), (2, 71025, 1), (2, 71026, 1);
INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID, PolygonCode) VALUES (71009, 'SOLD01'), (71010, 'BELL01');"

    ''' <summary>Runs the action, answering each MsgBox it raises (with the button named answer, else closing it); returns their texts.</summary>
    Private Shared Function Messages(ByVal action As Action, Optional ByVal answer As String = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each box In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm").ToList()
                                       texts.Add(box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                                       Dim reply = box.Controls.OfType(Of Button)().FirstOrDefault(Function(x) x.Text.Replace("&", "") = answer)
                                       If reply IsNot Nothing Then reply.PerformClick() Else box.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return AllControls(f).OfType(Of T)().First(Function(c) c.Name = name)
    End Function

    ''' <summary>Opens the form as the program does and sets its calendars to 1-8 March 2019 (or of the month given).</summary>
    Private Shared Function Open(Of T As {Form, New})(Optional ByVal month As Integer = 3) As T
        Dim f As New T
        f.Show()
        Pump(seconds:=1)
        Find(Of ComponentGo.Calendars.Calendar)(f, "calStartDate").SelectedDate = New Date(2019, month, 1)
        Find(Of ComponentGo.Calendars.Calendar)(f, "calEndDate").SelectedDate = New Date(2019, month, 8)
        Return f
    End Function

    ''' <summary>Brings the button's tab forward and presses it; returns the texts of the message boxes it raised.</summary>
    Private Shared Function Press(ByVal f As Form, ByVal button As String, Optional ByVal answer As String = Nothing) As List(Of String)
        Dim b = Find(Of Button)(f, button)
        Dim page = b.Parent
        While page IsNot Nothing AndAlso Not TypeOf page Is TabPage
            page = page.Parent
        End While
        If page IsNot Nothing Then CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
        Return Messages(Sub() b.PerformClick(), answer)
    End Function

    ''' <summary>The rows the form's report viewer shows (the first table of its report).</summary>
    Private Shared Function Shown(ByVal f As Form, Optional ByVal viewer As Integer = 0) As DataTable
        Dim grid = AllControls(AllControls(f).OfType(Of CrystalReportViewer)()(viewer)).OfType(Of DataGridView)().FirstOrDefault()
        Return If(grid Is Nothing, Nothing, CType(grid.DataSource, DataTable))
    End Function

    Private Shared Function Column(ByVal table As DataTable, ByVal name As String) As String
        Return String.Join(",", table.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(name)).Trim()))
    End Function

    Private Shared Sub SelectRows(ByVal grid As DataGridView, ByVal ParamArray ids() As Integer)
        grid.ClearSelection()
        For Each r As DataGridViewRow In grid.Rows
            r.Selected = ids.Contains(CInt(r.Cells(0).Value))
        Next
    End Sub

    <Theory>
    <InlineData("cmdCreateRouteSheet", "rbHamiliton", 0, "RequestNumber", "20197101-71001,20197102-71002,20197106-71006,20197107-71007,20197105-71005")>
    <InlineData("cmdCreateRouteSheet", "rbNiagram", 0, "RequestNumber", "20197103_71003")>
    <InlineData("cmdCreateBellSummary", "", 0, "Employee", "Lou Locator,Zoe Zimmer")>
    <InlineData("cmdCreateLACReport", "", 12, "RequestNum", "20197101,20197103,20197105")>
    <InlineData("cmdCreateBillingSummary", "", 12, "RequestNumber", "20197101,20197103,20197105")>
    <InlineData("cmdCreateBillingSummary", "", 26, "RequestNumber", "20197105")>
    <InlineData("cmdLateReport", "", 12, "RequestNum", "20197105")>
    <InlineData("cmdOutstandingReport", "", 12, "RequestNumber", "20197104")>
    <InlineData("cmdLACWeeklyReport", "", 12, "UtilityName", "LAC Group")>
    <InlineData("cmdStreetLighting", "", 12, "RequestNumber", "20197101")>
    <InlineData("btnTownSoldaliaSt", "", 0, "RequestNumber", "20197105")>
    <InlineData("btnRegHaltonSt", "", 0, "RequestNumber", "20197105")>
    <InlineData("cmdIncentiveProgramReport", "rbHamiliton", 0, "RequestNumber", "20197101-71001,20197106-71006,20197107-71007,20197105-71005")>
    <InlineData("Button2", "rbHamiliton", 0, "RequestNumber", "20197101-71001,20197106-71006,20197107-71007,20197105-71005")>
    <InlineData("btnIncentive2", "", 0, "RequestNumber", "20197101,20197102,20197103,20197107,20197105")>
    <InlineData("btnIncentivePerTicket", "", 0, "RequestNumber", "20197101,20197102,20197103,20197107,20197105")>
    <InlineData("btnBrateroBilling", "", 0, "RequestNumber", "20197102")>
    <InlineData("btnCalvilix", "", 0, "RequestNumber", "20197101")>
    <InlineData("Button3", "", 0, "RequestNumber", "20197105")>
    <InlineData("Button1", "", 12, "RequestNumber", "20197101,20197103,20197105")>
    <InlineData("Button4", "", 39, "RequestNumber", "20197107")>
    <InlineData("Button5", "", 12, "Created", "4")>
    <InlineData("btnDegreeLateness", "", 12, "OneTwo", "1")>
    <InlineData("Button8", "", 0, "RequestNumber", "20197101,20197105,20197101,20197103,20197105,20197107")>
    <InlineData("Button9", "", 0, "RequestNumber", "20197107")>
    <InlineData("btnAuditFixHalton", "", 0, "RequestNumber", "20197107")>
    <InlineData("Button10", "", 0, "NewTickets", "4")>
    Public Sub RouteSheetButtonShowsItsReport(ByVal button As String, ByVal radio As String, ByVal utility As Integer, ByVal field As String, ByVal expected As String)
        Dim f = Open(Of frmRouteSheet)()
        If radio <> "" Then Find(Of RadioButton)(f, radio).Checked = True
        If utility > 0 Then Pick(f.cbUtility, utility)
        Press(f, button)
        Assert.Equal(expected, Column(Shown(f), field))
    End Sub

    <Theory>
    <InlineData("cmdCreateLACReport")>
    <InlineData("cmdCreateBillingSummary")>
    <InlineData("cmdLateReport")>
    <InlineData("cmdLACWeeklyReport")>
    <InlineData("cmdStreetLighting")>
    <InlineData("btnBillingArea8")>
    <InlineData("Button1")>
    Public Sub UtilityReportWithNoUtilityIsRefused(ByVal button As String)
        Dim f = Open(Of frmRouteSheet)()
        Assert.Equal({"ERROR: NO UTILITY SELECTED: You must select a specific utility from the list to" & vbCrLf & "continue with the current operation.  Current no one is selected. "}, Press(f, button))
        Assert.Null(Shown(f))
    End Sub

    <Fact>
    Public Sub SpecificLocatorRouteSheetAndBillingOfBellSummaryCountLastRow()
        Dim f = Open(Of frmRouteSheet)()
        f.rbSelectedLocator.Checked = True
        Pick(f.cbSpecificLocator, 7103)
        f.radHamilton.Checked = True
        Press(f, "cmdCreateRouteSheet")
        Assert.Equal("20197106-71006", Column(Shown(f), "RequestNumber"))
        ' The Bell summary's last row (Zoe's one Bell line) is counted, with Lou's late standard ticket.
        Press(f, "cmdCreateBellSummary")
        Assert.Equal("3,1", Column(Shown(f), "TotalLocates"))
        Assert.Equal("1,0", Column(Shown(f), "NumLates"))
        ' With no excavation date, Lou's late ticket is still counted, and not as late.
        db.Execute("UPDATE tbCompletions_Assignments SET ExcavationDate = NULL WHERE AssignmentID = 71005")
        Try
            Press(f, "cmdCreateBellSummary")
        Finally
            db.Execute("UPDATE tbCompletions_Assignments SET ExcavationDate = '2019-03-06' WHERE AssignmentID = 71005")
        End Try
        Assert.Equal("3,1|0,0", Column(Shown(f), "TotalLocates") & "|" & Column(Shown(f), "NumLates"))
    End Sub

    <Theory>
    <InlineData("cmdIncentiveProgramReport")>
    <InlineData("Button2")>
    Public Sub SpecificLocatorIncentiveReportLoadsItsLayout(ByVal button As String)
        Dim f = Open(Of frmRouteSheet)()
        f.rbSelectedLocator.Checked = True
        Pick(f.cbSpecificLocator, 7103)
        f.radHamilton.Checked = True
        Press(f, button)
        ' The report shown has its layout (the Hamilton one chosen beside the locator list), as Crystal needs.
        Assert.True(CType(Find(Of CrystalReportViewer)(f, "CrystalReportViewer1").ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).IsLoaded)
    End Sub

    <Fact>
    Public Sub Area8ReportsKeepTicketsInsideTheArea()
        Dim areas = Path.Combine(Application.StartupPath, "Reports", "GPSAreas.xml")
        Dim points As New DataSet
        points.ReadXml(areas)
        For Each a In {9, 16}
            For Each p In {(43.2, -79.9), (43.2, -79.85), (43.3, -79.85), (43.3, -79.9)}
                points.Tables("Point").Rows.Add(a, p.Item1, p.Item2)
            Next
        Next
        points.WriteXml(areas, XmlWriteMode.WriteSchema)
        Dim f = Open(Of frmRouteSheet)()
        Pick(f.cbUtility, 12)
        Press(f, "btnBillingArea8")
        Assert.Equal("20197101", Column(Shown(f), "RequestNumber"))
        Press(f, "Button11")
        Assert.Equal("20197101,20197102,20197104,20197106", Column(Shown(f), "RequestNumber"))
    End Sub

    <Fact>
    Public Sub NewBellLacWritesTheWeeklyXmlToTheExportFolder()
        Dim f = Open(Of frmRouteSheet)()
        Press(f, "btnNewBellLAC")
        Dim lac As New DataSet
        lac.ReadXml(Path.Combine(db.Folder, "BellWeeklyLacReport.xml"))
        Assert.Equal("20197101", Column(lac.Tables(0), "RequestNum"))
        ' 20197103 of a call type the builder does not list (11) leaves the file whole; the emergency 20197102, sent at
        ' 20:00, billed to Bell and reached at 22:00, is late in the week and also as the last ticket of 1-3 March.
        db.Execute("UPDATE tbCompletions_Assignments SET CallTypeID = 11 WHERE AssignmentID = 71003; UPDATE tbCompletions_Billing SET UtilityBillingCatID = 3 WHERE AuxiliaryDetailID = 71011; UPDATE tbCompletions_Primary SET TimeIn = '2019-03-03 22:00' WHERE PrimaryID = 71002")
        Try
            For Each last In {8, 4}
                Find(Of ComponentGo.Calendars.Calendar)(f, "calEndDate").SelectedDate = New Date(2019, 3, last)
                File.Delete(Path.Combine(db.Folder, "BellWeeklyLacReport.xml"))
                Press(f, "btnNewBellLAC")
                lac = New DataSet
                lac.ReadXml(Path.Combine(db.Folder, "BellWeeklyLacReport.xml"))
                Assert.Equal("20197101,20197102|,N", Column(lac.Tables(0), "RequestNum") & "|" & Column(lac.Tables(0), "EmergArrivedWithinTwoHrs"))
            Next
        Finally
            db.Execute("UPDATE tbCompletions_Assignments SET CallTypeID = 7 WHERE AssignmentID = 71003; UPDATE tbCompletions_Billing SET UtilityBillingCatID = 1 WHERE AuxiliaryDetailID = 71011; UPDATE tbCompletions_Primary SET TimeIn = '2019-03-03 21:00' WHERE PrimaryID = 71002")
        End Try
    End Sub

    <Fact>
    Public Sub YesMovesTheHaltonWaterMarkToFieldClearAndLogsIt()
        Dim f = Open(Of frmRouteSheet)()
        Dim asked = Press(f, "Button9", "Yes")
        Assert.StartsWith("Torrivex: Attention:: Do you wish to change the billing information", asked.Single())
        Assert.Equal(0.0, CDbl(db.Scalar("SELECT FieldValue FROM tbCompletions_Billing WHERE AuxiliaryDetailID = 71014 AND UtilityBillingCatID = 1")))
        Dim logged = "SELECT Explaination FROM tbCompletions_Autolog WHERE AssignmentID = 71007 AND DescID = 59"
        Pump(Function() db.Scalar(logged) IsNot Nothing, 5)
        Assert.Equal("Changed Mitator Water main to Field Clear", db.Scalar(logged))
        Assert.Equal("20197107", Column(Shown(f), "RequestNumber"))
        db.Execute("UPDATE tbCompletions_Billing SET FieldValue = 1 WHERE AuxiliaryDetailID = 71014")
    End Sub

    <Fact>
    Public Sub BatchFilesPerSelectedUtility()
        Dim f = Open(Of frmRouteSheet)()
        f.tcRouteSheets.SelectedTab = f.btnResetLates
        SelectRows(f.fgLateUtilities, 12)
        Dim name = CStr(f.fgLateUtilities.SelectedRows(0).Cells(1).Value)
        Press(f, "btnLatetReportThread")
        ' A second press while the run is busy leaves the run as it is.
        Press(f, "btnLatetReportThread")
        Pump(Function() f.lblLates.Text = "Reports complete")
        SelectRows(f.fgLateUtilities, 12)
        Press(f, "btnLacDetailsThread")
        Press(f, "btnLacDetailsThread")
        Pump(Function() f.lblLacDetails.Text = "Reports complete")
        Press(f, "btnZeroes")
        Press(f, "btnZeroes")
        Pump(Function() File.Exists(Path.Combine(late, "Zeroes.csv")), 20)
        Assert.Contains("20197105", File.ReadAllText(Path.Combine(late, "Late_" & name & ".pdf")))
        Assert.Equal(4, File.ReadAllLines(Path.Combine(late, "Details_" & name & ".xls")).Length)
        Assert.Contains("lates: 1", File.ReadAllText(Path.Combine(late, "Popup_" & name & ".txt")))
        ' RS32: the late cell stamped by the run opens the file (on this machine the opener may be missing).
        Dim row = f.fgLateUtilities.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = 12)
        Assert.NotNull(row.Cells(2).Value)
    End Sub

    <Fact>
    Public Sub ZeroesReportShowsEachTicketsOwnTypeAndStatus()
        Dim f = Open(Of frmRouteSheet)()
        SelectRows(f.fgLateUtilities, 12)
        Press(f, "btnZeroes")
        Pump(Function() f.lblZeroes.Text = "Reports complete", 20)
        ' 20197103's CPVS1 line (utility 5) totals 0 units; the ticket is a locate, completed.
        Dim line = File.ReadAllLines(Path.Combine(late, "Zeroes.csv")).Single(Function(l) l.StartsWith("20197103,"))
        Assert.Equal({"LOCATE", "LOCATE COMPLETED"}, line.Split(","c).Skip(2).Take(2))
    End Sub

    ''' <summary>Presses an Alronia/EVBENOR report button and waits for its worker; returns the CSV it wrote (header, rows).</summary>
    Private Function RunCsv(ByVal f As Form, ByVal button As String, ByVal file As String, Optional ByVal answer As String = Nothing) As String()
        Dim status = Find(Of Label)(f, "lblLacDetails")
        Messages(Sub()
                     Press(f, button, answer)
                     Pump(Function() status.Text = "Reports complete", 30)
                 End Sub, answer)
        Return IO.File.ReadAllLines(Path.Combine(late, file))
    End Function

    <Theory>
    <InlineData("btnBellClears", "BellClears.csv", "20197101")>
    <InlineData("btnZeroUnits", "ZeroUnits.csv", "20197103")>
    <InlineData("btnSuperOutstanding", "WorkForceSuperOutstanding.csv", "20197104")>
    <InlineData("btnExport", "WorkForceExport.csv", "20197105")>
    <InlineData("btnSuperNotInvoiced", "InvoiceSuperPreCheck.csv", "20197105")>
    <InlineData("btnLacReceived", "WeeklyLACReceived.csv", "20197103")>
    <InlineData("Button3", "CancelledTickets.csv", "20197108")>
    <InlineData("btnPrivate", "AuditPrivate.csv", "20197101")>
    Public Sub AlroniaReportWritesItsCsv(ByVal button As String, ByVal file As String, ByVal ticket As String)
        Dim f = Open(Of frmAlroniaReports)()
        SelectRows(f.fgLateUtilities, 26)
        Assert.Contains("""" & ticket & """", String.Join(vbLf, RunCsv(f, button, file)))
    End Sub

    <Fact>
    Public Sub SuperOutstandingMarksTheLacAreaOfEachOfTheTicketsUtilities()
        ' The open 20197104 has MiltonHydro (12, Hamilton LAC) and here also 15 (Niagara LAC).
        db.Execute("INSERT INTO tbCompletions_AuxiliaryDetails (AuxiliaryDetailID, PrimaryID, UtilityID) VALUES (71027, 71004, 15); INSERT INTO tbCompletions_Billing (UtilityBillingCatID, AuxiliaryDetailID, FieldValue) VALUES (1, 71027, 1)")
        Dim lines As String()
        Try
            lines = RunCsv(Open(Of frmAlroniaReports)(), "btnSuperOutstanding", "WorkForceSuperOutstanding.csv")
        Finally
            db.Execute("DELETE FROM tbCompletions_Billing WHERE AuxiliaryDetailID = 71027; DELETE FROM tbCompletions_AuxiliaryDetails WHERE AuxiliaryDetailID = 71027")
        End Try
        ' Cells are counted from the end, as the locator's name holds a comma.
        Dim header = lines(0).Split(","c)
        Dim cells = lines.First(Function(l) l.Contains("""20197104""")).Split(","c)
        Assert.Equal("""X"",""X""", String.Join(",", {"Hamilton LAC", "Niagara LAC"}.Select(Function(c) cells(cells.Length - header.Length + Array.IndexOf(header, c)))))
    End Sub

    <Fact>
    Public Sub SuperInvoiceMarksLinesInvoicedStoresAndReopensTheFile()
        Dim f = Open(Of frmAlroniaReports)()
        SelectRows(f.fgLateUtilities, 26)
        Dim lines = RunCsv(f, "Button1", "Invoice" & Now.ToString("dMMMyyyy") & ".csv", "OK")
        Assert.Contains("""20197105"",""SoldaliaHydro""", lines(1))
        Assert.Equal(1, CInt(db.Scalar("SELECT isInvoiced FROM tbCompletions_AuxiliaryDetails WHERE AuxiliaryDetailID = 71008")))
        Assert.Equal("(26)", db.Scalar("SELECT Utilities FROM InvoiceReports WHERE FileName LIKE 'Invoice%.csv' ORDER BY InvoiceID DESC LIMIT 1"))
        ' AL10: double-clicking the stored invoice writes it back to LateReports (then hands it to the desktop's opener).
        File.Delete(Path.Combine(late, "Invoice" & Now.ToString("dMMMyyyy") & ".csv"))
        Dim grid = f.gridInvoices
        grid.GetType().GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(1, 0)})
        Assert.Equal(lines, File.ReadAllLines(Path.Combine(late, "Invoice" & Now.ToString("dMMMyyyy") & ".csv")))
        db.Execute("UPDATE tbCompletions_AuxiliaryDetails SET isInvoiced = 0 WHERE AuxiliaryDetailID BETWEEN 71001 AND 71020")
    End Sub

    <Theory>
    <InlineData("btnSuperOutstanding", "WorkForceSuperOutstanding.csv", "20197104")>
    <InlineData("btnExport", "WorkForceExport.csv", "20197101")>
    <InlineData("btnSuperNotInvoiced", "InvoiceSuperPreCheck.csv", "20197101")>
    Public Sub EvbenorAlroniaReportWritesItsCsv(ByVal button As String, ByVal file As String, ByVal ticket As String)
        Dim lines = RunCsv(Open(Of frmAlroniaEVBENORReports)(), button, file)
        Assert.Contains("""" & ticket & """", String.Join(vbLf, lines))
    End Sub

    ''' <summary>Presses EVBENOR Billing for the selected utilities and waits for the run, closing its message boxes.</summary>
    Private Shared Function RunInvoicing(ByVal f As frmEVBENORInvoicing) As List(Of String)
        Return Messages(Sub()
                            f.Button2.PerformClick()
                            Pump(Function() f.lblLacDetails.Text = "Reports complete", 60)
                        End Sub)
    End Function

    <Fact>
    Public Sub InvoicingRunStoresEachUtilitysFilesAndListsThem()
        Dim f = Open(Of frmEVBENORInvoicing)()
        SelectRows(f.fgLateUtilities, 12, 26)
        RunInvoicing(f)
        Dim stored = db.Scalar("SELECT GROUP_CONCAT(CONCAT_WS(':', Utilities, InvoiceFileName <> '', LACFileName <> '', LateFileName <> '', PopupFileName <> '', ComplianceFileName <> '') ORDER BY Utilities) FROM (SELECT * FROM InvoiceReports WHERE InvoiceFileName <> '' ORDER BY InvoiceID DESC LIMIT 2) x")
        Assert.Equal("12:1:1:1:1:1,26:1:1:1:1:1", stored)
        Assert.Equal(CInt(db.Scalar("SELECT COUNT(*) FROM InvoiceReports")), f.gridInvoices.Rows.Count)
        Assert.Contains("lates: 1", Text.Encoding.UTF8.GetString(CType(db.Scalar("SELECT PopupFile FROM InvoiceReports WHERE Utilities = '12' ORDER BY InvoiceID DESC LIMIT 1"), Byte())))
    End Sub

    <Fact>
    Public Sub LacOutputsOfSoldaliaAndBellShowEachTicketsTimeOfCompletionAndHoursOnPremise()
        Dim f = Open(Of frmEVBENORInvoicing)(month:=4)
        SelectRows(f.fgLateUtilities, 26, 2, 6)
        ' 20197110 as an emergency (sent on 1 April, reached the next day), the last ticket of each Bell LAC, is late.
        db.Execute("UPDATE tbCompletions_Assignments SET CallTypeID = 1 WHERE AssignmentID = 71010")
        Try
            RunInvoicing(f)
        Finally
            db.Execute("UPDATE tbCompletions_Assignments SET CallTypeID = 7 WHERE AssignmentID = 71010")
        End Try
        ' EI2_EI3 opens the latest SoldaliaHydro invoice, of March.
        db.Execute("DELETE FROM InvoiceReports WHERE EndDate >= '2019-04-01'")
        Dim lacCsv = Function(pattern As String, ticket As String)
                         Dim lines = File.ReadAllLines(Directory.GetFiles(late, pattern).Single())
                         Dim row = lines.First(Function(l) l.Contains("""" & ticket & """")).Split(","c)
                         Return String.Join("|", {"TimeCompleted", "OnPremise", "EmergArrivedWithinTwoHrs"}.Select(Function(c) row(Array.IndexOf(lines(0).Split(","c), c)).Trim(""""c)))
                     End Function
        Dim bell = FormatDateTime(#3:00:00 PM#, DateFormat.ShortTime) & "|1.5|N"
        Assert.Equal(FormatDateTime(#1:00:00 PM#, DateFormat.ShortTime) & "|0.75| ", lacCsv("LAC*Soldalia*.csv", "20197109"))
        Assert.Equal(bell, lacCsv("LAC*BellCanada.csv", "20197110"))
        For Each weekly In {"BellWeeklyLacReport.xml", "BellTorontoWeeklyLacReport.xml"}
            Dim lac As New DataSet
            lac.ReadXml(Path.Combine(db.Folder, weekly))
            Assert.Equal(bell, Column(lac.Tables(0), "TimeCompleted") & "|" & Column(lac.Tables(0), "OnPremise") & "|" & Column(lac.Tables(0), "EmergArrivedWithinTwoHrs"))
        Next
        ' Bell Toronto's last ticket, three billed Bell lines and so a project, takes a Toronto project code as the others do.
        Dim toronto As New DataSet
        toronto.ReadXml(Path.Combine(db.Folder, "BellTorontoWeeklyLacReport.xml"))
        Assert.Equal("084457NM", Column(toronto.Tables(0), "ProductCode"))
        ' Of a call type the builder does not list (11), 20197109 is still in SoldaliaHydro's LAC.
        For Each old In Directory.GetFiles(late, "LAC*Soldalia*.csv")
            File.Delete(old)
        Next
        SelectRows(f.fgLateUtilities, 26)
        db.Execute("UPDATE tbCompletions_Assignments SET CallTypeID = 11 WHERE AssignmentID = 71009")
        Try
            RunInvoicing(f)
        Finally
            db.Execute("UPDATE tbCompletions_Assignments SET CallTypeID = 7 WHERE AssignmentID = 71009; DELETE FROM InvoiceReports WHERE EndDate >= '2019-04-01'")
        End Try
        Assert.Equal(FormatDateTime(#1:00:00 PM#, DateFormat.ShortTime) & "|0.75| ", lacCsv("LAC*Soldalia*.csv", "20197109"))
        ' With no excavation dates, it is named in a message and still in the LAC; so is the Bell ticket 20197110 in the Bell LACs.
        For Each old In Directory.GetFiles(late, "LAC*Soldalia*.csv").Concat(Directory.GetFiles(late, "LAC*BellCanada.csv")).Concat({"BellWeeklyLacReport.xml", "BellTorontoWeeklyLacReport.xml"}.Select(Function(x) Path.Combine(db.Folder, x)))
            File.Delete(old)
        Next
        SelectRows(f.fgLateUtilities, 26, 2, 6)
        db.Execute("UPDATE tbCompletions_Assignments SET OriginalExcavationDate = NULL, ExcavationDate = NULL WHERE AssignmentID IN (71009, 71010)")
        Dim texts As List(Of String)
        Try
            texts = RunInvoicing(f)
        Finally
            db.Execute("UPDATE tbCompletions_Assignments SET OriginalExcavationDate = '2019-04-04', ExcavationDate = '2019-04-04' WHERE AssignmentID IN (71009, 71010); DELETE FROM InvoiceReports WHERE EndDate >= '2019-04-01'")
        End Try
        Assert.Contains(texts, Function(t) t.EndsWith("Nulldate 20197109"))
        Assert.Equal(FormatDateTime(#1:00:00 PM#, DateFormat.ShortTime) & "|0.75| ", lacCsv("LAC*Soldalia*.csv", "20197109"))
        Assert.Equal(FormatDateTime(#3:00:00 PM#, DateFormat.ShortTime) & "|1.5| ", lacCsv("LAC*BellCanada.csv", "20197110"))
        For Each weekly In {"BellWeeklyLacReport.xml", "BellTorontoWeeklyLacReport.xml"}
            Dim lac As New DataSet
            lac.ReadXml(Path.Combine(db.Folder, weekly))
            Assert.Equal("20197110", Column(lac.Tables(0), "RequestNum"))
        Next
    End Sub

    <Fact>
    Public Sub StoredInvoiceOpensAndMarksItsTicketsInvoicedThenUndoes()
        Dim f = Open(Of frmEVBENORInvoicing)()
        SelectRows(f.fgLateUtilities, 26)
        RunInvoicing(f)
        Dim row = f.gridInvoices.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Utility").Value) = "26")
        Dim grid = f.gridInvoices
        grid.GetType().GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(1, row.Index)})
        Pump(Function() Application.OpenForms.OfType(Of frmCrystalReportView).Any(), 5)
        Assert.Equal("20197105", Column(Shown(Application.OpenForms.OfType(Of frmCrystalReportView).First()), "RequestNumber"))
        grid.CurrentCell = row.Cells(0)
        Press(f, "btnInvoice", "OK")
        Assert.Equal("1,1", db.Scalar("SELECT CONCAT(MIN(isInvoiced), ',', (SELECT isInvoiced FROM InvoiceReports WHERE InvoiceID = " & CInt(row.Cells(0).Value) & ")) FROM tbCompletions_AuxiliaryDetails WHERE PrimaryID = 71005 AND UtilityID = 26"))
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Utility").Value) = "26").Cells(0)
        Press(f, "btnUndoInvoicing", "OK")
        Assert.Equal(0, CInt(db.Scalar("SELECT MAX(isInvoiced) FROM tbCompletions_AuxiliaryDetails WHERE PrimaryID = 71005 AND UtilityID = 26")))
    End Sub

    <Fact>
    Public Sub DamagesReportKeepsEveryUtilityWithItsRatio()
        Dim f = Open(Of frmRouteSheet)()
        Press(f, "btnDamagesCompliance")
        Dim d = Application.OpenForms.OfType(Of frmDamageComplianceReport).First()
        d.calStartDate.SelectedDate = #3/1/2019#
        d.calEndDate.SelectedDate = #3/8/2019#
        ' The workers' figures are written on the grid's own thread, so no cell change runs off it.
        Dim offThread = False
        AddHandler d.dgvReportDetails.CellValueChanged, Sub() offThread = offThread OrElse d.dgvReportDetails.InvokeRequired
        d.btnStartReport.PerformClick()
        ' A second press while the workers run leaves the run as it is.
        d.btnStartReport.PerformClick()
        ' Every utility gets its LAC units, those of ids 96 and 97 too (the second worker then runs).
        Dim milton = d.dgvReportDetails.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = "MiltonHydro")
        Pump(Function() CInt(milton.Cells(2).Value) > 0 AndAlso Not d.threadGetLACUnits.IsBusy, 15)
        Assert.Equal(2, CInt(milton.Cells(2).Value))
        Assert.False(offThread)
        ' Each utility is one row, counted once: the Total row is the sum of the others.
        Dim rows = d.dgvReportDetails.Rows.Cast(Of DataGridViewRow).ToList()
        Assert.Equal(rows.Take(rows.Count - 1).Sum(Function(r) CInt(r.Cells(2).Value)), CInt(rows.Last().Cells(2).Value))
        Dim first = d.dgvReportDetails.Rows(0)
        first.Cells(2).Value = "2000"
        first.Cells(3).Value = "3"
        Press(d, "btnGenerateReport")
        Dim report = Shown(d)
        Assert.Equal(d.dgvReportDetails.Rows.Count - 1, report.Rows.Count)
        Assert.Equal(1.5, CDbl(report.Rows(0)("Compliance")))
        ' Once the run is over Start runs again; a query the server cannot answer is reported, in the program's own mode.
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError
        cnn = New VelviDex.MySQLDB(TestDatabase.ConnectionStringFor(db.CreateDatabase("notables")))
        Dim reported As String = Nothing
        WhenShown(Of VelviDex.frmBugForm)(Sub(bug)
                                              reported = bug.preMesg
                                              bug.BeginInvoke(New Action(AddressOf bug.Close))
                                          End Sub, Sub()
                                                       d.btnStartReport.PerformClick()
                                                       Pump(Function() reported IsNot Nothing AndAlso Not d.threadCalculateGas.IsBusy, 15)
                                                   End Sub)
        Assert.Contains("threadCalculateGas", reported)
    End Sub

    <Fact>
    Public Sub SoldaliaOebReportCountsTheMonthsTicketsByDaysLate()
        Dim f = Open(Of frmRouteSheet)()
        Dim report As DataTable = Nothing
        Dialogs.WhenShown(Of frmSoldaliaOEBDate)(Sub(pick)
                                                     pick.txtYear.Text = "2019"
                                                     pick.cbMonth.SelectedIndex = 2
                                                     Dialogs.WhenShown(Of frmSoldaliaOEBReport)(Sub(r)
                                                                                                    report = Shown(r)
                                                                                                    r.Close()
                                                                                                End Sub, Sub() pick.Button1.PerformClick())
                                                 End Sub, Sub() Press(f, "btnSoldaliaOEB"))
        Assert.True(report.Rows.Count > 0)
        Assert.True(File.Exists(Path.Combine(db.Folder, "OEBReport.xsl")))
    End Sub

    <Fact>
    Public Sub CategoryListsItsReportsAndAReportShowsItsRows()
        db.Execute("INSERT IGNORE INTO tbAdmin_ReportCategories VALUES (71, 'Tickets 71', 'Ticket reports');" &
                   "INSERT IGNORE INTO tbReports (ReportID, Name, Description, Query, QueryName, SubTitle, File, FileBytes) VALUES (71, 'Completed71', 'Completed since', 'select RequestNumber from tbCompletions_Primary join tbCompletions_Assignments using (AssignmentID) where AssignmentID > 71000 and DateCompleted >= ''[71]'' order by RequestNumber', 'Done', 'Since [71]', 'completed71.rpt', 'x');" &
                   "INSERT IGNORE INTO tbReport_Categories VALUES (71, 71, 1); INSERT IGNORE INTO tbReport_Parameters (ParameterID, Type, Prompt, Name) VALUES (71, 1, 'Since', 'Since');" &
                   "INSERT IGNORE INTO tbReport_AssociatedParameters VALUES (71, 71)")
        Dim f As New frmReports
        f.Show()
        Pump(seconds:=1)
        Find(Of Button)(f, "71").PerformClick()
        Dim report = Find(Of Button)(f, "Completed71")
        Dialogs.WhenShown(Of Form)(Sub(p)
                                       Find(Of DateTimePicker)(p, "Parameter71").Value = #3/5/2019#
                                       Find(Of Button)(p, "btnDone").PerformClick()
                                   End Sub, Sub() report.PerformClick(), "ParameterForm")
        Pump(Function() Application.OpenForms.Cast(Of Form).Any(Function(x) x.GetType().Name = "CrystalReportForm"), 5)
        Assert.Equal("20197105,20197106,20197107,20197109,20197110", Column(Shown(Application.OpenForms.Cast(Of Form).First(Function(x) x.GetType().Name = "CrystalReportForm")), "RequestNumber"))
    End Sub

    <Theory>
    <InlineData(1, "WeldeDorHydroLocates", "frmMonthSelector")>
    <InlineData(2, "TellatroLSP", "frmMonthSelector")>
    <InlineData(3, "BillingReport", "frmDateRangeSelector")>
    <InlineData(4, "VelvoTroMonthlySummary", "frmMonthSelector")>
    <InlineData(5, "LanralixMonthlyHydro", "frmMonthYearPolygon")>
    <InlineData(6, "RalmetroMonthlySummary", "frmMonthSelector")>
    <InlineData(7, "LocatorCompletions", "frmDateRangeSelector")>
    <InlineData(8, "BradarioCompletions", "frmMonthSelector")>
    <InlineData(9, "BillingErrors", "frmMonthSelector")>
    Public Sub AdvancedReportShowsMarch2019(ByVal id As Integer, ByVal name As String, ByVal selector As String)
        modGV.Settings(16) = 1
        db.Execute("INSERT IGNORE INTO tbReports_Advanced (ID, LastChanged, FileName, Name, ButtonName, Description) VALUES (" & 7100 + id & ", '2000-01-01', '" & name & ".zip', '" & name & "', '" & name & "', '" & name & "')")
        File.WriteAllText(Path.Combine(Application.StartupPath, "Reports", name & ".rpt"), "")
        Dim f As New frmReports
        f.Show()
        Pump(seconds:=1)
        Find(Of Button)(f, "Advanced").PerformClick()
        Dim report As DataTable = Nothing
        Messages(Sub() Dialogs.WhenShown(Of Form)(Sub(s)
                                       If selector = "frmDateRangeSelector" Then
                                           Find(Of ComponentGo.Calendars.Calendar)(s, "calStartDate").SelectedDate = #3/1/2019#
                                           Find(Of ComponentGo.Calendars.Calendar)(s, "calEndDate").SelectedDate = #3/8/2019#
                                       Else
                                           Find(Of ComboBox)(s, "cbMonth").SelectedIndex = 2
                                           Find(Of TextBox)(s, "txtYear").Text = "2019"
                                       End If
                                       Dialogs.WhenShown(Of frmCrystalView)(Sub(v)
                                                                                report = Shown(v)
                                                                                v.Close()
                                                                            End Sub, Sub() AllControls(s).OfType(Of Button)().First().PerformClick())
                                   End Sub, Sub() Find(Of Button)(f, name).PerformClick(), selector))
        Assert.NotNull(report)
        If name = "RalmetroMonthlySummary" Then Assert.Equal(report.Rows(0)("Total"), CStr(Enumerable.Range(0, 6).Sum(Function(i) CInt(report.Rows(0)(i)))))
    End Sub

    <Fact>
    Public Sub RouteSheetListsEveryUtilityWithTheDateOfItsLateFile()
        Directory.CreateDirectory(late)
        File.WriteAllText(Path.Combine(late, "Late_MiltonHydro.pdf"), "")
        Dim f = Open(Of frmRouteSheet)()
        Assert.Equal(CInt(db.Scalar("SELECT COUNT(*) FROM tbAdmin_Utilities")), f.fgLateUtilities.Rows.Count)
        Assert.NotNull(f.fgLateUtilities.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = 12).Cells(2).Value)
    End Sub

    <Fact>
    Public Sub LacReportsShowTheTimeOfCompletionAndTheHoursOnPremise()
        Dim f = Open(Of frmRouteSheet)()
        Pick(f.cbUtility, 12)
        Press(f, "cmdCreateLACReport")
        Dim times = {#10:00:00 AM#, #11:00:00 AM#, #12:00:00 PM#}.Select(Function(t) FormatDateTime(t, DateFormat.ShortTime))
        Assert.Equal(String.Join(",", times), Column(Shown(f), "TimeCompleted"))
        Assert.Equal("0.5,0.75,1", Column(Shown(f), "OnPremise"))
        Press(f, "btnNewBellLAC")
        Dim lac As New DataSet
        lac.ReadXml(Path.Combine(db.Folder, "BellWeeklyLacReport.xml"))
        Assert.Equal(times.First(), Column(lac.Tables(0), "TimeCompleted"))
        Assert.Equal("0.5", Column(lac.Tables(0), "OnPremise"))
        ' SoldaliaHydro's own builder, in April: its one ticket is the query's last row.
        Dim april = Open(Of frmRouteSheet)(month:=4)
        Pick(april.cbUtility, 26)
        Press(april, "cmdCreateLACReport")
        Assert.Equal("20197109|" & FormatDateTime(#1:00:00 PM#, DateFormat.ShortTime) & "|0.75", String.Join("|", {"RequestNum", "TimeCompleted", "OnPremise"}.Select(Function(c) Column(Shown(april), c))))
        ' Of a call type the builder does not list (11), it is still reported.
        db.Execute("UPDATE tbCompletions_Assignments SET CallTypeID = 11 WHERE AssignmentID = 71009")
        Try
            Press(april, "cmdCreateLACReport")
        Finally
            db.Execute("UPDATE tbCompletions_Assignments SET CallTypeID = 7 WHERE AssignmentID = 71009")
        End Try
        Assert.Equal("20197109", Column(Shown(april), "RequestNum"))
        ' With no excavation dates, it is named in a message and still reported; the other LAC builders, which read every
        ' ticket of the dates, name it too and go on.
        db.Execute("UPDATE tbCompletions_Assignments SET OriginalExcavationDate = NULL, ExcavationDate = NULL WHERE AssignmentID = 71009")
        Dim texts, others As List(Of String)
        Try
            Pick(april.cbUtility, 12)
            others = Press(april, "cmdCreateLACReport")
            others.AddRange(Press(april, "btnNewBellLAC"))
            Pick(april.cbUtility, 26)
            texts = Press(april, "cmdCreateLACReport")
        Finally
            db.Execute("UPDATE tbCompletions_Assignments SET OriginalExcavationDate = '2019-04-04', ExcavationDate = '2019-04-04' WHERE AssignmentID = 71009")
        End Try
        Assert.Contains(texts, Function(t) t.EndsWith("Nulldate 20197109"))
        Assert.Equal("20197109", Column(Shown(april), "RequestNum"))
        Assert.Equal(2, others.Where(Function(t) t.EndsWith("Nulldate 20197109")).Count())
    End Sub

    <Fact>
    Public Sub GoodNightReportTicksReceivedAndProcessed()
        db.Execute("INSERT IGNORE INTO tbGoodNightFile (FileID, Filename, StationCode, DateFromFile) VALUES (7101, 'gn7101.txt', 'MILT01', SUBDATE(NOW(), 1));" &
                   "INSERT INTO tbGoodNightRequest (RequestID, FileID, RequestNumber, FileReceived, FileProcessed) VALUES (71001, 7101, '20197101', 1, 1)")
        Dim f As New frmGoodNightReports
        f.Show()
        Pump(seconds:=1)
        f.cbFilterStation.SelectedItem = f.cbFilterStation.Items.Cast(Of ComboItem).First(Function(i) i.name = "MILT01")
        Dim row = f.dgvGoodNightRequest.Rows(0)
        Assert.Equal(Of Object)({True, True}, {row.Cells("FileReceived").FormattedValue, row.Cells("FileProcessed").FormattedValue})
    End Sub
End Class
