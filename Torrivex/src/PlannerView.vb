''' <summary>
''' Shows a sliding window of four consecutive PlannedDay controls in Flow, starting now, and lets
''' the user page it one day back or forward. EndDay names the last day in the window, and the
''' paging handlers derive the day to add from it. Each PlannedDay's LocatorProgressChanged, and
''' each task assignment, makes every day in the window recompute locator progress.
''' </summary>
Public Class PlannerView
    ''' <summary>
    ''' Shared by all instances and cleared then refilled whenever a view is constructed.
    ''' </summary>
    Public Shared Locators As New List(Of Locator)
    Dim EndDay As Date
    Public OverViewScreen As frmDispatchOverviewScreen

    Public Sub New(ByRef overview As frmDispatchOverviewScreen)

        ' This call is required by the designer.
        InitializeComponent()

        Try
            ' Loads locator users, leaving out user 11.
            Dim ULT As DataTable = modGV.cnnServerConnection.SelectTable("tbLogin_Users", "UserCategoryID=" & UserCategory.Locator & " and UserID<>11")


            Locators.Clear()
            For Each drLocator As DataRow In ULT.Rows
                Locators.Add(New Locator(drLocator, True))
            Next

            Me.Select()
            OverViewScreen = overview
            Dim StartDay As Date = Now
            EndDay = StartDay.AddDays(3)
            Dim i As Date
            i = StartDay
            UnassignedTasks.RefreshTasks()
            ' The bound is inclusive, so now through now plus three gives the four controls the
            ' paging handlers assume.
            While (i <= EndDay)
                Dim c As New PlannedDay(i)
                AddHandler c.LocatorProgressChanged, AddressOf LocatorProgressChange
                Flow.Controls.Add(c)
                i = i.AddDays(1)
            End While
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            Flow.Controls.RemoveAt(3)

            ' Removing index 3 drops the last of four days, and EndDay minus four is the day
            ' before the first; a window of the 10th to 13th becomes the 9th to 12th.
            Dim c As New PlannedDay(EndDay.AddDays(-4))
            AddHandler c.LocatorProgressChanged, AddressOf LocatorProgressChange
            EndDay = EndDay.AddDays(-1)

            Flow.Controls.Add(c)
            Flow.Controls.SetChildIndex(c, 0)
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try

    End Sub

    Private Sub btnForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForward.Click
        Try
            Flow.Controls.RemoveAt(0)
            EndDay = EndDay.AddDays(1)
            Dim c As New PlannedDay(EndDay)
            AddHandler c.LocatorProgressChanged, AddressOf LocatorProgressChange

            Flow.Controls.Add(c)
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Private Sub LocatorProgressChange()
        Try
            ' The cast assumes Flow holds only PlannedDay controls.
            For Each c As PlannedDay In Flow.Controls
                c.UpdateLocatorProgress()
            Next
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Private Sub UnassignedTasks1_AssignedTask() Handles UnassignedTasks1.AssignedTask
        Try
            For Each c As PlannedDay In Flow.Controls
                c.UpdateLocatorProgress()
            Next
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub


    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        UnassignedTasks.RefreshTasks()
    End Sub
End Class
