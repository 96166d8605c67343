' Shows each message in a modal message box with the critical icon, blocking until it is
' dismissed.
Imports MySql.Data.MySqlClient

Public Class NotifyMsgBox : Implements iNotification


    Private connection As MySqlConnection



    Public Sub Notify(ByVal Message As String) Implements iNotification.Notify
        MsgBox(Message, MsgBoxStyle.Critical, "Title")


    End Sub

End Class
