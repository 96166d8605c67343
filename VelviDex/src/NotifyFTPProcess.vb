' Records each message as a tbFTPDownload row with status 2. Unlike NofityFTPDownload, which
' writes status 1, it also stores the request number and call type. All three identifiers are
' fixed at construction and used for every insert. A call type of 1 plays the emergency sound
' once, when the object is built, not for each message. Errors are shown to the user and not
' thrown.
Imports MySql.Data.MySqlClient


Public Class NotifyFTPProcess : Implements iNotification

    Private connection As MySqlConnection
    Private classRequestNumber As Integer
    Private classCallTypeID As Integer
    Private classFileTypeID As Integer

    ''' <summary>
    ''' Field initializers run before the constructor body, so this notifier is ready when the
    ''' constructor checks the call type.
    ''' </summary>
    Private notificationEmergency As iNotification = NotificationFactory.getNotifySound(My.Settings.EmergencySound)

    Public ReadOnly Property RequestNumber As Integer
        Get
            Return classRequestNumber
        End Get
    End Property
    Public ReadOnly Property CallTypeID As Integer
        Get
            Return classCallTypeID
        End Get
    End Property
    Public ReadOnly Property FileTypeID As Integer
        Get
            Return classFileTypeID
        End Get
    End Property
    Public Sub New(ByVal FileTypeID As Integer, ByVal RequestNumber As Integer, ByVal CallTypeID As Integer)
        classRequestNumber = RequestNumber
        classCallTypeID = CallTypeID
        classFileTypeID = FileTypeID

        connection = New MySqlConnection("Server=" & My.Settings.DBServer & ";Database=" & My.Settings.DBName & ";Uid=" & My.Settings.DBUsername & ";Pwd=" & My.Settings.DBPassword & ";")

        If classCallTypeID = 1 Then
            ' The empty text does not matter, because NotifySound ignores the message and only
            ' plays its file.
            notificationEmergency.Notify("")
        End If

    End Sub
    Public Sub Notify(ByVal Message As String) Implements iNotification.Notify
        Dim sqlExecute As String
        Try
            connection.Open()

            'Stage the database Transaction
            sqlExecute = "insert into tbFTPDownload (FileID,DateDownload,Filename,RequestNumber,CallTypeID,Status,FileTypeID) values " +
                "(0,null,@Filename," & classRequestNumber & "," & classCallTypeID & ",2," & classFileTypeID & ")"

            'Prep the command
            Dim SQLcommand As New MySqlCommand(sqlExecute)
            SQLcommand.Connection = connection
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
