Imports Torrivex

''' <summary>
''' Torrivex's start, login, main menu, options and the password change, through the program's own forms.
''' </summary>
<Collection("Database")>
Public Class StartMenuTests
    Private ReadOnly db As TestDatabase

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        db.LoadSchema()
        db.PointSettings()
        VelviDex.Settings.DBLocalServer = "\" & db.Name & ".db"
        ServerConnectionString = GetConnectionString(2)
        DocumentsConnectionString = GetConnectionString(3)
        cnnServerConnection = New VelviDex.MySQLDB(ServerConnectionString)
        ConnectedToServer = True
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.runSilent
        db.Execute("INSERT IGNORE INTO tbLogin_Users (UserID, UserCategoryID, FirstName, LastName, Password, FirstLog) VALUES " &
                   "(9401, 4, 'Sue', 'Supervisor', MD5('Super4pass'), 0), (9402, 4, 'Fred', 'Firsttime', MD5('Start4pass'), 1), (9409, 9, 'Ned', 'Nobody', MD5('Nobody9pass'), 0);" &
                   "INSERT IGNORE INTO tbAdmin_Holidays (Name, HolidayDate) VALUES ('New Year', MAKEDATE(YEAR(NOW()) + 1, 1))")
    End Sub

    Private Function UserRow(ByVal id As Integer) As DataRow
        Return CType(cnnServerConnection.SelectTable("select * from tbLogin_Users where UserID = " & id, True, False), DataTable).Rows(0)
    End Function

    ''' <summary>Runs action, closing the announcements popup and any MsgBox it raises; returns the popup's text and the MsgBox titles.</summary>
    Private Shared Function Answering(ByVal action As Action) As String
        Dim seen As String = ""
        WhenShown(Of frmPopupMesg)(Sub(p)
                                       seen &= p.TextBox1.Text
                                       p.cmdExit.PerformClick()
                                   End Sub,
            Sub() WhenShown(Of Form)(Sub(box)
                                         seen &= box.Text
                                         box.Close()
                                     End Sub, action, "MessageBoxForm"))
        Return seen
    End Function

    Private Function LogIn(ByVal id As Integer, ByVal password As String) As String
        Dim form As New frmLogin
        form.Show()
        Pick(form.cbUsers, id)
        form.txtPassword.Text = password
        Return Answering(Sub() form.cmdLogin.PerformClick())
    End Function

    Private Shared Sub CloseAll()
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    Private Shared Function VisibleButtons(ByVal menu As Form) As String
        Return String.Join(",", menu.Controls.OfType(Of Button).Where(Function(b) b.Visible AndAlso b.Text.Length > 7).Select(Function(b) b.Text).OrderBy(Function(t) t))
    End Function

    <Fact>
    Public Sub StartReachesTheServerAndRefusesAWrongOne()
        Assert.True(modStartup_ConnectToServerDatabase())
        ServerConnectionString = ServerConnectionString.Replace(db.Name, db.Name & "_missing")
        Assert.False(modStartup_ConnectToServerDatabase())
        ServerConnectionString = GetConnectionString(2)
    End Sub

    <Fact>
    Public Sub LoginSetsTheUserRemembersItAndShowsTheMenu()
        Try
            LogIn(9401, "Super4pass")
            Assert.Equal(9401, UserID)
            Assert.Equal("Sue Supervisor", UserName)
            Assert.Equal(4, UserCategoryID)
            Assert.Equal(9401, VelviDex.CodeConstructionTools.UserID)
            Assert.True(frmMain.DefInstance.Visible)
            Assert.Equal("9401", XDocument.Load(Application.StartupPath & "\localSettings.dat").Root.Element("ConfigValues").Element("OptionValue").Value)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub WrongPasswordAndUnknownCategoryAreRefused()
        Dim login As New frmLogin
        Settings(12) = 1
        Assert.Equal("", login.CheckLogin(UserRow(9401), "Super4pass"))
        Assert.Equal("The password is incorrect.", login.CheckLogin(UserRow(9401), "super4pass"))
        Assert.Equal("This user's category gives no access to the system.", login.CheckLogin(UserRow(9409), "Nobody9pass"))
        Settings(12) = 0
        Assert.Equal("The password is incorrect.", login.CheckLogin(UserRow(9401), "Super4pass"))
    End Sub

    <Fact>
    Public Sub EachCategorySeesItsOwnButtons()
        Settings.Clear()
        Settings(12) = 1 : Settings(34) = 1 : Settings(54) = 1
        Dim expected As New Dictionary(Of Integer, String) From {
            {1, "Change Password,Create Auxiliary Drawing,Download Assignments,Self Assign Emergency,Sync Time Logs,Time Logger"},
            {4, "Announcements,Appointments,Change Password,Enter Completions,Good Night Reports,Route Sheet,View Reports"},
            {5, "Adjust System Options,Announcements,Change Password,Erase Local Database,Maintenance Module,Refresh System Data"},
            {6, "Announcements,Appointments,Enter Completions,Good Night Reports,Holiday Tracker,Route Sheet,User Manager,View Reports"}}
        For Each category In expected.Keys
            UserID = 9401 : UserCategoryID = category
            cnn = New VelviDex.SQLiteDB(GetConnectionString(1))
            Dim menu = frmMain.DefInstance
            Try
                Answering(Sub() menu.Show())
                Assert.Equal(expected(category), VisibleButtons(menu))
            Finally
                menu.Dispose()
            End Try
        Next
    End Sub

    <Fact>
    Public Sub FirstLoginOpensThePasswordChangeInsteadOfTheMenu()
        Try
            Assert.Contains("FIRST LOG IN", LogIn(9402, "Start4pass"))
            Dim change = Application.OpenForms.OfType(Of frmPasswordManager).Single()
            Assert.False(change.cmdCancel.Enabled)
            Assert.False(frmMain.DefInstance.Visible)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub ChangedPasswordIsSavedHashedAndTheMenuComesBack()
        Try
            LogIn(9401, "Super4pass")
            frmMain.DefInstance.cmdChangePassword.PerformClick()
            Dim change = Application.OpenForms.OfType(Of frmPasswordManager).Single()
            change.Password.Text = "Changed4pass"
            change.Password2.Text = "Changed4pass"
            Assert.Contains("OPERATION COMPLETED", Answering(Sub() change.cmdSave.PerformClick()))
            Assert.Equal("1", CStr(db.Scalar("SELECT Password = MD5('Changed4pass') FROM tbLogin_Users WHERE UserID = 9401")))
            Assert.Single(Application.OpenForms.OfType(Of frmMain).Where(Function(m) m.Visible))
        Finally
            db.Execute("UPDATE tbLogin_Users SET Password = MD5('Super4pass') WHERE UserID = 9401")
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub TodaysAnnouncementsForTheCategoryPopUpAtLogin()
        db.Execute("INSERT INTO tbAdmin_Announcements (StartDate, EndDate, Message, UserCategoryID) VALUES (CURDATE(), CURDATE(), 'Supervisors: meeting at nine', 4), (CURDATE(), CURDATE(), 'Locators only', 1)")
        Try
            Dim shown = LogIn(9401, "Super4pass")
            Assert.Contains(") Supervisors: meeting at nine", shown)
            Assert.DoesNotContain("Locators only", shown)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsSaveTheDatabaseSettingsToTheLoadedFile()
        Dim file = IO.Path.Combine(db.Folder, "settings.dat")
        AppSettings = New LocalSettings(file)
        db.PointSettings()
        Dim options = frmOptions.DefInstance
        Try
            options.Show()
            options.Controls("DocumentsDBName").Text = "elsewhere"
            options.cmdSave.PerformClick()
            Assert.True(options.WasDatabaseDocsChanged)
            Assert.False(options.WasDatabaseChanged)
            Assert.Contains("<OptionValue>elsewhere</OptionValue>", IO.File.ReadAllText(file))
        Finally
            options.Dispose()
            db.PointSettings()
        End Try
    End Sub

    <Fact>
    Public Sub LogOffShowsTheLoginAgainWithoutThePassword()
        Try
            LogIn(9401, "Super4pass")
            Dim menu = frmMain.DefInstance
            menu.cmdLogOff.PerformClick()
            Assert.True(menu.IsDisposed)
            Assert.True(frmLogin.DefInstance.Visible)
            Assert.Equal("", frmLogin.DefInstance.txtPassword.Text)
        Finally
            frmLogin.DefInstance.Hide()
            CloseAll()
        End Try
    End Sub

    ''' <summary>A click as the mouse gives it: posted to the window, so it runs from the application's message loop.</summary>
    Private Shared Sub UserClick(ByVal target As Control)
        Dim msg = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
        Dim post = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public, Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
        post.Invoke(Nothing, {target.Handle, [Enum].ToObject(msg, &H201), New IntPtr(1), New IntPtr(5 << 16 Or 5)}) ' WM_LBUTTONDOWN
        post.Invoke(Nothing, {target.Handle, [Enum].ToObject(msg, &H202), IntPtr.Zero, New IntPtr(5 << 16 Or 5)}) ' WM_LBUTTONUP
    End Sub

    <Fact>
    Public Sub AMistakeAHandlerLetsThroughShowsTheErrorFormAndTheProgramCarriesOn()
        ' Sub Main reads settings.dat beside the program, here the test runner.
        Dim saved = db.PointSettings(file:=IO.Path.Combine(Application.StartupPath, "settings.dat"))
        VelviDex.Settings.DBLocalServer = "\" & db.Name & ".db"
        saved.Save()
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError ' the program's own mode
        Dim shown As String = Nothing, carriedOn As Boolean, stage As Integer, tabs As frmTimeLogTabs = Nothing
        Dim start As New Timer With {.Interval = 500}
        AddHandler start.Tick, Sub()
                                   Dim bug = Application.OpenForms.OfType(Of VelviDex.frmBugForm).FirstOrDefault()
                                   If bug IsNot Nothing Then
                                       shown = bug.preMesg
                                       bug.Close()
                                       Return
                                   End If
                                   stage += 1
                                   If stage = 1 Then
                                       start.Stop()
                                       Dim login = frmLogin.DefInstance
                                       Pick(login.cbUsers, 9401)
                                       login.txtPassword.Text = "Super4pass"
                                       Answering(Sub() login.cmdLogin.PerformClick())
                                       tabs = New frmTimeLogTabs ' as the dispatch overview opens it
                                       tabs.Show()
                                       tabs.dgvUnassignedTravel.ClearSelection()
                                       AddHandler tabs.btnTravelAssign.Click, Sub() Throw New InvalidOperationException("a mistake in a click handler")
                                       UserClick(tabs.btnTravelAssign) ' a handler that throws, run from Application.Run's loop
                                       start.Start()
                                   ElseIf stage = 4 Then
                                       carriedOn = tabs.Visible AndAlso frmMain.DefInstance.Visible
                                       CloseAll() ' the login form too, which ends Application.Run
                                   End If
                               End Sub
        Try
            start.Start()
            modStartup.Main()
        Finally
            start.Dispose()
            CloseAll()
            For Each name In {"settings.dat", "settings.xsd", "Errors.log"}
                IO.File.Delete(IO.Path.Combine(Application.StartupPath, name))
            Next
        End Try
        Assert.Equal("System was unable to complete the operation", shown)
        Assert.True(carriedOn)
    End Sub
End Class
