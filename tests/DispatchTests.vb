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
        modGV.Settings.Clear()
        For Each key In {5, 6, 7, 10, 37, 41, 42, 90}
            modGV.Settings(key) = 1
        Next
        LogIn(9001, 4, "Dana Dispatcher")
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
End Class
