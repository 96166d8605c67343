Imports System.Reflection
Imports Torrivex

''' <summary>
''' The dispatcher's screens: each test opens the form as the program does, uses it as a
''' user would (controls, buttons, dialogs) and reads the result in the server database.
''' </summary>
<Collection("Database")>
Public Class DispatchTests
    Implements IDisposable
    Private ReadOnly db As TestDatabase
    Private Shared nextRequest As Long = 500000 + (Now.Ticks \ 10000000) Mod 100000 * 10

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        db.LoadSchema()
        db.PointSettings()
        ServerConnectionString = GetConnectionString(2)
        cnnServerConnection = New VelviDex.MySQLDB(ServerConnectionString)
        cnn = cnnServerConnection
        DocumentsConnectionString = GetConnectionString(3)
        cnnDocConnection = New VelviDex.MySQLDB(DocumentsConnectionString)
        db.Execute("INSERT IGNORE INTO tbLogin_Users (UserID, UserCategoryID, Supervisor, FirstName, LastName) VALUES " &
                   "(9001, 4, 0, 'Dana', 'Dispatcher'), (9002, 2, 0, 'Lee', 'Leadhand'), (9003, 1, 9002, 'Liz', 'Locator'), (9004, 1, 9002, 'Lou', 'Locator');" &
                   "INSERT IGNORE INTO tbAdmin_RegionList VALUES (1, 'NIAGARA'); INSERT IGNORE INTO tbAdmin_SubRegionsList VALUES (1, 1, 'WELLAND');" &
                   "INSERT IGNORE INTO tbAdmin_Excavators (ExcavatorID, ExcavatorName, Code) VALUES (9001, 'ACME DIGGING', '555'), (9002, 'BOB BACKHOE', '777');" &
                   "INSERT IGNORE INTO DispatchManagerAreas (ManagerAreaID, ManagerAreaName) VALUES (9001, 'SOUTH');" &
                   "INSERT IGNORE INTO DispatchAreas (AreaID, AreaNameShort, LocatorID, ManagerAreaID) VALUES (9001, 'WELLAND', 9004, 9001);" &
                   "INSERT IGNORE INTO DispatchNNX (NNXID, NNX, AreaID) VALUES (9001, '905-732', 9001);" &
                   "INSERT IGNORE INTO DispatchExcavator (ID, ExcavatorCode, Description, LocatorID) VALUES (9001, '777', 'Bob to Liz', 9003)")
        db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = 0 WHERE CurrentLocatorID = 9001")
        modGV.Settings.Clear()
        For Each key In {5, 6, 7, 10, 37, 41, 42, 45, 90}
            modGV.Settings(key) = 1
        Next
        LogIn(9001, 4, "Dana Dispatcher")
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.runSilent
    End Sub

    ''' <summary>Closes the overview once its summary worker has finished, so no query outlives the test, and any
    ''' completions window it opened.</summary>
    Private Shared Sub Done(ByVal f As frmDispatchOverviewScreen)
        For Each window In Application.OpenForms.OfType(Of frmCompletions).ToList()
            window.Dispose()
        Next
        Pump(Function() Not f.BackgroundWorker1.IsBusy)
        f.NotifyIcon1.Visible = False ' as leaving the overview does
        f.Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' tray balloons the summary raised while no overview was in front
        For Each balloon In Application.OpenForms.Cast(Of Form).Where(Function(w) w.GetType().Name = "BalloonWindow").ToList()
            balloon.Close()
        Next
        MySql.Data.MySqlClient.MySqlConnection.ClearAllPools()
        ' the searches turn this on; left on, a finalizer touching a window at unload throws
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub

    Private Shared Sub LogIn(ByVal id As Integer, ByVal category As Integer, ByVal name As String)
        UserID = id : UserCategoryID = category : UserName = name
    End Sub

    ''' <summary>An unassigned, not started ticket with Bell (7) and Enbridge gas (11); returns its AssignmentID.</summary>
    Private Function NewTicket(Optional ByVal excavator As Integer = 9001, Optional ByVal callType As Integer = 7, Optional ByVal request As Long = 0) As Long
        If request = 0 Then nextRequest += 1 : request = nextRequest
        db.Execute("INSERT INTO tbCompletions_Assignments (RequestNumber, CallTypeID, LocateTypeID, LocateStatusID, RequesterTypeID, RegionID, SubRegionID, " &
                   "ExcavatorID, EntryDate, CallDate, TransmitDate, OriginalExcavationDate, ExcavationDate, StartHouseNumber, LocateAddress, LocateSubDivision, " &
                   "MapReference, ExtentOfWork, Remarks) VALUES ('" & request & "', " & callType & ", 1, 14, 1, 1, 1, " & excavator & ", NOW(), NOW(), NOW(), " &
                   "NOW() + INTERVAL 2 DAY, NOW() + INTERVAL 2 DAY, '12', 'MAIN ST', 'WELLAND', '905-732', 'FRONT LAWN', 'CALL FIRST')")
        Dim id = CLng(db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments"))
        db.Execute("INSERT INTO tbCompletions_Primary (AssignmentID) VALUES (" & id & ");" &
                   "INSERT INTO tbCompletions_AuxiliaryDetails (PrimaryID, UtilityID) SELECT PrimaryID, u FROM tbCompletions_Primary, (SELECT 7 u UNION SELECT 11) x WHERE AssignmentID = " & id & ";" &
                   "INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID, PolygonCode) VALUES (" & id & ", 'BELL01'), (" & id & ", 'GAS01')")
        Return id
    End Function

    Private Function Field(ByVal id As Long, ByVal column As String, Optional ByVal table As String = "tbCompletions_Assignments") As Object
        Return db.Scalar("SELECT " & column & " FROM " & table & " WHERE AssignmentID = " & id)
    End Function

    ''' <summary>The ticket's autolog as "DescID/UserID:text|...", once it stops growing (office users' logs are written on a task).</summary>
    Private Function Autologs(ByVal id As Long) As String
        Dim last As String = Nothing
        For i = 1 To 50
            Threading.Thread.Sleep(100)
            Dim found = db.Scalar("SELECT GROUP_CONCAT(CONCAT(DescID, '/', UserID, ':', IFNULL(Explaination, '')) ORDER BY AutologID SEPARATOR '|') FROM tbCompletions_Autolog WHERE AssignmentID = " & id)
            Dim text = If(IsDBNull(found), Nothing, CStr(found))
            If text IsNot Nothing AndAlso text = last Then Exit For
            last = text
        Next
        Return last
    End Function

    ''' <summary>The overview as the main menu opens it (New, Show), on the given tab.</summary>
    Private Shared Function Overview(Optional ByVal tab As String = "tpOverviewScreen") As frmDispatchOverviewScreen
        Dim f As New frmDispatchOverviewScreen
        f.Show()
        Pump(seconds:=1)
        f.tcOverviewScreen.SelectedTab = f.tcOverviewScreen.TabPages(tab)
        Return f
    End Function

    Private Shared Function Row(ByVal grid As DataGridView, ByVal id As Long) As DataGridViewRow
        Return grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CLng(r.Cells("AssignmentID").Value) = id)
    End Function

    ''' <summary>The completions screen loads images, reports and drawings from the program's folder, which here is the runner's.</summary>
    Private Shared Sub CopyProgramFolders()
        For Each folder In {"images", "Reports", "Drawings"}
            My.Computer.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder), Path.Combine(Application.StartupPath, folder), True)
        Next
    End Sub

    Private Shared Sub SelectOnly(ByVal grid As DataGridView, ParamArray ids() As Long)
        grid.ClearSelection()
        For Each id In ids
            Row(grid, id).Selected = True
        Next
    End Sub

    ''' <summary>Runs action and answers its MsgBox with the button of that text.</summary>
    Private Shared Sub Answer(ByVal button As String, ByVal action As Action)
        WhenShown(Of Form)(Sub(box) box.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick(), action, "MessageBoxForm")
    End Sub

    ''' <summary>Runs action and types text into the frmInput or InputBox it opens.</summary>
    Private Shared Sub Reply(ByVal text As String, ByVal action As Action, Optional ByVal typeName As String = "frmInput")
        WhenShown(Of Form)(Sub(box)
                               box.Controls.OfType(Of TextBox).First().Text = text
                               box.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                           End Sub, action, typeName)
    End Sub

    Private Shared Sub AssignTo(ByVal f As frmDispatchOverviewScreen, ByVal choose As Action(Of frmSelectPersonToAssignTicketTo))
        WhenShown(Of frmSelectPersonToAssignTicketTo)(choose, Sub() f.cmdAssignLocates.PerformClick())
    End Sub

    <Fact>
    Public Sub UnassignedQueueListsTicketsWithCountersAndColours()
        Dim emergency = NewTicket(callType:=1)
        Dim f = Overview()
        Try
            Assert.NotNull(Row(f.dgvOverviewScreen, emergency))
            Assert.StartsWith("THERE ARE ", f.tbUnassignedResults.Text)
            Pump(Function() f.txtUnassignedEmergencies.Text <> "" AndAlso CInt(f.txtUnassignedEmergencies.Text) > 0)
            Assert.Equal(EmergColour, f.txtUnassignedEmergencies.BackColor)
            Assert.True(CInt(f.txtNumUnassigned.Text) >= 1)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub AssignToALocator_SetsLocatorStatusAndAutolog()
        Dim ticket = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, ticket)
            db.Execute("UPDATE tbCompletions_Primary SET DateCompleted = NOW() WHERE AssignmentID = " & ticket)
            AssignTo(f, Sub(d)
                            d.rbSelectLocator.Checked = True
                            Pick(d.cbLocators, 9003)
                            d.cmdAccept.PerformClick()
                        End Sub)
            Assert.Equal(9003, CInt(Field(ticket, "CurrentLocatorID")))
            Assert.IsType(Of DBNull)(Field(ticket, "DateCompleted", "tbCompletions_Primary"))
            Assert.Equal(17, CInt(Field(ticket, "LocateStatusID")))
            Assert.StartsWith("6/9001:Assigned by Dana Dispatcher to Locator, Liz", Autologs(ticket))
            Assert.Null(Row(f.dgvOverviewScreen, ticket))
            Assert.True(f.cmdAssignLocates.Enabled AndAlso f.Enabled)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub AnAssignmentTheServerRefusesIsReportedAndNotLogged()
        Dim ticket = NewTicket()
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError ' the program's own mode
        Dim f = Overview()
        db.Execute("CREATE TRIGGER refuse BEFORE UPDATE ON tbCompletions_Assignments FOR EACH ROW IF NEW.CurrentLocatorID = 9003 THEN SIGNAL SQLSTATE '45000'; END IF")
        Dim shown As String = Nothing
        Try
            SelectOnly(f.dgvOverviewScreen, ticket)
            WhenShown(Of VelviDex.frmBugForm)(Sub(b)
                                                  shown = b.errorText
                                                  b.Close()
                                              End Sub, Sub() AssignTo(f, Sub(d)
                                                                             d.rbSelectLocator.Checked = True
                                                                             Pick(d.cbLocators, 9003)
                                                                             d.cmdAccept.PerformClick()
                                                                         End Sub))
        Finally
            db.Execute("DROP TRIGGER refuse")
            Done(f)
        End Try
        Assert.StartsWith("update tbCompletions_Assignments", shown)
        Assert.DoesNotContain("Assigned by", If(Autologs(ticket), ""))
    End Sub

    <Fact>
    Public Sub AutoDispatchGivesTheTicketToTheExcavatorsOrTheAreasLocator()
        Dim byExcavator = NewTicket(excavator:=9002), byArea = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, byExcavator, byArea)
            AssignTo(f, Sub(d) d.btnAutoDispatch.PerformClick())
            Assert.Equal(9003, CInt(Field(byExcavator, "CurrentLocatorID")))
            Assert.Equal(9004, CInt(Field(byArea, "CurrentLocatorID")))
            Assert.Equal(17, CInt(Field(byArea, "LocateStatusID")))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub AssigningWithNothingSelectedIsRefusedWithItsMessage()
        NewTicket()
        Dim f = Overview()
        Try
            f.dgvOverviewScreen.ClearSelection()
            Assert.Contains("NO TICKETS CURRENTLY SELECTED", MessageOf(Sub() f.cmdAssignLocates.PerformClick()))
        Finally
            Done(f)
        End Try
    End Sub
    ''' <summary>
    ''' Gives the tickets to the logged-in user once the overview is open (a user who has tickets when it
    ''' opens gets them loaded into a completions window at once) and shows the tab.
    ''' </summary>
    Private Sub Mine(ByVal f As frmDispatchOverviewScreen, ByVal tab As String, ParamArray ids() As Long)
        db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = " & UserID & " WHERE AssignmentID IN (" & String.Join(",", ids) & ")")
        f.tcOverviewScreen.SelectedTab = f.tcOverviewScreen.TabPages(tab)
    End Sub

    Private Sub Search(ByVal f As frmDispatchOverviewScreen, ByVal run As Action)
        f.tcOverviewScreen.SelectedTab = f.tcOverviewScreen.TabPages("tpSearchScreen")
        run()
    End Sub

    <Fact>
    Public Sub SearchBySubNumRequestNumberLocatorAndFullCriteria()
        Dim ticket = NewTicket(), other = NewTicket()
        Dim request = CStr(Field(ticket, "RequestNumber")), subNum = CStr(Field(ticket, "PrimaryID", "tbCompletions_Primary"))
        Dim f = Overview()
        Try
            Search(f, Sub()
                          f.txtSearchID.Text = subNum : f.cmdIDSearch.PerformClick()
                      End Sub)
            Assert.Equal({ticket}, f.dgvSearch1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CLng(r.Cells("AssignmentID").Value)).Distinct().ToArray())
            f.txtSearchRequestNum.Text = request : f.cmdRequestNumSearch.PerformClick()
            Assert.NotNull(Row(f.dgvSearch1, ticket))
            Assert.Equal("THERE WERE " & f.dgvSearch1.Rows.Count & " MATCHES TO YOUR SEARCH CRITERIA", f.txtSearchResultsFeedback.Text)
            db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = 9004 WHERE AssignmentID = " & ticket)
            Pick(f.cbSearchLocator, 9004)
            f.cmdSearchForLocatorOrLeadHand.PerformClick()
            Assert.NotNull(Row(f.dgvSearch1, ticket))
            Assert.Null(Row(f.dgvSearch1, other))
            ' full search, excluding the ticket's request number: every other ticket, not an SQL error
            Dim statusKept As Integer
            WhenShown(Of frmFullSearchCriteria)(Sub(d)
                                                    ' an arrow key on a list leaves its choice as it is
                                                    GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d.cbLocateStatus, {New KeyEventArgs(Keys.Down)})
                                                    statusKept = d.cbLocateStatus.SelectedIndex
                                                    d.txtSearchRequestNum.Text = request
                                                    d.cbRequestNumberExclude.Checked = True
                                                    d.cmdAccept.PerformClick()
                                                End Sub, Sub() f.cmdFullSearch.PerformClick())
            Assert.Equal(0, statusKept)
            Assert.Null(Row(f.dgvSearch1, ticket))
            Assert.NotNull(Row(f.dgvSearch1, other))
            Assert.True(f.Enabled)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub SearchingForTextInTheSubNumBoxIsRefusedWithItsMessage()
        Dim f = Overview("tpSearchScreen")
        Try
            f.txtSearchID.Text = "abc"
            Assert.Contains("INVALID SEARCH CRITERIA", MessageOf(Sub() f.cmdIDSearch.PerformClick()))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub CancelWithAReason_ArchivesLogsAndQueuesThe360Note()
        modGV.Settings(94) = 1
        Polygons()
        db.Execute("UPDATE tbAdmin_UtilityPolygons SET Password360 = 1 WHERE PolygonCode = 'BELL01'")
        Dim ticket = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, ticket)
            Reply("duplicate request", Sub() Answer("OK", Sub() f.btnCancelTicket.PerformClick()))
            Assert.Equal(25, CInt(Field(ticket, "LocateStatusID")))
            Assert.Equal(1, CInt(Field(ticket, "Archived", "tbCompletions_Primary")))
            Assert.Equal("9/9001:Cancelled: duplicate request", Autologs(ticket))
            Assert.Equal("BELL01", Field(ticket, "PolygonCode", "ThreeSixtyQueue"))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub CancellingATicketLeavesTheSubStatusOfAnotherOpenTicket()
        CopyProgramFolders()
        Dim lookup = NewTicket(), ticket = NewTicket()
        db.Execute("UPDATE tbCompletions_Assignments SET SubStatusID = 4 WHERE AssignmentID = " & lookup)
        Dim f = Overview()
        Try
            f.OpenTicket(CStr(lookup), CStr(Field(lookup, "PrimaryID", "tbCompletions_Primary")), True)
            Dim window = Application.OpenForms.OfType(Of frmCompletions).Single()
            SelectOnly(f.dgvOverviewScreen, ticket)
            Reply("duplicate request", Sub() Answer("OK", Sub() f.btnCancelTicket.PerformClick()))
            Assert.Equal(25, CInt(Field(ticket, "LocateStatusID")))
            Assert.Equal(4, CInt(window.Assignment.GetFieldValue("SubStatusID")))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub PutOnHold()
        Dim ticket = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, ticket)
            f.btnOnHoldUnassigned.PerformClick()
            Assert.Equal(21, CInt(Field(ticket, "LocateStatusID")))
            Assert.Equal("9/9001:Ticket has been Placed On Hold", Autologs(ticket))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub ArchiveRefusesOpenTickets_ThenArchivesUnarchivesUncompletesAndProcesses()
        Dim ticket = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, ticket)
            Assert.Contains("UNABLE TO COMPLETE REQUEST", MessageOf(Sub() f.Button15.PerformClick()))
            Assert.Equal(0, CInt(Field(ticket, "Archived", "tbCompletions_Primary")))
            db.Execute("UPDATE tbCompletions_Assignments SET LocateStatusID = 20 WHERE AssignmentID = " & ticket & "; UPDATE tbCompletions_Primary SET DateCompleted = NOW() WHERE AssignmentID = " & ticket)
            f.cmdRefresh.PerformClick()
            SelectOnly(f.dgvOverviewScreen, ticket)
            f.Button15.PerformClick()
            Assert.Equal(1, CInt(Field(ticket, "Archived", "tbCompletions_Primary")))
            Search(f, Sub()
                          f.txtSearchID.Text = CStr(Field(ticket, "PrimaryID", "tbCompletions_Primary")) : f.cmdIDSearch.PerformClick()
                      End Sub)
            SelectOnly(f.dgvSearch1, ticket)
            f.cmdUnarchive.PerformClick()
            Assert.Equal(0, CInt(Field(ticket, "Archived", "tbCompletions_Primary")))
            SelectOnly(f.dgvSearch1, ticket)
            WhenShown(Of frmSelectPersonToAssignTicketTo)(Sub(d) d.cmdExit.PerformClick(), Sub() Answer("Yes", Sub() f.cmdUncomplete.PerformClick()))
            Assert.Equal(31, CInt(Field(ticket, "LocateStatusID")))
            Assert.IsType(Of DBNull)(Field(ticket, "DateCompleted", "tbCompletions_Primary"))
            Assert.EndsWith("36/9001: Ticket UNCOMPLETED ", Autologs(ticket))
            Assert.True(f.Enabled)
            Mine(f, "tpYourTickets_UnProcessed", ticket)
            SelectOnly(f.dgvYourTickets_Unprocessed, ticket)
            f.cmdMarkAsProcessed.PerformClick()
            Assert.Equal(32, CInt(Field(ticket, "LocateStatusID")))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub BulkRemarkAndCustomAutolog()
        Dim first = NewTicket(), second = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, first, second)
            WhenShown(Of MultipleTicketChangeSelectionForm)(Sub(d)
                                                                d.tbInternalRemarks.Text = "gate code 1234"
                                                                d.tbAddAutolog.Text = "customer called"
                                                                d.btnAccept.PerformClick()
                                                            End Sub, Sub() f.btnDispatcherRemarks.PerformClick())
            For Each t In {first, second}
                Assert.Equal("gate code 1234", Field(t, "DispatcherRemarks"))
                Assert.Equal("48/9001:customer called", Autologs(t))
            Next
            Assert.True(f.Enabled)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub GroupTwoOfMyTickets()
        Dim first = NewTicket(), second = NewTicket()
        modGV.Settings(5) = 0
        Dim f = Overview("tpSearchScreen")
        Try
            Mine(f, "tpYourTickets_Processed", first, second)
            SelectOnly(f.dgvYourTickets_Processed, first, second)
            f.cmdGroupProcessedTicketsTogether.Visible = True ' the designer hides it and nothing shows it
            WhenShown(Of frmManageGroupings)(Sub(d) Reply("group east", Sub() Answer("Yes", Sub() d.cmdAssignTicketsToGroup.PerformClick()), "Form"),
                                             Sub() f.cmdGroupProcessedTicketsTogether.PerformClick())
            Dim group = CStr(db.Scalar("SELECT AssignmentGroupingID FROM tbCompletions_AssignmentGroupings WHERE `Desc` = 'group east' ORDER BY 1 DESC LIMIT 1"))
            Assert.Equal(group, Field(first, "SubRequestNumber"))
            Assert.Equal(group, Field(second, "SubRequestNumber"))
            Assert.True(f.Enabled)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub ActiveTicketsFilteredByLocator_WithWorkloadSummary()
        Dim mine = NewTicket(), other = NewTicket()
        db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = 9004 WHERE AssignmentID = " & mine)
        Dim f = Overview("tpActive")
        Try
            Pick(f.cbUsers, 9004)
            f.chkUsers.Checked = True
            Assert.NotNull(Row(f.dgvActiveTickets, mine))
            Assert.Null(Row(f.dgvActiveTickets, other))
            Dim summary = f.dgvLocatorSummary.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(1).Value)).ToList()
            Assert.Contains("Lou=Locator", summary)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub MoveAnNnxIntoAnAreaAndAddANewOne()
        nextRequest += 1
        Dim nnx = "T" & nextRequest
        db.Execute("INSERT INTO DispatchNNX (NNX, AreaID) VALUES ('" & nnx & "', 0)")
        Dim f As New frmAutoDispatchNNX
        f.Show()
        Try
            Pick(f.cbArea, 9001)
            f.lbNNX2.SelectedItem = f.lbNNX2.Items.Cast(Of ComboItem).First(Function(c) c.name = nnx)
            f.btnAddToAssigned.PerformClick()
            Assert.Equal(9001, CInt(db.Scalar("SELECT AreaID FROM DispatchNNX WHERE NNX = '" & nnx & "'")))
            f.tbAddNewNNX.Text = nnx & "N"
            f.btnAddNewNNX.PerformClick()
            Assert.Equal(1L, CLng(db.Scalar("SELECT COUNT(*) FROM DispatchNNX WHERE NNX = '" & nnx & "N'")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PriorityDispatchAddsAContractorAndGivesItALocator()
        nextRequest += 1
        Dim code = CStr(nextRequest)
        Dim f As New frmPriorityDispatch
        f.Show()
        Try
            Assert.Equal(db.Scalar("SELECT CONCAT(LastName, ', ', FirstName) FROM DispatchExcavator JOIN tbLogin_Users ON UserID = LocatorID ORDER BY ID LIMIT 1"), f.lblCurrentLocator.Text)
            WhenShown(Of frmAddNewPriorityDispatch)(Sub(d)
                                                        d.tbContractor.Text = code
                                                        d.tbDescription.Text = "Cliff's Crew"
                                                        d.btnSave.PerformClick()
                                                    End Sub, Sub() f.btnAddNew.PerformClick())
            Assert.Equal("Cliff's Crew", db.Scalar("SELECT Description FROM DispatchExcavator WHERE ExcavatorCode = " & code))
            f.cbLocators.SelectedValue = 9004
            f.btnAssignLocator.PerformClick()
            Assert.Equal(9004, CInt(db.Scalar("SELECT LocatorID FROM DispatchExcavator WHERE ExcavatorCode = " & code)))
            WhenShown(Of frmAddNewPriorityDispatch)(Sub(d)
                                                        d.tbContractor.Text = code & "0"
                                                        d.tbDescription.Text = "C:\new ""crew"""
                                                        d.btnSave.PerformClick()
                                                    End Sub, Sub() f.btnAddNew.PerformClick())
            Assert.Equal("C:\new ""crew""", db.Scalar("SELECT Description FROM DispatchExcavator WHERE ExcavatorCode = " & code & "0"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PriorityDispatchButtonsDoNothingOnceTheLastContractorIsDeleted()
        Dim fresh = db.CreateDatabase("nocontractors")
        db.LoadSchema(fresh)
        cnnServerConnection = New VelviDex.MySQLDB(TestDatabase.ConnectionStringFor(fresh))
        cnn = cnnServerConnection
        cnn.ExecuteNonQuery("INSERT INTO DispatchExcavator (ExcavatorCode, Description, LocatorID) VALUES (5, 'Last crew', 0)")
        Dim f As New frmPriorityDispatch
        f.Show()
        Try
            Answer("Yes", Sub() f.btnDelete.PerformClick())
            Assert.Equal(0, f.cbContractors.Items.Count)
            f.btnDelete.PerformClick()
            f.btnAssignLocator.PerformClick()
            f.btnEditDesc.PerformClick()
            f.tbDescription.Text = "No crew"
            f.btnEditDesc.PerformClick()
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SubRegionGivenToALeadHand()
        db.Execute("INSERT INTO DispatchLookup (SubRegion, SubDivision, LeadhandID) VALUES ('WELLAND', 'NORTH END', 0)")
        Dim id = CInt(db.Scalar("SELECT MAX(ID) FROM DispatchLookup"))
        Dim f As New frmAutoDispatch
        f.Show()
        Try
            Dim combo = f.autopanel.Controls.OfType(Of ComboBox).First(Function(c) CInt(c.Tag) = id)
            Pick(combo, 9002)
            f.btnSave.PerformClick()
            Assert.Equal("9002/1", db.Scalar("SELECT CONCAT(LeadhandID, '/', IsNew) FROM DispatchLookup WHERE ID = " & id))
        Finally
            f.Dispose()
        End Try
    End Sub

    Private Sub Polygons()
        db.Execute("INSERT INTO tbAdmin_UtilityPolygons (PolygonCode, UtilityID) SELECT p, u FROM (SELECT 'BELL01' p, 7 u UNION SELECT 'GAS01', 11 UNION SELECT 'TST01', 9001) x " &
                   "WHERE NOT EXISTS (SELECT 1 FROM tbAdmin_UtilityPolygons y WHERE y.PolygonCode = x.p);" &
                   "INSERT IGNORE INTO tbAdmin_Utilities (UtilityID, UtilityName, UtilityType) VALUES (9001, 'TestWater', 9001);" &
                   "INSERT IGNORE INTO tbAdmin_PrimaryDetailsCategories VALUES (9001, 'Water', 9001);" &
                   "INSERT IGNORE INTO tbAdmin_PrimaryDetailFields (PrimaryDetailsFieldID, PrimaryDetailCategoryID, DisplayText) VALUES (9001, 9001, 'Main size')")
    End Sub

    Private Function Utilities(ByVal id As Long) As String
        Return CStr(db.Scalar("SELECT GROUP_CONCAT(UtilityID ORDER BY UtilityID) FROM tbCompletions_AuxiliaryDetails JOIN tbCompletions_Primary USING (PrimaryID) WHERE AssignmentID = " & id))
    End Function

    <Fact>
    Public Sub SplitMovesAUtilityToANewTicket()
        Polygons()
        Dim ticket = NewTicket()
        Dim f = Overview("tpActive")
        Try
            SelectOnly(f.dgvActiveTickets, ticket)
            WhenShown(Of frmUtilitySplitOptions)(Sub(d)
                                                     d.utilityCheckedListBox.Controls.OfType(Of CheckBox).First(Function(c) c.Name = "11").Checked = True
                                                     d.btnSplit.PerformClick()
                                                 End Sub, Sub() f.btnSplitTicketUtilities.PerformClick())
            Dim copy = CLng(db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_Assignments WHERE RequestNumber = '" & CStr(Field(ticket, "RequestNumber")) & "'"))
            Assert.NotEqual(ticket, copy)
            Assert.Equal("7", Utilities(ticket))
            Assert.Equal("11", Utilities(copy))
            Assert.Equal("GAS01", Field(copy, "PolygonCode", "tbCompletions_AssignmentPolygons"))
            Assert.Contains("52/9001:Split: ", Autologs(copy))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub MergeTakesTheOtherTicketsUtilityAndDetails_AndCancelsIt()
        Polygons()
        Dim keep = NewTicket()
        Dim other = NewTicket(request:=CLng(Field(keep, "RequestNumber")))
        db.Execute("UPDATE tbCompletions_AuxiliaryDetails JOIN tbCompletions_Primary USING (PrimaryID) SET UtilityID = 9001 WHERE AssignmentID = " & other & " AND UtilityID = 11;" &
                   "INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID, PolygonCode) VALUES (" & other & ", 'TST01');" &
                   "INSERT INTO tbCompletions_PrimaryDetails (PrimaryID, PrimaryDetailsFieldID, FieldValue) SELECT PrimaryID, 9001, '150mm' FROM tbCompletions_Primary WHERE AssignmentID = " & other)
        Dim f = Overview("tpActive")
        Try
            SelectOnly(f.dgvActiveTickets, keep)
            Answer("OK", Sub() f.btnMergeTicketUtilities.PerformClick())
            Assert.Equal("7,11,9001", Utilities(keep))
            Assert.Equal("150mm", db.Scalar("SELECT FieldValue FROM tbCompletions_PrimaryDetails JOIN tbCompletions_Primary USING (PrimaryID) WHERE AssignmentID = " & keep))
            Assert.Equal(25, CInt(Field(other, "LocateStatusID")))
            Assert.Contains("64/9001:Merge: ", Autologs(keep))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub FailedFaxMarkedAsSentManually()
        Dim ticket = NewTicket()
        db.Execute("INSERT IGNORE INTO ThirdParty VALUES (9001, 'EXCAVATOR');" &
                   "INSERT INTO FaxQueue (PrimaryID, AssignmentID, FaxNumber, StatusID, ThirdPartyID) SELECT PrimaryID, AssignmentID, '9055551234', 2, 9001 FROM tbCompletions_Primary WHERE AssignmentID = " & ticket)
        Dim fax = CLng(db.Scalar("SELECT MAX(FaxID) FROM FaxQueue"))
        Dim f = Overview("tpFax")
        Try
            f.dgvFax.ClearSelection()
            f.dgvFax.Rows.Cast(Of DataGridViewRow).First(Function(r) CLng(r.Cells("FaxID").Value) = fax AndAlso CInt(r.Cells("FaxGridType").Value) = 0).Selected = True
            f.btnFaxManual.PerformClick()
            Assert.Equal(7, CInt(db.Scalar("SELECT Status FROM FaxStatus WHERE FaxID = " & fax & " ORDER BY StatusID DESC LIMIT 1")))
            Assert.Equal("27/9001:FaxID: " & fax & "  Faxed Manually by User  ", Autologs(ticket))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub FaxCheckSeparatesCompletedTicketsWithAndWithoutAFaxLog()
        Dim faxed = NewTicket(), notFaxed = NewTicket(), noFax = NewTicket()
        db.Execute("UPDATE tbCompletions_Assignments SET FaxNumber = '9055551234' WHERE AssignmentID IN (" & faxed & "," & notFaxed & ");" &
                   "UPDATE tbCompletions_Primary SET DateCompleted = NOW() WHERE AssignmentID IN (" & faxed & "," & notFaxed & "," & noFax & ");" &
                   "INSERT INTO tbCompletions_Autolog (AssignmentID, UserID, DescID, logDate) VALUES (" & faxed & ", 9001, 24, NOW())")
        Dim f = Overview("tpFaxCheck")
        Try
            Assert.NotNull(Row(f.dgvFaxed, faxed))
            Assert.Null(Row(f.dgvFaxed, notFaxed))
            Assert.NotNull(Row(f.dgvFaxCheck, notFaxed))
            Assert.Null(Row(f.dgvFaxCheck, noFax))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub DotMatrixPrintLogsThePrinterAsTheUser()
        Dim ticket = NewTicket()
        modGV.Settings(5) = 0
        Dim f = Overview("tpSearchScreen")
        Try
            Mine(f, "tpYourTickets_Processed", ticket)
            SelectOnly(f.dgvYourTickets_Processed, ticket)
            f.btnPrintMyTickets.Visible = True ' the designer hides it and nothing shows it
            f.btnPrintMyTickets.PerformClick()
            Assert.StartsWith("23/9001:", Autologs(ticket))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub DamageDetailsAndMarkComplete()
        db.Execute("INSERT INTO tbCompletions_DamageReports (RequestNumber, LocateStatusID, EntryDate, Remarks) VALUES ('D1', 0, NOW(), 'cut cable')")
        Dim damage = CLng(db.Scalar("SELECT MAX(AssignmentID) FROM tbCompletions_DamageReports"))
        Dim f = Overview("tpDamages")
        Try
            SelectOnly(f.dgvDamages, damage)
            f.cmdMarkDamageAsComplete.PerformClick()
            Assert.Equal(20, CInt(Field(damage, "LocateStatusID", "tbCompletions_DamageReports")))
            Assert.Equal("cut cable", f.Remarks.Text)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub MapReferenceMarkedRural()
        nextRequest += 1
        db.Execute("INSERT INTO IncentiveMapReferences (MapReference, isRural) VALUES ('R" & nextRequest & "', 0)")
        Dim id = CInt(db.Scalar("SELECT MAX(MapReferenceID) FROM IncentiveMapReferences"))
        Dim f = Overview()
        Try
            WhenShown(Of frmRuralvsUrban)(Sub(d)
                                              d.autopanel.Controls.OfType(Of CheckBox).First(Function(c) CInt(c.Tag) = id).Checked = True
                                              d.btnSave.PerformClick()
                                          End Sub, Sub() f.btnRuralManager.PerformClick())
            Assert.Equal(1, CInt(db.Scalar("SELECT isRural FROM IncentiveMapReferences WHERE MapReferenceID = " & id)))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub MyActivityLogShowsTodaysEntries()
        Dim ticket = NewTicket()
        db.Execute("INSERT INTO tbCompletions_Autolog (AssignmentID, UserID, DescID, Explaination, logDate) VALUES (" & ticket & ", 9001, 48, 'called the excavator', NOW())")
        Dim f = Overview("tpMyActivityLog")
        Try
            Assert.Contains("called the excavator", f.dgvMyActivityLog.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Explaination").Value)))
            Assert.False(f.dgvMyActivityLog.Columns("AutologID").Visible)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub LookupTicketSentToTheLsp()
        Dim ticket = NewTicket()
        db.Execute("INSERT IGNORE INTO tbAdmin_LSPSettings (LSPID, Name, isEmail) VALUES (9001, 'LOCATES INC', 0);" &
                   "INSERT INTO tbAdmin_UtilityPolygons (PolygonCode, UtilityID, LSPID) SELECT 'LSP01', 7, 9001 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM tbAdmin_UtilityPolygons WHERE PolygonCode = 'LSP01');" &
                   "INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID, PolygonCode) VALUES (" & ticket & ", 'LSP01');" &
                   "UPDATE tbCompletions_Assignments SET SubStatusID = 4 WHERE AssignmentID = " & ticket)
        Dim f = Overview("tpLookupRequired")
        Try
            SelectOnly(f.dgvLookupRequired, ticket)
            f.btnSendToLSPLookup.Visible = True ' the designer hides it and nothing shows it
            f.btnSendToLSPLookup.PerformClick()
            Assert.Equal("TO BE LOCATED", db.Scalar("SELECT Status FROM LSP_Queue WHERE StationCode = 'LSP01' AND RequestNumber = '" & CStr(Field(ticket, "RequestNumber")) & "'"))
            Assert.Equal(28, CInt(Field(ticket, "LocateStatusID")))
            Assert.Equal(1, CInt(Field(ticket, "Archived", "tbCompletions_Primary")))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub AfterHoursSelfAssign()
        Dim first = NewTicket(), ticket = NewTicket()
        LogIn(9003, 1, "Liz Locator")
        Dim f As New frmDispatchEmergency
        f.Show()
        Try
            SelectOnly(f.dgvTicketOverviewScreen, ticket)
            f.cmdRefresh.PerformClick() ' the choice outlives a refresh
            f.cmdAssignLocates.PerformClick()
            Assert.Equal("9003/17", db.Scalar("SELECT CONCAT(CurrentLocatorID, '/', LocateStatusID) FROM tbCompletions_Assignments WHERE AssignmentID = " & ticket))
            Assert.Equal("0/14", db.Scalar("SELECT CONCAT(CurrentLocatorID, '/', LocateStatusID) FROM tbCompletions_Assignments WHERE AssignmentID = " & first))
            Assert.Equal("6/9003:Assigned by Liz Locator to Liz Locator", Autologs(ticket))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LeadHandQuickAssignsNewWorkToATeamMember()
        Dim ticket = NewTicket()
        db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = 9002 WHERE AssignmentID = " & ticket)
        LogIn(9002, 2, "Lee Leadhand")
        Dim f As New frmLeadHand
        f.Show()
        Try
            SelectOnly(f.dgvLocatesToAssign, ticket)
            Pick(f.cbTeamMembers, 9004)
            f.cmdQuickAssign.PerformClick()
            Assert.Equal("9004/17", db.Scalar("SELECT CONCAT(CurrentLocatorID, '/', LocateStatusID) FROM tbCompletions_Assignments WHERE AssignmentID = " & ticket))
            Assert.StartsWith("6/9002:Lead Hand Quick Assignment by Lee Leadhand", Autologs(ticket))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LeadHandQuickAssignTheServerRefusesIsReported()
        Dim ticket = NewTicket()
        db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = 9002 WHERE AssignmentID = " & ticket)
        LogIn(9002, 2, "Lee Leadhand")
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError ' the program's own mode
        Dim f As New frmLeadHand
        f.Show()
        db.Execute("CREATE TRIGGER refuse BEFORE UPDATE ON tbCompletions_Assignments FOR EACH ROW IF NEW.CurrentLocatorID <> OLD.CurrentLocatorID THEN SIGNAL SQLSTATE '45000'; END IF")
        Dim shown As String = Nothing
        Try
            SelectOnly(f.dgvLocatesToAssign, ticket)
            Pick(f.cbTeamMembers, 9004)
            WhenShown(Of VelviDex.frmBugForm)(Sub(b)
                                                  shown = b.errorText
                                                  b.Close()
                                              End Sub, Sub() f.cmdQuickAssign.PerformClick())
        Finally
            db.Execute("DROP TRIGGER refuse")
            f.Dispose()
        End Try
        Assert.StartsWith("Update tbCompletions_Assignments", shown)
    End Sub

    <Fact>
    Public Sub TeamPerformanceTotalsIncludeTheLastLocator()
        For Each locator In {9003, 9004}
            Dim ticket = NewTicket()
            db.Execute("UPDATE tbCompletions_Primary SET CompletingLocatorID = " & locator & ", DateCompleted = NOW() - INTERVAL 1 DAY WHERE AssignmentID = " & ticket & ";" &
                       "INSERT INTO tbCompletions_Billing (AuxiliaryDetailID, UtilityBillingCatID, FieldValue) SELECT AuxiliaryDetailID, 3, 2 FROM tbCompletions_AuxiliaryDetails JOIN tbCompletions_Primary USING (PrimaryID) WHERE AssignmentID = " & ticket & " AND UtilityID = 7")
        Next
        LogIn(9002, 2, "Lee Leadhand")
        Dim f As New frmLeadHand
        f.Show()
        Try
            f.tcLeadHandFunctions.SelectedTab = f.tpTeamPerformance
            f.calTeamPerformanceStartDate.SelectedDate = Today.AddDays(-3)
            f.calTeamPerformanceEndDate.SelectedDate = Today.AddDays(1)
            f.cmdRegnerateEval.PerformClick()
            Dim perLocator = f.dgvTeamGraph.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Cells(0).Value IsNot Nothing).ToList()
            Dim summary = f.dgvTeamSummary.Rows(0)
            For column = 2 To 5
                Dim c = column
                Assert.Equal(perLocator.Sum(Function(r) CDbl(r.Cells(c).Value)), CDbl(summary.Cells(c - 1).Value))
            Next
            Assert.True(CDbl(summary.Cells(1).Value) >= 2)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub FtpClientUploadsTo_AndReportsAFailedUpload()
        Dim root = Path.Combine(Path.GetTempPath(), "ftp" & nextRequest)
        Directory.CreateDirectory(Path.Combine(root, "incoming"))
        Process.Start("chown", "ftp " & Path.Combine(root, "incoming")).WaitForExit()
        Dim conf = Path.Combine(root, "..", "vsftpd" & nextRequest & ".conf")
        File.WriteAllText(conf, "listen=YES" & vbLf & "listen_port=2121" & vbLf & "anonymous_enable=YES" & vbLf & "no_anon_password=YES" & vbLf &
                          "write_enable=YES" & vbLf & "anon_upload_enable=YES" & vbLf & "anon_other_write_enable=YES" & vbLf & "anon_root=" & root & vbLf & "local_enable=NO" & vbLf &
                          "seccomp_sandbox=NO" & vbLf & "secure_chroot_dir=/var/run/vsftpd/empty" & vbLf & "pasv_min_port=30100" & vbLf & "pasv_max_port=30200" & vbLf)
        Directory.CreateDirectory("/var/run/vsftpd/empty")
        Dim server = Process.Start("vsftpd", conf)
        Try
            Threading.Thread.Sleep(1000)
            VelviDex.CodeConstructionTools.ChangeNotification(VelviDex.NotificationFactory.getNotifyNone())
            Dim local = Path.Combine(Path.GetTempPath(), "360-" & nextRequest & ".xml")
            File.WriteAllText(local, "<LocateCollection />")
            Dim client As New Torrivex.Utilites.FTP.FTPclient("127.0.0.1", "", "", 2121)
            Assert.True(client.Upload(local, "/incoming/response.xml"))
            Assert.Equal("<LocateCollection />", File.ReadAllText(Path.Combine(root, "incoming", "response.xml")))
            Assert.False(client.Upload(local, "/missing/response.xml"))
            Assert.False(client.FtpCreateDirectory("/missing/sub"))
            Assert.True(client.FtpRename("/incoming/response.xml", "/incoming/renamed.xml"))
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub OocPrintLogsThePrintAndColoursTheTicketPrinted()
        modGV.Settings(67) = 1
        Dim ticket = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, ticket)
            f.btnPrintTickets.PerformClick()
            Assert.Equal("23/9001:Locate and Sketches Printed", Autologs(ticket))
            Assert.Equal(1, CInt(Row(f.dgvOverviewScreen, ticket).Cells("isPrinted").Value))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub EachQueuedPagePrintsItsOwnTicket()
        modGV.Settings(67) = 1
        Dim tickets = {NewTicket(), NewTicket()}
        Dim f = Overview()
        Try
            Dim pages As New List(Of Drawing.Printing.PrintDocument)
            Dim queue = GetType(frmDispatchOverviewScreen).GetMethod("PrintOOCPrintout", BindingFlags.NonPublic Or BindingFlags.Instance)
            For Each t In tickets
                queue.Invoke(f, New Object() {t, pages})
            Next
            Dim onPrintPage = GetType(Drawing.Printing.PrintDocument).GetMethod("OnPrintPage", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim printed = GetType(frmDispatchOverviewScreen).GetField("TextToBePrinted", BindingFlags.NonPublic Or BindingFlags.Instance)
            For i = 0 To 1
                Using page As New Drawing.Bitmap(850, 1100), g = Drawing.Graphics.FromImage(page)
                    onPrintPage.Invoke(pages(i), New Object() {New Drawing.Printing.PrintPageEventArgs(g, New Drawing.Rectangle(0, 0, 850, 1100), New Drawing.Rectangle(0, 0, 850, 1100), Nothing)})
                End Using
                Assert.Contains("Ticket #: " & CStr(Field(tickets(i), "RequestNumber")), CStr(printed.GetValue(f)))
            Next
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub ColumnWidthIsSavedOnLeavingAndKeptNextTime()
        Dim layout = Path.Combine(Application.StartupPath, "ColumnInformationDispatcher.xml")
        NewTicket()
        Dim f = Overview()
        Try
            f.dgvOverviewScreen.Columns("Call Type").Width = 173
            f.cmdExit.PerformClick()
            Assert.True(f.IsDisposed)
            Assert.True(frmMain.DefInstance.Visible)
            f = Overview()
            Assert.Equal(173, f.dgvOverviewScreen.Columns("Call Type").Width)
        Finally
            Done(f)
            frmMain.DefInstance.Dispose()
            File.Delete(layout)
        End Try
    End Sub

    <Fact>
    Public Sub LocatorSeesTheDownloadedTicketInTheirOverview()
        Dim ticket = NewTicket()
        db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = 9003, LocateStatusID = 17 WHERE AssignmentID = " & ticket)
        LogIn(9003, 1, "Liz Locator")
        File.Delete(db.SQLitePath)
        cnn = New VelviDex.SQLiteDB(db.SQLiteConnectionString)
        Assert.True(modUpload_BuildLocalDatabase())
        Assert.True(modUpload_RefreshAdminTables())
        Assert.True(modUpload_GetAssignments(False, Nothing))
        Dim f As New frmLocatorOverview
        f.Show()
        Try
            Assert.Equal("DISPATCHED TO LOCATOR", Row(f.dgvOutstandingWork, ticket).Cells("Status").Value)
            Assert.Contains("Num:=" & f.dgvOutstandingWork.Rows.Count, f.dgvLocatorSummary.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(1).Value)))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SearchResultsExportedToCsv()
        Dim ticket = NewTicket()
        Dim csv = Path.Combine(Path.GetTempPath(), "search" & ticket & ".csv")
        Dim f = Overview("tpSearchScreen")
        Try
            f.txtSearchRequestNum.Text = CStr(Field(ticket, "RequestNumber"))
            f.cmdRequestNumSearch.PerformClick()
            WhenShown(Of Form)(Sub(d)
                                   d.Controls.OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".csv")).Text = csv
                                   d.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                               End Sub, Sub() f.btnExportCSV.PerformClick(), "DialogForm")
            Dim lines = File.ReadAllLines(csv)
            Assert.Contains("RequestNum", lines(0).Split(","c))
            Assert.Contains("""" & CStr(Field(ticket, "RequestNumber")) & """", lines(1).Split(","c))
        Finally
            Done(f)
            File.Delete(csv)
        End Try
    End Sub

    <Fact>
    Public Sub DoubleClickOpensTheTicketInACompletionsWindow()
        CopyProgramFolders()
        Dim ticket = NewTicket()
        Dim f = Overview()
        Try
            GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.dgvOverviewScreen, New Object() {New DataGridViewCellEventArgs(1, Row(f.dgvOverviewScreen, ticket).Index)})
            Dim window = Application.OpenForms.OfType(Of frmCompletions).Single()
            Assert.Equal(CStr(Field(ticket, "RequestNumber")), CStr(window.Assignment.GetFieldValue("RequestNumber")))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub CustomerManagerOpensFromTheOverview()
        Dim f = Overview()
        Dim opened As Boolean
        Try
            WhenShown(Of frmCustomers)(Sub(d)
                                           opened = True
                                           d.Close()
                                       End Sub, Sub() f.btnCustomerManager.PerformClick())
            Assert.True(opened)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub ReturnToDispatchLogsTheReasonAsked()
        Dim ticket = NewTicket()
        db.Execute("UPDATE tbCompletions_Assignments SET CurrentLocatorID = 9002 WHERE AssignmentID = " & ticket)
        LogIn(9002, 2, "Lee Leadhand")
        Dim f As New frmLeadHand
        f.Show()
        Try
            SelectOnly(f.dgvLocatesToAssign, ticket)
            Reply("no access to the site", Sub() WhenShown(Of frmSelectPersonToAssignTicketTo)(Sub(d)
                                                                                                     d.rbLeadHand_ReturnToDispatch.Checked = True
                                                                                                     d.cmdAccept.PerformClick()
                                                                                                 End Sub, Sub() f.cmdAssignNewWork.PerformClick()), "Form")
            Assert.Equal("0/35", db.Scalar("SELECT CONCAT(CurrentLocatorID, '/', LocateStatusID) FROM tbCompletions_Assignments WHERE AssignmentID = " & ticket))
            Assert.EndsWith("Lead Hand Assignment by Lee Leadhand to 0: no access to the site", Autologs(ticket))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TicketsGivenToMyselfThenNoOneStayInTheQueues()
        Dim ticket = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, ticket)
            AssignTo(f, Sub(d)
                            d.rbSelectYourself.Checked = True
                            d.cmdAccept.PerformClick()
                        End Sub)
            f.tcOverviewScreen.SelectedTab = f.tcOverviewScreen.TabPages("tpYourTickets_UnProcessed")
            Assert.Equal("ROC, NOC/ MULTI-SERVE", Row(f.dgvYourTickets_Unprocessed, ticket)?.Cells("Status").Value)
            SelectOnly(f.dgvYourTickets_Unprocessed, ticket)
            WhenShown(Of frmSelectPersonToAssignTicketTo)(Sub(d)
                                                              d.rbNoone.Checked = True
                                                              d.cmdAccept.PerformClick()
                                                          End Sub, Sub() f.cmdUnassignLocate.PerformClick())
            f.tcOverviewScreen.SelectedTab = f.tcOverviewScreen.TabPages("tpOverviewScreen")
            Assert.Equal("SENT TO REVIEW", Row(f.dgvOverviewScreen, ticket)?.Cells("Status").Value)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub AFaxTheProgramQueuedShowsInFaxMaintenance()
        Dim ticket = NewTicket()
        Dim queue As New FaxQueue
        queue.AddStatus(queue.AddFax(CLng(Field(ticket, "PrimaryID", "tbCompletions_Primary")), "9055551234", ticket), FaxQueue.FaxStatus.NOPDFs)
        Dim f = Overview("tpFax")
        Try
            Assert.Equal("Construction Locate", Row(f.dgvFax, ticket)?.Cells("ThirdParty").Value)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub FaxCheckShowsTheDayChosen()
        Dim ticket = NewTicket()
        db.Execute("UPDATE tbCompletions_Assignments SET FaxNumber = '9055551234' WHERE AssignmentID = " & ticket & ";" &
                   "UPDATE tbCompletions_Primary SET DateCompleted = CURDATE() - INTERVAL 3 DAY + INTERVAL 10 HOUR WHERE AssignmentID = " & ticket)
        Dim f = Overview("tpFaxCheck")
        Try
            f.dateFaxCheck.Value = Today.AddDays(-3)
            Assert.NotNull(Row(f.dgvFaxCheck, ticket))
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub APrivateEnteredInTheFieldFillsABlankTicketOfTheReadmesStepAndTheOfficeFindsItAfterTheUpload()
        Dim readme = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "README.md"))
        db.Execute(Text.RegularExpressions.Regex.Match(readme, "INSERT INTO tbCompletions_Assignments \(ExcavatorID[^""]*").Value)
        LogIn(9003, 1, "Liz Locator")
        VelviDex.Settings.DBLocalServer = "\field_private.db" ' beside the program, where the upload archives it from
        File.Delete(Application.StartupPath & VelviDex.Settings.DBLocalServer)
        cnn = New VelviDex.SQLiteDB(GetConnectionString(1))
        Assert.True(modUpload_BuildLocalDatabase() AndAlso modUpload_RefreshAdminTables() AndAlso modUpload_GetAssignments(True, Nothing))
        Dim f As New frmLocatorOverview, filled As Long
        f.Show()
        Try
            f.btnNewPrivate.PerformClick()
            Dim entry = Application.OpenForms.OfType(Of frmPrivateField).Single()
            Pick(entry.cbExcavatorID, 9001)
            Pick(entry.cbRegion, 1)
            Pick(entry.cbSubRegion, 1)
            Pick(entry.UtilityComboBox, 8)
            entry.StreetName.Text = "CANAL RD"
            entry.cmdSave.PerformClick()
            Assert.True(entry.IsDisposed)
            filled = CLng(cnn.SelectScalar("select AssignmentID from tbCompletions_Assignments where LocateAddress = 'CANAL RD'", True, False))
            Assert.Equal("3" & filled, Row(f.dgvOutstandingWork, filled)?.Cells("RequestNum").Value)
            Assert.True(modUpload_PutAssignments())
        Finally
            f.Dispose()
        End Try
        cnn = cnnServerConnection
        LogIn(9001, 4, "Dana Dispatcher")
        modGV.Settings.Remove(37) ' dispatch areas are off on a new site, as for the office's own privates
        Dim office = Overview("tpSearchScreen")
        Try
            office.txtSearchRequestNum.Text = "3" & filled
            Assert.Null(MessageText(Sub() office.cmdRequestNumSearch.PerformClick()))
            Assert.NotNull(Row(office.dgvSearch1, filled))
        Finally
            Done(office)
        End Try
    End Sub

End Class
