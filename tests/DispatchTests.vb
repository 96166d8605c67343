Imports System.Reflection
Imports Torrivex

''' <summary>
''' The dispatcher's screens (issue 7): each test opens the form as the program does, uses it as a
''' user would (controls, buttons, dialogs) and reads the result in the server database.
''' </summary>
<Collection("Database")>
Public Class DispatchTests
    Private ReadOnly db As TestDatabase
    Private Shared nextRequest As Long = 500000 + (Now.Ticks \ 10000000) Mod 100000 * 10

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        db.LoadSchema()
        db.PointSettings()
        ServerConnectionString = GetConnectionString(2)
        cnnServerConnection = New VelviDex.MySQLDB(ServerConnectionString)
        cnn = cnnServerConnection
        cnnDocConnection = New VelviDex.MySQLDB(GetConnectionString(3))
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
        For Each key In {5, 6, 7, 10, 37, 41, 42, 90}
            modGV.Settings(key) = 1
        Next
        LogIn(9001, 4, "Dana Dispatcher")
        VelviDex.CodeConstructionTools.DebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.runSilent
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

    Private Function Autologs(ByVal id As Long) As String
        Return CStr(db.Scalar("SELECT GROUP_CONCAT(CONCAT(DescID, '/', UserID, ':', IFNULL(Explaination, '')) ORDER BY AutologID SEPARATOR '|') FROM tbCompletions_Autolog WHERE AssignmentID = " & id))
    End Function

    Private Shared Sub Pump(Optional ByVal until As Func(Of Boolean) = Nothing, Optional ByVal seconds As Integer = 10)
        Dim stopAt = Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until Now > stopAt OrElse (until IsNot Nothing AndAlso until())
    End Sub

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

    Private Shared Sub SelectOnly(ByVal grid As DataGridView, ParamArray ids() As Long)
        grid.ClearSelection()
        For Each id In ids
            Row(grid, id).Selected = True
        Next
    End Sub

    ''' <summary>Text of the MsgBox the action raises (answered with its default button), or Nothing.</summary>
    Private Shared Function MessageOf(ByVal action As Action) As String
        Dim text As String = Nothing
        WhenShown(Of Form)(Sub(box)
                               text = box.Text & ": " & String.Join(" ", box.Controls.Cast(Of Control).Select(Function(c) c.Text))
                               box.Close()
                           End Sub, action, "MessageBoxForm")
        Return text
    End Function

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
    Public Sub D1_UnassignedQueueListsTicketsWithCountersAndColours()
        Dim emergency = NewTicket(callType:=1)
        Dim f = Overview()
        Try
            Assert.NotNull(Row(f.dgvOverviewScreen, emergency))
            Assert.StartsWith("THERE ARE ", f.tbUnassignedResults.Text)
            Pump(Function() f.txtUnassignedEmergencies.Text <> "" AndAlso CInt(f.txtUnassignedEmergencies.Text) > 0)
            Assert.Equal(EmergColour, f.txtUnassignedEmergencies.BackColor)
            Assert.True(CInt(f.txtNumUnassigned.Text) >= 1)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub D3_AssignToALocator_SetsLocatorStatusAndAutolog()
        Dim ticket = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, ticket)
            AssignTo(f, Sub(d)
                            d.rbSelectLocator.Checked = True
                            d.cbLocators.SelectedItem = d.cbLocators.Items.Cast(Of ComboItem).First(Function(c) CInt(c.ID) = 9003)
                            d.cmdAccept.PerformClick()
                        End Sub)
            Assert.Equal(9003, CInt(Field(ticket, "CurrentLocatorID")))
            Assert.Equal(17, CInt(Field(ticket, "LocateStatusID")))
            Assert.StartsWith("6/9001:Assigned by Dana Dispatcher to Locator, Liz", Autologs(ticket))
            Assert.Null(Row(f.dgvOverviewScreen, ticket))
            Assert.True(f.cmdAssignLocates.Enabled AndAlso f.Enabled)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub D4_AutoDispatchGivesTheTicketToTheExcavatorsOrTheAreasLocator()
        Dim byExcavator = NewTicket(excavator:=9002), byArea = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, byExcavator, byArea)
            AssignTo(f, Sub(d) d.btnAutoDispatch.PerformClick())
            Assert.Equal(9003, CInt(Field(byExcavator, "CurrentLocatorID")))
            Assert.Equal(9004, CInt(Field(byArea, "CurrentLocatorID")))
            Assert.Equal(17, CInt(Field(byArea, "LocateStatusID")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub D3_AssigningWithNothingSelectedIsRefusedWithItsMessage()
        NewTicket()
        Dim f = Overview()
        Try
            f.dgvOverviewScreen.ClearSelection()
            Assert.Contains("NO TICKETS CURRENTLY SELECTED", MessageOf(Sub() f.cmdAssignLocates.PerformClick()))
        Finally
            f.Dispose()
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
    Public Sub D8_SearchBySubNumRequestNumberLocatorAndFullCriteria()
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
            f.cbSearchLocator.SelectedItem = f.cbSearchLocator.Items.Cast(Of ComboItem).First(Function(c) CInt(c.ID) = 9004)
            f.cmdSearchForLocatorOrLeadHand.PerformClick()
            Assert.NotNull(Row(f.dgvSearch1, ticket))
            Assert.Null(Row(f.dgvSearch1, other))
            ' full search, excluding the ticket's request number: every other ticket, not an SQL error
            WhenShown(Of frmFullSearchCriteria)(Sub(d)
                                                    d.txtSearchRequestNum.Text = request
                                                    d.cbRequestNumberExclude.Checked = True
                                                    d.cmdAccept.PerformClick()
                                                End Sub, Sub() f.cmdFullSearch.PerformClick())
            Assert.Null(Row(f.dgvSearch1, ticket))
            Assert.NotNull(Row(f.dgvSearch1, other))
            Assert.True(f.Enabled)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub D8_SearchingForTextInTheSubNumBoxIsRefusedWithItsMessage()
        Dim f = Overview("tpSearchScreen")
        Try
            f.txtSearchID.Text = "abc"
            Assert.Contains("INVALID SEARCH CRITERIA", MessageOf(Sub() f.cmdIDSearch.PerformClick()))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub D10_CancelWithAReason_ArchivesLogsAndQueuesThe360Note()
        modGV.Settings(94) = 1
        db.Execute("INSERT INTO tbAdmin_UtilityPolygons (PolygonCode, UtilityID, Password360) SELECT 'BELL01', 7, 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM tbAdmin_UtilityPolygons WHERE PolygonCode = 'BELL01')")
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
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub D11_PutOnHold()
        Dim ticket = NewTicket()
        Dim f = Overview()
        Try
            SelectOnly(f.dgvOverviewScreen, ticket)
            f.btnOnHoldUnassigned.PerformClick()
            Assert.Equal(21, CInt(Field(ticket, "LocateStatusID")))
            Assert.Equal("9/9001:Ticket has been Placed On Hold", Autologs(ticket))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub D12_ArchiveRefusesOpenTickets_ThenArchivesUnarchivesUncompletesAndProcesses()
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
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub D13_BulkRemarkAndCustomAutolog()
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
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub D14_GroupTwoOfMyTickets()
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
            f.Dispose()
        End Try
    End Sub

End Class
