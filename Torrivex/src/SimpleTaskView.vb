''' <summary>
''' Shows a Task's SubDivision and ExcavatorName in two labels and lets the user drag the whole
''' view, carrying its Task as the drag data. A mouse-down on the view or either label sets a flag.
''' The first move while the flag is set starts a move drag, and the flag is cleared once DoDragDrop
''' returns. During the drag, QueryContinueDrag keeps the view visible while the flag is set and
''' otherwise cancels.
''' </summary>
Public Class SimpleTaskView

    Public Task As Task
    Private _MouseisDown As Boolean = False

    Sub New(ByVal thisTask As Task)
        InitializeComponent()

        Me.Task = thisTask
        lblAddress.Text = Me.Task.SubDivision
        lblTitle.Text = Me.Task.ExcavatorName
    End Sub

    Private Sub Task_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown, lblAddress.MouseDown, lblTitle.MouseDown
        _MouseisDown = True
    End Sub

    Private Sub Task_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, lblAddress.MouseMove, lblTitle.MouseMove
        If _MouseisDown Then
            Me.DoDragDrop(Me.Task, DragDropEffects.Move)
            _MouseisDown = False
        End If
    End Sub

    Private Sub Task_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp, lblAddress.MouseUp, lblTitle.MouseUp
        _MouseisDown = False
    End Sub

    Private Sub Task_QueryContinueDrag(sender As Object, e As System.Windows.Forms.QueryContinueDragEventArgs) Handles Me.QueryContinueDrag, lblAddress.QueryContinueDrag, lblTitle.QueryContinueDrag
        If _MouseisDown Then
            Me.Visible = True
        Else
            e.Action = DragAction.Cancel
        End If
    End Sub

End Class
