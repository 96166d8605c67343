''' <summary>
''' Use where a notifier is required but output is not wanted.
''' </summary>
Public Class NotifyNone : Implements iNotification
    'Does Nothing at all
    Sub Notify(ByVal message As String) Implements iNotification.Notify
    End Sub

End Class
