' Message form whose layout depends on a numeric style passed to the constructor, which stores all
' arguments in public fields and then configures controls. Style 1 shows a plain label, style 2 a
' selectable text box sized to its line count, and style 3 a label with an image. The OK button
' sets DialogResult.OK and closes.
Imports VelviDex.CodeConstructionTools
Public Class CustomMessageBox
    Public _style As Integer = 1
    Public _message As String = ""
    Public _title As String = ""
    Public _image As Image = Nothing

    Public Sub New(ByVal Style As Integer, ByVal Message As String, ByVal Title As String, Optional ByVal Picture As Image = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _style = Style
        _message = Message
        _title = Title
        _image = Picture

        Me.Text = _title
        ' Any style other than 1, 2 or 3 shows no message control at all; only the window title is
        ' set.
        Select Case _style
            Case 1
                lblCustomMessage.Visible = True
                lblCustomMessage.Text = Message
                Exit Select
            Case 2
                tbMessage.Visible = True
                tbMessage.Text = Message
                btnOK.Visible = True
                ' Height grows 20 pixels per line plus 120 for chrome, e.g. 3 lines gives 180 and
                ' 25 lines gives 620, which is capped to 600 below.
                Dim lines As Integer = tbMessage.Lines.Length
                Me.Height = (20 * lines) + 120
                If Me.Height > 600 Then
                    Me.Height = 600
                End If
                Exit Select
            Case 3
                Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
                lblCustomMessage.Location = New Point(10, 30)
                lblCustomMessage.Visible = True
                lblCustomMessage.Text = Message
                btnOK.Visible = True
                PictureBox1.BackgroundImage = _image
                PictureBox1.Visible = True
                Exit Select
        End Select
    End Sub
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub tbMessage_KeyDown(sender As Object, e As KeyEventArgs) Handles tbMessage.KeyDown
        ' Gives the text box Ctrl+A select-all so long messages can be copied.
        If (e.KeyCode = Keys.A And e.Control) Then
            tbMessage.SelectAll()
        End If
    End Sub

End Class
