''' <summary>
''' Shows one task, built from a data row and a date, as a panel whose colours follow whether the
''' task is done, and lets the user drag it away as a Task object. The constructor creates the Task,
''' which WithEvents subscribes to, sets the first colour directly, then fills the labels,
''' formatting the start and end times with DisplayTime. A press on the panel or most of its child
''' controls sets a shared flag, the next move starts a blocking drag, and a release clears the
''' flag, which QueryContinueDrag reads to cancel the drag. Exceptions during setup or time
''' formatting go to U2Error.DisplayError instead of propagating.
''' </summary>
Public Class LocatorTaskView

    Public WithEvents Task As Task

    Private Sub Task_ChangedIsDone() Handles Task.ChangedIsDone
        ' Gray marks a finished task and pale green an open one; the text box is coloured too so
        ' it blends with the panel.
        If Me.Task.isDone Then
            Me.BackColor = System.Drawing.Color.Gray
            txtComments.BackColor = System.Drawing.Color.Gray
        Else
            Me.BackColor = System.Drawing.Color.PaleGreen
            txtComments.BackColor = System.Drawing.Color.PaleGreen
        End If

    End Sub

    Public Sub New(ByVal TaskDataRow As DataRow, ByVal MyDate As Date)
        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            Me.Task = New Task(TaskDataRow, MyDate)
            ' Called directly so the colours match the task's state at once, without waiting for a
            ' ChangedIsDone event.
            Task_ChangedIsDone()
            Me.lblSubDivision.Text = Me.Task.SubDivision
            Me.lblExcavatorName.Text = Me.Task.ExcavatorName
            Me.txtComments.Text = Me.Task.Comments
            Me.lblRequestNumber.Text = Me.Task.RequestNumber & " - " & Me.Task.PrimaryID
            Me.lblStartDate.Text = DisplayTime(Me.Task.StartDate)
            Me.lblEndDate.Text = DisplayTime(Me.Task.EndDate)

        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Formats a time on a 12-hour clock with no leading zero on the hour: 13:05 gives "1:05 pm",
    ''' 00:07 gives "12:07 am" and 12:30 gives "12:30 pm".
    ''' </summary>
    Private Function DisplayTime(ByVal thisdate As DateTime) As String
        Try
            Dim displayText As String

            If thisdate.Hour > 12 Then
                ' PM
                displayText = thisdate.Hour - 12
            ElseIf thisdate.Hour = 0 Then
                displayText = "12"
            Else
                displayText = thisdate.Hour

            End If
            displayText &= ":"
            If thisdate.Minute < 10 Then
                displayText &= "0" & thisdate.Minute
            Else
                displayText &= thisdate.Minute
            End If
            ' Tests the 24-hour value, so hour 12, kept as "12" above, still counts as pm.
            If thisdate.Hour > 11 Then
                displayText &= " pm"
            Else
                displayText &= " am"
            End If

            Return displayText

        Catch ex As Exception
            U2Error.DisplayError(ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Set by a press on the panel or its child controls and cleared by a release or when a drag
    ''' ends; QueryContinueDrag reads it to decide whether the drag goes on.
    ''' </summary>
    Dim _MouseisDown As Boolean = False
    Dim _Dragging As Boolean = False

    Private Sub Task_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, txtComments.MouseDown, lblStartDate.MouseDown, lblEndDate.MouseDown, lblExcavatorName.MouseDown, lblSubDivision.MouseDown
        Me._MouseisDown = True
    End Sub

    Private Sub Task_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, txtComments.MouseMove, lblStartDate.MouseMove, lblEndDate.MouseMove, lblExcavatorName.MouseMove, lblSubDivision.MouseMove
        If Me._MouseisDown AndAlso Not _Dragging Then
            ' Starts the drag on the first move after a press, with no distance threshold.
            ' DoDragDrop blocks until the drop ends, so the flag is cleared only afterwards. Mono
            ' still sends moves here during the drag, which must not start a second one.
            _Dragging = True
            Me.DoDragDrop(Me.Task, DragDropEffects.Move)
            _Dragging = False
            ' Reset so that later moves start no new drag until there is a fresh press.
            Me._MouseisDown = False

        End If


    End Sub


    Private Sub Task_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, MyBase.MouseUp, txtComments.MouseUp, txtComments.MouseUp, lblStartDate.MouseUp, lblEndDate.MouseUp, lblExcavatorName.MouseUp, lblSubDivision.MouseUp
        Me._MouseisDown = False
    End Sub

    ''' <summary>
    ''' Runs repeatedly during the drag: while the flag is set the panel stays visible, and once a
    ''' release has cleared it the drag is cancelled.
    ''' </summary>
    Private Sub Task_QueryContinueDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles Me.QueryContinueDrag
        If Me._MouseisDown = True Then
            Me.Visible = True
        Else
            e.Action = DragAction.Cancel
        End If
    End Sub

End Class
