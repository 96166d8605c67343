Imports System.IO

''' <summary>
''' Appends one "time|message" line per message. The file is opened and closed each time so that no
''' handle stays open between messages.
''' </summary>
Public Class NotifyLog : Implements iNotification
    Private _LogFile As String = String.Empty
    Private _logErrors As Boolean 'Determines whether to log errors
    Private outStream As StreamWriter

    Public Sub New()
        ' The flag is read from settings once, at construction. The path is read from settings
        ' again on every message.
        _logErrors = My.Settings.Logerrors
    End Sub

    Public Sub New(ByVal LogFile As String)
        _LogFile = LogFile
        ' An explicit log file always logs, whatever the Logerrors setting.
        _logErrors = True
    End Sub
    'gets the message from whomever to log in the notification, Called when NotifyLog is not set to nothing
    Public Sub Notify(ByVal message As String) Implements iNotification.Notify
        Try
            If _logErrors Then
                'Create/Open the file for writing
                If _LogFile = String.Empty Then
                    outStream = File.AppendText(My.Settings.LogFile)
                Else
                    outStream = File.AppendText(_LogFile)
                End If

                'Write the message to the log file
                outStream.Write(Now() & "|" & message & ControlChars.CrLf)
            End If
        Catch ex As Exception
            CodeConstructionTools.DisplayError(ex, "Notify: System was unable to complete the operation")
        Finally
            ' Only a stream opened in this call needs closing. When logging is off, none was
            ' opened.
            If _logErrors AndAlso outStream IsNot Nothing Then
                outStream.Close()
            End If
        End Try
    End Sub
End Class
