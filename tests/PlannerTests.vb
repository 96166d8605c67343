Imports System.Reflection
Imports Torrivex

''' <summary>
''' The planner, time-log tabs, meets and private-locate screens: each test opens the screen as the
''' program does, uses it as a user would (controls, buttons, drops, dialogs) and reads the result in the database.
''' </summary>
<Collection("Database")>
Public Class PlannerTests
    Private ReadOnly db As TestDatabase
    Private Shared nextRequest As Long = 100000 + (Now.Ticks \ 10000000) Mod 50000 * 10

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        db.LoadSchema()
        db.PointSettings()
        ServerConnectionString = GetConnectionString(2)
        cnnServerConnection = New VelviDex.MySQLDB(ServerConnectionString)
        cnn = cnnServerConnection
        db.Execute("INSERT IGNORE INTO tbLogin_Users (UserID, UserCategoryID, FirstName, LastName) VALUES (9301, 6, 'Olive', 'Office'), (9302, 1, 'Lars', 'Locator'), (9303, 1, 'Lena', 'Locator');" &
                   "INSERT IGNORE INTO tbAdmin_RegionList VALUES (1, 'NIAGARA'); INSERT IGNORE INTO tbAdmin_SubRegionsList VALUES (1, 1, 'WELLAND');" &
                   "INSERT IGNORE INTO tbAdmin_Excavators (ExcavatorID, ExcavatorName, ContactName, PhoneNumber) VALUES (9301, 'PLAN DIGGING', 'Pat', '9055550101');" &
                   "INSERT IGNORE INTO tbAdmin_Utilities (UtilityID, UtilityName, UtilityType) VALUES (9301, 'PLAN PRIVATE', 9301), (9302, 'PLAN METRO', 9301);" &
                   "INSERT IGNORE INTO tbAdmin_UtilityPolygons (ID, UtilityID, PolygonCode) VALUES (9301, 9301, 'PRIVATE'), (9302, 9302, 'DORDEZO');" &
                   "INSERT IGNORE INTO tbAdmin_UtilityBillingDetails VALUES (9301, 8), (9301, 9), (9301, 10);" &
                   "INSERT IGNORE INTO tbAdmin_PrimaryDetailFields (PrimaryDetailsFieldID, PrimaryDetailCategoryID, DisplayText) VALUES (9353, 9301, 'Travel'), (9357, 9301, 'Locating');" &
                   "INSERT IGNORE INTO tbAdmin_DetailsBilling VALUES (9353, 1), (9357, 2); INSERT IGNORE INTO tbAdmin_UtilityBillingRates VALUES (9353, 60), (9357, 85)")
        modGV.Settings.Clear()
        UserID = 9301 : UserCategoryID = 6 : UserName = "Olive Office"
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.runSilent
    End Sub

    ''' <summary>An open ticket of PLAN DIGGING with one primary (and the private utility); returns its AssignmentID.</summary>
    Private Function NewTicket(Optional ByVal locator As Integer = 0, Optional ByVal subRequest As String = "", Optional ByVal excavator As Integer = 9301) As Long
        nextRequest += 1
        db.Execute("INSERT INTO tbCompletions_Assignments (AssignmentType, RequestNumber, SubRequestNumber, CurrentLocatorID, CallTypeID, LocateTypeID, LocateStatusID, " &
                   "RequesterTypeID, RegionID, SubRegionID, LocateSubRegionName, LocateSubDivision, LocateAddress, CustomerID, ExcavatorID, CallerName, EntryDate) VALUES (2, '" &
                   nextRequest & "', '" & subRequest & "', " & locator & ", 7, 12, 14, 4, 1, 1, 'WELLAND', 'GLENRIDGE', '5 LAKE RD', 9301, " & excavator & ", 'Pat', NOW())")
        Dim id = CLng(db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments"))
        db.Execute("INSERT INTO tbCompletions_Primary (AssignmentID, UserID, CompletingLocatorID) VALUES (" & id & ", " & locator & ", " & locator & ");" &
                   "INSERT INTO tbCompletions_AuxiliaryDetails (PrimaryID, UtilityID) SELECT PrimaryID, 9301 FROM tbCompletions_Primary WHERE AssignmentID = " & id)
        Return id
    End Function

    Private Function Field(ByVal id As Long, ByVal column As String, Optional ByVal table As String = "tbCompletions_Assignments") As Object
        Return db.Scalar("SELECT " & column & " FROM " & table & " WHERE AssignmentID = " & id)
    End Function

    Private Shared Sub Drop(ByVal target As Control, ByVal data As IDataObject)
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {New DragEventArgs(data, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)})
    End Sub

    ''' <summary>The box of the locator whose name starts with name, in the planner's day column day (0 = today).</summary>
    Private Shared Function LocatorBox(ByVal view As PlannerView, ByVal day As Integer, ByVal name As String) As LocatorDay
        Return CType(view.Flow.Controls(day), PlannedDay).Flow.Controls.OfType(Of LocatorDay).First(Function(d) d.Controls(0).Text.StartsWith(name))
    End Function

    Private Shared Function ListTile(ByVal id As Long) As PlannerTaskView
        Return UnassignedTasks.TaskContainer.Controls.OfType(Of PlannerTaskView).First(Function(t) t.Task.AssignmentID = id)
    End Function

    Private Shared Function Item(ByVal combo As ComboBox, ByVal id As Object) As Object
        Return combo.Items.Cast(Of ComboItem).First(Function(i) CStr(i.ID) = CStr(id))
    End Function

    <Fact>
    Public Sub ATilePlannedOnALocatorDayIsMovedAndUnplanned()
        Dim id = NewTicket()
        Dim view As New PlannerView(Nothing)
        view.Show()
        Try
            Dim tile = ListTile(id)
            Assert.Null(MessageText(Sub() Drop(LocatorBox(view, 0, "Lars"), tile)))
            Assert.Equal(Today.AddHours(8), CDate(Field(id, "StartDate", "Tasks")))
            Assert.Equal(Today.AddHours(9), CDate(Field(id, "EndDate", "Tasks")))
            Assert.Equal(9302, CInt(Field(id, "CurrentLocatorID")))
            Pump(Function() CStr(Field(id, "Explaination", "tbCompletions_Autolog")) = "Assigned by Olive Office to Lars Locator")
            Assert.Equal("Assigned by Olive Office to Lars Locator", CStr(Field(id, "Explaination", "tbCompletions_Autolog")))
            Assert.Contains(tile, LocatorBox(view, 0, "Lars").Controls.Cast(Of Control))

            Assert.Null(MessageText(Sub() Drop(LocatorBox(view, 1, "Lena"), tile)))
            Assert.Equal(1L, CLng(Field(id, "COUNT(*)", "Tasks")))
            Assert.Equal(9303, CInt(Field(id, "UserID", "Tasks")))
            Assert.Equal(Today.AddDays(1).AddHours(8), CDate(Field(id, "StartDate", "Tasks")))
            Assert.Equal(9303, CInt(Field(id, "CurrentLocatorID")))

            Assert.Null(MessageText(Sub() Drop(UnassignedTasks.TaskContainer, tile)))
            Assert.Equal(0L, CLng(Field(id, "COUNT(*)", "Tasks")))
            Assert.Equal(0, CInt(Field(id, "CurrentLocatorID")))
        Finally
            view.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AListTileIsColouredByItsTicketsLocateStatus()
        Dim fresh = NewTicket(), dispatched = NewTicket(9302)
        db.Execute("UPDATE tbCompletions_Assignments SET LocateStatusID = 17 WHERE AssignmentID = " & dispatched)
        Dim view As New PlannerView(Nothing)
        view.Show()
        Try
            Assert.Equal(Drawing.Color.PaleGreen, ListTile(fresh).BackColor)
            Assert.Equal(Drawing.Color.Red, ListTile(dispatched).BackColor)
        Finally
            view.Dispose()
        End Try
    End Sub

    ''' <summary>Plans the ticket for Lars today at 08:00-09:00 and opens the planner; returns Lars's tile.</summary>
    Private Function PlannedTile(ByVal id As Long, ByRef view As PlannerView, Optional ByVal overview As frmDispatchOverviewScreen = Nothing) As PlannerTaskView
        db.Execute("INSERT INTO Tasks (StartDate, EndDate, ExcavatorName, LocateSubDivision, RequestNumber, AssignmentID, PrimaryID, Comments, UserID) SELECT '" &
                   Today.AddHours(8).ToString("yyyy-MM-dd HH:mm:ss") & "', '" & Today.AddHours(9).ToString("yyyy-MM-dd HH:mm:ss") & "', 'PLAN DIGGING', 'GLENRIDGE', RequestNumber, " &
                   "AssignmentID, (SELECT PrimaryID FROM tbCompletions_Primary WHERE AssignmentID = " & id & "), '', 9302 FROM tbCompletions_Assignments WHERE AssignmentID = " & id)
        view = New PlannerView(overview)
        view.Show()
        Return LocatorBox(view, 0, "Lars").Controls.OfType(Of PlannerTaskView).First(Function(t) t.Task.AssignmentID = id)
    End Function

    <Fact>
    Public Sub InstructionsAndTimesFromNoonAreSavedOnThePlannedTask()
        Dim id = NewTicket(9302)
        Dim view As PlannerView = Nothing
        ' a task of an office user on the same day is in no column and must not hide the locators' columns
        db.Execute("INSERT INTO Tasks (StartDate, EndDate, RequestNumber, Comments, UserID) VALUES ('" & Today.AddHours(10).ToString("yyyy-MM-dd HH:mm:ss") & "', '" &
                   Today.AddHours(11).ToString("yyyy-MM-dd HH:mm:ss") & "', '0', '', 9301)")
        Try
            Dim tile As PlannerTaskView = Nothing
            Assert.Null(MessageText(Sub() tile = PlannedTile(id, view)))
            WhenShown(Of Instructions)(Sub(f)
                                           f.TextBox1.Text = "Call Pat first"
                                           f.OK_Button.PerformClick()
                                       End Sub, Sub() tile.EditInstructionsToolStripMenuItem.PerformClick())
            Assert.Equal("Call Pat first", CStr(Field(id, "Comments", "Tasks")))
            Assert.True(tile.lblInstructions.Visible)

            WhenShown(Of EditTaskTimes)(Sub(f)
                                            f.cbStartHour.SelectedItem = 12 : f.cbStartAMPM.SelectedItem = "PM"
                                            f.cbEndHour.SelectedItem = 1 : f.cbEndAMPM.SelectedItem = "PM"
                                            f.btnSave.PerformClick()
                                        End Sub, Sub() tile.EditTimesToolStripMenuItem.PerformClick())
            Assert.Equal(Today.AddHours(12), CDate(Field(id, "StartDate", "Tasks")))
            Assert.Equal(Today.AddHours(13), CDate(Field(id, "EndDate", "Tasks")))

            ' noon shows as 12 PM again; 12 AM is midnight; an end before the start is refused and changes nothing
            Dim shown As String = Nothing, refusal As String = Nothing
            WhenShown(Of EditTaskTimes)(Sub(f)
                                            shown = f.cbStartHour.SelectedItem & " " & f.cbStartAMPM.SelectedItem
                                            f.cbStartAMPM.SelectedItem = "AM" : f.cbEndHour.SelectedItem = 12 : f.cbEndAMPM.SelectedItem = "AM"
                                            refusal = MessageText(Sub() f.btnSave.PerformClick())
                                            f.btnCancel.PerformClick()
                                        End Sub, Sub() tile.EditTimesToolStripMenuItem.PerformClick())
            Assert.Equal("12 PM", shown)
            Assert.Contains("End Time cannot be earlier", refusal)
            Assert.Equal(Today.AddHours(12), CDate(Field(id, "StartDate", "Tasks")))
            WhenShown(Of EditTaskTimes)(Sub(f)
                                            f.cbStartAMPM.SelectedItem = "AM"
                                            f.btnSave.PerformClick()
                                        End Sub, Sub() tile.EditTimesToolStripMenuItem.PerformClick())
            Assert.Equal(Today, CDate(Field(id, "StartDate", "Tasks")))
        Finally
            view?.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ViewTicketOpensTheTicketInTheCompletionsScreen()
        Dim id = NewTicket(9302)
        Dim overview As New frmDispatchOverviewScreen
        Dim view As PlannerView = Nothing
        Try
            Dim tile = PlannedTile(id, view, overview)
            Assert.Null(MessageText(Sub() tile.ViewTicketToolStripMenuItem.PerformClick()))
            Dim opened = Application.OpenForms.OfType(Of frmCompletions).Single()
            Assert.Equal(CStr(id), CStr(opened.Assignment.GetFieldValue("AssignmentID")))
            opened.Dispose()
        Finally
            view?.Dispose()
            Pump(Function() Not overview.BackgroundWorker1.IsBusy)
            overview.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DuplicateTicketCopiesAPrivateUnderItsSubRequestNumber()
        Dim source = NewTicket(9302)
        Dim view As New PlannerView(Nothing)
        view.Show()
        Try
            Assert.Null(MessageText(Sub() ListTile(source).ToolStripMenuItem4.PerformClick()))
            Dim copy = CLng(db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments"))
            Dim wap = CStr(Field(source, "SubRequestNumber"))
            Assert.StartsWith("PRIV", wap)
            Assert.Equal(wap, CStr(Field(copy, "SubRequestNumber")))
            Assert.Equal(CStr(copy), CStr(Field(copy, "RequestNumber")))
            Assert.Equal(0, CInt(Field(copy, "CurrentLocatorID")))
            Assert.Equal("PRIVATE", CStr(Field(copy, "PolygonCode", "tbCompletions_AssignmentPolygons")))
            Assert.Equal(1L, CLng(Field(copy, "COUNT(*)", "tbCompletions_Primary")))
            ListTile(copy).ToolStripMenuItem4.PerformClick()
            Assert.Equal(wap, CStr(db.Scalar("SELECT SubRequestNumber FROM tbCompletions_Assignments ORDER BY AssignmentID DESC LIMIT 1")))
        Finally
            view.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TheLocatorSeesThePlannedTaskInTheTimeLogger()
        Dim id = NewTicket()
        Dim view As New PlannerView(Nothing)
        view.Show()
        Assert.Null(MessageText(Sub() Drop(LocatorBox(view, 0, "Lena"), ListTile(id))))
        view.Dispose()
        Databases.LocalTimeDB = New VelviDex.SQLiteDB(db.SQLiteConnectionString)
        LocalTimeDB.ExecuteNonQuery(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "timelog.sql")))
        UserID = 9303 : UserCategoryID = 1
        Assert.True(DownloadTimeLogDB())
        Dim logger As New frmTimeLogger
        logger.Show()
        Try
            Dim today = logger.FlowLayoutPanel1.Controls.Cast(Of Day).First()
            Dim seen = today.Tasks.Cast(Of LocatorTaskView).Single(Function(t) t.Task.AssignmentID = id)
            Assert.Equal("8:00 am", seen.lblStartDate.Text)
            Assert.Equal("GLENRIDGE", seen.lblSubDivision.Text)
        Finally
            logger.Dispose()
        End Try
    End Sub

    ''' <summary>A 2-hour unassigned travel log of Lars yesterday from 07:00; returns its TimeLogID.</summary>
    Private Function TravelLog() As Long
        Dim start = Today.AddDays(-1).AddHours(7)
        db.Execute("INSERT INTO TimeLogs (StartDate, EndDate, Address, Title, RequestNumber, UserID, AssignmentID, PrimaryID, SourceID) VALUES ('" &
                   start.ToString("yyyy-MM-dd HH:mm:ss") & "', '" & start.AddHours(2).ToString("yyyy-MM-dd HH:mm:ss") & "', 'YARD', 'TRAVEL', '0', 9302, 0, 0, 0)")
        Dim log = CLng(db.Scalar("SELECT MAX(TimeLogID) FROM TimeLogs"))
        db.Execute("INSERT INTO TimeLog_ServiceItems (TimeLogID, ServiceItemID) VALUES (" & log & ", 9353)")
        Return log
    End Function

    Private Shared Function HoursLeft(ByVal tabs As frmTimeLogTabs, ByVal log As Long) As Object
        Return tabs.dgvUnassignedTravel.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CLng(r.Cells(0).Value) = log)?.Cells(5).Value
    End Function

    <Fact>
    Public Sub TravelIsAssignedToARequestThenPartlyMovedToAnother()
        Dim first = NewTicket(9302), second = NewTicket(9302)
        Dim log = TravelLog()
        Dim tabs As New frmTimeLogTabs
        tabs.Show()
        Try
            tabs.dgvUnassignedTravel.ClearSelection()
            ' Assign with no row selected opens nothing.
            tabs.btnTravelAssign.PerformClick()
            Assert.Empty(Application.OpenForms.OfType(Of frmTravelAssign)())
            tabs.dgvUnassignedTravel.Rows.Cast(Of DataGridViewRow).First(Function(r) CLng(r.Cells(0).Value) = log).Selected = True
            ' No hours, then a request number that has no ticket, are refused with the form left open.
            Dim refused As String = Nothing
            WhenShown(Of frmTravelAssign)(Sub(f)
                                              f.txtHours.Text = "0"
                                              refused = MessageText(Sub() f.btnOK.PerformClick())
                                              f.txtRequestNumber.Text = "NOSUCH"
                                              f.txtHours.Text = "1.5"
                                              refused &= "|" & MessageText(Sub() f.btnOK.PerformClick())
                                              f.txtRequestNumber.Text = CStr(Field(first, "RequestNumber"))
                                              f.btnOK.PerformClick()
                                          End Sub, Sub() tabs.btnTravelAssign.PerformClick())
            Assert.Equal("Hours has to be greater than zero|Request number not found", refused)
            Dim split = CLng(db.Scalar("SELECT TimeLogID FROM TimeLogs WHERE SourceID = " & log))
            Assert.Equal(first, CLng(db.Scalar("SELECT AssignmentID FROM TimeLogs WHERE TimeLogID = " & split)))
            Assert.Equal(90L, CLng(db.Scalar("SELECT TIMESTAMPDIFF(MINUTE, StartDate, EndDate) FROM TimeLogs WHERE TimeLogID = " & split)))
            Assert.Equal(9353, CInt(db.Scalar("SELECT ServiceItemID FROM TimeLog_ServiceItems WHERE TimeLogID = " & split)))
            Assert.Equal(0.5, CDbl(HoursLeft(tabs, log)))

            tabs.tcTimeLogTabs.SelectedIndex = 1
            tabs.txtEditTravel.Text = CStr(Field(first, "RequestNumber"))
            tabs.btnLoadTravel.PerformClick()
            Assert.Equal(split, CLng(tabs.dgvEditTravel.Rows(0).Cells(0).Value))
            tabs.dgvEditTravel.ClearSelection()
            tabs.btnEditTravelAssign.PerformClick()
            Assert.Empty(Application.OpenForms.OfType(Of frmTravelEditAssign)())
            tabs.dgvEditTravel.Rows(0).Selected = True
            WhenShown(Of frmTravelEditAssign)(Sub(f)
                                                  f.txtRequestNumber.Text = CStr(Field(second, "RequestNumber"))
                                                  f.txtHours.Text = "0.5"
                                                  f.btnOK.PerformClick()
                                              End Sub, Sub() tabs.btnEditTravelAssign.PerformClick())
            Assert.Equal(60L, CLng(db.Scalar("SELECT TIMESTAMPDIFF(MINUTE, StartDate, EndDate) FROM TimeLogs WHERE TimeLogID = " & split)))
            Assert.Equal(30L, CLng(db.Scalar("SELECT TIMESTAMPDIFF(MINUTE, StartDate, EndDate) FROM TimeLogs WHERE AssignmentID = " & second)))
            Assert.Equal(log, CLng(db.Scalar("SELECT SourceID FROM TimeLogs WHERE AssignmentID = " & second)))
            tabs.tcTimeLogTabs.SelectedIndex = 1
            tabs.tcTimeLogTabs.SelectedIndex = 0
            Assert.Equal(0.5, CDbl(HoursLeft(tabs, log)))
        Finally
            tabs.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub APayrollAdjustmentIsLoggedAtNoonWithItsServiceItem()
        Dim tabs As New frmTimeLogTabs
        tabs.Show()
        Try
            tabs.tcTimeLogTabs.SelectedIndex = 2
            tabs.datePayrollAdjustment.Value = Today.AddDays(-3)
            tabs.cbLocators.SelectedItem = Item(tabs.cbLocators, 9303)
            tabs.txtPayrollHours.Text = "1.5"
            tabs.txtPayrollComments.Text = "Truck repair"
            tabs.radioBillable.Checked = True
            Assert.Contains("Payroll adjustments saved", MessageText(Sub() tabs.btnPayrollAdjust.PerformClick()))
            Dim log = CLng(db.Scalar("SELECT MAX(TimeLogID) FROM TimeLogs WHERE UserID = 9303 AND Comments = 'Truck repair'"))
            Assert.Equal(Today.AddDays(-3).AddHours(12), CDate(db.Scalar("SELECT StartDate FROM TimeLogs WHERE TimeLogID = " & log)))
            Assert.Equal(Today.AddDays(-3).AddHours(13.5), CDate(db.Scalar("SELECT EndDate FROM TimeLogs WHERE TimeLogID = " & log)))
            Assert.Equal(55, CInt(db.Scalar("SELECT ServiceItemID FROM TimeLog_ServiceItems WHERE TimeLogID = " & log)))
        Finally
            tabs.Dispose()
        End Try
    End Sub

    ''' <summary>A private job PRIVnnn whose locator Lars logged 1 h travel, 3 h locating, then 1.5 h travel; returns its AssignmentID.</summary>
    Private Function LoggedPrivateJob(ByVal wap As String) As Long
        Dim id = NewTicket(9302, wap)
        Dim start = Today.AddDays(-1).AddHours(7)
        For Each part In {Tuple.Create(0.0, 1.0, 9353), Tuple.Create(1.0, 3.0, 9357), Tuple.Create(4.0, 1.5, 9353)}
            db.Execute("INSERT INTO TimeLogs (StartDate, EndDate, Address, Title, RequestNumber, UserID, AssignmentID, PrimaryID, SourceID) SELECT '" &
                       start.AddHours(part.Item1).ToString("yyyy-MM-dd HH:mm:ss") & "', '" & start.AddHours(part.Item1 + part.Item2).ToString("yyyy-MM-dd HH:mm:ss") &
                       "', '5 LAKE RD', 'WORK', RequestNumber, 9302, AssignmentID, (SELECT PrimaryID FROM tbCompletions_Primary WHERE AssignmentID = " & id & "), 0 " &
                       "FROM tbCompletions_Assignments WHERE AssignmentID = " & id & ";" &
                       "INSERT INTO TimeLog_ServiceItems (TimeLogID, ServiceItemID) SELECT MAX(TimeLogID), " & part.Item3 & " FROM TimeLogs")
        Next
        Return id
    End Function

    <Fact>
    Public Sub TheInvoiceTabListsTheJobsWorkWithBlockTotalsAndStoresThePdf()
        Dim wap = "PRIV" & nextRequest
        Dim id = LoggedPrivateJob(wap)
        Dim tabs As New frmTimeLogTabs
        tabs.Show()
        Try
            tabs.tcTimeLogTabs.SelectedIndex = 3
            tabs.TextBox3.Text = wap
            tabs.btnLoadInvoice.PerformClick()
            Assert.StartsWith("PLAN DIGGING", tabs.TextBox1.Text)
            Assert.Equal("GLENRIDGE", tabs.TextBox2.Text)
            Assert.Equal("", tabs.txtCustomerInfo.Text)
            Dim totals = tabs.dgvInvoice.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(2).Value).Contains("Total")).
                Select(Function(r) r.Cells(3).Value & "x" & r.Cells(4).Value & "=" & r.Cells(5).Value).ToList()
            Assert.Equal({"60x1=60", "85x3=255", "60x1.5=90"}, totals)
            tabs.TextBox4.Text = "Thank you"
            WhenShown(Of frmInvoice)(Sub(f) f.Close(), Sub() tabs.btnViewInvoice.PerformClick())
            Assert.Equal(1L, CLng(db.Scalar("SELECT COUNT(*) FROM tbCompletions_Documents WHERE AssignmentID = " & id & " AND FileName = 'Invoice_" & id & ".pdf'")))
        Finally
            tabs.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AWorksheetIsSavedReloadedAndFiledAsPdfOnItsTicket()
        Dim schema = Path.Combine(Application.StartupPath, "Reports", "WelrolorInvoice.xsd")
        Directory.CreateDirectory(Path.GetDirectoryName(schema))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reports", "WelrolorInvoice.xsd"), schema, True)
        Dim wap = "PRIV" & nextRequest
        Dim id = LoggedPrivateJob(wap)
        Dim request = CStr(Field(id, "RequestNumber"))
        Dim tabs As New frmTimeLogTabs
        tabs.Show()
        Try
            tabs.tcTimeLogTabs.SelectedIndex = 3
            tabs.TextBox3.Text = wap
            tabs.btnLoadInvoice.PerformClick() ' an invoice row for the same sub-request, without a saved document
            tabs.tcTimeLogTabs.SelectedIndex = 4
            tabs.txtRequestNumber.Text = request
            tabs.btnLoadData.PerformClick()
            Assert.Equal({"Travel", "Locating", "Travel"}, tabs.dgvWorksheet.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value)))
            GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tabs.txtRequestNumber, {New KeyEventArgs(Keys.D1)})
            Assert.False(tabs.btnLoadSaved.Enabled)
            tabs.txtMessage.Text = "Site left clean"
            tabs.btnSave.PerformClick()
            Assert.DoesNotContain(CByte(0), New VelviDex.DBFile().RetrieveFile("SELECT File FROM tbCompletions_Documents WHERE Description = 'XML Worksheet' ORDER BY DocumentID DESC LIMIT 1")) ' the XML alone

            tabs.dgvWorksheet.Rows.Clear()
            tabs.txtMessage.Text = ""
            GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tabs.txtRequestNumber, {New KeyEventArgs(Keys.D1)})
            tabs.btnLoadSaved.PerformClick()
            Assert.Equal("Site left clean", tabs.txtMessage.Text)
            Assert.Equal({"1", "3", "1.5"}, tabs.dgvWorksheet.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(4).Value)))
            WhenShown(Of frmWorksheetView)(Sub(f) f.Close(), Sub() tabs.btnFinalize.PerformClick())
            Assert.Equal(1L, CLng(db.Scalar("SELECT COUNT(*) FROM tbCompletions_Documents WHERE AssignmentID = " & id & " AND FileName = 'Worksheet_" & id & ".pdf'")))
        Finally
            tabs.Dispose()
        End Try
    End Sub

    ''' <summary>Opens the office private entry with the customer and the private utility chosen.</summary>
    Private Shared Function OfficeEntry() As frmPrivateEntryEVBENOR
        Dim f As New frmPrivateEntryEVBENOR
        f.Show()
        f.cbExcavatorID.SelectedItem = Item(f.cbExcavatorID, 9301)
        f.UtilityComboBox.SelectedItem = Item(f.UtilityComboBox, 9301)
        f.LocateSubDivision.Text = "LOT 4" : f.LocateAddress.Text = "12" : f.StreetName.Text = "QUEEN ST"
        Return f
    End Function

    <Fact>
    Public Sub AnOfficePrivateWithAMeetIsSavedAndTheMeetShowsOnTheCalendar()
        Dim f = OfficeEntry()
        Dim meet = Today.AddDays(1).AddHours(10)
        WhenShown(Of frmMeetScheduler)(Sub(m)
                                           m.cbChoseLocator.SelectedItem = Item(m.cbChoseLocator, 9303)
                                           m.txtSelectedDate.Text = CStr(meet)
                                           m.cmdExit.PerformClick()
                                       End Sub, Sub() f.cmdAddAppointment.PerformClick())
        Assert.True(f.cmdChangeAppointment.Visible)
        Assert.Null(MessageText(Sub() f.cmdSave.PerformClick()))
        Dim id = CLng(db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments"))
        Assert.Equal("3" & id, CStr(Field(id, "RequestNumber")))
        Assert.Equal(9301, CInt(Field(id, "ExcavatorID")))
        Assert.Equal("QUEEN ST", CStr(Field(id, "LocateAddress")))
        Assert.Equal(9303, CInt(Field(id, "AppointmentArea")))
        Assert.Equal(meet, CDate(Field(id, "AppointmentDate")))
        Assert.Equal("PRIVATE", CStr(Field(id, "PolygonCode", "tbCompletions_AssignmentPolygons")))
        Assert.Equal(3L, CLng(db.Scalar("SELECT COUNT(*) FROM tbCompletions_Billing JOIN tbCompletions_AuxiliaryDetails USING (AuxiliaryDetailID) " &
                                        "JOIN tbCompletions_Primary USING (PrimaryID) WHERE AssignmentID = " & id)))
        Pump(Function() CStr(Field(id, "Explaination", "tbCompletions_Autolog")) = "Private Created")
        Assert.Equal("Private Created", CStr(Field(id, "Explaination", "tbCompletions_Autolog")))

        Dim scheduler As New frmMeetScheduler With {.AppointmentArea = 9303}
        scheduler.Show()
        Try
            Assert.Contains(meet, scheduler.calendar.Appointments.Select(Function(a) a.Start))
            scheduler.tabControl.SelectedIndex = 1
            scheduler.calStartDate.SelectedDate = Today
            scheduler.calEndDate.SelectedDate = meet.Date
            scheduler.cbLocators.SelectedItem = Nothing
            scheduler.cmdAccept.PerformClick()
            Assert.Contains("3" & id, scheduler.dgvAppointments.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Request Number").Value)))
            scheduler.txtExcavator.Text = "NO SUCH DIGGING"
            scheduler.cmdAccept.PerformClick()
            Assert.Empty(scheduler.dgvAppointments.Rows)
            scheduler.txtExcavator.Text = "PLAN DIGGING"
            scheduler.cmdAccept.PerformClick()
            Assert.Contains("3" & id, scheduler.dgvAppointments.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Request Number").Value)))
        Finally
            scheduler.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub APrivateWithoutCustomerIsRefusedWithTheFormsListOfErrors()
        Dim before = db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments")
        Dim f As New frmPrivateEntryEVBENOR
        f.Show()
        Try
            Dim text = MessageText(Sub() f.cmdSave.PerformClick())
            Assert.Contains("Invalid Customer Details", text)
            Assert.Contains("Invalid Invoice Details", text)
            Assert.True(f.Visible)
            Assert.Equal(before, db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AGoMetroPrivateIsSavedWithItsMetrolinksNumber()
        Dim f As New frmPrivateEntryDordeZo
        f.Show()
        f.cbExcavatorID.SelectedItem = Item(f.cbExcavatorID, 9301)
        f.MetrolinksNum.Text = "ML-77"
        f.Typeofwork.Text = "CATCH BASIN"
        Assert.Null(MessageText(Sub() f.cmdSave.PerformClick()))
        Dim id = CLng(db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments"))
        Assert.Equal("ML-77", CStr(Field(id, "Cyvivo")))
        Assert.Equal("3" & id, CStr(Field(id, "RequestNumber")))
        Assert.Equal(CStr(id), CStr(Field(id, "SubRequestNumber")))
        Assert.Equal("DORDEZO", CStr(Field(id, "PolygonCode", "tbCompletions_AssignmentPolygons")))
        Assert.Equal(1L, CLng(Field(id, "COUNT(*)", "tbCompletions_Primary")))
    End Sub

    <Fact>
    Public Sub AFieldPrivateFillsTheLowestBlankTicketWithItsFlagsAsOneOrZero()
        NewTicket(9302, excavator:=0)
        Dim blank = CLng(db.Scalar("SELECT AssignmentID FROM tbCompletions_Assignments WHERE ExcavatorID = 0 ORDER BY AssignmentID LIMIT 1"))
        UserID = 9302 : UserCategoryID = 1
        Dim f As New frmPrivateField
        f.Show()
        f.cbExcavatorID.SelectedItem = Item(f.cbExcavatorID, 9301)
        f.UtilityComboBox.SelectedItem = Item(f.UtilityComboBox, 9301)
        f.bHandDig.Checked = True
        f.bMachineDig.Checked = False
        Assert.Null(MessageText(Sub() f.cmdSave.PerformClick()))
        Assert.Equal(9301, CInt(Field(blank, "ExcavatorID")))
        Assert.Equal(1, CInt(Field(blank, "bHandDig")))
        Assert.Equal(0, CInt(Field(blank, "bMachineDig")))
        Pump(Function() CStr(Field(blank, "Explaination", "tbCompletions_Autolog")) = "Private Created")
        Assert.Equal("Private Created", CStr(Field(blank, "Explaination", "tbCompletions_Autolog")))
    End Sub

    <Fact>
    Public Sub ARegionAndMunicipalityAddedFromAPrivateEntryReachItsLists()
        Dim region = "PLAN" & nextRequest
        Dim entry As New frmPrivateEntryEVBENOR
        entry.Show()
        Dim manager As New frmLocateRegionManager With {.PrivateLocate = entry}
        manager.Show()
        Try
            manager.txtRegion.Text = region
            manager.txtSubRegion.Text = "Dunnville"
            manager.btnSaveRegion.PerformClick()
            Dim id = CInt(db.Scalar("SELECT RegionID FROM tbAdmin_RegionList WHERE RegionDesc = '" & region & "'"))
            Assert.Equal("DUNNVILLE", CStr(db.Scalar("SELECT SubRegionDesc FROM tbAdmin_SubRegionsList WHERE RegionID = " & id)))
            Assert.Contains(region, entry.cbRegion.Items.Cast(Of ComboItem).Select(Function(i) CStr(i.name)))
        Finally
            entry.Dispose()
        End Try
    End Sub
End Class
