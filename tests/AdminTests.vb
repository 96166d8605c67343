Imports System.Reflection
Imports Torrivex

''' <summary>
''' The main menu's admin screens and the locator's time logger: each test opens the form as the
''' menu does, uses it as a user would and reads the result in the database.
''' </summary>
<Collection("Database")>
Public Class AdminTests
    Private ReadOnly db As TestDatabase

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        db.LoadSchema()
        db.PointSettings()
        ServerConnectionString = GetConnectionString(2)
        DocumentsConnectionString = GetConnectionString(3)
        cnnServerConnection = New VelviDex.MySQLDB(ServerConnectionString)
        cnn = cnnServerConnection
        ConnectedToServer = True
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.runSilent
        modGV.Settings.Clear()
        modGV.Settings(12) = 1
        db.Execute("INSERT IGNORE INTO tbLogin_Users (UserID, UserCategoryID, FirstName, LastName) VALUES (9101, 6, 'Mona', 'Manager'), (9102, 7, 'Bill', 'Biller'), (9104, 1, 'Lou', 'Locator')")
        LogIn(9101, 6)
    End Sub

    Private Shared Sub LogIn(ByVal id As Integer, ByVal category As Integer)
        UserID = id : UserCategoryID = category
    End Sub

    ''' <summary>Types value into a grid cell and leaves it, as a user does.</summary>
    Private Shared Sub TypeInto(ByVal grid As DataGridView, ByVal row As Integer, ByVal column As String, ByVal value As String)
        grid.CurrentCell = grid(column, row)
        grid.BeginEdit(True)
        grid.EditingControl.Text = value
        grid.EndEdit()
    End Sub

    <Fact>
    Public Sub AddedUserIsSavedWithItsNamesHashedPasswordAndAutolog()
        Dim f As New frmUserManagerImproved
        f.Show()
        Try
            f.btnAdd.PerformClick()
            Dim last = f.dgvUsers.Rows.Count - 1
            TypeInto(f.dgvUsers, last, "FirstName", "Nina")
            TypeInto(f.dgvUsers, last, "LastName", "Newbie")
            TypeInto(f.dgvUsers, last, "Password", "Secret9x")
            Assert.StartsWith("Saving Complete", MessageOf(Sub() f.btnSaveChanges.PerformClick()))
            Dim id = CInt(db.Scalar("SELECT MAX(UserID) FROM tbLogin_Users WHERE FirstName = 'Nina' AND LastName = 'Newbie'"))
            Assert.Equal("8d5de4529f61245f96279dbadc6addaf", CStr(db.Scalar("SELECT Password FROM tbLogin_Users WHERE UserID = " & id)))
            Pump(Function() CInt(db.Scalar("SELECT COUNT(*) FROM tbCompletions_Autolog WHERE DescID = 44 AND UserID = 9101")) > 0)
            Assert.Equal(1L, CLng(db.Scalar("SELECT COUNT(*) FROM tbCompletions_Autolog WHERE DescID = 44 AND UserID = 9101")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UserManagerShowsNoStoredPasswordAndSavesATypedOne()
        db.Execute("INSERT INTO tbLogin_Users (UserID, UserCategoryID, FirstName, LastName, Password) VALUES (9106, 1, 'Pat', 'Private', 'Hidden9x') ON DUPLICATE KEY UPDATE Password = 'Hidden9x'")
        Dim f As New frmUserManagerImproved
        f.Show()
        Try
            Dim row = f.dgvUsers.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("UserID").Value) = 9106)
            Assert.Equal("", CStr(row.Cells("Password").Value))
            TypeInto(f.dgvUsers, row.Index, "Password", "")
            Assert.StartsWith("No Changes", MessageOf(Sub() f.btnSaveChanges.PerformClick()))
            Assert.Equal("Hidden9x", CStr(db.Scalar("SELECT Password FROM tbLogin_Users WHERE UserID = 9106")))
            TypeInto(f.dgvUsers, row.Index, "Password", "Secret9x")
            Assert.StartsWith("Saving Complete", MessageOf(Sub() f.btnSaveChanges.PerformClick()))
            Assert.Equal("8d5de4529f61245f96279dbadc6addaf", CStr(db.Scalar("SELECT Password FROM tbLogin_Users WHERE UserID = 9106")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PriorityDispatchDescriptionIsSavedAsTyped()
        db.Execute("INSERT IGNORE INTO DispatchExcavator (ID, ExcavatorCode, Description, LocatorID) VALUES (9101, 9101, 'Old', 9104)")
        Dim f As New frmPriorityDispatch
        f.Show()
        Try
            f.cbContractors.SelectedValue = 9101
            For Each typed In {"Plain crew", "a\""b"}
                f.btnEditDesc.PerformClick()
                f.tbDescription.Text = typed
                f.btnEditDesc.PerformClick()
                Assert.Equal(typed, db.Scalar("SELECT Description FROM DispatchExcavator WHERE ExcavatorCode = 9101"))
            Next
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ArchivedUserIsSavedAndOnlyTheArchivedListOffersUnarchive()
        db.Execute("INSERT INTO tbLogin_Users (UserID, UserCategoryID, FirstName, LastName) VALUES (9105, 1, 'Ann', 'Archivable') ON DUPLICATE KEY UPDATE Archived = 0")
        Dim f As New frmUserManagerImproved
        f.Show()
        Try
            Assert.False(f.btnUnarchive.Visible)
            f.dgvUsers.ClearSelection()
            f.dgvUsers.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("UserID").Value) = 9105).Selected = True
            f.btnArchive.PerformClick()
            MessageOf(Sub() f.btnSaveChanges.PerformClick())
            Assert.Equal(1, CInt(db.Scalar("SELECT Archived FROM tbLogin_Users WHERE UserID = 9105")))
            Pump(Function() CInt(db.Scalar("SELECT COUNT(*) FROM tbCompletions_Autolog WHERE DescID = 45 AND Explaination = 'User (9105) archived'")) > 0)
            Assert.Equal(1L, CLng(db.Scalar("SELECT COUNT(*) FROM tbCompletions_Autolog WHERE DescID = 45 AND Explaination = 'User (9105) archived'")))
            f.CheckBox1.Checked = True
            Assert.True(f.btnUnarchive.Visible)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AnnouncementIsAddedEditedAndDeleted()
        Dim f As New frmAnnouncements
        f.Show()
        Try
            Dim start = Today.AddDays(30)
            WhenShown(Of frmAnnouncementEntry)(Sub(entry)
                                                   entry.SetStartDate = start : entry.setEndDate = start.AddDays(2)
                                                   entry.txtMessage.Text = "Trucks to the yard by 5"
                                                   entry.cmdOK.PerformClick()
                                               End Sub, Sub() f.cmdAddAnnoucement.PerformClick())
            Assert.True(f.Enabled)
            Dim id = CInt(db.Scalar("SELECT MAX(ID) FROM tbAdmin_Announcements WHERE Message = 'Trucks to the yard by 5' AND UserCategoryID = 0"))
            f.dgvAnnouncements.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("ID").Value) = id).Selected = True
            WhenShown(Of frmAnnouncementEntry)(Sub(entry)
                                                   entry.setRecipient = 1
                                                   entry.txtMessage.Text = "Locators: trucks to the yard by 4"
                                                   entry.cmdOK.PerformClick()
                                               End Sub, Sub() f.cmdEdit.PerformClick())
            Assert.Equal("Locators: trucks to the yard by 4|1|" & start.AddDays(2).ToString("yyyy-MM-dd"),
                         CStr(db.Scalar("SELECT CONCAT(Message, '|', UserCategoryID, '|', DATE(EndDate)) FROM tbAdmin_Announcements WHERE ID = " & id)))
            f.dgvAnnouncements.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("ID").Value) = id).Selected = True
            f.cmdDelete.PerformClick()
            Assert.Equal(0L, CLng(db.Scalar("SELECT COUNT(*) FROM tbAdmin_Announcements WHERE ID = " & id)))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub BillingRatesOfAUtilityAreShownAndUpdated()
        LogIn(9102, 7)
        ' The schema's rows of utility 14, which the screen edits.
        db.Execute("UPDATE tbBilling_Rates SET OneRate = FIELD(Type, 'AE', 'E', 'STANDARD', 'PRIORITY') WHERE UtilityID = 14")
        Dim f As New frmBillingRates
        f.Show()
        Try
            Pick(f.cbUtility, 14)
            Assert.Equal(3.0, CDbl(f.dgvBillingRateGrid.Rows(2).Cells("OneRate").Value))
            f.dgvBillingRateGrid.Rows(2).Cells("OneRate").Value = "12.5"
            Assert.StartsWith("OPERATION SUCCESSFUL", MessageOf(Sub() f.cmdAccept.PerformClick()))
            Assert.Equal("1|2|4|12.5", CStr(db.Scalar("SELECT GROUP_CONCAT(OneRate ORDER BY OneRate SEPARATOR '|') FROM tbBilling_Rates WHERE UtilityID = 14")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub HourlyBillingRateIsSavedWhereItIsRead()
        LogIn(9102, 7)
        db.Execute("REPLACE INTO tbBilling_HourlyRates (UtilityID, HourlyRate) VALUES (12, 80)")
        Dim f As New frmBillingRatesHourly
        f.Show()
        Try
            Pick(f.cbUtility, 12)
            Assert.Equal(80.0, CDbl(f.dgvBillingRateGrid.Rows(0).Cells("Rate").Value))
            f.dgvBillingRateGrid.Rows(0).Cells("Rate").Value = "92.75"
            Assert.StartsWith("OPERATION SUCCESSFUL", MessageOf(Sub() f.cmdAccept.PerformClick()))
            Assert.Equal(92.75, CDbl(db.Scalar("SELECT HourlyRate FROM tbBilling_HourlyRates WHERE UtilityID = 12")))
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>The incentive screens save, then hand back to the main menu (shown, then closed here).</summary>
    Private Shared Sub SaveAndLeave(ByVal accept As Button)
        Try
            Assert.Equal("Saved", MessageText(Sub() accept.PerformClick()))
        Finally
            frmMain.DefInstance.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub IncentiveRatesGridIsSaved()
        LogIn(9102, 7)
        db.Execute("REPLACE INTO tbBilling_IncentiveRates (UtilityID, OneRate, Description) VALUES (12, 5, 'Milton')")
        Dim f As New frmIncentiveRates
        f.Show()
        Dim row = f.dgvBillingRateGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("UtilityID").Value) = 12)
        row.Cells("One").Value = 6.5
        row.Cells("Description").Value = "Milton's"
        SaveAndLeave(f.cmdAccept)
        Assert.Equal("6.5|Milton's", CStr(db.Scalar("SELECT CONCAT(OneRate, '|', Description) FROM tbBilling_IncentiveRates WHERE UtilityID = 12")))
    End Sub

    <Fact>
    Public Sub HourlyIncentiveRatesGridIsSaved()
        LogIn(9102, 7)
        db.Execute("REPLACE INTO tbBilling_HourlyIncentiveRates (UtilityID, HourlyRate) VALUES (12, 20)")
        Dim f As New frmIncentiveRatesHourly
        f.Show()
        f.dgvBillingRateGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("UtilityID").Value) = 12).Cells("Rate").Value = 22.5
        SaveAndLeave(f.cmdAccept)
        Assert.Equal(22.5, CDbl(db.Scalar("SELECT HourlyRate FROM tbBilling_HourlyIncentiveRates WHERE UtilityID = 12")))
    End Sub

    <Fact>
    Public Sub HolidaysAreAddedAndRemovedOnSave()
        db.Execute("INSERT INTO tbAdmin_Holidays (Name, HolidayDate) VALUES ('Old Day', '2031-02-02')")
        Dim f As New frmHolidayTracker
        f.Show()
        f.calHolidays.SelectedDate = New Date(2031, 1, 1)
        f.tbAddHoliday.Text = "New Year's Day"
        f.btnAddHoliday.PerformClick()
        f.calHolidays.SelectedDate = New Date(2031, 3, 3)
        f.tbAddHoliday.Text = "Changed my mind"
        f.btnAddHoliday.PerformClick()
        f.dgvHolidays.ClearSelection()
        For Each r As DataGridViewRow In f.dgvHolidays.Rows
            r.Selected = {"Old Day", "Changed my mind"}.Contains(CStr(r.Cells(0).Value))
        Next
        f.btnDelete.PerformClick()
        f.btnSaveAndExit.PerformClick()
        Assert.Equal("New Year's Day 2031-01-01", CStr(db.Scalar("SELECT GROUP_CONCAT(Name, ' ', DATE(HolidayDate)) FROM tbAdmin_Holidays WHERE YEAR(HolidayDate) = 2031")))
    End Sub

    <Fact>
    Public Sub GoodNightFilesOfAStationListTheirRequests()
        db.Execute("INSERT INTO tbGoodNightFile (Filename, StationCode, DateFromFile) VALUES ('GN_OLD.txt', 'ZZGN1', NOW() - INTERVAL 400 DAY), ('GN_YDAY.txt', 'ZZGN2', NOW() - INTERVAL 1 DAY);" &
                   "INSERT INTO tbGoodNightRequest (RequestID, FileID, RequestNumber, FileReceived, FileProcessed) SELECT 1, FileID, CONCAT(Filename, '-1'), 1, 0 FROM tbGoodNightFile WHERE StationCode LIKE 'ZZGN%';" &
                   "INSERT INTO tbAdmin_UtilityPolygons (PolygonCode, UtilityID) VALUES ('ZZGN1', 7), ('ZZGN2', 7)")
        Dim f As New frmGoodNightReports
        f.Show()
        Try
            Pump(seconds:=1)
            Assert.Contains("GN_YDAY.txt", f.dgvGoodNightFile.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Filename").Value)))
            f.cbFilterDate.SelectedIndex = 3
            f.cbFilterStation.SelectedItem = f.cbFilterStation.Items.Cast(Of ComboItem).First(Function(i) i.name = "ZZGN1")
            Assert.Equal("GN_OLD.txt", CStr(f.dgvGoodNightFile.Rows.Cast(Of DataGridViewRow).Single().Cells("Filename").Value))
            Assert.Equal("GN_OLD.txt-1", CStr(f.dgvGoodNightRequest.Rows(0).Cells("RequestNumber").Value))
            Assert.Equal(Drawing.Color.LightYellow, f.dgvGoodNightRequest.Rows(0).DefaultCellStyle.BackColor)
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>A fresh time-log file (timelog.sql, as the start runs it) for the locator.</summary>
    Private Sub NewTimeLogFile(ByVal name As String)
        Databases.LocalTimeDB = New VelviDex.SQLiteDB("Data Source=" & Path.Combine(db.Folder, name & ".db") & ";Version=3;")
        LocalTimeDB.ExecuteNonQuery(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "timelog.sql")))
    End Sub

    Private Shared Sub Drop(ByVal target As Control, ByVal data As IDataObject)
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {New DragEventArgs(data, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)})
    End Sub

    <Fact>
    Public Sub TaskDroppedOnAQuarterHourIsLoggedWithItsServiceAndMarksTheTicket()
        LogIn(9104, 1)
        NewTimeLogFile("j14")
        db.Execute("INSERT IGNORE INTO tbAdmin_PrimaryDetailFields (PrimaryDetailsFieldID, PrimaryDetailCategoryID, DisplayText) VALUES (9201, 1, 'Hydro marked');" &
                   "INSERT IGNORE INTO tbAdmin_DetailsBilling (PrimaryDetailsFieldID, BillingCategoryID) VALUES (9201, 2);" &
                   "INSERT INTO tbCompletions_PrimaryDetails (PrimaryID, PrimaryDetailsFieldID, FieldValue) VALUES (9201, 9201, '0')")
        Dim tomorrow = Today.AddDays(1).AddHours(8)
        LocalTimeDB.ExecuteNonQuery("insert into Tasks values (1, '" & LocalTimeDB.ConvertDateAndTime(tomorrow) & "', '" & LocalTimeDB.ConvertDateAndTime(tomorrow.AddMinutes(45)) &
                                    "', 'ACME DIGGING', 'WELLAND', '4711', 9201, 9201, 'call first', 9104)")
        Dim f As New frmTimeLogger
        f.Show()
        Try
            Dim days = f.FlowLayoutPanel1.Controls.Cast(Of Day).ToList()
            Assert.Equal({Today, Today.AddDays(1), Today.AddDays(2), Today.AddDays(3)}, days.Select(Function(d) d.MyDate))
            Dim task = days(1).Tasks.Cast(Of LocatorTaskView).Single().Task
            Dim slot = days(0).TimeContainer.Controls.OfType(Of EmptyLog).First(Function(x) x.StartDate = Today.AddHours(9))
            WhenShown(Of ServiceItems)(Sub(dialog)
                                           dialog.lstServices.SelectedItem = dialog.lstServices.Items.Cast(Of ServiceItem).First(Function(i) i.ID = 9201)
                                           dialog.btnSave.PerformClick()
                                       End Sub, Sub() Drop(slot, task))
            Dim logged = LocalTimeDB.SelectTable("select * from TimeLogs", True, False).result.Rows(0)
            Assert.Equal(Today.AddHours(9), CDate(logged("StartDate")))
            Assert.Equal(Today.AddHours(9.75), CDate(logged("EndDate")))
            Assert.Equal(9201L, CLng(LocalTimeDB.SelectScalar("select ServiceItemID from TimeLog_ServiceItems where LocalID = " & logged("LocalID"), True, False).result))
            Assert.Equal("1", CStr(db.Scalar("SELECT FieldValue FROM tbCompletions_PrimaryDetails WHERE PrimaryID = 9201")))
            Dim log = days(0).TimeContainer.Controls.OfType(Of TimeLog).Single()
            Drop(f.Trash1.Label1, log)
            Assert.Equal(0L, CLng(LocalTimeDB.SelectScalar("select count(*) from TimeLogs", True, False).result))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SyncSendsNewLogsWithTheirServicesAndFetchesNewTasks()
        LogIn(9104, 1)
        NewTimeLogFile("j15")
        LocalTimeDB.ExecuteNonQuery("insert into TimeLogs (StartDate, EndDate, Address, Title, RequestNumber, Comments, UserID, AssignmentID, PrimaryID, isFieldCreated) " &
                                    "values ('2030-05-06 09:00:00', '2030-05-06 10:00:00', 'WELLAND', 'J15 DIGGING', '4712', 'gate locked', 9104, 9202, 9202, 1);" &
                                    "insert into TimeLog_ServiceItems (LocalID, ServiceItemID) values (1, 9201)")
        db.Execute("INSERT INTO Tasks (StartDate, EndDate, ExcavatorName, RequestNumber, UserID) VALUES ('2030-05-07 08:00:00', '2030-05-07 09:00:00', 'J15 TASK', '4713', 9104)")
        Assert.True(Databases.DownloadTimeLogDB())
        Dim serverID = CLng(db.Scalar("SELECT TimeLogID FROM TimeLogs WHERE Title = 'J15 DIGGING' AND UserID = 9104"))
        Assert.Equal(9201L, CLng(db.Scalar("SELECT ServiceItemID FROM TimeLog_ServiceItems WHERE TimeLogID = " & serverID)))
        Assert.Equal(serverID, CLng(LocalTimeDB.SelectScalar("select ServerID from TimeLogs where isFieldCreated = 0", True, False).result))
        Assert.Equal("J15 TASK", CStr(LocalTimeDB.SelectScalar("select ExcavatorName from Tasks where RequestNumber = '4713'", True, False).result))
    End Sub

    <Fact>
    Public Sub ClearOptionsLoadForCompletionsWhenSetting35IsOn()
        LogIn(9101, 4)
        modGV.Settings(35) = 1
        db.Execute("INSERT INTO tbAdmin_ClearOptions (ImageFile, BillingCategoryID, Description, UserCategoryID) VALUES ('x.bmp', 5, 'J16 office clear', 4), ('y.bmp', 7, 'J16 field clear', 1)")
        MyClearOptions.Clear()
        Dim menu = frmMain.DefInstance
        menu.Show()
        Try
            menu.cmdEnterCompletions(0).PerformClick()
            Assert.Contains("J16 office clear", MyClearOptions.Select(Function(o) o.Description))
            Assert.DoesNotContain("J16 field clear", MyClearOptions.Select(Function(o) o.Description))
        Finally
            For Each overview In Application.OpenForms.OfType(Of frmDispatchOverviewScreen).ToList()
                overview.Dispose()
            Next
            menu.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub EditedCustomerKeepsItsNewName_AndANamelessOneIsRefused()
        LogIn(9101, 4)
        db.Execute("INSERT INTO tbAdmin_Excavators (ExcavatorName, ContactName, NotificationMethod) VALUES ('J23 OLD NAME', 'Jo', 2)")
        Dim id = CInt(db.Scalar("SELECT MAX(ExcavatorID) FROM tbAdmin_Excavators"))
        Dim f As New frmCustomers
        f.Show()
        Try
            Pick(f.cbCustomers, id)
            f.btnEdit.PerformClick()
            f.txtExcavatorName.Text = "J23 DROPPED"
            WhenShown(Of Form)(Sub(box) box.Controls.OfType(Of Button).First(Function(b) b.Text = "Yes").PerformClick(), Sub() f.btnCancel.PerformClick(), "MessageBoxForm")
            Assert.Equal("J23 OLD NAME", f.txtExcavatorName.Text)
            f.btnEdit.PerformClick()
            f.txtExcavatorName.Text = "J23 NEW NAME"
            f.btnSave.PerformClick()
            Assert.Equal("J23 NEW NAME|Jo|2", CStr(db.Scalar("SELECT CONCAT(ExcavatorName, '|', ContactName, '|', NotificationMethod) FROM tbAdmin_Excavators WHERE ExcavatorID = " & id)))
            f.btnAddCustomer.PerformClick()
            f.chkNone.Checked = True
            Dim count = db.Scalar("SELECT COUNT(*) FROM tbAdmin_Excavators")
            Assert.Contains("Require customer name", MessageText(Sub() f.btnSave.PerformClick()))
            Assert.Equal(count, db.Scalar("SELECT COUNT(*) FROM tbAdmin_Excavators"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingDuringACustomerEditAndAnsweringCancelKeepsTheEditOpen()
        Dim f As New frmCustomers
        f.Show()
        Try
            f.btnAddCustomer.PerformClick()
            f.txtExcavatorName.Text = "UNSAVED CUSTOMER"
            WhenShown(Of Form)(Sub(box) box.Controls.OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick(), Sub() f.Close(), "MessageBoxForm")
            Assert.False(f.IsDisposed)
            Assert.Equal("UNSAVED CUSTOMER", f.txtExcavatorName.Text)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TheFirstCustomerOfANewDatabaseIsAdded()
        Dim fresh = db.CreateDatabase("fresh")
        db.LoadSchema(fresh)
        cnnServerConnection = New VelviDex.MySQLDB(TestDatabase.ConnectionStringFor(fresh))
        cnn = cnnServerConnection
        Dim f As New frmCustomers
        f.Show()
        Try
            f.btnAddCustomer.PerformClick()
            f.txtExcavatorName.Text = "FIRST CUSTOMER"
            f.chkNone.Checked = True
            Assert.Null(MessageOf(Sub() f.btnSave.PerformClick()))
            Assert.Equal("FIRST CUSTOMER", cnn.SelectScalar("SELECT GROUP_CONCAT(ExcavatorName) FROM tbAdmin_Excavators WHERE ExcavatorID > 0", True, False).result)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub RemoveRightAfterAddTakesBackTheHolidayAdded()
        db.Execute("INSERT INTO tbAdmin_Holidays (Name, HolidayDate) VALUES ('Canada Day', '2033-07-01'), ('Labour Day', '2033-09-05')")
        Dim f As New frmHolidayTracker
        f.Show()
        f.calHolidays.SelectedDate = New Date(2033, 1, 3)
        f.tbAddHoliday.Text = "Typo Day"
        f.btnAddHoliday.PerformClick()
        f.btnDelete.PerformClick()
        Dim shown = f.dgvHolidays.Rows.Cast(Of DataGridViewRow).Where(Function(r) CDate(r.Cells(1).Value).Year = 2033).Select(Function(r) CStr(r.Cells(0).Value))
        Assert.Equal({"Canada Day", "Labour Day"}, shown)
        f.btnSaveAndExit.PerformClick()
        Assert.Equal("Canada Day,Labour Day", CStr(db.Scalar("SELECT GROUP_CONCAT(Name ORDER BY HolidayDate) FROM tbAdmin_Holidays WHERE YEAR(HolidayDate) = 2033")))
    End Sub

End Class
