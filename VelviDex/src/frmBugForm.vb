''' <summary>
''' Shows an error that ReportError caught, lets the user add a comment, and on closing appends one
''' record "time|preMesg|UserID|StackTrace|comments|" to Errors.log in the program folder, which the
''' next upload sends to tbError_Logs.
''' </summary>
Public Class frmBugForm
    Public UserID As Integer
    Public ApplicationStartupPath As String
    Public StackTrace As String
    Public preMesg As String
    Public errorText As String
    Public title As String

    Private Sub frmBugForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = title
        lblPreMesg.Text = preMesg
        txtErrorText.Text = errorText
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub frmBugForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Dim folder As String = ApplicationStartupPath
            If String.IsNullOrEmpty(folder) Then folder = Application.StartupPath
            Dim record As String = Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "|"
            For Each field As String In New String() {preMesg, CStr(UserID), StackTrace, txtComments.Text}
                record &= ("" & field).Replace("|", "") & "|"
            Next
            IO.File.AppendAllText(folder & "\Errors.log", record)
        Catch
        End Try
    End Sub
End Class
