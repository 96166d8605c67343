' Shows an exception's message and stack trace through a replaceable INotification, which defaults
' to NotifyMsgBox. Passing Nothing to ChangeNotification silences DisplayError.
Imports System.Windows.Forms

Public Class VelviDexError

    Private Shared Notification As INotification = New NotifyMsgBox()

    Public Shared Sub ChangeNotification(ByVal NewNotification As INotification)
        Notification = NewNotification
    End Sub

    Public Shared Sub DisplayError(ByVal Ex As Exception)
        If Notification Is Nothing = False Then
            Notification.Notify(Ex.Message + vbNewLine + Ex.StackTrace)
        End If
    End Sub

End Class
