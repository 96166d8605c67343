' Queues outbound fax, email and hazard-email jobs as rows in MySQL queue tables and records their
' status changes. The Add methods insert one row and return the key the database assigned, or -1
' when the insert fails. The Edit methods reset a queued row's status and priority. The status
' methods append a history row, copy the same status onto the queue row, and for a few statuses
' write an autolog entry tied to the row's assignment through the private autolog helpers. Some
' methods use the shared cnnServerConnection helper; others open a private connection and close it
' in Finally, and failures inside their Try blocks are reported rather than rethrown.
Imports VelviDex.CodeConstructionTools

Public Class FaxQueue
    Dim faxes As New Collection
    ''' <summary>
    ''' Resolved once, when the object is constructed. It is used by the Edit, status and
    ''' CountAttempt methods that open their own MySqlConnection; the autolog helpers call
    ''' GetConnectionString themselves instead.
    ''' </summary>
    Public MySQLDriver As String = GetConnectionString(ConnectionType.Server)
    ''' <summary>
    ''' Written into every FaxQueue and EmailQueue insert; HazardQueue inserts leave it out.
    ''' </summary>
    Public Const RegionID As Long = 1

    ''' <summary>
    ''' Inserts one FaxQueue row with FaxID sent as null so the server generates it, and returns
    ''' that new key, or -1 if InsertWithNewKey gives -1 or anything throws. For example PrimaryID
    ''' 5, address 555-0100, AssignmentID 9 and the default priority produce values
    ''' (null,5,'555-0100',9,1,0).
    ''' </summary>
    Public Function AddFax(ByVal PrimaryID As Long, ByVal FaxAddress As String, _
    ByVal AssignmentID As Long, Optional ByVal priority As Integer = 0) As Long
        Try
            ' Single quotes are removed outright before the rest is escaped, so a value like a'b
            ' is stored as ab. The address is the only value placed inside quotes in the
            ' statement.
            FaxAddress = MySql.Data.MySqlClient.MySqlHelper.EscapeString(FaxAddress.Replace("'", ""))
            Dim lngTemp As Long = cnnServerConnection.InsertWithNewKey("insert into FaxQueue (FaxID,PrimaryId,FaxNumber,AssignmentID,RegionID,Priority) values (null," & _
                                                 PrimaryID & ",'" & FaxAddress & "'," & _
                                                 AssignmentID & "," & RegionID & "," & priority & ")")
            ' Throwing on -1 sends this case to the same Catch as any other exception, so the
            ' caller sees -1 either way.
            If lngTemp = -1 Then
                Throw New Exception("Insert into FaxQueue failed::insert into FaxQueue (FaxID,PrimaryId,FaxNumber,AssignmentID,RegionID,Priority) values (null," & _
                                                 PrimaryID & ",'" & FaxAddress & "'," & _
                                                 AssignmentID & "," & RegionID & "," & priority & ")")
            Else
                Return lngTemp
            End If
        Catch ex As Exception
            ' Whether the error is reported depends on the debug mode, but -1 is returned in every
            ' mode, so callers must check the result rather than wait for an exception.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AddFax: System was unable to complete the operation", "ERROR IN AddFax")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Same flow as AddFax against EmailQueue, returning the new EmailID or -1. With the default
    ''' format 1, FormatID is left out of the column list, so the row gets whatever the table
    ''' supplies for it; any other value, e.g. 2, is written as a seventh column FormatID=2.
    ''' </summary>
    Public Function AddEmail(ByVal PrimaryID As Long, ByVal EmailAddress As String, _
    ByVal AssignmentID As Long, Optional ByVal priority As Integer = 0, _
    Optional ByVal format As Integer = 1) As Long
        Try
            EmailAddress = MySql.Data.MySqlClient.MySqlHelper.EscapeString(EmailAddress.Replace("'", ""))
            Dim lngTemp As Long
            If format = 1 Then
                lngTemp = cnnServerConnection.InsertWithNewKey("insert into EmailQueue (EmailID,PrimaryId,EmailAddress,AssignmentID,RegionID,Priority) values (null," & _
                                                     PrimaryID & ",'" & EmailAddress & "'," & _
                                                     AssignmentID & "," & RegionID & "," & priority & ")")
            Else
                lngTemp = cnnServerConnection.InsertWithNewKey("insert into EmailQueue (EmailID,PrimaryId,EmailAddress,AssignmentID,RegionID,Priority,FormatID) values (null," & _
                                                     PrimaryID & ",'" & EmailAddress & "'," & _
                                                     AssignmentID & "," & RegionID & "," & priority & "," & format & ")")
            End If

            If lngTemp = -1 Then
                Throw New Exception("Insert into Email Queue failed:insert into EmailQueue (EmailID,PrimaryId,EmailAddress,AssignmentID,RegionID,Priority) values (null," & _
                                                 PrimaryID & ",'" & EmailAddress & "'," & _
                                                 AssignmentID & "," & RegionID & "," & priority & ")")
            Else
                Return lngTemp
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AddEmail: System was unable to complete the operation", "ERROR IN AddEmail")
            Return -1
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Queues a HazardQueue row, which carries a UtilityID instead of an address and no RegionID.
    ''' Every value is numeric, so nothing is quoted or escaped; it returns the new EmailID or -1 as
    ''' AddFax does.
    ''' </summary>
    Public Function AddHazardEmail(ByVal PrimaryID As Long, ByVal AssignmentID As Long, _
            ByVal UtilityID As Integer, Optional ByVal priority As Integer = 0) As Long
        Try
            Dim lngTemp As Long = cnnServerConnection.InsertWithNewKey("insert into HazardQueue (EmailID,PrimaryId,AssignmentID,UtilityID,Priority) values " & _
                "(null," & PrimaryID & "," & AssignmentID & "," & UtilityID & "," & priority & ")")

            If lngTemp = -1 Then
                Throw New Exception("Insert into Hazard failed:: insert into HazardQueue (EmailID,PrimaryId,AssignmentID,UtilityID,Priority) values (null," & _
                                                 PrimaryID & "," & _
                                                 AssignmentID & "," & UtilityID & "," & priority & ")")
            Else
                Return lngTemp
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AddHazardEmail: System was unable to complete the operation", "ERROR IN AddHazardEmail")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Rewrites an existing fax row's number and priority and sets StatusID back to 12, the numeric
    ''' value FaxStatus.Gathered has in the enum below. FaxNumber is a Long, so it is written
    ''' unquoted. The connection is opened before the Try, so a failure to open reaches the caller,
    ''' while later failures are reported and swallowed.
    ''' </summary>
    Public Sub EditFaxforPriority(ByVal Faxid As Long, ByVal FaxNumber As Long, ByVal priority As Integer)
        Dim cnnDatabase As New MySql.Data.MySqlClient.MySqlConnection(MySQLDriver)
        cnnDatabase.Open()
        Try
            Dim cmdTemp As New MySql.Data.MySqlClient.MySqlCommand("update FaxQueue set StatusID=12," & _
            "FaxNumber=" & FaxNumber & ",Priority=" & priority & " where FaxID=" & Faxid, cnnDatabase)
            cmdTemp.ExecuteNonQuery()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AddFax: System was unable to complete the operation", "ERROR IN AddFax")
        Finally
            cnnDatabase.Close()
        End Try
    End Sub

    Public Sub EditEmailforPriority(ByVal Emailid As Long, ByVal EmailAddress As String, ByVal priority As Integer)
        Dim cnnDatabase As New MySql.Data.MySqlClient.MySqlConnection(MySQLDriver)
        cnnDatabase.Open()
        Try
            Dim cmdTemp As New MySql.Data.MySqlClient.MySqlCommand("update EmailQueue set StatusID=12," & _
                    "EmailAddress=@EmailAddress,Priority=" & priority & " where EmailID=" & Emailid, cnnDatabase)
            cmdTemp.Parameters.AddWithValue("@EmailAddress", If(EmailAddress, ""))
            cmdTemp.ExecuteNonQuery()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AddFax: System was unable to complete the operation", "ERROR IN AddFax")
        Finally
            cnnDatabase.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same reset for a HazardQueue row; only StatusID and Priority change because hazard rows hold
    ''' no address.
    ''' </summary>
    Public Sub EditHazardEmailforPriority(ByVal Emailid As Long, ByVal priority As Integer)
        Dim cnnDatabase As New MySql.Data.MySqlClient.MySqlConnection(MySQLDriver)
        cnnDatabase.Open()
        Try
            Dim cmdTemp As New MySql.Data.MySqlClient.MySqlCommand("update HazardQueue set StatusID=12," & _
                    "Priority=" & priority & " where EmailID=" & Emailid, cnnDatabase)
            cmdTemp.ExecuteNonQuery()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AddFax: System was unable to complete the operation", "ERROR IN AddFax")
        Finally
            cnnDatabase.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Status codes shared by the fax, email and prefix-based status methods. InProgress is pinned
    ''' to 1 and each later member counts up by one, so Completed is 5, NOPDFs is 8, Gathered is 12
    ''' and Unknown is 15. These numbers are what reach the StatusID and Status columns, so
    ''' reordering or inserting members changes what stored rows mean.
    ''' </summary>
    Public Enum FaxStatus
        InProgress = 1
        Cancelled
        Retrying
        RetriesExceeded
        Completed
        Adandoned
        ManuallySent
        NOPDFs
        AddedtoQueue
        ReadyToSend
        TryingLongDistance
        Gathered
        GotDocuments
        Merged
        Unknown
    End Enum

    ''' <summary>
    ''' Records a fax status in two writes on one private connection: a history row in FaxStatus,
    ''' then the same value in FaxQueue.StatusID, so the queue row shows the latest status. Each
    ''' enum value goes into the SQL as its number, e.g. FaxStatus.Completed as 5.
    ''' </summary>
    Public Sub AddStatus(ByVal FaxId As Long, ByVal Status As FaxStatus)
        Dim cnnDatabase As New MySql.Data.MySqlClient.MySqlConnection(MySQLDriver)
        Try
            cnnDatabase.Open()
            Dim cmdTemp As New MySql.Data.MySqlClient.MySqlCommand("insert into FaxStatus (StatusID,FaxID,Status) values (null," & _
                                                                    FaxId & "," & Status & ")", cnnDatabase)
            ' The adapter only holds the insert and update commands, which are executed directly;
            ' its select statement is never run.
            Dim mdaQueue As New MySql.Data.MySqlClient.MySqlDataAdapter("select * from FaxStatus", cnnDatabase)
            mdaQueue.InsertCommand = cmdTemp
            mdaQueue.InsertCommand.ExecuteNonQuery()

            ' Runs after the history insert; if that insert throws, this update is skipped and the
            ' queue row keeps its old status.
            Dim mscTemp As New MySql.Data.MySqlClient.MySqlCommand("update FaxQueue set StatusID=" & Status & " where FaxID=" & FaxId, cnnDatabase)
            mdaQueue.UpdateCommand = mscTemp
            mdaQueue.UpdateCommand.ExecuteNonQuery()
            ' Only Cancelled, Completed and NOPDFs write an autolog entry, each passing 848779 as
            ' logUserID. The listed Retrying group and every other status add nothing further.
            Select Case Status
                Case FaxStatus.Cancelled
                    CreateNewAutolog(FaxId, 848779, AutologDesc.Cancelled)
                Case FaxStatus.Completed
                    CreateNewAutolog(FaxId, 848779, AutologDesc.Completed)
                Case FaxStatus.NOPDFs
                    CreateNewAutolog(FaxId, 848779, AutologDesc.NoFaxFound)
                Case FaxStatus.Retrying, FaxStatus.RetriesExceeded, FaxStatus.Adandoned, FaxStatus.ManuallySent
            End Select
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AddStatus: System was unable to complete the operation", "ERROR IN AddStatus")
        Finally
            cnnDatabase.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same two writes and the same autolog choice as AddStatus, but through the shared
    ''' cnnServerConnection helper and CreateFaxAutolog. Every failure goes to DisplayError,
    ''' whatever the debug mode.
    ''' </summary>
    Public Sub AddFaxStatus(ByVal FaxID As Long, ByVal Status As FaxStatus, Optional ByVal ErrorDescription As String = "")
        Try
            ErrorDescription = ErrorDescription.Replace("'", "")
            cnnServerConnection.ExecuteNonQuery("insert into FaxStatus (StatusID,FaxID,Status) values (null," & _
                                                                    FaxID & "," & Status & ")")
            cnnServerConnection.ExecuteNonQuery("update FaxQueue set StatusID=" & Status & " where FaxID=" & FaxID)
            Select Case Status
                Case FaxStatus.Cancelled
                    CreateFaxAutolog(FaxID, 848779, AutologDesc.Cancelled)
                Case FaxStatus.Completed
                    CreateFaxAutolog(FaxID, 848779, AutologDesc.Completed)
                Case FaxStatus.NOPDFs
                    CreateFaxAutolog(FaxID, 848779, AutologDesc.NoFaxFound)
                Case FaxStatus.Retrying, FaxStatus.RetriesExceeded, FaxStatus.Adandoned, FaxStatus.ManuallySent
            End Select
        Catch ex As Exception
            DisplayError(ex, "AddFaxStatus: System was unable to complete the operation")
        End Try
    End Sub
    ''' <summary>
    ''' Email counterpart of AddStatus: the history row goes to EmailStatus and includes
    ''' ErrorDescription, the queue row is in EmailQueue, and autolog entries come from
    ''' CreateEmailAutolog. It reuses FaxStatus, so NOPDFs on an email still logs
    ''' AutologDesc.NoFaxFound.
    ''' </summary>
    Public Sub AddEmailStatus(ByVal EmailID As Long, ByVal Status As FaxStatus, Optional ByVal ErrorDescription As String = "")
        Dim cnnDatabase As New MySql.Data.MySqlClient.MySqlConnection(MySQLDriver)
        Try
            cnnDatabase.Open()
            ' Quotes are stripped even though the text is then sent as a parameter, so the stored
            ' description never contains a single quote.
            ErrorDescription = ErrorDescription.Replace("'", "")
            Dim cmdTemp As New MySql.Data.MySqlClient.MySqlCommand("insert into EmailStatus (StatusID,EmailID,Status,ErrorDescription) values (null," & _
                                                                    EmailID & "," & Status & ",@ErrorDescription)", cnnDatabase)
            cmdTemp.Parameters.AddWithValue("@ErrorDescription", ErrorDescription)
            Dim mdaQueue As New MySql.Data.MySqlClient.MySqlDataAdapter("select * from EmailStatus", cnnDatabase)
            mdaQueue.InsertCommand = cmdTemp
            mdaQueue.InsertCommand.ExecuteNonQuery()

            Dim mscTemp As New MySql.Data.MySqlClient.MySqlCommand("update EmailQueue set StatusID=" & Status & " where EmailID=" & EmailID, cnnDatabase)
            mdaQueue.UpdateCommand = mscTemp
            mdaQueue.UpdateCommand.ExecuteNonQuery()
            Select Case Status
                Case FaxStatus.Cancelled
                    CreateEmailAutolog(EmailID, 848779, AutologDesc.Cancelled)
                Case FaxStatus.Completed
                    CreateEmailAutolog(EmailID, 848779, AutologDesc.Completed)
                Case FaxStatus.NOPDFs
                    CreateEmailAutolog(EmailID, 848779, AutologDesc.NoFaxFound)
                Case FaxStatus.Retrying, FaxStatus.RetriesExceeded, FaxStatus.Adandoned, FaxStatus.ManuallySent
            End Select

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AddEmailStatus: System was unable to complete the operation", "ERROR IN AddEmailStatus")
        Finally
            cnnDatabase.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Generic status write for any queue family whose tables are named from the prefix plus Status
    ''' and Queue and keyed by EmailID; prefix Hazard, for example, targets HazardStatus and
    ''' HazardQueue. It writes no autolog entry.
    ''' </summary>
    Public Sub AddStatus(ByVal TablePrefix As String, ByVal EmailID As Long, ByVal Status As FaxStatus, Optional ByVal ErrorDescription As String = "")
        Dim cnnDatabase As New MySql.Data.MySqlClient.MySqlConnection(MySQLDriver)
        Try
            cnnDatabase.Open()
            ErrorDescription = ErrorDescription.Replace("'", "")
            ' Each backtick in the prefix is doubled so the prefix stays inside the
            ' backtick-quoted table name; the same escaping is repeated for every statement built
            ' from it.
            Dim cmdTemp As New MySql.Data.MySqlClient.MySqlCommand("insert into `" & TablePrefix.Replace("`", "``") & "Status` (StatusID,EmailID,Status,ErrorDescription) values (null," & _
                                                                    EmailID & "," & Status & ",@ErrorDescription)", cnnDatabase)
            cmdTemp.Parameters.AddWithValue("@ErrorDescription", ErrorDescription)
            Dim mdaQueue As New MySql.Data.MySqlClient.MySqlDataAdapter("select * from `" & TablePrefix.Replace("`", "``") & "Status`", cnnDatabase)
            mdaQueue.InsertCommand = cmdTemp
            mdaQueue.InsertCommand.ExecuteNonQuery()

            Dim mscTemp As New MySql.Data.MySqlClient.MySqlCommand("update `" & TablePrefix.Replace("`", "``") & "Queue` set StatusID=" & Status & " where EmailID=" & EmailID, cnnDatabase)
            mdaQueue.UpdateCommand = mscTemp
            mdaQueue.UpdateCommand.ExecuteNonQuery()


        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AddEmailStatus: System was unable to complete the operation", "ERROR IN AddEmailStatus")
        Finally
            cnnDatabase.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Increments Attempts inside the SQL, so the server reads and adds in one statement (2 becomes
    ''' 3) without the count being fetched first.
    ''' </summary>
    Public Sub CountAttempt(ByVal FaxID As Long)
        Dim cnnDatabase As New MySql.Data.MySqlClient.MySqlConnection(MySQLDriver)
        Try
            cnnDatabase.Open()
            Dim mdaQueue As New MySql.Data.MySqlClient.MySqlDataAdapter("select * from FaxStatus", cnnDatabase)
            Dim mcmUpdate As New MySql.Data.MySqlClient.MySqlCommand("update FaxQueue set Attempts=Attempts + 1 where FaxID=" & FaxID, cnnDatabase)
            mdaQueue.UpdateCommand = mcmUpdate
            mdaQueue.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CountAttempt: System was unable to complete the operation", "ERROR IN CountAttempt")
        Finally
            cnnDatabase.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the fax's AssignmentID from FaxQueue, then inserts a tbCompletions_Autolog row with
    ''' that ID, the user, the description code, the explanation and the current time. It returns
    ''' True on success; on failure it ends without a Return, so Visual Basic yields the Boolean
    ''' default False. logDate is ByRef and is overwritten with Now, so a caller passing a variable
    ''' gets back the logged time.
    ''' </summary>
    Private Function CreateNewAutolog(ByVal FaxID As Integer, ByVal logUserID As Integer, ByVal logDescID As AutologDesc, _
                          Optional ByVal logExplaination As String = "", Optional ByRef logDate As Date = Nothing) As Boolean
        'Declarations
        Dim Conn As New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString(ConnectionType.Server))
        Dim logAssignmentID As Long
        Dim strDate As String
        Dim Command As MySql.Data.MySqlClient.MySqlCommand
        Dim Command2 As MySql.Data.MySqlClient.MySqlCommand
        Try
            Conn.Open()
            Dim Str As String
            Command2 = New MySql.Data.MySqlClient.MySqlCommand("select AssignmentID from FaxQueue where FaxID=" & FaxID, Conn)
            ' If no FaxQueue row matches, ExecuteScalar yields Nothing, which converts to 0, so
            ' the entry is still written with AssignmentID 0.
            logAssignmentID = Command2.ExecuteScalar
            logDate = Now
            logExplaination = MySql.Data.MySqlClient.MySqlHelper.EscapeString(logExplaination.Replace("'", "")) 'Strips explaination of invalid characters
            ' Seconds are always written as 00 and no part is zero-padded, so a time of 9:05:40 is
            ' sent as 9:5:00.
            strDate = logDate.Year & "-" & logDate.Month & "-" & logDate.Day & " " & logDate.Hour & ":" & logDate.Minute & ":00" 'Changes date for MySQL
            Str = "Insert into tbCompletions_Autolog (AssignmentID, UserID, DescID, Explaination, logDate) " & _
                  "values (" & logAssignmentID & "," & logUserID & "," & logDescID & ",'" & logExplaination & "', '" & _
                  strDate & "')" 'Defines the command
            Command = New MySql.Data.MySqlClient.MySqlCommand(Str, Conn)
            Command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CreateNewAutolog: System was unable to complete the operation", "ERROR IN CreateNewAutolog")

        Finally
            Conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Same lookup and insert as CreateNewAutolog, run through the shared cnnServerConnection
    ''' helper. Failures go to DisplayError, and the function then returns False.
    ''' </summary>
    Private Function CreateFaxAutolog(ByVal FaxID As Integer, ByVal logUserID As Integer, ByVal logDescID As AutologDesc, _
                          Optional ByVal logExplaination As String = "", Optional ByRef logDate As Date = Nothing) As Boolean

        Try
            Dim logAssignmentID As Long
            logAssignmentID = cnnServerConnection.SelectScalar("select AssignmentID from FaxQueue where FaxID=" & FaxID, True, False)
            logDate = Now
            logExplaination = MySql.Data.MySqlClient.MySqlHelper.EscapeString(logExplaination.Replace("'", "")) 'Strips explaination of invalid characters
            Dim strDate As String = logDate.Year & "-" & logDate.Month & "-" & logDate.Day & " " & logDate.Hour & ":" & logDate.Minute & ":00" 'Changes date for MySQL
            Dim Str As String = "Insert into tbCompletions_Autolog (AssignmentID, UserID, DescID, Explaination, logDate) " & _
                  "values (" & logAssignmentID & "," & logUserID & "," & logDescID & ",'" & logExplaination & "', '" & _
                  strDate & "')"
            cnnServerConnection.ExecuteNonQuery(Str)
            Return True
        Catch ex As Exception
            DisplayError(ex, "CreateFaxAutolog: System was unable to complete the operation")
        End Try
    End Function
    ''' <summary>
    ''' Same as CreateNewAutolog, except that AssignmentID is read from EmailQueue by EmailID, so
    ''' the entry is tied to the email's assignment.
    ''' </summary>
    Private Function CreateEmailAutolog(ByVal EmailID As Integer, ByVal logUserID As Integer, ByVal logDescID As AutologDesc, _
                          Optional ByVal logExplaination As String = "", Optional ByRef logDate As Date = Nothing) As Boolean
        'Declarations
        Dim Conn As New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString(ConnectionType.Server))
        Dim logAssignmentID As Long
        Dim strDate As String
        Dim Command As MySql.Data.MySqlClient.MySqlCommand
        Dim Command2 As MySql.Data.MySqlClient.MySqlCommand
        Try
            Conn.Open()
            Dim Str As String
            Command2 = New MySql.Data.MySqlClient.MySqlCommand("select AssignmentID from EmailQueue where EmailID=" & EmailID, Conn)
            logAssignmentID = Command2.ExecuteScalar
            logDate = Now
            logExplaination = MySql.Data.MySqlClient.MySqlHelper.EscapeString(logExplaination.Replace("'", "")) 'Strips explaination of invalid characters
            strDate = logDate.Year & "-" & logDate.Month & "-" & logDate.Day & " " & logDate.Hour & ":" & logDate.Minute & ":00" 'Changes date for MySQL
            Str = "Insert into tbCompletions_Autolog (AssignmentID, UserID, DescID, Explaination, logDate) " & _
                  "values (" & logAssignmentID & "," & logUserID & "," & logDescID & ",'" & logExplaination & "', '" & _
                  strDate & "')" 'Defines the command
            Command = New MySql.Data.MySqlClient.MySqlCommand(Str, Conn)
            Command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CreateEmailAutolog: System was unable to complete the operation", "ERROR IN CreateEmailAutolog")

        Finally
            Conn.Close()
        End Try
    End Function
End Class
