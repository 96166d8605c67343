Public Class autologParams
    Public Sub New(ByVal assignID As Integer, ByVal logUserID As Integer, ByVal logDescID As String, Optional ByVal logExplaination As String = "", Optional ByRef logDate As Date = Nothing, Optional serverUpload As Boolean = False)
        _assignID = assignID
        _logUserID = logUserID
        _logDescID = logDescID
        _logExplaination = logExplaination
        _logDate = logDate
        _serverUpload = serverUpload
    End Sub

    Public ReadOnly Property assignID() As Integer
        Get
            Return _assignID
        End Get
    End Property
    Private _assignID As Integer

    Public ReadOnly Property logUserID() As Integer
        Get
            Return _logUserID
        End Get
    End Property
    Private _logUserID As Integer

    Public ReadOnly Property logDescID() As String
        Get
            Return _logDescID
        End Get
    End Property
    Private _logDescID As String

    Public ReadOnly Property logExplaination() As String
        Get
            Return _logExplaination
        End Get
    End Property
    Private _logExplaination As String

    Public ReadOnly Property logDate() As Date
        Get
            Return _logDate
        End Get
    End Property
    Private _logDate As Date

    Public ReadOnly Property serverUpload() As Boolean
        Get
            Return _serverUpload
        End Get
    End Property
    Private _serverUpload As Boolean
End Class
