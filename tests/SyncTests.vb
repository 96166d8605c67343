Imports Torrivex

''' <summary>
''' The locator's download and upload and the administrator's local-database buttons: each
''' test clicks the main menu's button as the user would and reads the local SQLite and the server.
''' </summary>
<Collection("Database")>
Public Class SyncTests
    Implements IDisposable
    Private ReadOnly db As TestDatabase
    Private Const Locator As Integer = 8501, Admin As Integer = 8502
    Private ReadOnly LocalFile As String = Application.StartupPath & "\sync_test.db"
    Private menu As frmMain

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        db.LoadSchema()
        db.PointSettings()
        VelviDex.Settings.DBLocalServer = "\sync_test.db"
        ServerConnectionString = GetConnectionString(2)
        DocumentsConnectionString = GetConnectionString(3)
        cnnServerConnection = New VelviDex.MySQLDB(ServerConnectionString)
        cnnDocConnection = New VelviDex.MySQLDB(DocumentsConnectionString)
        modGV.Settings.Clear()
        firstLogIn = False
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.runSilent
        db.Execute("INSERT IGNORE INTO tbLogin_Users (UserID, UserCategoryID, FirstName, LastName, FirstLog) VALUES (8501, 1, 'Sam', 'Synclocator', 0), (8502, 5, 'Ada', 'Syncadmin', 0);" &
                   "REPLACE INTO tbAdmin_Excavators (ExcavatorID, ExcavatorName) VALUES (8501, 'SYNC DIGGING');" &
                   "INSERT INTO tbAdmin_UtilityPolygons (PolygonCode, UtilityID) SELECT 'SYNC01', 7 FROM DUAL WHERE NOT EXISTS (SELECT * FROM tbAdmin_UtilityPolygons WHERE PolygonCode = 'SYNC01');" &
                   "UPDATE tbCompletions_Assignments SET CurrentLocatorID = 8599 WHERE CurrentLocatorID IN (0, 8501) AND email = 'sync@dig.example'")
        File.Delete(LocalFile)
        cnn = New VelviDex.SQLiteDB(GetConnectionString(1))
        Directory.CreateDirectory(Application.StartupPath & "\Documents") ' as Sub Main does
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If menu IsNot Nothing Then menu.Dispose()
        Data.SQLite.SQLiteConnection.ClearAllPools()
        File.Delete(LocalFile)
        ' The upload's copies of the local database (ArchiveLocalDB) and the folder made below.
        If Directory.Exists(Application.StartupPath & "\Databases") Then Array.ForEach(Directory.GetDirectories(Application.StartupPath & "\Databases", " *"), Sub(d) Directory.Delete(d, True))
        If Directory.GetFileSystemEntries(Application.StartupPath & "\Documents").Length = 0 Then Directory.Delete(Application.StartupPath & "\Documents")
    End Sub

    ''' <summary>A ticket dispatched to the locator, with the Bell polygon; returns its AssignmentID.</summary>
    Private Function NewTicket() As Long
        db.Execute("INSERT INTO tbCompletions_Assignments (RequestNumber, CurrentLocatorID, CallTypeID, LocateTypeID, LocateStatusID, ExcavatorID, " &
                   "EntryDate, ExcavationDate, email) VALUES (FLOOR(RAND() * 90000000), 8501, 7, 1, 17, 8501, NOW(), NOW() + INTERVAL 2 DAY, 'sync@dig.example');" &
                   "INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID, PolygonCode) VALUES (LAST_INSERT_ID(), 'SYNC01')")
        Return CLng(db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments"))
    End Function

    Private Function Local(ByVal sql As String) As Object
        Return CType(cnn.SelectScalar(sql, True, False), VelviDex.DBResult).result
    End Function

    ''' <summary>The main menu as the login opens it for user.</summary>
    Private Function OpenMenu(ByVal user As Integer, ByVal category As Integer) As frmMain
        If menu IsNot Nothing Then menu.Dispose()
        UserID = user : UserCategoryID = category : UserName = "Test User"
        menu = frmMain.DefInstance
        WhenShown(Of frmPopupMesg)(Sub(p) p.Close(), Sub() menu.Show())
        Return menu
    End Function

    ''' <summary>Clicks button, answering every MsgBox with answer, until done (or 60 s); returns the MsgBox texts.</summary>
    Private Shared Function Click(ByVal button As Button, Optional ByVal answer As String = "OK", Optional ByVal done As Func(Of Boolean) = Nothing) As String
        Dim texts As New Text.StringBuilder
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each box In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm").ToList()
                                       texts.Append(String.Join(" ", box.Controls.Cast(Of Control).Select(Function(c) c.Text)) & "|")
                                       box.Controls.OfType(Of Button).First(Function(b) b.Text = answer OrElse b.Text = "OK").PerformClick()
                                   Next
                               End Sub
        timer.Start()
        Try
            button.PerformClick()
            Dim stopAt = Now.AddSeconds(60)
            Do
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop Until Now > stopAt OrElse done Is Nothing OrElse done()
        Finally
            timer.Dispose()
        End Try
        Return texts.ToString()
    End Function

    ''' <summary>The locator's full download, clicked on a fresh menu.</summary>
    Private Sub Download()
        Dim m = OpenMenu(Locator, 1)
        Assert.True(m.cmdDownloadAssignments.Visible)
        Click(m.cmdDownloadAssignments, done:=Function() m.txtServerConnectionStatus.Text.StartsWith("After the download") OrElse m.txtServerConnectionStatus.Text.StartsWith("Download Failed"))
        Assert.StartsWith("After the download", m.txtServerConnectionStatus.Text)
    End Sub

    <Fact>
    Public Sub DownloadBuildsTheLocalDatabaseInServerOrderAndCopiesTheLocatorsTickets()
        Dim first = NewTicket(), second = NewTicket()
        Dim map = Path.Combine(db.Folder, "map.pdf")
        File.WriteAllText(map, "map")
        Call New VelviDex.DBFile().StoreFile(map, "INSERT INTO tbCompletions_Documents (AssignmentID, FileName, DocumentTypeID, File) VALUES (" & first & ", 'map.pdf', 1, ?File)", "tbCompletions_Documents")
        Download()
        Assert.Contains("total of 2 assignments", menu.txtServerConnectionStatus.Text)
        Assert.Equal(2L, Local("select count(*) from tbCompletions_Assignments where AssignmentID in (" & first & "," & second & ")"))
        ' The primary, its Bell auxiliary and that utility's billing rows were made on the server and copied down.
        Assert.Equal(6L, Local("select count(*) from tbCompletions_Billing join tbCompletions_AuxiliaryDetails using (AuxiliaryDetailID) join tbCompletions_Primary using (PrimaryID) where UtilityID = 7"))
        Assert.Equal("SYNC DIGGING", Local("select ExcavatorName from tbAdmin_Excavators where ExcavatorID = 8501"))
        Assert.Equal(CLng(db.Scalar("select count(*) from tbAdmin_CallType")), Local("select count(*) from tbAdmin_CallType"))
        Dim serverOrder = String.Join(",", CType(MySql.Data.MySqlClient.MySqlHelper.ExecuteDataset(db.ConnectionString, "select COLUMN_NAME from information_schema.COLUMNS where TABLE_SCHEMA = database() " &
            "and TABLE_NAME = 'tbCompletions_Assignments' order by ORDINAL_POSITION").Tables(0), DataTable).Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        Assert.Equal(serverOrder, String.Join(",", CType(cnn.SelectTable("pragma table_info(tbCompletions_Assignments)", True, False), DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("name"))))
        Assert.Equal("File", CType(cnn.SelectTable("pragma table_info(tbCompletions_Documents)", True, False), DataTable).Rows.Cast(Of DataRow).Last()("name"))
        Assert.Equal("map.pdf", Local("select FileName from tbCompletions_Documents where AssignmentID = " & first))
        Assert.True(CLng(db.Scalar("select count(*) from tbTracking_Downloads where UserID = 8501")) > 0)
    End Sub

    <Fact>
    Public Sub CancelledDownloadLeavesNoHalfCopiedDatabase()
        NewTicket()
        Dim m = OpenMenu(Locator, 1)
        Click(m.cmdDownloadAssignments, done:=Function() True)
        Click(m.cmdCancelDownload, done:=Function() m.txtServerConnectionStatus.Text = "Download Cancelled.")
        Assert.Equal("Download Cancelled.", m.txtServerConnectionStatus.Text)
        Assert.Equal(0L, Local("select count(*) from sqlite_master where name = 'tbCompletions_Assignments'"))
    End Sub

    <Fact>
    Public Sub DownloadInTheFieldAddsTheNewTicketAndKeepsTheWorkHeld()
        Dim first = NewTicket(), second = NewTicket()
        Download()
        cnn.ExecuteNonQuery("update tbCompletions_Assignments set LocateStatusID = 20 where AssignmentID = " & first)
        Dim third = NewTicket()
        Dim m = OpenMenu(Locator, 1)
        Click(m.cmdDownloadWorkInTheField, done:=Function() m.txtServerConnectionStatus.Text.StartsWith("After the download"))
        Assert.Contains("total of 3 assignments", m.txtServerConnectionStatus.Text)
        Assert.Equal(20L, Local("select LocateStatusID from tbCompletions_Assignments where AssignmentID = " & first))
        Assert.Equal(3L, Local("select count(*) from tbCompletions_AssignmentPolygons where AssignmentID in (" & first & "," & second & "," & third & ")"))
        Assert.Equal(3L, Local("select count(*) from tbCompletions_Primary where AssignmentID in (" & first & "," & second & "," & third & ")"))
    End Sub

    <Fact>
    Public Sub UploadSendsTheOfflineCompletionOnceAndClearsTheLocalDatabase()
        Dim done = NewTicket(), open = NewTicket()
        Download()
        ' What the completion screen stores locally when the locator marks the ticket completed.
        Dim primary = Local("select PrimaryID from tbCompletions_Primary where AssignmentID = " & done)
        cnn.ExecuteNonQuery("update tbCompletions_Assignments set LocateStatusID = 20 where AssignmentID = " & done)
        cnn.ExecuteNonQuery("update tbCompletions_Primary set DateCompleted = '2024-05-01 10:00:00', CompletingLocatorID = 8501 where PrimaryID = " & primary)
        cnn.ExecuteNonQuery("update tbCompletions_Billing set FieldValue = 1 where UtilityBillingCatID = 1 and AuxiliaryDetailID in (select AuxiliaryDetailID from tbCompletions_AuxiliaryDetails where PrimaryID = " & primary & ")")
        CreateNewAutolog(done, Locator, 9, "SYNC marked completed", Now)
        CreateNewAutolog(done, Locator, 9, "SYNC path C:\tmp\'s", Now)
        ' A utility added in the field as the completion screen adds it (Primary.vb), marked too.
        Dim aux = cnn.InsertWithNewKey("insert into tbCompletions_AuxiliaryDetails (PrimaryID, UtilityID, bFieldAdded) values (" & primary & ", 11, 1)")
        modUpload_AddNewAuxilaryBillingRecords(aux, 11, True)
        cnn.ExecuteNonQuery("update tbCompletions_Billing set FieldValue = 1 where UtilityBillingCatID = 1 and AuxiliaryDetailID = " & aux)
        db.Execute("INSERT INTO tbCompletions_Documents (AssignmentID, FileName, isSendable) VALUES (" & done & ", 'sync.pdf', 1)")
        Dim billingRows = db.Scalar("select count(*) from tbCompletions_Billing join tbCompletions_AuxiliaryDetails using (AuxiliaryDetailID) where PrimaryID = " & primary)
        Dim m = OpenMenu(Locator, 1)
        Click(m.cmdUpload(0))
        Assert.Equal("Upload of work assignments has been completed.", m.txtServerConnectionStatus.Text)
        Assert.Equal("20/0", db.Scalar("select concat(LocateStatusID, '/', CurrentLocatorID) from tbCompletions_Assignments where AssignmentID = " & done))
        Assert.Equal("17/8501", db.Scalar("select concat(LocateStatusID, '/', CurrentLocatorID) from tbCompletions_Assignments where AssignmentID = " & open))
        Assert.Equal("2024-05-01 10:00:00/8501/1", db.Scalar("select concat(DateCompleted, '/', CompletingLocatorID, '/', Archived) from tbCompletions_Primary where PrimaryID = " & primary))
        Assert.Equal(CLng(billingRows) + 3, db.Scalar("select count(*) from tbCompletions_Billing join tbCompletions_AuxiliaryDetails using (AuxiliaryDetailID) where PrimaryID = " & primary))
        Assert.Equal("7:1,11:1", db.Scalar("select group_concat(UtilityID, ':', FieldValue order by UtilityID) from tbCompletions_Billing join tbCompletions_AuxiliaryDetails using (AuxiliaryDetailID) where UtilityBillingCatID = 1 and PrimaryID = " & primary))
        Assert.Equal(1L, db.Scalar("select count(*) from tbCompletions_Autolog where Explaination = 'SYNC marked completed' and AssignmentID = " & done))
        Assert.Equal("SYNC path C:\tmp\'s", db.Scalar("select Explaination from tbCompletions_Autolog where Explaination like 'SYNC path%' and AssignmentID = " & done))
        Assert.Equal(1L, db.Scalar("select count(*) from tbCompletions_Autolog where DescID = 22 and AssignmentID = " & done))
        Assert.Equal(0L, db.Scalar("select count(*) from ProtectedTickets where UserID = 8501"))
        Assert.Equal("1/0", db.Scalar("select concat((select count(*) from EmailQueue where AssignmentID = " & done & "), '/', (select count(*) from FaxQueue where AssignmentID = " & done & "))"))
        Assert.Equal(0L, Local("select count(*) from sqlite_master where name = 'tbCompletions_Assignments'"))
    End Sub

    <Fact>
    Public Sub UploadOfADrawingWhoseNativeFileCannotBeStoredFailsAndKeepsTheLocalWork()
        Dim done = NewTicket()
        Download()
        Dim primary = Local("select PrimaryID from tbCompletions_Primary where AssignmentID = " & done)
        cnn.ExecuteNonQuery("update tbCompletions_Assignments set LocateStatusID = 20 where AssignmentID = " & done)
        ' The drawing's image is on disk but its native file is not.
        Dim drawing = cnn.InsertWithNewKey("insert into tbCompletions_AssignmentDetailDrawings (PrimaryID, DrawingName) values (" & primary & ", 'SYNC sketch')")
        Dim jpg = Path.Combine(Application.StartupPath, "Drawings", drawing & ".jpg")
        Directory.CreateDirectory(Path.GetDirectoryName(jpg))
        File.WriteAllText(jpg, "jpg")
        File.Delete(Path.ChangeExtension(jpg, Nothing))
        Try
            Dim m = OpenMenu(Locator, 1)
            Click(m.cmdUpload(0))
            Assert.Equal("Error in upload. System was unable to complete the request.", m.txtServerConnectionStatus.Text)
            Assert.Equal(20L, Local("select LocateStatusID from tbCompletions_Assignments where AssignmentID = " & done))
            Assert.Equal(17L, CLng(db.Scalar("select LocateStatusID from tbCompletions_Assignments where AssignmentID = " & done)))
        Finally
            File.Delete(jpg)
        End Try
    End Sub

    <Fact>
    Public Sub RefreshSystemDataReplacesTheLocalAdminTables()
        db.Execute("INSERT IGNORE INTO tbAdmin_AutologDesc VALUES (8501, 'SYNC REFRESHED')")
        Dim m = OpenMenu(Admin, 5)
        Click(m.cmdRefreshSystemData, "Yes")
        Assert.Equal("SYNC REFRESHED", Local("select AutologDesc from tbAdmin_AutologDesc where AutologDescID = 8501"))
        ' Copied after tables the server holds no rows of.
        Assert.Equal(CLng(db.Scalar("select count(*) from tbAdmin_AssignmentDrawingCategories")), Local("select count(*) from tbAdmin_AssignmentDrawingCategories"))
        Assert.Equal(CLng(Admin), Local("select UserID from tbLogin_Users"))
    End Sub

    <Fact>
    Public Sub EraseDropsEveryLocalTableAndLeavesTheServer()
        NewTicket()
        Download()
        Dim serverTickets = db.Scalar("select count(*) from tbCompletions_Assignments")
        Dim m = OpenMenu(Admin, 5)
        Click(m.cmdBlankDatabase)
        Assert.Equal(0L, Local("select count(*) from sqlite_master where name like 'tbCompletions_%' and name not like '%Drawings%' or name like 'tbAdmin_%' and name <> 'tbAdmin_Settings'"))
        Assert.Equal(serverTickets, db.Scalar("select count(*) from tbCompletions_Assignments"))
    End Sub

    <Fact>
    Public Sub CustomersAddedOrEditedOfflineReachTheServerOnce()
        Dim ticket = NewTicket()
        Download()
        ' A customer added in the field (frmCustomers' insert: a local key, bFieldAdded 1) on the ticket, and an edit of a downloaded one.
        cnn.ExecuteNonQuery("insert into tbAdmin_Excavators (ExcavatorID, ExcavatorName, bFieldAdded, UpdateNum) values (8599, 'SYNC FIELD CUSTOMER', 1, 1)")
        cnn.ExecuteNonQuery("update tbCompletions_Assignments set ExcavatorID = 8599 where AssignmentID = " & ticket)
        cnn.ExecuteNonQuery("update tbAdmin_Excavators set ExcavatorName = 'SYNC DIGGING LTD', bFieldEdited = 1 where ExcavatorID = 8501")
        Click(OpenMenu(Locator, 1).cmdUpload(0))
        Dim newID = CLng(db.Scalar("select ExcavatorID from tbAdmin_Excavators where ExcavatorName = 'SYNC FIELD CUSTOMER'"))
        Assert.Equal(newID, CLng(db.Scalar("select ExcavatorID from tbCompletions_Assignments where AssignmentID = " & ticket)))
        Assert.Equal("SYNC DIGGING LTD", db.Scalar("select ExcavatorName from tbAdmin_Excavators where ExcavatorID = 8501"))
        ' The local copy now carries the server's key, so the next round trip sends it no more.
        Assert.Equal(0L, Local("select bFieldAdded from tbAdmin_Excavators where ExcavatorID = " & newID))
        Download()
        Click(OpenMenu(Locator, 1).cmdUpload(0))
        Assert.Equal(1L, db.Scalar("select count(*) from tbAdmin_Excavators where ExcavatorName = 'SYNC FIELD CUSTOMER'"))
    End Sub

    <Fact>
    Public Sub CustomerEditedOfflineReachesTheServerAsTyped()
        NewTicket()
        Download()
        cnn.ExecuteNonQuery("update tbAdmin_Excavators set ExcavatorName = 'SYNC C:\x a\''b', bFieldEdited = 1 where ExcavatorID = 8501")
        Click(OpenMenu(Locator, 1).cmdUpload(0))
        Assert.Equal("SYNC C:\x a\'b", db.Scalar("select ExcavatorName from tbAdmin_Excavators where ExcavatorID = 8501"))
    End Sub

    <Fact>
    Public Sub DownloadInTheFieldRekeysAFieldAddedUtilityThatClashesWithADownloadedOne()
        NewTicket()
        Download()
        ' The new ticket already has its primary and Bell auxiliary on the server; the locator's field-added utility took the same key.
        Dim third = NewTicket()
        db.Execute("INSERT INTO tbCompletions_Primary (AssignmentID, UserID) VALUES (" & third & ", 8501);" &
                   "INSERT INTO tbCompletions_AuxiliaryDetails (PrimaryID, UtilityID) VALUES (LAST_INSERT_ID(), 7)")
        Dim serverAux = CLng(db.Scalar("SELECT MAX(AuxiliaryDetailID) FROM tbCompletions_AuxiliaryDetails"))
        Dim heldPrimary = Local("select max(PrimaryID) from tbCompletions_Primary")
        cnn.ExecuteNonQuery("insert into tbCompletions_AuxiliaryDetails (AuxiliaryDetailID, PrimaryID, UtilityID, bFieldAdded) values (" & serverAux & ", " & heldPrimary & ", 11, 1)")
        modUpload_AddNewAuxilaryBillingRecords(serverAux, 11, True)
        Assert.True(modUpload_GetAssignments(True, Nothing))
        Assert.Equal(CLng(third), Local("select p.AssignmentID from tbCompletions_AuxiliaryDetails a join tbCompletions_Primary p using (PrimaryID) where AuxiliaryDetailID = " & serverAux))
        Dim moved = Local("select AuxiliaryDetailID from tbCompletions_AuxiliaryDetails where bFieldAdded = 1 and UtilityID = 11")
        Assert.NotEqual(serverAux, CLng(moved))
        Assert.Equal(3L, Local("select count(*) from tbCompletions_Billing where bFieldAdded = 1 and AuxiliaryDetailID = " & moved))
    End Sub

    <Fact>
    Public Sub AFailedTimeLogTransferGivesTheDownloadButtonBack()
        NewTicket()
        modGV.Settings(54) = 1
        LocalTimeDB = New VelviDex.SQLiteDB("Data Source=" & Path.Combine(db.Folder, "no such folder", "timelog2.db") & ";Version=3;") ' cannot be opened, so the transfer fails
        Dim m = OpenMenu(Locator, 1)
        Click(m.cmdDownloadAssignments, done:=Function() True)
        Assert.True(m.cmdDownloadAssignments.Visible)
        Assert.False(m.prgsDownloadStatus.Visible)
        Assert.Equal(0L, CLng(Local("select count(*) from sqlite_master where name = 'tbCompletions_Assignments'")))
    End Sub
End Class
