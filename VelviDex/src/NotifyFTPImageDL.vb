' Records each message as a document file name in tbCompletions_Documents and links it to a
' request number. The request number fills both the RequestNumber column and the description text.
' Each instance owns one connection, which Notify opens and closes around a single insert. Errors
' are shown to the user and not thrown.
Imports MySql.Data.MySqlClient

Public Class NotifyFTPImageDL : Implements iNotification

    Private classRequestNumber As Integer
    Private connection As New MySqlConnection("Server=" & My.Settings.DBServer & ";Database=" & My.Settings.DBName & ";Uid=" & My.Settings.DBUsername & ";Pwd=" & My.Settings.DBPassword & ";")


    ''' <summary>
    ''' The argument is ignored, so the request number has to be set through Reqeustnumber before
    ''' Notify. Until then it is 0.
    ''' </summary>
    Sub New(ByVal RequestNumber As Integer)
    End Sub

    Public Property Reqeustnumber As Integer
        Get
            Return classRequestNumber
        End Get
        Set(value As Integer)
            classRequestNumber = value
        End Set
    End Property

    Public Sub Notify(Message As String) Implements iNotification.Notify
        Dim sqlExecute As String

        Try
            connection.Open()

            'Stage the database Transaction
            sqlExecute = "insert into tbCompletions_Documents (AssignmentID,DocumentID,Date,Description,FileName,DocumentTypeID,RequestNumber) values " +
                "(0,0,null,'OOC Document for <" & classRequestNumber & ">',@FileName,1," & classRequestNumber & ")"

            'Prep the command
            Dim SQLcommand As New MySqlCommand(sqlExecute)
            SQLcommand.Connection = connection
            ' The file name is bound as a parameter, while the request number is concatenated into
            ' the SQL text.
            SQLcommand.Parameters.AddWithValue("@FileName", Message)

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
