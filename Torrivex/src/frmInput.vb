''' <summary>
''' Asks the user for one line of text. Cancelled is True unless OK was pressed with an accepted entry;
''' when emptyText is set, an empty entry is refused with that message.
''' </summary>
Public Class frmInput
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblPrompt As New Label
    Friend WithEvents TextBox1 As New TextBox
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button
    Public Cancelled As Boolean = True
    Public emptyText As String = String.Empty

    Public Sub New(ByVal prompt As String, ByVal title As String)
        Text = title
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(400, 130)
        lblPrompt.SetBounds(10, 10, 380, 40)
        lblPrompt.Text = prompt
        TextBox1.SetBounds(10, 55, 380, 20)
        cmdOK.SetBounds(230, 90, 75, 25)
        cmdOK.Text = "OK"
        cmdCancel.SetBounds(315, 90, 75, 25)
        cmdCancel.Text = "Cancel"
        Controls.AddRange(New Control() {lblPrompt, TextBox1, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Public Function GetResult() As String
        Return TextBox1.Text
    End Function

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        If emptyText <> String.Empty AndAlso TextBox1.Text.Trim = String.Empty Then
            MsgBox(emptyText, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Cancelled = False
        Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Close()
    End Sub
End Class
