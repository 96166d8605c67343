''' <summary>
''' Holds one client's connection settings: live and old database and document-store names, the
''' server, current port and old port for each, a drawing ID and a user name. The constructor fills
''' every public field, and ToString returns the client name, so anything that shows the object as
''' text displays that name.
''' </summary>
Public Class ClientInfo
    Public ClientName As String
    Public LiveDatabase As String
    Public LiveDocuments As String
    Public OldDatabase As String
    Public OldDocuments As String
    Public DatabaseServer As String
    ''' <summary>
    ''' Ports stay strings here, so no parsing or range check is done.
    ''' </summary>
    Public DatabasePort As String
    Public DatabaseOldPort As String
    Public DocumentServer As String
    Public DocumentPort As String
    Public DocumentOldPort As String
    Public ClientDrawingID As Integer
    Public UserName As String

    ''' <summary>
    ''' Copies each of the thirteen arguments into its field with no validation, so Nothing or empty
    ''' values are stored unchanged.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal livedb As String, ByVal livedoc As String, ByVal olddb As String, ByVal olddoc As String, ByVal dbserver As String, ByVal dbport As String, ByVal oldPort As String, ByVal docserver As String, ByVal docport As String, ByVal oldDocPort As String, ByVal ID As Integer, ByVal UName As String)
        ClientName = name
        LiveDatabase = livedb
        LiveDocuments = livedoc
        OldDatabase = olddb
        OldDocuments = olddoc
        DatabaseServer = dbserver
        DocumentServer = docserver
        DatabasePort = dbport
        DocumentPort = docport
        DatabaseOldPort = oldPort
        DocumentOldPort = oldDocPort
        ClientDrawingID = ID
        UserName = UName
    End Sub

    ''' <summary>
    ''' Gives Nothing when the constructor received Nothing as the name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return ClientName
    End Function
End Class
