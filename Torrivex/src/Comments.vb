''' <summary>
''' Dialog for editing one TimeLog's comments, titled with its request number and primary ID; OK
''' copies the edited text back into that same TimeLog object before closing, while Cancel closes
''' without touching it.
''' </summary>
Public Class Comments

    Dim _timelog As TimeLog

    Public Sub New(ByVal timelog As TimeLog)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Try
            _timelog = timelog
            Me.Text = _timelog.RequestNumber & "-" & _timelog.PrimaryID & ":"
            Me.txtComments.Text = _timelog.Comments

        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The caller sees the edit only through the shared TimeLog reference, so it should read
        ' Comments after a DialogResult of OK.
        _timelog.Comments = txtComments.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
