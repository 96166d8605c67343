''' <summary>
''' One locator's box in a planner day column: the locator's name with the number of tickets still
''' open on them, then the tiles planned for that day. Dropping a tile here plans it for this locator
''' and day.
''' </summary>
Public Class LocatorDay
    Inherits FlowLayoutPanel

    Public Event ProgressChanged()
    Private _Locator As Locator
    Private _MyDate As Date
    Private WithEvents lblLocator As New Label

    Public Sub New(ByVal Locator As Locator, ByVal MyDate As Date, ByVal Tasks As List(Of PlannerTaskView))
        _Locator = Locator
        _MyDate = MyDate.Date
        FlowDirection = FlowDirection.TopDown
        WrapContents = False
        AutoSize = True
        MinimumSize = New Size(182, 60)
        Margin = New Padding(0, 0, 0, 3)
        BorderStyle = BorderStyle.FixedSingle
        AllowDrop = True
        lblLocator.AllowDrop = True
        lblLocator.Size = New Size(176, 16)
        lblLocator.BackColor = Color.LightSteelBlue
        Controls.Add(lblLocator)
        For Each Tile As PlannerTaskView In Tasks
            Controls.Add(Tile)
        Next
        LoadUnCompletedWorkIndicator()
    End Sub

    Public Sub LoadUnCompletedWorkIndicator()
        Try
            Dim OpenTickets As Object = MySql.Data.MySqlClient.MySqlHelper.ExecuteScalar(GetConnectionString(ConnectionType.Server), "Select count(*) from tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID where DateCompleted is null and CurrentLocatorID = @ID", New MySql.Data.MySqlClient.MySqlParameter("@ID", _Locator.ID))
            lblLocator.Text = _Locator.Name & " (" & OpenTickets & " open)"
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Private Sub LocatorDay_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragEnter, lblLocator.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' A tile from the list starts at 08:00 for an hour; a planned tile keeps its time of day and
    ''' length. Nothing happens when the locator already has that primary on this day.
    ''' </summary>
    Private Sub LocatorDay_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragDrop, lblLocator.DragDrop
        Try
            Dim Tile As PlannerTaskView = CType(e.Data.GetData(GetType(PlannerTaskView)), PlannerTaskView)
            If Tile.Task.alreadyAssignedToday(_Locator.ID, _MyDate) Then Exit Sub
            Dim StartTime As Date = _MyDate.AddHours(8)
            Dim Length As TimeSpan = TimeSpan.FromHours(1)
            If Tile.Task.TaskID <> 0 Then
                StartTime = _MyDate + Tile.Task.StartDate.TimeOfDay
                Length = Tile.Task.Duration
            End If
            Tile.Task.Locator = _Locator
            Tile.Task.SetStartDateTime(StartTime)
            Tile.Task.SetEndDateTime(StartTime + Length)
            If Not Tile.Task.Save() Then Exit Sub
            Tile.Task.AssignLocatortoMe()
            Controls.Add(Tile)
            RaiseEvent ProgressChanged()
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub
End Class
