Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A throw-away MariaDB database on 127.0.0.1 (user torrivex_test, made by .ci/testdb.sql; see
''' /work/coord/testdb.md) and a temporary SQLite file, dropped when the test run ends. VelviDex's
''' shared Settings are loaded empty and their DB and DocumentsDB options point at the database.
''' </summary>
Public Class TestDatabase
    Implements IDisposable

    Public Const Server As String = "127.0.0.1"
    Public Const User As String = "torrivex_test"
    Public Const Password As String = "torrivex_test"
    Public ReadOnly Name As String = "torrivex_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Public ReadOnly ConnectionString As String = ConnectionStringFor(Name)
    ''' <summary>A temporary folder for the run's files, deleted at the end.</summary>
    Public ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Name)).FullName
    Public ReadOnly SQLitePath As String = Path.Combine(Folder, "test.db")
    Public ReadOnly SQLiteConnectionString As String = "Data Source=" & SQLitePath & ";Version=3;"
    Private ReadOnly Databases As New List(Of String)

    Public Sub New()
        CreateDatabase("")
        PointSettings()
    End Sub

    ''' <summary>
    ''' Creates (once) the database Name_suffix (Name itself for ""), dropped at the end, for tests
    ''' whose tables must not meet the program's schema. Returns its name.
    ''' </summary>
    Public Function CreateDatabase(ByVal suffix As String) As String
        Dim database As String = If(suffix = "", Name, Name & "_" & suffix)
        If Not Databases.Contains(database) Then
            MySqlHelper.ExecuteNonQuery(ConnectionStringFor(""), "CREATE DATABASE `" & database & "`")
            Databases.Add(database)
        End If
        Return database
    End Function

    Public Shared Function ConnectionStringFor(ByVal database As String) As String
        Return "Server=" & Server & ";Port=3306;Database=" & database & ";Uid=" & User & ";Pwd=" & Password & ";"
    End Function

    ''' <summary>
    ''' Loads VelviDex.Settings from file (empty, every option "", when there is none) and points the
    ''' DB and DocumentsDB options at database (Name by default). Returns the loaded instance.
    ''' </summary>
    Public Function PointSettings(Optional ByVal database As String = Nothing, Optional ByVal file As String = Nothing) As VelviDex.Settings
        Dim loaded As New VelviDex.Settings()
        loaded.Load(If(file, Path.Combine(Folder, "none.xml")))
        VelviDex.Settings.DBServer = Server : VelviDex.Settings.DocumentsDBServer = Server
        VelviDex.Settings.DBPort = "3306" : VelviDex.Settings.DocumentsDBPort = "3306"
        VelviDex.Settings.DBName = If(database, Name) : VelviDex.Settings.DocumentsDBName = If(database, Name)
        VelviDex.Settings.DBUsername = User : VelviDex.Settings.DocumentsDBUsername = User
        VelviDex.Settings.DBPassword = Password : VelviDex.Settings.DocumentsDBPassword = Password
        Return loaded
    End Function

    Private schemaLoaded As Boolean

    ''' <summary>
    ''' Loads the program's schema (Torrivex/src/Database: documents.sql, then server.sql) into Name,
    ''' once a run, or into another database of CreateDatabase, with the mariadb client as the schema
    ''' asks (DELIMITER).
    ''' </summary>
    Public Sub LoadSchema(Optional ByVal database As String = Nothing)
        If database Is Nothing AndAlso schemaLoaded Then Return
        Dim folder = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "Torrivex", "src", "Database"))
        For Each file In {"documents.sql", "server.sql"}
            Dim start As New ProcessStartInfo("mariadb", "-h" & Server & " -u" & User & " -p" & Password & " " & If(database, Name)) With {
                .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardError = True}
            Using p = Process.Start(start)
                p.StandardInput.Write(IO.File.ReadAllText(Path.Combine(folder, file)))
                p.StandardInput.Close()
                Dim errors = p.StandardError.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New InvalidOperationException(file & ": " & errors)
            End Using
        Next
        If database Is Nothing Then schemaLoaded = True
    End Sub

    ''' <summary>Runs SQL (several statements allowed) on the test database.</summary>
    Public Sub Execute(ByVal sql As String)
        MySqlHelper.ExecuteNonQuery(ConnectionString, sql)
    End Sub

    Public Function Scalar(ByVal sql As String) As Object
        Return MySqlHelper.ExecuteScalar(ConnectionString, sql)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            For Each database As String In Databases
                MySqlHelper.ExecuteNonQuery(ConnectionStringFor(""), "DROP DATABASE `" & database & "`")
            Next
            Data.SQLite.SQLiteConnection.ClearAllPools()
            Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub
End Class

<CollectionDefinition("Database")>
Public Class DatabaseCollection
    Implements ICollectionFixture(Of TestDatabase)
End Class
