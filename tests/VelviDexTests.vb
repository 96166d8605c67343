Imports MySql.Data.MySqlClient
Imports VelviDex

''' <summary>
''' VelviDex's jobs (V1-V34) against a MariaDB database of their own and a temporary SQLite file.
''' </summary>
<Collection("Database")>
Public Class VelviDexTests
    Private ReadOnly db As TestDatabase
    Private ReadOnly libs As String
    Private ReadOnly server As MySQLDB

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        libs = db.CreateDatabase("libs")
        db.PointSettings(libs)
        server = New MySQLDB(TestDatabase.ConnectionStringFor(libs))
        Exec("CREATE TABLE IF NOT EXISTS Items (ID INT AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(50), Qty INT NULL, Seen DATETIME NULL);" &
             "CREATE TABLE IF NOT EXISTS Items_tomb LIKE Items; DELETE FROM Items; DELETE FROM Items_tomb;" &
             "INSERT INTO Items (Name, Qty) VALUES ('a', 2), ('b', 5)")
    End Sub

    Private Sub Exec(ByVal sql As String)
        MySqlHelper.ExecuteNonQuery(TestDatabase.ConnectionStringFor(libs), sql)
    End Sub

    Private Function Scalar(ByVal sql As String) As Object
        Return MySqlHelper.ExecuteScalar(TestDatabase.ConnectionStringFor(libs), sql)
    End Function

    Friend Shared Function Caught() As Exception
        Try
            Throw New InvalidOperationException("boom")
        Catch ex As Exception
            Return ex
        End Try
    End Function

    ''' <summary>VelviDex's own My.Settings (Friend), set as a host's config section would.</summary>
    Friend Shared Function VelviDexMySettings() As Configuration.ApplicationSettingsBase
        Return GetType(Settings).Assembly.GetType("VelviDex.My.MySettings").GetProperty("Default").GetValue(Nothing)
    End Function

    Private Sub PointMySettings(Optional ByVal database As String = Nothing)
        Dim s = VelviDexMySettings()
        s("DBServer") = TestDatabase.Server : s("DBPort") = "3306" : s("DBName") = If(database, libs)
        s("DBUsername") = TestDatabase.User : s("DBPassword") = TestDatabase.Password
    End Sub

    <Fact>
    Public Sub SelectTableFillsADataTable_AndReportsSqlErrors()
        Dim table As DataTable = server.SelectTable("select * from Items order by ID")
        Assert.Equal({"a", "b"}, table.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))).ToArray())
        Dim bad As DBResult = server.SelectTable("select nope from Items")
        Assert.False(bad.success)
        Assert.Equal(2, bad.errorCode)
        Assert.Equal(2, server.SelectTable("Items", "Qty > 0").Rows.Count)
    End Sub

    <Fact>
    Public Sub SelectScalarComparesAndConverts()
        Dim sum As DBResult = server.SelectScalar("select sum(Qty) from Items")
        Assert.True(sum.success)
        Assert.True(sum = 7)
        Assert.True(sum > 6 AndAlso sum < 8 AndAlso sum <> 6)
        Assert.Equal(10, CInt(sum + 3))
        Dim count As Integer = server.SelectScalar("select count(*) from Items")
        Assert.Equal(2, count)
    End Sub

    <Fact>
    Public Sub SelectWithoutLimitGivesADataSetForSeveralStatements()
        Dim both As DataSet = server.SelectTableWithoutLimit("select * from Items; select 1")
        Assert.Equal(2, both.Tables.Count)
        Assert.Equal(2, both.Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub SelectTableOrderedSortsOnTheClient()
        Dim table = server.SelectTableOrdered("select Name from Items", "Name DESC")
        Assert.Equal("b", table.Rows(0)("Name"))
    End Sub

    <Fact>
    Public Sub NonQueryDeleteAndEmpty_ReturnFalseOnBadSql()
        Assert.True(server.ExecuteNonQuery("insert into Items (Name) values ('c')"))
        Assert.False(server.ExecuteNonQuery("insert into Nowhere values (1)"))
        Assert.True(server.Delete("Items", "Name = 'a'"))
        Assert.Equal(2L, Scalar("select count(*) from Items"))
        Assert.True(server.EmptyTable("Items"))
        Assert.Equal(0L, Scalar("select count(*) from Items"))
    End Sub

    <Fact>
    Public Sub GatheredSqlRunsAsOneBatch()
        MySQLDB.SQLGathering = True
        server.ExecuteNonQuery("insert into Items (Name) values ('c')")
        server.ExecuteNonQuery("insert into Items (Name) values ('d')")
        Assert.Equal(2L, Scalar("select count(*) from Items"))
        Assert.True(server.ExecuteAllStoredQueries())
        Assert.Equal(4L, Scalar("select count(*) from Items"))
    End Sub

    <Fact>
    Public Sub ParameterisedAndKeyedInserts()
        Dim id = server.ExecuteParameterizedNonQuery("insert into Items (Name) values (@n)", New Dictionary(Of String, Object) From {{"@n", "x"}}, True)
        Assert.Equal("x", Scalar("select Name from Items where ID = " & id))
        Assert.Equal(1L, server.ExecuteParameterizedNonQuery("update Items set Qty = @q where ID = " & id, New Dictionary(Of String, String) From {{"@q", "9"}}, False))
        Dim key = server.InsertWithNewKey("insert into Items (Name) values ('k')")
        Assert.Equal("k", Scalar("select Name from Items where ID = " & key))
    End Sub

    <Fact>
    Public Sub RowsWithNullsInsertAndUpdate()
        Dim table As DataTable = server.SelectTable("select * from Items where ID = -1")
        Dim row = table.NewRow()
        row("Name") = "n"
        Assert.True(server.InsertRow(row, "Items", "ID"))
        Dim key = server.InsertRowWIthKey(row, "Items", "ID")
        Assert.Equal(2L, Scalar("select count(*) from Items where Name = 'n' and Qty is null and Seen is null"))
        Dim stored As DataRow = server.SelectTable("Items", "ID = " & key).Rows(0)
        stored("Name") = "m"
        stored("Seen") = #3/5/2024 10:04:05 AM#
        Assert.True(server.UpdateWithRow(stored, "Items", "ID"))
        Assert.Equal(#3/5/2024 10:04:05 AM#, Scalar("select Seen from Items where Name = 'm' and Qty is null"))
    End Sub

    <Fact>
    Public Sub DeleteWithTombKeepsACopy()
        Assert.True(server.DeleteWithTomb("Items", "Name = 'a'"))
        Assert.Equal("a", Scalar("select Name from Items_tomb"))
        Assert.Equal(1L, Scalar("select count(*) from Items"))
    End Sub

    <Fact>
    Public Sub DeleteWithTombDeletesNothingWhenTheCopyFails()
        Exec("CREATE TABLE IF NOT EXISTS Untombed LIKE Items; DELETE FROM Untombed; INSERT INTO Untombed (Name) VALUES ('a')")
        Assert.False(server.DeleteWithTomb("Untombed", "Name = 'a'"))
        Assert.Equal(1L, Scalar("select count(*) from Untombed"))
    End Sub

    <Fact>
    Public Sub StoredProcedureTakesEachParameter()
        Exec("DROP PROCEDURE IF EXISTS AddUp; CREATE PROCEDURE AddUp(IN a INT, IN b INT) SELECT a + b AS Total")
        Dim result = server.StoredProcedure("AddUp", New SQLParameter("a", "2"), New SQLParameter("b", "3"))
        Assert.Equal(5L, CLng(result.Tables(0).Rows(0)("Total")))
    End Sub

    <Fact>
    Public Sub ManualOpenHoldsOneTransactionUntilClose()
        Assert.True(server.ManualOpen(True))
        server.ExecuteParameterizedNonQuery("insert into Items (Name) values (@n)", New Dictionary(Of String, Object) From {{"@n", "t"}}, False)
        Assert.True(server.ExecuteNonQuery("insert into Items (Name) values ('t')"))
        Assert.Equal(0L, Scalar("select count(*) from Items where Name = 't'"))
        Assert.True(server.ManualClose())
        Assert.Equal(2L, Scalar("select count(*) from Items where Name = 't'"))
        ' A failed open leaves no connection behind: once the database is reachable, calls work again.
        server.ConnectionString = TestDatabase.ConnectionStringFor("no_such_database")
        Assert.False(server.ManualOpen())
        server.ConnectionString = TestDatabase.ConnectionStringFor(libs)
        Assert.Equal(1L, server.ExecuteParameterizedNonQuery("insert into Items (Name) values (@n)", New Dictionary(Of String, Object) From {{"@n", "u"}}, False))
    End Sub

    <Fact>
    Public Sub DateTextIsReadBackByTheServer()
        Dim moment = #3/5/2024 7:08:09 PM#
        Assert.Equal("2024-03-05", server.ConvertDateOnly(moment))
        server.ExecuteNonQuery("update Items set Seen = '" & server.ConvertDateAndTime(moment) & "' where Name = 'a'")
        Assert.Equal(moment, Scalar("select Seen from Items where Name = 'a'"))
    End Sub

    <Fact>
    Public Sub SQLiteFileDoesEveryCall()
        Dim file = Path.Combine(db.Folder, "libs.db")
        Dim local As New SQLiteDB("Data Source=" & file & ";Version=3;")
        Assert.True(local.ExecuteNonQuery("create table if not exists Items (ID integer primary key, Name text, Qty integer, Seen datetime); delete from Items; create table if not exists Items_tomb (ID integer, Name text, Qty integer, Seen datetime)"))
        Assert.True(local.InsertWithNewKey("insert into Items (Name, Qty) values ('a', 2)") > 0)
        local.InsertWithNewKey("insert into Items (Name, Qty) values ('c', 1)")
        Dim row As DataRow = local.SelectTable("Items", "Name = 'a'").Rows(0)
        row("Name") = "b"
        Assert.True(local.UpdateWithRow(row, "Items", "ID"))
        Assert.False(local.UpdateWithRow(row, "NoSuchTable", "ID"))
        Dim result = local.SelectTable("select * from Items")
        Assert.True(result.success)
        Assert.Equal("b", local.SelectScalar("select Name from Items where Qty = 2").result)
        Assert.Equal({"c", "b"}, local.SelectTableOrdered("select Name from Items", "Name DESC").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
        Assert.True(local.DeleteWithTomb("Items", "Name = 'c'"))
        Assert.Equal(1L, local.SelectScalar("select count(*) from Items_tomb").result)
        Assert.Equal("2024-03-05 19:08:09", local.ConvertDateAndTime(#3/5/2024 7:08:09 PM#))
        ' A failed open (the file's folder is missing) leaves no connection behind: once the folder is there, calls work.
        Dim laterFolder = Path.Combine(db.Folder, "later")
        Dim later As New SQLiteDB("Data Source=" & Path.Combine(laterFolder, "later.db") & ";Version=3;")
        Assert.False(later.ManualOpen())
        Directory.CreateDirectory(laterFolder)
        Assert.True(later.ExecuteNonQuery("create table Items (Name text)"))
        ' A commit the file refuses while another connection reads it (busy) is not shown as saved.
        Dim busyFile = Path.Combine(db.Folder, "busy.db")
        Dim busy As New SQLiteDB("Data Source=" & busyFile & ";Version=3;Default Timeout=1;")
        Assert.True(busy.ExecuteNonQuery("create table if not exists Items (Name text)"))
        Using reader As New Data.SQLite.SQLiteConnection("Data Source=" & busyFile & ";Version=3;"), read As New Data.SQLite.SQLiteCommand("begin; select count(*) from Items", reader)
            reader.Open()
            read.ExecuteScalar()
            Assert.True(busy.ManualOpen(True))
            Assert.True(busy.ExecuteNonQuery("insert into Items values ('d')"))
            Assert.False(busy.ManualClose())
        End Using
    End Sub

    <Fact>
    Public Sub SQLiteDeleteWithTombDeletesNothingWhenTheCopyFails()
        Dim local As New SQLiteDB("Data Source=" & Path.Combine(db.Folder, "libs.db") & ";Version=3;")
        Assert.True(local.ExecuteNonQuery("create table if not exists Untombed (ID integer primary key, Name text); delete from Untombed; insert into Untombed (Name) values ('a')"))
        Assert.False(local.DeleteWithTomb("Untombed", "Name = 'a'"))
        Assert.Equal(1L, local.SelectScalar("select count(*) from Untombed").result)
    End Sub

    <Fact>
    Public Sub DocumentsAreStoredCompressedAndReadBack()
        Exec("CREATE TABLE IF NOT EXISTS Docs (ID INT, File LONGBLOB); DELETE FROM Docs")
        Dim content = Text.Encoding.UTF8.GetBytes(New String("z"c, 5000))
        Dim files As New DBFile()
        Assert.True(files.StoreFile(content, "insert into Docs (ID, File) values (1, ?File)", "Docs"))
        Assert.True(CType(Scalar("select File from Docs"), Byte()).Length < content.Length)
        Assert.Equal(content, files.RetrieveFile("select File from Docs where ID = 1"))
        Dim copy = Path.Combine(db.Folder, "libs.doc")
        Assert.True(files.RetrieveFile(copy, "select File from Docs where ID = 1"))
        Assert.True(files.StoreFile(copy, "insert into Docs (ID, File) values (2, ?File)", "Docs"))
        Assert.Equal(content, files.RetrieveFile("select File from Docs where ID = 2"))
    End Sub

    <Fact>
    Public Sub SettingsSaveAndLoadEveryOption()
        Dim file = Path.Combine(db.Folder, "libs.settings.xml")
        Dim saved = db.PointSettings(libs, file)
        Settings.Company = "Acme"
        Assert.True(saved.Save())
        Settings.Company = "other"
        Assert.True(New Settings().Load(file))
        Assert.Equal("Acme", CStr(Settings.Company))
        Assert.Equal(libs, CStr(Settings.DBName))
        db.PointSettings(libs)
    End Sub

    <Fact>
    Public Sub NewVersionIsFoundForABuildVersion()
        Exec("CREATE TABLE IF NOT EXISTS AutoUpdate (ID INT AUTO_INCREMENT PRIMARY KEY, ApplicationId INT, VersionNumber VARCHAR(20), Patch LONGBLOB); DELETE FROM AutoUpdate;" &
             "INSERT INTO AutoUpdate (ApplicationId, VersionNumber, Patch) VALUES (1, '1.0.1', 'zip')")
        Assert.True(New AutoUpdate().NewVersionAvailable("1.0.0+4bc3a904c4539fcc"))
        Assert.False(New AutoUpdate().NewVersionAvailable("1.0.1"))
    End Sub

    <Fact>
    Public Sub UpdateMeDownloadsThePatchAndStartsPatchControl()
        Exec("CREATE TABLE IF NOT EXISTS AutoUpdate (ID INT AUTO_INCREMENT PRIMARY KEY, ApplicationId INT, VersionNumber VARCHAR(20), Patch LONGBLOB); DELETE FROM AutoUpdate;" &
             "INSERT INTO AutoUpdate (ApplicationId, VersionNumber, Patch) VALUES (1, '1.0.1', 'zip'), (1, '1.0.2', 'zap')")
        Dim folder = Directory.CreateDirectory(Path.Combine(db.Folder, "update")).FullName
        File.Copy(GetType(MarkerProgram).Assembly.Location, Path.Combine(folder, "PatchControl.exe"), True)
        Assert.True(New AutoUpdate().UpdateMe(folder, "1.0.0", False))
        Assert.Equal("zip", File.ReadAllText(Path.Combine(folder, "Patch1.zip")))
        Assert.Equal("zap", File.ReadAllText(Path.Combine(folder, "Patch2.zip")))
        Dim ran = Path.Combine(folder, "ran.txt")
        For i = 1 To 100
            If File.Exists(ran) Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Dim args = File.ReadAllText(ran).Trim().Split(" "c)
        Assert.Equal({"PatchControl.exe", CStr(Process.GetCurrentProcess().Id), "2"}, args.Take(3).ToArray())
        Assert.Equal({"False", "1.0.2"}, args.Skip(4).ToArray())
    End Sub

    <Fact>
    Public Sub ActivationRefusesAnUnknownCompanyCode()
        Exec("CREATE TABLE IF NOT EXISTS CompanyCodes (CompanyID INT, Code VARCHAR(50), Licenses INT);" &
             "CREATE TABLE IF NOT EXISTS ActiveComputers (ComputerID INT AUTO_INCREMENT PRIMARY KEY, CompanyID INT, ComputerSignature VARCHAR(255))")
        Dim refused, active As Boolean
        Dim form As ActivationForm = Nothing
        WhenShown(Of ActivationForm)(Sub(f)
                                         form = f
                                         f.Controls.Find("TextBox1", True)(0).Text = "NO-SUCH-CODE"
                                         WhenShown(Of Form)(Sub(box)
                                                                refused = True
                                                                box.Close()
                                                            End Sub, Sub() CType(f.Controls.Find("btnSubmit", True)(0), Button).PerformClick(), "MessageBoxForm")
                                         CType(f.Controls.Find("btnExit", True)(0), Button).PerformClick()
                                     End Sub, Sub() active = Activation.isActive())
        form.Dispose()
        Assert.True(refused)
        Assert.False(active)
        Assert.Equal(0L, Scalar("select count(*) from ActiveComputers"))
    End Sub

    <Fact>
    Public Sub RegistrationRefusesACodeItCannotMatch()
        CodeConstructionTools.DebugMode = CodeConstructionTools.DebugModeTypes.runSilent
        Try
            Assert.False(New Registration().IsValid(""))
            Assert.False(New Registration().IsValid("0123456789"))
        Finally
            CodeConstructionTools.DebugMode = CodeConstructionTools.DebugModeTypes.reportError
        End Try
    End Sub

    <Fact>
    Public Sub CheckMeRegistersThePcOnceThenLogsLogins()
        Exec("CREATE TABLE IF NOT EXISTS tbLogin_Computers (ComputerID INT AUTO_INCREMENT PRIMARY KEY, UserID INT, VolumeSerial VARCHAR(255), LastLogin DATETIME);" &
             "CREATE TABLE IF NOT EXISTS tbLogin_Login (ComputerID INT, UserID INT)")
        PointMySettings()
        VelviDexMySettings()("ComputerID") = ""
        RegistrationCheck.CheckMe(7)
        Dim id = Scalar("select ComputerID from tbLogin_Computers where UserID = 7")
        Dim reread = Activator.CreateInstance(VelviDexMySettings().GetType())
        Assert.Equal(CStr(id), reread("ComputerID"))
        RegistrationCheck.CheckMe(7)
        Assert.Equal(1L, Scalar("select count(*) from tbLogin_Computers"))
        Assert.Equal(id, Scalar("select ComputerID from tbLogin_Login where UserID = 7"))
    End Sub

    <Fact>
    Public Sub ReportErrorShowsTheBugFormAndLogsTheRecord()
        Dim folder = Directory.CreateDirectory(Path.Combine(db.Folder, "bug")).FullName
        File.Delete(Path.Combine(folder, "Errors.log"))
        CodeConstructionTools.ApplicationStartupPath = folder
        CodeConstructionTools.UserID = 42
        Dim shown As String = ""
        Try
            WhenShown(Of frmBugForm)(Sub(f)
                                         shown = f.Text & "/" & f.Controls.Find("txtErrorText", True)(0).Text
                                         f.Controls.Find("txtComments", True)(0).Text = "it|broke"
                                         f.Close()
                                     End Sub,
                                     Sub() CodeConstructionTools.ReportError(Caught(), "pre|mesg", "Title"))
        Finally
            CodeConstructionTools.ApplicationStartupPath = ""
            CodeConstructionTools.UserID = 0
        End Try
        Assert.StartsWith("Title/boom", shown)
        Dim record = File.ReadAllText(Path.Combine(folder, "Errors.log")).Split("|"c)
        Assert.Equal(6, record.Length)
        Assert.True(IsDate(record(0)))
        Assert.Equal({"premesg", "42"}, record.Skip(1).Take(2).ToArray())
        Assert.Contains("Caught", record(3))
        Assert.Equal({"itbroke", ""}, record.Skip(4).ToArray())
    End Sub

    <Fact>
    Public Sub DisplayErrorGoesToTheChosenNotifier()
        Dim log = Path.Combine(db.Folder, "display.log")
        File.Delete(log)
        CodeConstructionTools.ChangeNotification(New NotifyLog(log))
        Try
            CodeConstructionTools.DisplayError(Caught(), "while saving")
        Finally
            CodeConstructionTools.ChangeNotification(NotificationFactory.getNotifyMsgBox())
        End Try
        Dim text = File.ReadAllText(log)
        Assert.Contains("|while saving", text)
        Assert.Contains("boom", text)
    End Sub

    <Fact>
    Public Sub VelviDexErrorFansOutToACollection()
        Dim logs = {Path.Combine(db.Folder, "1.log"), Path.Combine(db.Folder, "2.log")}
        Dim notifiers As New Collection
        For Each log In logs
            File.Delete(log)
            notifiers.Add(New NotifyLog(log))
        Next
        VelviDexError.ChangeNotification(NotificationFactory.getNotifyCollection(notifiers))
        Try
            VelviDexError.DisplayError(Caught())
        Finally
            VelviDexError.ChangeNotification(New NotifyMsgBox())
        End Try
        Assert.All(logs, Sub(log) Assert.Contains("boom", File.ReadAllText(log)))
    End Sub

    <Fact>
    Public Sub MsgBoxNotifierShowsTheMessage()
        Dim caption As String = Nothing
        WhenShown(Of Form)(Sub(box)
                               caption = box.Text
                               box.Close()
                           End Sub, Sub() NotificationFactory.getNotifyMsgBox().Notify("copied"), "MessageBoxForm")
        Assert.Equal("Title", caption)
    End Sub

    <Fact>
    Public Sub ListBoxNotifiersAddTimedColouredLines()
        Using form As New Form()
            Dim list As New ColourListbox()
            form.Controls.Add(list)
            NotificationFactory.getNotifyColourListbox(list, Drawing.Brushes.Red).Notify("copied")
            NotificationFactory.getNotifyListbox(list).Notify("done")
            Assert.EndsWith(" | copied", list.Items(0).text)
            Assert.Same(Drawing.Brushes.Red, list.Items(0).colour)
            Assert.EndsWith(" | done", list.Items(1).ToString())
            ' The list box's own items are the ones it paints, each line in its brush.
            Assert.Equal(2, CType(list, ListBox).Items.Count)
            Using shot As New Drawing.Bitmap(list.Width, list.Height)
                list.DrawToBitmap(shot, list.ClientRectangle)
                Assert.Contains(Drawing.Color.Red.ToArgb(), From x In Enumerable.Range(0, shot.Width) From y In Enumerable.Range(0, list.ItemHeight) Select shot.GetPixel(x, y).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EmailNotifierSendsTheMessageOverSmtp()
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim received As New Text.StringBuilder()
        Dim smtp As New Threading.Thread(Sub()
                                             Using client = listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream()), writer As New StreamWriter(client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                                                 writer.WriteLine("220 test")
                                                 Dim inData As Boolean
                                                 Do
                                                     Dim line = reader.ReadLine()
                                                     If line Is Nothing Then Exit Do
                                                     received.AppendLine(line)
                                                     If inData Then
                                                         If line = "." Then inData = False : writer.WriteLine("250 queued")
                                                     ElseIf line.StartsWith("EHLO") Then
                                                         writer.WriteLine("250-test") : writer.WriteLine("250 AUTH PLAIN")
                                                     ElseIf line.StartsWith("AUTH") Then
                                                         writer.WriteLine("235 ok")
                                                     ElseIf line = "DATA" Then
                                                         inData = True : writer.WriteLine("354 go")
                                                     ElseIf line = "QUIT" Then
                                                         writer.WriteLine("221 bye") : Exit Do
                                                     Else
                                                         writer.WriteLine("250 ok")
                                                     End If
                                                 Loop
                                             End Using
                                         End Sub)
        smtp.Start()
        Dim settings = VelviDexMySettings()
        settings("EmailSMTPServer") = "127.0.0.1" : settings("EmailSMTPPort") = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        settings("EmailFromAddress") = "ftp@example.com" : settings("EmailUsername") = "ftp" : settings("EmailPassword") = "secret"
        NotificationFactory.getNotifyEmail(New Collection From {"office@example.com"}, "Downloads").Notify("3 tickets downloaded")
        smtp.Join(10000)
        listener.Stop()
        Dim mail = received.ToString()
        Assert.Contains("RCPT TO:<office@example.com>", mail)
        Assert.Contains("Subject: Downloads", mail)
        Assert.Contains("3 tickets downloaded", mail)
    End Sub

    <Fact>
    Public Sub DownloadNotifiersWriteTheirRows()
        db.LoadSchema()
        PointMySettings(db.Name)
        NotificationFactory.getNotifyDownload(3).Notify("a.xml")
        NotificationFactory.getNotifyFTPProcess(3, 1001, 2).Notify("b.xml")
        WhenShown(Of Form)(Sub(box) box.Close(), Sub() NotificationFactory.getNotifyImageDL(1001).Notify("c.jpg"), "MessageBoxForm")
        Assert.Equal(1, db.Scalar("select Status from tbFTPDownload where Filename = 'a.xml' and FileTypeID = 3"))
        Assert.Equal(2, db.Scalar("select Status from tbFTPDownload where Filename = 'b.xml' and RequestNumber = 1001 and CallTypeID = 2"))
        Assert.Equal("OOC Document for <1001>", db.Scalar("select Description from tbCompletions_Documents where FileName = 'c.jpg' and RequestNumber = 1001"))
    End Sub

    <Fact>
    Public Sub SelectScalarOfAColumnGivesItsValue()
        Dim local As New SQLiteDB("Data Source=" & Path.Combine(db.Folder, "scalar.db") & ";Version=3;")
        local.ExecuteNonQuery("create table if not exists Items (Name text, Qty integer); delete from Items; insert into Items values ('c', 3)")
        Assert.Equal("a", CStr(server.SelectScalar("Items", "Name", "Qty = 2")))
        Assert.Equal("c", CStr(local.SelectScalar("Items", "Name", "Qty = 3")))
    End Sub

    <Fact>
    Public Sub SQLiteWritesNullCellsAsNull()
        Dim local As New SQLiteDB("Data Source=" & Path.Combine(db.Folder, "nulls.db") & ";Version=3;")
        local.ExecuteNonQuery("create table if not exists Items (ID integer primary key, Name text, Qty integer, Seen datetime); delete from Items")
        ' Server rows whose Seen is NULL, copied down as a locator's download copies them.
        Dim copied As DataTable = server.SelectTable("select * from Items")
        For Each row As DataRow In copied.Rows
            Assert.True(local.InsertRow(row, "Items"))
        Next
        Assert.True(local.InsertRowWIthKey(server.SelectTable("Items", "Name = 'a'").Rows(0), "Items", "ID") > 0)
        Dim stored As DataRow = local.SelectTable("Items", "Name = 'b'").Rows(0)
        stored("Qty") = DBNull.Value
        Assert.True(local.UpdateWithRow(stored, "Items", "ID"))
        Assert.Equal(3, CType(local.SelectTable("select * from Items"), DataTable).Rows.Count)
        Assert.Equal(3L, local.SelectScalar("select count(*) from Items where Seen is null").result)
        Assert.Equal(1L, local.SelectScalar("select count(*) from Items where Qty is null").result)
    End Sub

    <Fact>
    Public Sub TimeLoggerShowsASyncedLogThatHasNoComments()
        db.LoadSchema()
        Torrivex.cnnServerConnection = New MySQLDB(db.ConnectionString)
        Torrivex.cnn = Torrivex.cnnServerConnection
        Torrivex.LocalTimeDB = New SQLiteDB("Data Source=" & Path.Combine(db.Folder, "v37.db") & ";Version=3;")
        Torrivex.LocalTimeDB.ExecuteNonQuery(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "timelog.sql")))
        Torrivex.UserID = 9401
        ' A travel log as frmTravelAssign writes it: no Comments.
        db.Execute("INSERT INTO TimeLogs (StartDate, EndDate, Title, RequestNumber, UserID) VALUES (CURDATE() + INTERVAL 9 HOUR, CURDATE() + INTERVAL 10 HOUR, 'TRAVEL', '0', 9401)")
        Assert.True(Torrivex.DownloadTimeLogDB())
        Dim errorShown As Boolean
        Using logger As New Torrivex.frmTimeLogger
            WhenShown(Of Form)(Sub(box)
                                   errorShown = True
                                   box.Close()
                               End Sub, Sub() logger.Show(), "MessageBoxForm")
            Assert.False(errorShown)
            Assert.Equal("TRAVEL", CType(logger.FlowLayoutPanel1.Controls(0), Torrivex.Day).TimeContainer.Controls.OfType(Of Torrivex.TimeLog).Single().Title)
        End Using
    End Sub
End Class
