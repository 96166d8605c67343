Imports Torrivex

''' <summary>
''' The completions screen: each test opens frmCompletions as the program does for an office
''' user (server database) or a locator (local SQLite database filled by the main menu's download), uses
''' it as a user would and reads the result in the databases.
''' </summary>
<Collection("Database")>
Public Class CompletionsTests
    Implements IDisposable
    Private ReadOnly db As TestDatabase
    Private ReadOnly forms As New List(Of Form)
    Private Const Office As Integer = 8101, Locator As Integer = 8102, Other As Integer = 8103
    ''' <summary>Dialogs a test filled in: a closed modal form is not disposed by WinForms.</summary>
    Private Shared ReadOnly dialogsShown As New List(Of Form)
    ''' <summary>Set while Dialogs answers; otherwise the watchdog closes a box nobody expected and the test fails with its text.</summary>
    Private Shared inDialogs As Boolean
    Private ReadOnly unexpected As New List(Of String)
    Private watchdog As Timer

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        db.LoadSchema()
        db.PointSettings()
        ServerConnectionString = GetConnectionString(2)
        DocumentsConnectionString = GetConnectionString(3)
        cnnServerConnection = New VelviDex.MySQLDB(ServerConnectionString)
        cnnDocConnection = New VelviDex.MySQLDB(DocumentsConnectionString)
        db.Execute("INSERT IGNORE INTO tbLogin_Users (UserID, UserCategoryID, FirstName, LastName, EmployeeID) VALUES " &
                   "(8101, 4, 'Oscar', 'Office', 1), (8102, 1, 'Lucy', 'Locator', 2), (8103, 4, 'Olga', 'Other', 3);" &
                   "INSERT IGNORE INTO tbAdmin_Excavators (ExcavatorID, ExcavatorName) VALUES (8101, 'DIG CO');" &
                   "INSERT IGNORE INTO tbAdmin_SubRegionsList (SubRegionID, SubRegionDesc) VALUES (8101, 'HAMILTON');" &
                   "UPDATE tbAdmin_AssignmentDrawingCategories SET DrawingWidth = 700, DrawingHeight = 500, " &
                   "Filename = IF(AssignmentDrawingCategoryID IN (2, 3, 11), 'AuxiliarySheet.rpt', 'PrimarySheet.rpt');" &
                   "UPDATE tbCompletions_Assignments SET CurrentLocatorID = 0")
        ' The runner is the program here: its folder gets what Sub Main and the build give the program's.
        For Each folder In {"images", "Reports", "Drawings"}
            My.Computer.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder), Path.Combine(Application.StartupPath, folder), True)
        Next
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Documents"))
        modGV.Settings.Clear()
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.runSilent
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Pump(seconds:=1) ' the background autolog and clear tasks finish before the next test changes the user
        If watchdog IsNot Nothing Then watchdog.Dispose()
        For Each f In forms.Concat(dialogsShown)
            Try
                If TypeOf f Is frmDispatchOverviewScreen Then
                    Pump(Function() Not CType(f, frmDispatchOverviewScreen).BackgroundWorker1.IsBusy)
                    CType(f, frmDispatchOverviewScreen).NotifyIcon1.Visible = False
                End If
                f.Dispose()
            Catch ' a form whose own Dispose fails must not keep the next (the overview's tray icon) alive
            End Try
        Next
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is frmLocatorOverview).ToList()
            f.Dispose()
        Next
        dialogsShown.Clear()
        MySql.Data.MySqlClient.MySqlConnection.ClearAllPools()
        If unexpected.Count > 0 Then Throw New Xunit.Sdk.XunitException("a dialog nobody answered was closed: " & String.Join(" / ", unexpected))
    End Sub

    ''' <summary>Closes a modal box the test did not expect (its last button: No, Cancel or OK) so that the run goes on.</summary>
    Private Sub StartWatchdog()
        If watchdog IsNot Nothing Then Return
        watchdog = New Timer With {.Interval = 3000}
        AddHandler watchdog.Tick, Sub()
                                      If inDialogs Then Return
                                      For Each box In Application.OpenForms.Cast(Of Form).Where(Function(x) IsDialog(x)).ToList()
                                          If box.GetType().Name = "MessageBoxForm" Then
                                              unexpected.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box)))
                                              box.Controls.OfType(Of Button)().Last().PerformClick()
                                          Else
                                              unexpected.Add(box.Text)
                                              box.Close()
                                          End If
                                      Next
                                  End Sub
        watchdog.Start()
    End Sub

    ''' <summary>A ticket for user with Bell (1) and its four billing rows; returns its AssignmentID.</summary>
    Private Function NewTicket(ByVal user As Integer, Optional ByVal reportType As Integer = 1) As Long
        db.Execute("INSERT INTO tbCompletions_Assignments (RequestNumber, CurrentLocatorID, CallTypeID, LocateTypeID, LocateStatusID, RequesterTypeID, " &
                   "SubRegionID, ExcavatorID, PrimaryReportTypeID, AuxiliaryReportTypeID, EntryDate, CallDate, OriginalExcavationDate, ExcavationDate, " &
                   "StartHouseNumber, LocateAddress, PhoneNumber, email, FaxNumber) VALUES (FLOOR(RAND() * 90000000) + 10000000, " & user & ", 7, 1, 17, 1, 8101, 8101, " &
                   reportType & ", 2, NOW(), NOW(), NOW() + INTERVAL 2 DAY, NOW() + INTERVAL 2 DAY, '12', 'MAIN ST', '905-555-0100', 'joe@dig.example', '')")
        Dim id = CLng(db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments"))
        Dim files = Path.Combine(Application.StartupPath, "Documents", CStr(id))
        If Directory.Exists(files) Then Directory.Delete(files, True) ' left by an earlier run's ticket of that id
        db.Execute("INSERT INTO tbCompletions_Primary (AssignmentID, UserID) VALUES (" & id & ", " & user & ");" &
                   "INSERT INTO tbCompletions_AuxiliaryDetails (PrimaryID, UtilityID) SELECT PrimaryID, 1 FROM tbCompletions_Primary WHERE AssignmentID = " & id & ";" &
                   "INSERT INTO tbCompletions_Billing (AuxiliaryDetailID, UtilityBillingCatID) SELECT AuxiliaryDetailID, c FROM tbCompletions_AuxiliaryDetails " &
                   "JOIN tbCompletions_Primary USING (PrimaryID), (SELECT 1 c UNION SELECT 5 UNION SELECT 6 UNION SELECT 7) x WHERE AssignmentID = " & id)
        Return id
    End Function

    Private Function Server(ByVal id As Long, ByVal column As String, Optional ByVal table As String = "tbCompletions_Assignments") As Object
        Return db.Scalar("SELECT " & column & " FROM " & table & " WHERE AssignmentID = " & id)
    End Function

    ''' <summary>The explanation of the ticket's autolog entry of that type (office entries are written by a background task).</summary>
    Private Function Logged(ByVal id As Long, ByVal descID As Integer) As String
        Dim sql = "SELECT Explaination FROM tbCompletions_Autolog WHERE DescID = " & descID & " AND AssignmentID = " & id & " ORDER BY AutologID DESC"
        Pump(Function() db.Scalar(sql) IsNot Nothing, 20)
        Return CStr(db.Scalar(sql))
    End Function

    Private Function Local(ByVal sql As String) As Object
        Return CType(cnn.SelectScalar(sql, True, False), VelviDex.DBResult).result
    End Function

    ''' <summary>
    ''' The screen as the program opens it: for an office user (server database) the dispatch overview that
    ''' the main menu opens makes it, for a locator the main menu itself.
    ''' </summary>
    Private Function Open(ByVal user As Integer, Optional ByVal category As Integer = 4) As frmCompletions
        UserID = user : UserCategoryID = category : UserName = "Test User"
        StartWatchdog()
        Dim f As frmCompletions
        If category = 1 Then
            f = New frmCompletions
            f.Show()
        Else
            cnn = cnnServerConnection
            ' The overview opens before the user's tickets are his, so it makes the screen on this thread
            ' (NewCompletions) rather than on the loading thread it starts when he has tickets.
            db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = -CurrentLocatorID WHERE CurrentLocatorID = " & user)
            Dim overview As New frmDispatchOverviewScreen
            forms.Add(overview)
            overview.Show()
            Pump(seconds:=1)
            db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = -CurrentLocatorID WHERE CurrentLocatorID = -" & user)
            overview.NewCompletions()
            f = Application.OpenForms.OfType(Of frmCompletions).First(Function(x) x.frmDispatchOverview Is overview)
        End If
        forms.Insert(0, f)
        Pump(seconds:=1)
        Return f
    End Function

    ''' <summary>The locator's screen after the main menu's download into a fresh local database.</summary>
    Private Function OpenAsLocator() As frmCompletions
        UserID = Locator : UserCategoryID = 1
        File.Delete(db.SQLitePath)
        cnn = New VelviDex.SQLiteDB(db.SQLiteConnectionString)
        ' The main menu's full download (frmMain.cmdDownload_0_Click and its worker).
        Assert.True(modUpload.modUpload_BuildLocalDatabase() AndAlso modUpload.modUpload_RefreshAdminTables() AndAlso modUpload.modUpload_GetAssignments(False, Nothing))
        Return Open(Locator, 1)
    End Function

    ''' <summary>
    ''' Runs action as a user would go through the dialogs it opens: the MsgBoxes are answered in turn with the
    ''' buttons answer names ("Yes|No": the last repeats, a box without it gets its last button; their texts are returned, "|" after each), each input box (frmInput, InputBox) gets reply and OK, and a form of
    ''' type T is handed to fill, and a file dialog opens file.
    ''' </summary>
    Private Shared Function Dialogs(Of T As Form)(ByVal action As Action, Optional ByVal answer As String = "OK", Optional ByVal reply As String = "a reason",
                                                 Optional ByVal fill As Action(Of T) = Nothing, Optional ByVal file As String = Nothing) As String
        Dim texts As New Text.StringBuilder
        Dim handled As New HashSet(Of Form)
        Dim answered As Integer = 0
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each box In Application.OpenForms.Cast(Of Form).Where(Function(x) IsDialog(x) AndAlso handled.Add(x)).ToList()
                                       If box.GetType().Name = "MessageBoxForm" Then
                                           texts.Append(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box) & "|")
                                           Dim buttons = box.Controls.OfType(Of Button)()
                                           Dim pick = answer.Split("|"c)(Math.Min(answered, answer.Split("|"c).Length - 1))
                                           answered += 1
                                           buttons.Concat(buttons.Reverse()).First(Function(b) b.Text = pick OrElse Not buttons.Any(Function(x) x.Text = pick)).PerformClick()
                                       ElseIf TypeOf box Is T AndAlso fill IsNot Nothing Then
                                           dialogsShown.Add(box)
                                           box.BeginInvoke(Sub() fill(CType(box, T)))
                                       ElseIf file IsNot Nothing AndAlso All(box).OfType(Of Button).Any(Function(b) b.Text = "Open") Then
                                           All(box).OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = file
                                           box.BeginInvoke(Sub() Press(All(box).OfType(Of Button).First(Function(b) b.Text = "Open")))
                                       ElseIf All(box).OfType(Of TextBox).Any() AndAlso All(box).OfType(Of Button).Any(Function(b) b.Text = "OK") Then
                                           All(box).OfType(Of TextBox).First().Text = reply
                                           All(box).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                       Else
                                           box.Close()
                                       End If
                                   Next
                               End Sub
        ' Mono's file dialog opens on the Desktop folder and stops at a message box where there is none.
        If file IsNot Nothing Then Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        timer.Start()
        inDialogs = True
        Try
            action()
            Pump(seconds:=1)
        Finally
            inDialogs = False
            timer.Dispose()
        End Try
        Return texts.ToString()
    End Function

    ''' <summary>A click that does not wait for the button to take focus (Mono's file dialog refuses PerformClick).</summary>
    Private Shared Sub Press(ByVal button As Button)
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(button, {EventArgs.Empty})
    End Sub

    ''' <summary>A button the form declares Protected.</summary>
    Private Shared Function Hidden(ByVal f As frmCompletions, ByVal name As String) As Button
        Return CType(f.GetType().GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Button)
    End Function

    Private Shared Function IsDialog(ByVal f As Form) As Boolean
        Try
            Return f.Visible AndAlso f.Modal
        Catch ' Mono's notify balloon window answers Modal with an exception
            Return False
        End Try
    End Function

    Private Shared Function All(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    Private Shared Function Answering(ByVal answer As String, ByVal action As Action) As String
        Return Dialogs(Of Form)(action, answer)
    End Function

    ''' <summary>Shows the tab that holds the button, as the user must, and clicks it.</summary>
    Private Shared Sub Click(ByVal f As frmCompletions, ByVal button As Button)
        Dim parent As Control = button
        Do Until parent Is Nothing OrElse TypeOf parent Is TabPage
            parent = parent.Parent
        Loop
        If parent IsNot Nothing Then f.tabControl_Completions.SelectedTab = CType(parent, TabPage)
        Pump(Function() button.CanSelect, 3)
        button.PerformClick()
    End Sub

    ''' <summary>A user's click on a grid cell: it becomes the current cell and the grid raises the event.</summary>
    Private Shared Sub CellClick(ByVal grid As DataGridView, ByVal row As DataGridViewRow, ByVal column As Integer, ByVal [event] As String, ByVal args As EventArgs)
        grid.CurrentCell = row.Cells(column)
        GetType(DataGridView).GetMethod("On" & [event], Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {args})
    End Sub

    ''' <summary>Clicks the billing check box of a category row (MARKED, CLEARED, ...).</summary>
    Private Shared Sub Tick(ByVal f As frmCompletions, ByVal category As String)
        Dim row = f.dgvAuxiliaryDetails.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(5).Value) = category)
        CellClick(f.dgvAuxiliaryDetails, row, 6, "CellMouseClick", New DataGridViewCellMouseEventArgs(6, row.Index, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
    End Sub

    ''' <summary>Opens the drawing of the row in the drawing window (the UDraw stand-in) and saves it.</summary>
    Private Shared Sub DrawAndSave(ByVal f As frmCompletions, ByVal row As DataGridViewRow)
        CellClick(f.dgvDrawingDetails, row, 6, "CellContentClick", New DataGridViewCellEventArgs(6, row.Index))
        Dim drawing As Object = Application.OpenForms.Cast(Of Form).First(Function(x) x.GetType().FullName = "UDraw.frmDrawing" AndAlso x.Visible)
        drawing.btnExit.PerformClick()
    End Sub

    <Fact>
    Public Sub OfficeUserOpensTheScreenListsHisTicketAndBrowsesEveryTab()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        Assert.Equal(id, CLng(f.dgvNavigationSideBar.Rows(0).Cells(0).Value))
        Assert.Equal(CStr(Server(id, "RequestNumber")), f.RequestNumber.Text)
        Assert.Equal("DIG CO", f.ExcavatorName.Text)
        Assert.Equal("STANDARD", f.CallTypeDesc.Text)
        For Each page As TabPage In f.tabControl_Completions.TabPages
            f.tabControl_Completions.SelectedTab = page
            Pump(seconds:=1)
        Next
        Assert.NotNull(Logged(id, 19))
    End Sub

    <Fact>
    Public Sub ASecondOfficeUserOnlyViewsALockedTicket()
        Dim id = NewTicket(Office)
        Open(Office)
        db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = " & Other & " WHERE AssignmentID = " & id)
        Dim second As frmCompletions = Nothing
        Dim message = Answering("OK", Sub() second = Open(Other))
        Assert.Contains("This ticket is currently being accessed by Office, Oscar", message)
        second.DispatcherRemarks.Text = "not mine"
        second.UpdateInternalRemarks = True
        second.UpdateAssignment()
        Assert.Equal(Office, CInt(db.Scalar("SELECT UserID FROM ProtectedTickets WHERE AssignmentID = " & id)))
        Assert.NotEqual("not mine", CStr(Server(id, "IFNULL(DispatcherRemarks, '')")))
    End Sub

    <Fact>
    Public Sub AFailedOwnershipCheckIsShownOnceNotOnEveryMouseMove()
        NewTicket(Office)
        Dim f = Open(Office)
        GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.TicketTimeout, {EventArgs.Empty}) ' idle: the lock is given up
        Dim server = cnnServerConnection
        cnnServerConnection = New VelviDex.MySQLDB(ServerConnectionString.Replace(db.Name, "gone")) ' the server stops answering
        Dim move = Sub() GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0)})
        Dim shown = Answering("OK", Sub()
                                        move()
                                        move()
                                        cnnServerConnection = server ' back before the display's own mouse moves
                                    End Sub)
        Assert.Equal(1, shown.Split("|"c).Count(Function(t) t.Contains("error connecting to the server")))
    End Sub

    <Fact>
    Public Sub OfficeEditsRemarksCommentsCopyStatusAndBilling()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        f.DispatcherRemarks.Text = "Dog in yard"
        f.UpdateInternalRemarks = True
        f.CommentsToExcavator.Text = "Marked in yellow"
        f.rbLeftOnSite.Checked = True
        Tick(f, "MARKED")
        f.UpdateAssignment()
        Assert.Equal("Dog in yard", Server(id, "DispatcherRemarks"))
        Assert.Equal("Marked in yellow", Server(id, "CommentsToExcavator", "tbCompletions_Primary"))
        Assert.Equal(2, CInt(Server(id, "ExcavatorCopyStatusID", "tbCompletions_Primary")))
        Assert.Equal(1.0, CDbl(db.Scalar("SELECT FieldValue FROM tbCompletions_Billing JOIN tbCompletions_AuxiliaryDetails USING (AuxiliaryDetailID) " &
                                         "JOIN tbCompletions_Primary USING (PrimaryID) WHERE UtilityBillingCatID = 1 AND AssignmentID = " & id)))
        Assert.Contains("MARKED: 0 -> 1", Logged(id, 59))
    End Sub

    <Fact>
    Public Sub OfficeCompletionStoresStatusBillingPdfAndQueuesTheExcavatorsEmail()
        Dim id = NewTicket(Office, reportType:=14)
        Dim f = Open(Office)
        Tick(f, "MARKED")
        Click(f, f.cmdOfficeCompletions)
        Pump(seconds:=2)
        Assert.Equal(20, CInt(Server(id, "LocateStatusID")))
        Assert.Equal(0, CInt(Server(id, "CurrentLocatorID")))
        Assert.Equal("1|" & Office, CStr(Server(id, "CONCAT(Archived, '|', CompletingLocatorID)", "tbCompletions_Primary")))
        Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM tbCompletions_Documents WHERE DocumentTypeID = 3 AND isSendable = 1 AND File IS NOT NULL AND AssignmentID = " & id)))
        Assert.Equal("joe@dig.example", Server(id, "EmailAddress", "EmailQueue"))
        Assert.Contains("to Locate Completed", Logged(id, 9))
    End Sub

    <Fact>
    Public Sub OfficeCompletionOfAClearedUtilityPutsTheClearSentenceOnTheSheet()
        Dim id = NewTicket(Office, reportType:=14)
        Dim f = Open(Office)
        modGV.Settings(SettingType.AddAuxClearMessageToTickets) = 1
        Tick(f, "CLEARED")
        Click(f, f.cmdOfficeCompletions)
        Pump(seconds:=2)
        Dim sheet = File.ReadAllText(Directory.GetFiles(Path.Combine(Application.StartupPath, "Documents", CStr(id)), "*_pri.pdf").Single())
        Assert.Contains("Based on the requester's description: ", sheet)
    End Sub

    <Fact>
    Public Sub OfficeCompletionWhosePdfCannotBeStoredLeavesTheTicketOpen()
        Dim id = NewTicket(Office, reportType:=14)
        Dim f = Open(Office)
        Tick(f, "MARKED")
        VelviDex.Settings.DocumentsDBName = "gone" ' the documents server refuses the PDF
        Dim shown = Answering("OK", Sub() Click(f, f.cmdOfficeCompletions))
        Assert.Equal(17, CInt(Server(id, "LocateStatusID")))
        Assert.Equal("0|0", CStr(Server(id, "CONCAT(Archived, '|', CompletingLocatorID)", "tbCompletions_Primary")))
        Assert.Contains("The ticket will not be marked as completed", shown)
    End Sub

    <Fact>
    Public Sub OfficeCompletionWhoseHandBackTheServerRefusesIsReported()
        NewTicket(Office, reportType:=14)
        Dim f = Open(Office)
        Tick(f, "MARKED")
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError ' the program's own mode
        db.Execute("CREATE TRIGGER refuse BEFORE UPDATE ON tbCompletions_Assignments FOR EACH ROW IF NEW.CurrentLocatorID <> OLD.CurrentLocatorID THEN SIGNAL SQLSTATE '45000'; END IF")
        Dim shown As String = ""
        Try
            Dialogs(Of VelviDex.frmBugForm)(Sub() Click(f, f.cmdOfficeCompletions), fill:=Sub(b)
                                                                                              shown &= b.preMesg
                                                                                              b.Close()
                                                                                          End Sub)
        Finally
            db.Execute("DROP TRIGGER refuse")
        End Try
        Assert.Contains("cmdOfficeCompletions_Click", shown)
    End Sub

    <Fact>
    Public Sub CompletingWithoutChoosingWhoCompletedIsRefused()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        f.cbLocators.SelectedIndex = -1
        Assert.Contains("You must select which locator or dispatcher completed the locate", Answering("OK", Sub() Click(f, f.cmdOfficeCompletions)))
        Assert.Equal(17, CInt(Server(id, "LocateStatusID")))
    End Sub

    <Fact>
    Public Sub SigningOutWithNoSignInTimeIsRefused_ThenTimesAreSaved()
        Dim id = NewTicket(Locator)
        Dim f = OpenAsLocator()
        Assert.Contains("You must record a valid sign in time before you can sign out", Answering("OK", Sub() f.cmdRecordTimeOut.PerformClick()))
        Assert.Equal("", f.TimeOut.Text)
        f.cmdRecordTimeIn.PerformClick()
        f.cmdRecordTimeOut.PerformClick()
        f.UpdateAssignment()
        Assert.NotNull(Local("SELECT TimeOut FROM tbCompletions_Primary WHERE AssignmentID = " & id))
    End Sub

    <Fact>
    Public Sub LocatorDrawsCompletesAndPrints_StatusBillingAutologAndPdfInTheLocalDatabase()
        Dim id = NewTicket(Locator)
        Dim f = OpenAsLocator()
        UserName = "Tester " : modGV.Settings(60) = 1 ' a user with no last name, as the login joins it, and "First L." names on the report
        f.cmdRecordTimeIn.PerformClick()
        f.cmdRecordTimeOut.PerformClick()
        Click(f, f.cmdAddPrimaryDrawing)
        Dim drawing = CLng(Local("SELECT DrawingID FROM tbCompletions_AssignmentDetailDrawings"))
        DrawAndSave(f, f.dgvDrawingDetails.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(6).Value) = "Open"))
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Drawings", drawing & ".jpg")))
        Tick(f, "MARKED")
        Dim said = Answering("No", Sub() Click(f, f.cmdMarkAsLocateCompleted))
        Assert.True(20L = CLng(Local("SELECT LocateStatusID FROM tbCompletions_Assignments WHERE AssignmentID = " & id)), said)
        Assert.Equal(CLng(Locator), CLng(Local("SELECT CompletingLocatorID FROM tbCompletions_Primary WHERE AssignmentID = " & id)))
        Assert.Equal(1.0, CDbl(Local("SELECT FieldValue FROM tbCompletions_Billing WHERE UtilityBillingCatID = 1")))
        Assert.Equal(1L, CLng(Local("SELECT COUNT(*) FROM tbCompletions_Autolog WHERE DescID = 9")))
        Assert.Equal(1L, CLng(Local("SELECT COUNT(*) FROM tbCompletions_Autolog WHERE DescID = 59")))
        Dim pdf = CStr(Local("SELECT FileName FROM tbCompletions_Documents WHERE DocumentTypeID = 3 AND AssignmentID = " & id))
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Documents", CStr(id), pdf)))
        Click(f, f.cmdPrintReports)
        Assert.Equal(1L, CLng(Local("SELECT COUNT(*) FROM tbCompletions_Autolog WHERE DescID = 23")))
    End Sub

    <Fact>
    Public Sub LocatorsNewPrivateOfATicketKeepsItsProjectAndPONumbers()
        Dim id = NewTicket(Locator)
        db.Execute("INSERT IGNORE INTO tbAdmin_RegionList VALUES (8101, 'HAMILTON'); INSERT IGNORE INTO tbAdmin_SubRegionsList VALUES (8102, 8101, 'ANCASTER');" &
                   "UPDATE tbCompletions_Assignments SET RegionID = 8101, SubRegionID = 8102, LocateCrossStreet = 'KING ST', LocateSecondCrossStreet = 'JOHN ST', " &
                   "ProjectNum = 'P-1', PONum = 'PO-9' WHERE AssignmentID = " & id & ";" &
                   "INSERT INTO tbCompletions_Assignments (ExcavatorID, CurrentLocatorID, LocateTypeID) VALUES (0, " & Locator & ", 12)") ' the blank the private fills
        Dim blank = CLng(db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments"))
        modGV.Settings(EnumSettings.e_PrivateTicketOptions) = 1
        Dim f = OpenAsLocator()
        Click(f, f.btnNewPrivate)
        Dim entry = Application.OpenForms.OfType(Of frmPrivateField).Single()
        forms.Add(entry)
        Assert.Equal({"P-1", "PO-9"}, {entry.ProjectNum.Text, entry.PONum.Text})
        Pick(entry.UtilityComboBox, 1)
        Dim said = Dialogs(Of Form)(Sub() entry.cmdSave.PerformClick())
        Assert.True(entry.IsDisposed, said)
        Assert.Equal("P-1/PO-9", CStr(Local("SELECT ProjectNum || '/' || PONum FROM tbCompletions_Assignments WHERE AssignmentID = " & blank)))
    End Sub

    <Fact>
    Public Sub ChangingTheExcavationDateAsksWhoApprovedItAndLogsIt()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        Dim said = Dialogs(Of Form)(Sub() f.calExcavationDate.SelectedDate = Today.AddDays(5), "Yes", "Bob the owner")
        Assert.Contains("Please confirm you want to change the excavation date", said)
        Assert.Equal(Today.AddDays(5), CDate(Server(id, "ExcavationDate")).Date)
        Assert.Equal("Bob the owner", Logged(id, 1))
    End Sub

    <Fact>
    Public Sub ChangingTheSubStatusKeepsTheExplanationInTheAutolog()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        Pick(f.SubStatus, 4)
        Dialogs(Of Form)(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.SubStatus, {EventArgs.Empty}), reply:="owner's call")
        Assert.Equal(4, CInt(Server(id, "SubStatusID")))
        Assert.Equal("Changed to LOOKUP REQUIRED because owners call", Logged(id, 47))
    End Sub

    <Fact>
    Public Sub ChangingTheCallTypeThroughItsDialog()
        Dim id = NewTicket(Office)
        modGV.Settings(EnumSettings.e_UpdateCallType) = 1
        Dim f = Open(Office)
        Dialogs(Of frmChangeCallType)(Sub() Click(f, Hidden(f, "cmdChangeCallType")), "Yes", "customer asked", Sub(d)
                                                                                                          d.rbSelectEmergency.Checked = True
                                                                                                          Press(d.cmdAccept)
                                                                                                      End Sub)
        Assert.Equal(1, CInt(Server(id, "CallTypeID")))
        Assert.Equal("STANDARD to Emergency because customer asked", Logged(id, 11))
        Assert.True(f.Enabled)
    End Sub

    <Fact>
    Public Sub ReassigningToALocatorHandsTheTicketOver()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        Dialogs(Of frmSelectPersonToAssignTicketTo)(Sub() Click(f, f.cmdReassignLocate), fill:=Sub(d)
                                                                                                  d.rbSelectLocator.Checked = True
                                                                                                  Pick(d.cbLocators, Locator)
                                                                                                  Press(d.cmdAccept)
                                                                                              End Sub)
        Assert.Equal(Locator, CInt(Server(id, "CurrentLocatorID")))
        Assert.Equal(Locator, CInt(Server(id, "UserID", "tbCompletions_Primary")))
        Assert.NotNull(Logged(id, 6))
        Assert.True(f.Enabled, "enabled after reassign")
    End Sub

    <Fact>
    Public Sub AReassignmentTheServerRefusesIsReported()
        NewTicket(Office)
        Dim f = Open(Office)
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError ' the program's own mode
        db.Execute("CREATE TRIGGER refuse BEFORE UPDATE ON tbCompletions_Assignments FOR EACH ROW IF NEW.CurrentLocatorID <> OLD.CurrentLocatorID THEN SIGNAL SQLSTATE '45000'; END IF")
        Dim shown As String = ""
        Try
            Dialogs(Of Form)(Sub() Click(f, f.cmdReassignLocate), fill:=Sub(d)
                                                                          If TypeOf d Is VelviDex.frmBugForm Then
                                                                              shown &= CType(d, VelviDex.frmBugForm).preMesg
                                                                              d.Close()
                                                                              Return
                                                                          End If
                                                                          Dim chooser = CType(d, frmSelectPersonToAssignTicketTo)
                                                                          chooser.rbSelectLocator.Checked = True
                                                                          Pick(chooser.cbLocators, Locator)
                                                                          Press(chooser.cmdAccept)
                                                                      End Sub)
        Finally
            db.Execute("DROP TRIGGER refuse")
        End Try
        Assert.Contains("cmdReassignLocate_Click", shown)
    End Sub

    <Fact>
    Public Sub OfficeClearCompletesTheTicketInTheBackgroundWithTheClearedBillingAndPdf()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        UserName = "Tester " : modGV.Settings(60) = 1 ' a user with no last name, as the login joins it, and "First L." names on the report
        Dialogs(Of Form)(Sub() Click(f, f.btnClear))
        Assert.Contains("Office Cleared", Logged(id, 40))
        Assert.Equal(20, CInt(Server(id, "LocateStatusID")))
        Assert.Equal(1.0, CDbl(db.Scalar("SELECT FieldValue FROM tbCompletions_Billing JOIN tbCompletions_AuxiliaryDetails USING (AuxiliaryDetailID) " &
                                         "JOIN tbCompletions_Primary USING (PrimaryID) WHERE UtilityBillingCatID = 5 AND AssignmentID = " & id)))
        Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM tbCompletions_Documents WHERE DocumentTypeID = 3 AND AssignmentID = " & id)))
    End Sub

    <Fact>
    Public Sub OfficeAddsAndRemovesADocumentNotesTheAutologAndLogsACall()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        Dim file = Path.Combine(db.Folder, "form.pdf")
        IO.File.WriteAllText(file, "%PDF-1.4 locate form")
        Dialogs(Of Form)(Sub() Click(f, f.cmdAddDoc), file:=file)
        Assert.Equal("form.pdf", db.Scalar("SELECT FileName FROM tbCompletions_Documents WHERE AssignmentID = " & id))
        f.tbCustomAutolog.Text = "Called the owner"
        Click(f, f.btnAddCustomAutolog)
        Assert.Equal("Called the owner", Logged(id, 48))
        Dialogs(Of Form)(Sub() GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.PhoneNumber, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)}), reply:="left a message")
        Assert.Equal("905-555-0100: left a message", Logged(id, 60))
    End Sub

    <Fact>
    Public Sub AddingAUtilityGivesItsBillingRows_RemovingItDeletesThem()
        Dim id = NewTicket(Office)
        db.Execute("INSERT IGNORE INTO tbAdmin_UtilityBillingDetails (UtilityID, UtilityBillingCatID) VALUES (11, 1), (11, 5)")
        modGV.Settings(EnumSettings.e_VerifyUtilities) = 1
        Dim f = Open(Office)
        Dim name = CStr(db.Scalar("SELECT UtilityName FROM tbAdmin_Utilities WHERE UtilityID = 11"))
        Dialogs(Of frmAddUtilityToLocate)(Sub() Click(f, f.cmdAddUtility), reply:="owner asked", fill:=Sub(d)
                                                                                                        d.cboCustomer.ClearSelected()
                                                                                                        d.cboCustomer.SelectedItem = d.cboCustomer.Items.Cast(Of ComboItem).First(Function(c) CInt(c.ID) = 11)
                                                                                                        Press(d.cmdAddUtility)
                                                                                                    End Sub)
        Dim billing = "SELECT COUNT(*) FROM tbCompletions_Billing JOIN tbCompletions_AuxiliaryDetails USING (AuxiliaryDetailID) JOIN tbCompletions_Primary USING (PrimaryID) WHERE UtilityID = 11 AND AssignmentID = " & id
        Assert.Equal(CInt(db.Scalar("SELECT COUNT(*) FROM tbAdmin_UtilityBillingDetails WHERE UtilityID = 11")), CInt(db.Scalar(billing)))
        Assert.Equal(name & ": owner asked", Logged(id, TypeOfLogEntry.UtilityAdded))
        Assert.True(f.Enabled)
        Dim row = f.dgvAuxiliaryDetails.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(4).Value) = name)
        f.dgvAuxiliaryDetails.CurrentCell = row.Cells(4)
        Assert.Contains("Delete operation completed", Dialogs(Of Form)(Sub() Click(f, f.cmdRemoveUtility), reply:="wrong utility"))
        Assert.Equal(0, CInt(db.Scalar(billing)))
        Assert.Equal(name & ": wrong utility", Logged(id, TypeOfLogEntry.UtilityDeleted))
    End Sub

    <Fact>
    Public Sub LocatorMarksInTheFieldNeedsAssistanceAndOnGoing()
        Dim id = NewTicket(Locator)
        Dim f = OpenAsLocator()
        Dim status = Function() CLng(Local("SELECT LocateStatusID FROM tbCompletions_Assignments WHERE AssignmentID = " & id))
        Dialogs(Of Form)(Sub() Click(f, f.cmdMarkAssistanceRequired), reply:="gas main exposed")
        Assert.Equal(26L, status())
        Click(f, f.cmdMarkAsInTheField)
        Assert.Equal(22L, status())
        f.cmdRecordTimeIn.PerformClick()
        f.cmdRecordTimeOut.PerformClick()
        Tick(f, "MARKED")
        Dim said = Dialogs(Of Form)(Sub() Click(f, f.cmdMarkAsLocateOnGoing), "Yes|No")
        Assert.True(24L = status(), said)
        Assert.NotNull(Local("SELECT FileName FROM tbCompletions_Documents WHERE DocumentTypeID = 3 AND AssignmentID = " & id))
    End Sub

    <Fact>
    Public Sub OfficeVerifiesTheCompletionInfoAndMarksTheTicketReadyForDispatch()
        Dim id = NewTicket(Office)
        modGV.Settings(MySettings.LocateFormEnabled) = 1
        modGV.Settings(EnumSettings.e_VerifyUtilities) = 1
        Dim f = Open(Office)
        Assert.Contains("A utility billing/tracking section is empty", Dialogs(Of Form)(Sub() Click(f, Hidden(f, "cmdVerify")), "No"))
        Tick(f, "MARKED")
        Assert.Contains("Completion Info is Valid", Dialogs(Of Form)(Sub() Click(f, Hidden(f, "cmdVerify"))))
        Click(f, Hidden(f, "cmdMarkAsReadyForDispatch"))
        Assert.Equal(15, CInt(Server(id, "LocateStatusID")))
    End Sub

    <Fact>
    Public Sub OfficeOnGoingArchivesThePrimaryAndOpensANewOne()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        Tick(f, "MARKED")
        Dialogs(Of Form)(Sub() Click(f, f.cmdOfficeCompletionOngoing), "Yes")
        Assert.Equal("1,0", CStr(db.Scalar("SELECT GROUP_CONCAT(Archived ORDER BY PrimaryID) FROM tbCompletions_Primary WHERE AssignmentID = " & id)))
        Assert.Equal(24, CInt(Server(id, "LocateStatusID")))
    End Sub

    <Fact>
    Public Sub LocatorRemovesADrawingAndManagesItsDocuments()
        Dim id = NewTicket(Locator)
        Dim f = OpenAsLocator()
        Click(f, f.cmdAddPrimaryDrawing)
        Dim row = f.dgvDrawingDetails.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(6).Value) = "Open")
        f.dgvDrawingDetails.CurrentCell = row.Cells(5)
        Dialogs(Of Form)(Sub() Click(f, f.cmdRemoveDrawing))
        Assert.Equal(0L, CLng(Local("SELECT COUNT(*) FROM tbCompletions_AssignmentDetailDrawings")))
        Dim photo = Path.Combine(db.Folder, "site.jpg")
        Using picture As New Drawing.Bitmap(20, 20)
            picture.Save(photo, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Dialogs(Of Form)(Sub() Click(f, f.btnAddNonFaxDocument), reply:="site photo", file:=photo)
        Dim doc = f.dgvDocuments.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Filename").Value) = "site.jpg")
        CellClick(f.dgvDocuments, doc, f.dgvDocuments.Columns("Send").Index, "CellContentClick", New DataGridViewCellEventArgs(f.dgvDocuments.Columns("Send").Index, doc.Index))
        Assert.Equal(1L, CLng(Local("SELECT isSendable FROM tbCompletions_Documents WHERE FileName = 'site.jpg'")))
        CellClick(f.dgvDocuments, doc, 1, "CellMouseUp", New DataGridViewCellMouseEventArgs(1, doc.Index, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
        Assert.NotNull(f.pbPreview.Image)
        Dialogs(Of Form)(Sub() Click(f, f.cmdRemoveDoc))
        Assert.Equal(0L, CLng(Local("SELECT COUNT(*) FROM tbCompletions_Documents WHERE FileName = 'site.jpg'")))
        Assert.False(File.Exists(Path.Combine(Application.StartupPath, "Documents", CStr(id), "site.jpg")))
    End Sub

    <Fact>
    Public Sub ClosingSavesTheTicketAndReleasesTheLock()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        f.DispatcherRemarks.Text = "closing"
        f.UpdateInternalRemarks = True
        f.Close()
        Assert.Equal("closing", Server(id, "DispatcherRemarks"))
        Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM ProtectedTickets WHERE AssignmentID = " & id)))
    End Sub

    <Fact>
    Public Sub LocatorTakesAPhotoWithTheCameraAndItBecomesADocument()
        Dim id = NewTicket(Locator)
        Dim f = OpenAsLocator()
        Dialogs(Of frmCaptureImage)(Sub() Click(f, f.btnTakePicture), reply:="front of house", fill:=Sub(d)
                                                                                                      Press(d.btnCapture)
                                                                                                      Press(d.btnOK)
                                                                                                  End Sub)
        Assert.Equal("front of house", CStr(Local("SELECT Description FROM tbCompletions_Documents WHERE FileName = 'Picture1.jpg' AND AssignmentID = " & id)))
        Using picture = Drawing.Image.FromFile(Path.Combine(Application.StartupPath, "Documents", CStr(id), "Picture1.jpg"))
            Assert.Equal(640, picture.Width)
        End Using
    End Sub

    <Fact>
    Public Sub OfficeQueuesTheTicketToANewEmailAndAFaxWhoseStatusIsLoggedOnTheTicket()
        Dim id = NewTicket(Office)
        db.Execute("INSERT INTO tbCompletions_Documents (AssignmentID, Description, FileName, DocumentTypeID, isSendable) VALUES (" & id & ", 'form', 'form.pdf', 2, 1)")
        modGV.Settings(25) = 1
        Dim f = Open(Office)
        f.tabControl_Completions.SelectedTab = f.tpSupplementalDocuments
        Pump(Function() f.dgvDocuments.Rows.Count > 0, 3)
        f.rbNewEmail.Checked = True
        f.tbNewFaxOrEmail.Text = "site@dig.example"
        Click(f, f.btnAddEmail)
        Assert.Equal(12, CInt(db.Scalar("SELECT s.Status FROM EmailQueue q JOIN EmailStatus s USING (EmailID) WHERE q.EmailAddress = 'site@dig.example' AND q.AssignmentID = " & id)))
        Assert.Equal("Email added for site@dig.example", Logged(id, 32))
        f.Panel1.Visible = True
        f.tbNewFaxOrEmail.Text = "9055550199"
        Click(f, f.btnAddFax)
        Dim fax = CLng(db.Scalar("SELECT FaxID FROM FaxQueue WHERE AssignmentID = " & id))
        Call New FaxQueue().AddStatus(fax, FaxQueue.FaxStatus.Completed)
        Assert.NotNull(Logged(id, AutologDesc.Completed))
    End Sub

    <Fact>
    Public Sub PreviewingAuxiliarySheetsWithNoDrawingShowsTheBlankSheet()
        NewTicket(Locator)
        Dim f = OpenAsLocator()
        Dim said = Dialogs(Of Form)(Sub() f.tabControl_Completions.SelectedTab = f.tpAuxilaryDrawings)
        Assert.DoesNotContain("unable to display any auxiliary sheets", said)
        Assert.True(CType(f.GetType().GetProperty("CrystalReportViewer1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Control).Visible)
    End Sub

    <Fact>
    Public Sub LocatorFindsAnotherTicketsImageAndMakesItADrawing()
        Dim other = NewTicket(Office)
        Dim request = CStr(Server(other, "RequestNumber"))
        Dim id = NewTicket(Locator)
        Dim sketch = Path.Combine(db.Folder, "sketch.jpg")
        Using picture As New Drawing.Bitmap(30, 20)
            picture.Save(sketch, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Call New VelviDex.DBFile().StoreFile(sketch, "INSERT INTO tbCompletions_Documents (AssignmentID, Description, FileName, DocumentTypeID, File) VALUES (" & other & ", 'sketch', 'sketch.jpg', 2, ?File)", "tbCompletions_Documents")
        Dim f = OpenAsLocator()
        Dialogs(Of frmSearchDrawings)(Sub() Click(f, f.btnSearchDrawings), fill:=Sub(s)
                                                                                      s.tbRequestNumber.Text = request
                                                                                      Press(s.btnRequestSearch)
                                                                                      s.dgvTickets.Rows(0).Selected = True
                                                                                      CellClick(s.dgvTickets, s.dgvTickets.Rows(0), 1, "CellMouseUp", New DataGridViewCellMouseEventArgs(1, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
                                                                                      s.dgvDocuments.Rows(0).Selected = True
                                                                                      Press(s.btnAddDrawingFromDocument)
                                                                                      Application.OpenForms.Cast(Of Form).First(Function(x) x.GetType().FullName = "UDraw.frmDrawing").Hide()
                                                                                      s.Close()
                                                                                  End Sub)
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Documents", CStr(other), "sketch.jpg")))
        Dim added = CLng(Local("SELECT DrawingID FROM tbCompletions_AssignmentDetailDrawings WHERE DrawingName = 'Relocate' AND AssignmentDrawingCategoryID = 2"))
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Drawings", added & ".jpg")))
    End Sub

    <Fact>
    Public Sub AnImageFromMultiViewBecomesAnAuxiliaryDrawingOpenedWithIt()
        Dim id = NewTicket(Locator)
        modGV.Settings(EnumSettings.e_ShowPrimaryDrawing) = 1
        Dim f = OpenAsLocator()
        Dim primary = CInt(Local("SELECT PrimaryID FROM tbCompletions_Primary WHERE AssignmentID = " & id))
        Try
            Dim image As New IO.MemoryStream
            Using picture As New Drawing.Bitmap(40, 30)
                picture.Save(image, Drawing.Imaging.ImageFormat.Png)
            End Using
            Dim shown As Object = Nothing
            Dialogs(Of DrawingChoice)(Sub()
                                          Using pipe As New IO.Pipes.NamedPipeClientStream(".", "UtiLocateImage", IO.Pipes.PipeDirection.InOut)
                                              pipe.Connect(5000)
                                              pipe.Write(BitConverter.GetBytes(primary), 0, 4)
                                              image.WriteTo(pipe)
                                          End Using
                                          Pump(Function() Application.OpenForms.Cast(Of Form).Any(Function(x) x.GetType().FullName = "UDraw.frmDrawing" AndAlso x.Visible), 10)
                                      End Sub, fill:=Sub(d)
                                                         d.dgDrawingTypes.Rows(1).Selected = True
                                                         Press(d.btnAccept)
                                                     End Sub)
            Assert.Equal(2L, CLng(Local("SELECT AssignmentDrawingCategoryID FROM tbCompletions_AssignmentDetailDrawings")))
            Dim window As Object = Application.OpenForms.Cast(Of Form).First(Function(x) x.GetType().FullName = "UDraw.frmDrawing" AndAlso x.Visible)
            window.btnExit.PerformClick()
            Using saved = Drawing.Image.FromFile(Path.Combine(Application.StartupPath, "Drawings", CLng(Local("SELECT DrawingID FROM tbCompletions_AssignmentDetailDrawings")) & ".jpg"))
                Assert.Equal(40, saved.Width)
            End Using
        Finally
            f.ThisUpdateThread?.Terminate()
        End Try
    End Sub

    <Fact>
    Public Sub OfficeClearsWithACompletionMethodStampingTheDrawing()
        Dim id = NewTicket(Office)
        ClearWithCompletionMethod()
        Assert.Contains("Office Cleared", Logged(id, 40))
        Assert.Equal(20, CInt(Server(id, "LocateStatusID")))
        Dim sticker = CLng(db.Scalar("SELECT DrawingID FROM tbCompletions_AssignmentDetailDrawings JOIN tbCompletions_Primary USING (PrimaryID) WHERE DrawingName = 'Clear Option Sticker' AND AssignmentID = " & id))
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Drawings", sticker & ".jpg")))
    End Sub

    <Fact>
    Public Sub ClearingATicketThatHasAnInternalDrawingStampsTheNewStickerNotTheInternalDrawing()
        Dim id = NewTicket(Office)
        db.Execute("INSERT INTO tbCompletions_AssignmentDetailDrawings (PrimaryID, AssignmentDrawingCategoryID, DrawingName) SELECT PrimaryID, 13, 'Internal' FROM tbCompletions_Primary WHERE AssignmentID = " & id)
        Dim internal = Path.Combine(Application.StartupPath, "Drawings", CLng(db.Scalar("SELECT MAX(DrawingID) FROM tbCompletions_AssignmentDetailDrawings")) & ".jpg")
        Using picture As New Drawing.Bitmap(30, 20)
            picture.Save(internal, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Dim internalBytes = File.ReadAllBytes(internal)
        Dim stamp = ClearWithCompletionMethod()
        Assert.Contains("Office Cleared", Logged(id, 40))
        Dim sticker = CLng(db.Scalar("SELECT DrawingID FROM tbCompletions_AssignmentDetailDrawings JOIN tbCompletions_Primary USING (PrimaryID) WHERE DrawingName = 'Clear Option Sticker' AND AssignmentID = " & id))
        Assert.Equal(internalBytes, File.ReadAllBytes(internal))
        Assert.Equal(File.ReadAllBytes(stamp), File.ReadAllBytes(Path.Combine(Application.StartupPath, "Drawings", sticker & ".jpg")))
    End Sub

    ''' <summary>
    ''' Offers the office the clear option "Clear - no facilities" (a 50x50 stamp, clear.jpg) and clears the
    ''' office's open ticket with it in the completions screen. Returns the stamp's path.
    ''' </summary>
    Private Function ClearWithCompletionMethod() As String
        db.Execute("INSERT INTO tbAdmin_ClearOptions (ImageFile, BillingCategoryID, Description, UserCategoryID) VALUES ('clear.jpg', 5, 'Clear - no facilities', 4)")
        Dim stamp = Path.Combine(Application.StartupPath, "images", "Stamps", "clear.jpg")
        Directory.CreateDirectory(Path.GetDirectoryName(stamp))
        Using picture As New Drawing.Bitmap(50, 50)
            picture.Save(stamp, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        modGV.Settings(35) = 1
        MyClearOptions.Clear()
        For Each row As DataRow In CType(cnnServerConnection.SelectTable("SELECT * FROM tbAdmin_ClearOptions WHERE UserCategoryID <> 1", True, False), DataTable).Rows
            MyClearOptions.Add(New ClearOptions(row))
        Next
        Dim f = Open(Office)
        ' the user picks this option (other classes' options may stand first in the list)
        f.cbCompletionMethod.SelectedItem = f.cbCompletionMethod.Items.Cast(Of ClearOptions).Last(Function(o) o.Description = "Clear - no facilities")
        Click(f, f.cmdCompletionMethod)
        Return stamp
    End Function

    <Fact>
    Public Sub KeyPadButtonsEnterTheirOwnKey()
        NewTicket(Office)
        Dim f = Open(Office)
        Dim press = Sub(key As Button) f.GetType().GetMethod("cmdKeyPad_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {key, EventArgs.Empty})
        f.txtKeyPadResult.Text = "25"
        press(f._cmdKeyPad_9)
        Assert.Equal("250", f.txtKeyPadResult.Text)
        press(f._cmdKeyPad_12)
        Assert.Equal("0", f.txtKeyPadResult.Text)
    End Sub

    <Fact>
    Public Sub LoadingATicketWithoutAPrimaryKeepsTheAssignment()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        Assert.True(f.LoadAssignment(id, -1))
        Assert.Equal(id, CLng(f.Assignment.GetFieldValue("AssignmentID")))
    End Sub

    <Fact>
    Public Sub OfficeSetsAnAppointmentThroughTheMeetSchedulerAndCancelsIt()
        Dim id = NewTicket(Office)
        Dim f = Open(Office)
        Dim meet = Today.AddDays(1).AddHours(10)
        Dialogs(Of frmMeetScheduler)(Sub() Click(f, f.cmdAddAppointment), fill:=Sub(d)
                                                                                    d.txtSelectedDate.Text = CStr(meet)
                                                                                    Press(d.cmdExit)
                                                                                End Sub)
        Assert.Equal(meet, CDate(Server(id, "AppointmentDate")))
        Assert.NotNull(Logged(id, TypeOfLogEntry.AppointmentSet))
        Dialogs(Of Form)(Sub() Click(f, f.cmdCancelAppointment), "Yes")
        Assert.IsType(Of DBNull)(Server(id, "AppointmentDate"))
        Assert.NotNull(Logged(id, TypeOfLogEntry.AppointmentCanceled))
    End Sub

    <Fact>
    Public Sub StandAloneAuxiliaryDrawingIsDrawnSavedAndPreviewed()
        VelviDex.Settings.AuxiliaryReportFile = "\Reports\AuxiliarySheet.rpt"
        Dim aux = frmAuxiliaryDrawing.GetInstance()
        aux.Show()
        Try
            Dialogs(Of Form)(Sub() Press(aux.cmdAddAuxiliaryDrawing), reply:="Back yard")
            Dim row = aux.dgvDrawingDetails.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(6).Value) = "Open")
            Dim id = CInt(row.Cells(7).Value)
            aux.dgvDrawingDetails.CurrentCell = row.Cells(6)
            CellClick(aux.dgvDrawingDetails, row, 6, "CellContentClick", New DataGridViewCellEventArgs(6, row.Index))
            Dim window As Object = Application.OpenForms.Cast(Of Form).First(Function(x) x.GetType().FullName = "UDraw.frmDrawing" AndAlso x.Visible)
            window.btnExit.PerformClick()
            Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Drawings", id & ".jpg")))
            Assert.Equal("", Dialogs(Of Form)(Sub() aux.TabControl1.SelectedTab = aux.tpDisplayAuxiliaryDrawings))
            Assert.True(CType(aux.GetType().GetProperty("CrystalReportViewer1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(aux), Control).Visible)
        Finally
            aux.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub OfficeCorrectsARequestNumber_LettersAreRefused()
        Dim id = NewTicket(Office)
        db.Execute("UPDATE tbCompletions_Assignments SET CallTypeID = " & CallTypes.NewTickets & " WHERE AssignmentID = " & id)
        Dim f = Open(Office)
        Dim rightClick = Sub() GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.RequestNumber, {New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0)})
        Assert.Contains("must contain only numbers", Dialogs(Of Form)(rightClick, reply:="12AB"))
        Dialogs(Of Form)(rightClick, reply:="31415926")
        Assert.Equal("31415926", Server(id, "RequestNumber"))
    End Sub

    <Fact>
    Public Sub SendingToTheLspQueuesTheStationAndHandsTheTicketOver()
        Dim id = NewTicket(Office)
        db.Execute("INSERT IGNORE INTO tbAdmin_LSPSettings (LSPID, Name, isEmail, BillingCategoryID) VALUES (8101, 'EVBENOR LSP', 0, 14);" &
                   "INSERT INTO tbAdmin_UtilityPolygons (PolygonCode, UtilityID, LSPID) VALUES ('BELL8101', 1, 8101);" &
                   "INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID, PolygonCode) VALUES (" & id & ", 'BELL8101');" &
                   "INSERT INTO tbCompletions_Billing (AuxiliaryDetailID, UtilityBillingCatID) SELECT AuxiliaryDetailID, 14 FROM tbCompletions_AuxiliaryDetails JOIN tbCompletions_Primary USING (PrimaryID) WHERE AssignmentID = " & id)
        modGV.Settings(EnumSettings.e_LspAPI) = 1
        Dim f = Open(Office)
        Try
            Dialogs(Of Form)(Sub() Click(f, f.btnSendToLSP))
            Assert.Equal("TO BE LOCATED", db.Scalar("SELECT Status FROM LSP_Queue WHERE StationCode = 'BELL8101' AND RequestNumber = '" & CStr(Server(id, "RequestNumber")) & "'"))
            Assert.Equal(28, CInt(Server(id, "LocateStatusID")))
            Assert.Contains("Queued TO BE LOCATED to LSP(EVBENOR LSP):BELL8101", Logged(id, 42))
        Finally
            db.Execute("DELETE FROM tbAdmin_UtilityPolygons WHERE LSPID = 8101")
        End Try
    End Sub

    <Fact>
    Public Sub ARefusedSendToTheLspLeavesTheTicketWithItsLocatorWhenTheSubStatusIsSavedAfter()
        Dim id = NewTicket(Office)
        modGV.Settings(EnumSettings.e_LspAPI) = 1
        Open(Office)
        db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = " & Other & " WHERE AssignmentID = " & id)
        Dim second As frmCompletions = Nothing
        Answering("OK", Sub() second = Open(Other)) ' he may look, not save
        Assert.Contains("unable to complete", Answering("OK", Sub() Click(second, second.btnSendToLSP)))
        Pick(second.SubStatus, 4)
        Dialogs(Of Form)(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(second.SubStatus, {EventArgs.Empty}), reply:="owner's call")
        Assert.Equal(Office & "|0", CStr(Server(id, "CONCAT(UserID, '|', Archived)", "tbCompletions_Primary")))
    End Sub

    <Fact>
    Public Sub ClickingUpdateOfOpensTheRelatedTicket_AnUnknownNumberIsReported()
        Dim older = NewTicket(Other)
        Dim request = CStr(Server(older, "RequestNumber"))
        Dim id = NewTicket(Office)
        db.Execute("UPDATE tbCompletions_Assignments SET UpdateOf = '" & request & "' WHERE AssignmentID = " & id)
        Dim f = Open(Office)
        Dim click = Sub() GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.UpdateOf, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
        Dialogs(Of Form)(click)
        Dim related = Application.OpenForms.OfType(Of frmCompletions).FirstOrDefault(Function(x) x IsNot f AndAlso x.RequestNumber.Text = request)
        Assert.NotNull(related)
        forms.Add(related)
        f.UpdateOf.Text = "99"
        Assert.Contains("could not find request number 99", Dialogs(Of Form)(click))
    End Sub

    <Fact>
    Public Sub MultiviewActivityTimesAreEnteredInTheirDialogAndSaved()
        Dim id = NewTicket(Office)
        Dim names = {"EM Start Time", "EM End Time", "GPR Start Time", "GPR End Time", "Dimensioned Start Time", "Dimensioned End Time",
                     "Paperwork Start Time", "Paperwork End Time", "TTC Co-ordinating Start Time", "TTC Co-ordinating End Time"}
        db.Execute("INSERT IGNORE INTO tbAdmin_PrimaryDetailsCategories VALUES (8101, 'Multiview', 0); INSERT IGNORE INTO tbAdmin_ReportFieldCategories VALUES (8101, 'TEXT');" &
                   String.Concat(names.Select(Function(n, i) "INSERT IGNORE INTO tbAdmin_PrimaryDetailFields VALUES (" & (8101 + i) & ", 8101, 8101, '" & n & "', 'T" & i & "', " & i & ");")) &
                   "INSERT INTO tbCompletions_CommonDetails (PrimaryID, CommonDetailsFieldID) SELECT PrimaryID, PrimaryDetailsFieldID FROM tbCompletions_Primary, tbAdmin_PrimaryDetailFields " &
                   "WHERE PrimaryDetailCategoryID = 8101 AND AssignmentID = " & id)
        Dim f = Open(Office)
        f.tabControl_Completions.SelectedTab = f.tpCompletionDetails
        Pump(seconds:=1)
        Dim row = f.dgvCommonDetails.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(5).Value) = "EM Start Time")
        Dialogs(Of frmMultiviewTimes)(Sub() CellClick(f.dgvCommonDetails, row, 6, "CellClick", New DataGridViewCellEventArgs(6, row.Index)), fill:=Sub(d)
                                                                                                                                                   d.cbEM.Checked = True
                                                                                                                                                   d.timeEMStart.Value = New Date(2016, 1, 1, 9, 30, 0)
                                                                                                                                                   Press(d.btnOk)
                                                                                                                                               End Sub)
        f.UpdateAssignment()
        Assert.Equal("09:30 AM", db.Scalar("SELECT FieldValue FROM tbCompletions_CommonDetails JOIN tbCompletions_Primary USING (PrimaryID) WHERE CommonDetailsFieldID = 8101 AND AssignmentID = " & id))
    End Sub

    <Fact>
    Public Sub OneClickOnAnotherTicketOfTheListShowsIt()
        NewTicket(Office) : NewTicket(Office)
        Dim f = Open(Office)
        Dim grid = f.dgvNavigationSideBar
        Dim other = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) <> f.RequestNumber.Text)
        ' A user's click: Mono's grid raises CellClick from the mouse, before it moves the selection.
        Dim at = grid.GetCellDisplayRectangle(1, other.Index, False)
        For Each name In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, at.X + 5, at.Y + 5, 0)})
        Next
        Assert.Equal(CStr(other.Cells(1).Value), f.RequestNumber.Text)
    End Sub

    <Fact>
    Public Sub CreateAuxiliaryDrawingAddsTheDrawingWithoutAnErrorForm()
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError ' the program's own mode
        Dim aux As New frmAuxiliaryDrawing ' as the main menu's Create Auxiliary Drawing opens it the first time
        forms.Add(aux)
        aux.Show()
        Dim shown As String = Nothing
        Dialogs(Of VelviDex.frmBugForm)(Sub() Press(aux.cmdAddAuxiliaryDrawing), reply:="Side yard", fill:=Sub(b)
                                                                                                         shown = b.preMesg
                                                                                                         b.Close()
                                                                                                     End Sub)
        Assert.Null(shown)
    End Sub

    <Fact>
    Public Sub TheGisButtonSendsTheTicketToTheViewerThatSettingsDatNames()
        Dim id = NewTicket(Office)
        db.Execute("UPDATE tbCompletions_Assignments SET Latitude = 43.25, Longitude = -79.875 WHERE AssignmentID = " & id)
        Dim file = Path.Combine(db.Folder, "gis.dat")
        IO.File.WriteAllText(file, "<DocumentElement><ConfigValues><OptionName>GIS</OptionName><OptionValue>MultiView</OptionValue></ConfigValues></DocumentElement>")
        AppSettings = New LocalSettings(file) ' as Sub Main loads settings.dat
        db.PointSettings()
        modGV.Settings(EnumSettings.e_Kml) = 1
        Dim f = Open(Office)
        Using viewer As New IO.Pipes.NamedPipeServerStream("LACMultiViewerNamedPipe")
            Dim connected = viewer.WaitForConnectionAsync()
            Click(f, f.btnKMLMap)
            Assert.True(connected.Wait(5000))
            Assert.Equal("point,43.25,-79.875,1000," & f.PrimaryID.Text, New StreamString(viewer).ReadString())
        End Using
    End Sub

    <Fact>
    Public Sub TheGisButtonGivesUpWhenTheViewerIsNotRunning()
        NewTicket(Office)
        Dim file = Path.Combine(db.Folder, "gis.dat")
        IO.File.WriteAllText(file, "<DocumentElement><ConfigValues><OptionName>GIS</OptionName><OptionValue>MultiView</OptionValue></ConfigValues></DocumentElement>")
        AppSettings = New LocalSettings(file)
        db.PointSettings()
        modGV.Settings(EnumSettings.e_Kml) = 1
        Dim f = Open(Office)
        ' the viewer starts only well after the click, so a click that waits for it is seen, not hung
        Dim late = Threading.Tasks.Task.Delay(10000).ContinueWith(Function(t) New IO.Pipes.NamedPipeServerStream("LACMultiViewerNamedPipe"))
        Record.Exception(Sub() Click(f, f.btnKMLMap))
        Assert.False(late.IsCompleted, "the click waited for a viewer that was not running")
        late.Result.Dispose()
    End Sub
End Class
