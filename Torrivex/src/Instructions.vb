''' <summary>
''' Dialog for editing a task's instructions: the constructor puts the task's excavator and
''' subdivision in the title and its comments in the text box, and OK writes the edited text back to
''' Comments on the Task it was given, while Cancel closes without writing.
''' </summary>
Public Class Instructions
    Private _Task As Task

    Public Sub New(ByVal task As Task)

        ' This call is required by the designer.
        InitializeComponent()

        Try
            ' Add any initialization after the InitializeComponent() call.
            _Task = task
            Me.Text = "Instructions for:" & _Task.ExcavatorName & "-" & _Task.SubDivision
            TextBox1.Text = _Task.Comments

        Catch ex As Exception
            ' Setup errors are shown rather than thrown, so the dialog can still open with an
            ' incomplete title or an empty text box.
            U2Error.DisplayError(ex)
        End Try

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        _Task.Comments = TextBox1.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
