' Builds each iNotification implementation so callers can hold the interface and swap one notifier
' for another. Most methods return iNotification, but getNotifyEmail returns the concrete
' NotifyEmail. Some builders need more than the constructor: the collection notifier needs Init,
' and the image notifier needs its property set.
Imports System.Windows.Forms

Public Class NotificationFactory


    Public Shared Function getNotifyListbox(ByVal Listbox As ListBox) As iNotification
        Return New NotifyListbox(Listbox)
    End Function

    Public Shared Function getNotifyColourListbox(ByVal listbox As ColourListbox, colour As System.Drawing.Brush) As iNotification
        Return New NotifyColourListbox(listbox, colour)
    End Function
    Public Shared Function getNotifyCollection(ByVal NotifyCollection As Collection) As iNotification
        Dim Notify As NotifyCollection = New NotifyCollection
        ' Init has to run before Notify, because the collection field stays Nothing until then and
        ' the For Each would fail.
        Notify.Init(NotifyCollection)
        Return Notify
    End Function

    Public Shared Function getNotifyMsgBox() As iNotification
        Return New NotifyMsgBox
    End Function

    Public Shared Function getNotifyNone() As iNotification
        Return New NotifyNone
    End Function

    Public Shared Function getNotifyDownload(ByVal fileTypeid As Integer) As iNotification
        Return New NofityFTPDownload(fileTypeid)
    End Function

    Public Shared Function getNotifyFTPProcess(filetypeid As Integer, RequestNumber As Integer, CallTypeID As Integer) As iNotification
        ' A CallTypeID of 1 plays the emergency sound at once, inside the constructor, before any
        ' message is sent.
        Return New NotifyFTPProcess(filetypeid, RequestNumber, CallTypeID)
    End Function
    Public Shared Function getNotifyEmail(ByVal ToAddress As Collection, ByVal Subject As String) As NotifyEmail
        Return New NotifyEmail(ToAddress, Subject)
    End Function
    Public Shared Function getNotifyImageDL(ByVal RequestNumber As Integer) As iNotification
        Dim Notify As NotifyFTPImageDL = New NotifyFTPImageDL(RequestNumber)
        ' The NotifyFTPImageDL constructor discards its argument, so the request number is set
        ' here. Without this line, inserted rows would carry request number 0.
        Notify.Reqeustnumber = RequestNumber
        Return Notify
    End Function
    'Returns a new instance of a notify log Object
    Public Shared Function getNotifyLog() As iNotification
        Return New NotifyLog()
    End Function
    Public Shared Function getNotifySound(File As String) As iNotification
        Return New NotifySound(File)
    End Function
End Class
