''' <summary>
''' Accepts messages and discards them, because Notify has an empty body.
''' </summary>
Public Class NotifyDebugMesg : Implements iNotification

    Public Sub New()
    End Sub

    Public Sub Notify(ByVal Message As String) Implements iNotification.Notify
    End Sub

End Class
