''' <summary>
''' Shows one calendar day: a short header, the tasks loaded for that date from the local database,
''' and, for dates before now, time logs drawn by a `TimeManager`. The constructor loads the tasks
''' into `Tasks` and then adds them to `TaskContainer`.
''' </summary>
Public Class Day

#Region "Declarations"
    Private _MyDate As Date

    Public timelogs As New ArrayList
    Public Tasks As New ArrayList

    ''' <summary>
    ''' Created only for dates before the current moment; for other dates it stays Nothing.
    ''' </summary>
    Public TimeManager As TimeManager


#End Region

#Region "Load"
    Public Sub New(ByVal MyDate As DateTime)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try

            _MyDate = MyDate

            '#Headers
            Me.lblHeader.Text = _MyDate.DayOfWeek.ToString.Substring(0, 3) & " " & MonthName(_MyDate.Month).Substring(0, 3) & " " & MyDate.Day

            GetTasks()
            RedrawTasks()


            ' `Now` includes the time of day, so a date at midnight today compares as earlier
            ' than, say, 14:00 now and gets time logs.
            If Date.Compare(_MyDate, Now) < 0 Then
                TimeManager = New TimeManager(Me)
                TimeManager.DrawTimeLogs()

            Else
                ' Dates that are not earlier than now drop the first control of `FlowLayoutPanel1`
                ' instead.
                FlowLayoutPanel1.Controls.RemoveAt(0)
            End If

            Me.lblHeader.Size = New Size(Me.Width, 20)

        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

#End Region

#Region "DrawLogs"

    Private Sub RedrawTasks()
        Try

            ' Layout is suspended while the container is cleared and refilled, then resumed once.
            Me.TaskContainer.SuspendLayout()
            Me.TaskContainer.Controls.Clear()

            For Each task As LocatorTaskView In Tasks
                Me.TaskContainer.Controls.Add(task)
            Next


            Me.TaskContainer.ResumeLayout()
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub


#End Region

#Region "GetTasks"
    Public Sub GetTasks()
        Try
            Dim tempDt As Data.DataTable
            ' The `like` prefix match finds tasks whose `StartDate` text begins with the date
            ' string. `Tasks` is not cleared here, so each call appends.
            tempDt = LocalTimeDB.SelectTable("Tasks", " UserID=" & UserID & " and StartDate like '" & LocalTimeDB.ConvertDateOnly(Me._MyDate) & "%' order by StartDate")

            For Each dr As Data.DataRow In tempDt.Rows
                Dim newTL As New LocatorTaskView(dr, Me.MyDate)

                Tasks.Add(newTL)
            Next

        Catch ex As Exception
            Call U2Error.DisplayError(ex)

        End Try

    End Sub
#End Region

#Region "Properties"
    Property MyDate() As Date
        Get
            Return _MyDate
        End Get
        Set(value As Date)
            _MyDate = value
        End Set
    End Property


#End Region

#Region "Scroll"
    Private Sub TimeContainer_Scroll(sender As Object, e As ScrollEventArgs) Handles TimeContainer.Scroll

    End Sub
#End Region
End Class
