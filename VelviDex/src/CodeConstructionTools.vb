''' <summary>
''' Holds process-wide error-handling settings and two ways of reporting an exception. Debug mode,
''' robustness level and the notifier are shared fields with defaults: report errors, continue if
''' possible, and a message-box notifier from NotificationFactory. GetDebugMode and GetRobustLevel
''' return the enum values as integers, which callers such as DBFile.RetrieveFile compare with enum
''' members. DisplayError joins the message, the inner exception and the stack trace, then sends the
''' text through the current INotification, and it discards any exception raised while doing so.
''' ReportError builds the same text and shows it in a modal, topmost frmBugForm, along with the
''' shared UserID and ApplicationStartupPath, so those must be set first.
''' </summary>
Public Class CodeConstructionTools
    Enum ErrorResponseTypes
        ToNothing = 0
        ToMesgBox = 1
        ToLogFile = 2
    End Enum
    Enum DebugModeTypes
        reportError = 1
        runSilent = 2
    End Enum
    Enum RobustLevelTypes
        AbortOperationOnAnyError = 1
        ContinueIfPossible = 2
    End Enum
    Private Shared ErrorResponse As ErrorResponseTypes = ErrorResponseTypes.ToMesgBox
    Private Shared internalDebugMode As DebugModeTypes = DebugModeTypes.reportError
    Private Shared RobustLevel As RobustLevelTypes = RobustLevelTypes.ContinueIfPossible
    Private Shared Notification As INotification = NotificationFactory.getNotifyMsgBox()


    Public Shared Function GetDebugMode() As Integer
        Return CType(internalDebugMode, Integer)
    End Function
    Public Shared Property DebugMode As DebugModeTypes
        Set(value As DebugModeTypes)
            internalDebugMode = value
        End Set
        Get
            Return internalDebugMode
        End Get
    End Property
    Public Shared Function GetRobustLevel() As Integer
        Return CType(RobustLevel, Integer)
    End Function

    Public Shared ApplicationStartupPath As String = ""
    Public Shared UserID As Integer = 0

    Public Shared Sub ChangeNotification(ByVal NewNotification As INotification)
        Notification = NewNotification
    End Sub

    Public Shared Sub DisplayError(e As Exception, preMesg As String)
        Try
            Dim errorText As String = String.Empty
            errorText = e.Message
            If e.InnerException IsNot Nothing Then
                errorText = errorText & vbNewLine & vbNewLine & e.InnerException.ToString()
            End If
            If e.StackTrace IsNot Nothing Then
                errorText = errorText & vbNewLine & vbNewLine & e.StackTrace
            End If
            Notification.Notify(preMesg & vbNewLine & vbNewLine & errorText)
        Catch exc As Exception

        End Try
    End Sub

    Public Shared Sub ReportError(e As Exception, preMesg As String, title As String)
        Dim errorText As String = String.Empty
        errorText = e.Message
        If e.InnerException IsNot Nothing Then
            errorText = errorText & vbNewLine & vbNewLine & e.InnerException.ToString()
        End If
        If e.StackTrace IsNot Nothing Then
            errorText = errorText & vbNewLine & vbNewLine & e.StackTrace
        End If
        Dim frm As New frmBugForm()
        frm.UserID = CodeConstructionTools.UserID
        frm.ApplicationStartupPath = CodeConstructionTools.ApplicationStartupPath
        frm.StackTrace = e.StackTrace
        frm.preMesg = preMesg
        frm.errorText = errorText
        frm.title = title
        frm.TopMost = True
        frm.ShowDialog()
    End Sub
End Class
