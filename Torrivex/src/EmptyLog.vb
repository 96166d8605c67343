''' <summary>
''' Acts as a placeholder slot in a day's time log. It shows its start time and takes drag-and-drop.
''' It always reports itself as empty, with one time block. A dropped TimeLog is moved to begin at
''' this slot's start and keeps its length. Any other drop is read as a Task, and a new TimeLog is
''' built from it. Either way the log is saved and registered with the TimeManager passed to the
''' constructor. Drag enter and leave switch the highlight colours, and a right-click shows the task
''' list.
''' </summary>
Public Class EmptyLog
    Implements ITimeLog

    Private MyTimeManager As TimeManager
    Private _myDay As Day
    Private _mydate As DateTime

#Region "Implements ITimeLog"
    ''' <summary>
    ''' Any exception during setup goes to U2Error and is not rethrown, so the control is still
    ''' created.
    ''' </summary>
    Sub New(MyDay As Day, StartDate As DateTime, TimeManager As TimeManager)

        ' This call is required by the designer.
        InitializeComponent()

        Try
            _StartDate = StartDate
            MyTimeManager = TimeManager
            Me.lblStartDate.Text = DisplayTime(StartDate)
            _EndDate = EndDate
            _mydate = MyDay.MyDate
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Public ReadOnly Property NumberofTimeBlocks As Integer Implements ITimeLog.NumberofTimeBlocks
        Get
            Return 1
        End Get
    End Property

    Public ReadOnly Property isEmpty As Boolean Implements ITimeLog.isEmpty
        Get
            Return True
        End Get
    End Property

    Private ReadOnly Property Duration As TimeSpan
        Get
            Return EndDate - StartDate
        End Get
    End Property

    Public ReadOnly Property StartDate As DateTime Implements ITimeLog.StartDate
        Get
            Return _StartDate
        End Get
    End Property

    Private _StartDate As DateTime
    Sub SetStartDate(NewDate As DateTime) Implements ITimeLog.SetStartDate
    End Sub

    Public Sub SetEndDate(NewDate As Date) Implements ITimeLog.SetEndDate
    End Sub

    Public ReadOnly Property EndDate As DateTime Implements ITimeLog.EndDate
        Get
            Return _EndDate
        End Get
    End Property

    Private _EndDate As DateTime

#End Region

#Region "Methods"
    ''' <summary>
    ''' Builds a 12-hour clock string. 13:05 gives "1:05 pm", 0:30 gives "12:30 am", and 12:00 gives
    ''' "12:00 pm", because hour 12 is not above 12 but is above 11.
    ''' </summary>
    Private Function DisplayTime(thisdate As DateTime) As String
        Dim ReturnDate As String

        Try
            If thisdate.Hour > 12 Then
                ReturnDate = CStr(thisdate.Hour - 12)
            ElseIf thisdate.Hour = 0 Then
                ReturnDate = "12"
            Else
                ReturnDate = CStr(thisdate.Hour)
            End If

            ReturnDate &= ":"

            ' Pads single-digit minutes, so minute 7 becomes "07".
            If thisdate.Minute < 10 Then
                ReturnDate &= "0" & thisdate.Minute
            Else
                ReturnDate &= thisdate.Minute
            End If

            If thisdate.Hour > 11 Then
                ReturnDate &= " pm"
            Else
                ReturnDate &= " am"
            End If

            Return ReturnDate
        Catch ex As Exception
            U2Error.DisplayError(ex)
            Return String.Empty
        End Try
    End Function
#End Region

    Private Sub EmptyLog_DragDrop(sender As Object, _
                                  e As System.Windows.Forms.DragEventArgs) _
                                  Handles Me.DragDrop
        Try
            If e.Data.GetDataPresent("TimeLog") Then
                Dim newTimelog As TimeLog
                newTimelog = CType(e.Data.GetData("nothing here"), TimeLog)

                ' The end is computed from this slot's start plus the log's current duration
                ' before the start is moved. For example, a start of 9:00 with a duration of 1:30
                ' gives an end of 10:30.
                newTimelog.SetEndDate(StartDate + newTimelog.Duration)
                newTimelog.SetStartDate(StartDate)

                newTimelog.Save()

                MyTimeManager.AddTimeLog(newTimelog)
                newTimelog.TimeManager = MyTimeManager
            Else
                Dim taskitem As Task
                taskitem = CType(e.Data.GetData("nothing here"), Task)

                ' A new log is built from the dropped task and this manager. Its span is the
                ' task's duration counted from the slot's start.
                Dim newTimelog As New TimeLog(taskitem, MyTimeManager)
                newTimelog.SetEndDate(StartDate + taskitem.Duration)
                newTimelog.SetStartDate(StartDate)

                MyTimeManager.AddTimeLog(newTimelog)

                newTimelog.Save()

            End If

            ' Hide sits inside the Try, so the task list stays open if the drop throws.
            frmTimeLogger.TaskList.Hide()

        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Private Sub EmptyLog_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Setting Move is what lets the drop take place. The highlight set here is undone in
        ' DragLeave.
        e.Effect = DragDropEffects.Move
        Me.BackColor = Color.LightBlue
        Me.ForeColor = Color.Black
    End Sub

    Private Sub EmptyLog_DragLeave(sender As Object, e As System.EventArgs) Handles Me.DragLeave
        Me.BackColor = Color.DimGray
        Me.ForeColor = SystemColors.ControlLight
    End Sub

    ''' <summary>
    ''' The label's clicks are wired here too, so right-clicking the time text also opens the task
    ''' list.
    ''' </summary>
    Private Sub EmptyLog_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick, lblStartDate.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            frmTimeLogger.TaskList.Show()
        End If
    End Sub
End Class
