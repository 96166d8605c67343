Public Class frmPopupMesg
    Private MessageStr As String
    '*********************************************
    'Purpose:           Receives the Popup Message and Shows
    'Module Level Variables Used: MessageStr
    'Inputs:    Textstr --> The Text to Display
    '*********************************************
    Public WriteOnly Property Message() As String
        Set(ByVal TextStr As String)
            MessageStr = TextStr
        End Set
    End Property

    '*********************************************
    'Purpose:           Executes When the Form Loads
    'Module Level Variables Used: MessageStr
    '*********************************************
    Private Sub frmPopupMesg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Message must be set before the form is shown, because the text is copied into the box
        ' only here. If it is never set, the box is empty.
        TextBox1.Text = MessageStr
    End Sub

    '*********************************************
    'Purpose:           Executes When the Form Exit
    '*********************************************
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        'Returns to the main screen and closes this form
        frmMain.DefInstance.Show()
        ' Close ends the modal loop, which gives the main screen its input back; each message takes a new instance.
        Me.Close()
    End Sub
End Class
