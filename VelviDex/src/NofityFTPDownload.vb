' Records each message as a file name in tbFTPDownload with status 1 and the file type given at
' construction. Each instance owns one connection, which Notify opens and closes around a single
' insert. Errors are shown to the user and never thrown, so the caller carries on.
Imports MySql.Data.MySqlClient

Public Class NofityFTPDownload : Implements iNotification
    Private classFileTypeID As Integer
    Public ReadOnly Property FileTypeID() As Integer
        Get
            Return classFileTypeID
        End Get

    End Property

    Private connection As New MySqlConnection("Server=" & My.Settings.DBServer & ";Database=" & My.Settings.DBName & ";Uid=" & My.Settings.DBUsername & ";Pwd=" & My.Settings.DBPassword & ";")

    Public Sub New(FileTypeID As Integer)
        classFileTypeID = FileTypeID
    End Sub
    Public Sub Notify(ByVal Message As String) Implements iNotification.Notify
        Dim sqlExecute As String

        Try
            ' The Finally block closes the connection after every call, so each Notify reopens it.
            connection.Open()

            'Stage the database Transaction
            sqlExecute = "insert into tbFTPDownload (FileID,DateDownload,Filename,Status,FileTypeID) values " +
                "(0,null,@Filename,1," & classFileTypeID & ")"

            'Prep the command
            Dim SQLcommand As New MySqlCommand(sqlExecute)
            SQLcommand.Connection = connection
            ' The message is bound as a parameter, so quotes in a file name cannot break the
            ' statement.
            SQLcommand.Parameters.AddWithValue("@Filename", Message)

            'make the database adapter
            Dim dataAdapter As New MySqlDataAdapter

            'assigned the command Created to the adapter
            dataAdapter.InsertCommand = SQLcommand

            'Let the dataadapter execute the command
            dataAdapter.InsertCommand.ExecuteReader()


        Catch ex As Exception
            CodeConstructionTools.DisplayError(ex, "Notify: System was unable to complete the operation")
        Finally
            connection.Close()
        End Try

    End Sub
End Class
