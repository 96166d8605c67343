''' <summary>
''' Passes each message to every notifier in the collection, in collection order.
''' </summary>
Public Class NotifyCollection : Implements iNotification 'Delegator
    Private Notifications As Collection

    Public Sub New()
    End Sub

    'provides the collection of Notifications to pass each message on to
    Sub Init(ByVal NotifyCollection As Collection)
        Notifications = NotifyCollection
    End Sub
    ''' <summary>
    ''' Init must be called first, or the loop has no collection to walk. Every item must
    ''' implement iNotification, and an exception from one item stops the rest.
    ''' </summary>
    Sub Notify(ByVal Message As String) Implements iNotification.Notify
        For Each Notification As iNotification In Notifications
            Notification.Notify(Message)
        Next

    End Sub

End Class
