Imports System.IO
Imports MySql.Data.MySqlClient

''' <summary>
''' The program's start: loads settings.dat, makes the folders the program writes to, sets up the
''' connections and runs the login form, which stays the application's main form.
''' </summary>
Module modStartup

    ''' <summary>The loaded settings.dat; frmOptions saves through it so the file that was read is the one written.</summary>
    Public AppSettings As LocalSettings

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        CodeConstructionTools.ApplicationStartupPath = Application.StartupPath
        AppSettings = New LocalSettings(Application.StartupPath & "\settings.dat")

        For Each folder As String In {"\Databases", "\Documents", "\Drawings", "\BackupDrawings", "\Backup", "\Reports", "\LateReports", "\tempxml"}
            Directory.CreateDirectory(Application.StartupPath & folder)
        Next
        ' Nothing else makes the time-log tables; every statement there is CREATE TABLE IF NOT EXISTS.
        If File.Exists(Application.StartupPath & "\Database\timelog.sql") Then LocalTimeDB.ExecuteNonQuery(File.ReadAllText(Application.StartupPath & "\Database\timelog.sql"))

        ServerConnectionString = GetConnectionString(ConnectionType.Server)
        DocumentsConnectionString = GetConnectionString(ConnectionType.Documents)
        cnnServerConnection = New MySQLDB(ServerConnectionString)
        cnnDocConnection = New MySQLDB(DocumentsConnectionString)
        cnn = New SQLiteDB(GetConnectionString(ConnectionType.Local))
        ConnectedToServer = modStartup_ConnectToServerDatabase()

        ' Under Mono an exception out of an event handler ends Application.Run; it is shown as ReportError shows
        ' errors and the program carries on, as under Windows Forms.
        AddHandler Application.ThreadException, Sub(sender, e) If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(e.Exception, "System was unable to complete the operation", "ERROR")
        Application.Run(frmLogin.DefInstance)
    End Sub

    ''' <summary>
    ''' Points the server and documents connections at the current connection strings (the same objects,
    ''' since cnn may be the server connection) and returns whether the server answers.
    ''' </summary>
    Public Function modStartup_ConnectToServerDatabase() As Boolean
        If cnnServerConnection Is Nothing Then cnnServerConnection = New MySQLDB(ServerConnectionString)
        cnnServerConnection.ConnectionString = ServerConnectionString
        If cnnDocConnection Is Nothing OrElse TypeOf cnnDocConnection Is MySQLDB Then
            If cnnDocConnection Is Nothing Then cnnDocConnection = New MySQLDB(DocumentsConnectionString)
            cnnDocConnection.ConnectionString = DocumentsConnectionString
        End If
        Try
            Using connection As New MySqlConnection(ServerConnectionString)
                connection.Open()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Points cnn at the local SQLite database and opens it once, which also creates the file.
    ''' </summary>
    Public Function modStartup_ConnectToLocalDatabase() As Boolean
        Try
            cnn = New SQLiteDB(GetConnectionString(ConnectionType.Local))
            If Not cnn.ManualOpen() Then Return False
            cnn.ManualClose()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
