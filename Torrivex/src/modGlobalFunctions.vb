Imports System.Data.SqlClient
Imports VelviDex
Imports VelviDex.CodeConstructionTools
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.ControlPaint
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports ComponentGo.Calendars
Imports System.Security.Cryptography
Imports System.Net
Imports System.Net.Mail
Imports ICSharpCode.SharpZipLib.Zip
Imports UDraw
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ReportingModule

''' <summary>
''' Shared helpers for a locate-ticket desktop client. They build connection strings, write dispatch
''' and assignment changes, append audit ("autolog") rows, fill combo boxes from lookup tables, send
''' email, unpack zip archives and color ticket grids. Most database work goes through the shared
''' connections cnn and cnnServerConnection. Most failures are reported through ReportError when the
''' debug mode asks for it, or through DisplayError, and are not rethrown. Dispatch-style helpers
''' update assignment and primary rows first and then call CreateNewAutolog. CreateNewAutolog either
''' writes the log row inline or hands it to a background task that runs
''' CreateNewAutologSynchronized.
''' </summary>
Module modGlobalFunctions
    ''' <summary>
    ''' Picks one of four connection strings by number. Any other number, or a failure while reading
    ''' settings, returns an empty string, and the caller's connection will then fail on open.
    ''' </summary>
    Public Function GetConnectionString(ByVal Connection As Integer) As String
        Dim ConnectionStr As String = String.Empty
        Try
            Select Case Connection
                Case 1
                    ' The local file path is Application.StartupPath with the setting text
                    ' appended directly and no separator added, so the setting value must begin
                    ' with its own "\".
                    ConnectionStr = "Data Source=" & Application.StartupPath & VelviDex.Settings.DBLocalServer & ";Version=3;"
                Case 2
                    ' Convert Zero Datetime=True lets MySQL zero dates load as DateTime.MinValue
                    ' instead of raising on read. The connection attempt gives up after 7 seconds.
                    ConnectionStr = "Server=" & VelviDex.Settings.DBServer & ";Port=" & VelviDex.Settings.DBPort & ";Database=" & VelviDex.Settings.DBName & ";Uid=" & VelviDex.Settings.DBUsername & ";Pwd=" & VelviDex.Settings.DBPassword & ";Convert Zero Datetime=True;Connect Timeout=7;pooling=true;"
                Case 3
                    ' The documents database uses its own set of settings. Unlike case 2, it does
                    ' not ask for zero dates to be converted.
                    ConnectionStr = "Server=" & VelviDex.Settings.DocumentsDBServer & ";Port=" & VelviDex.Settings.DocumentsDBPort & ";Database=" & VelviDex.Settings.DocumentsDBName & ";Uid=" & VelviDex.Settings.DocumentsDBUsername & ";Pwd=" & VelviDex.Settings.DocumentsDBPassword & ";Connect Timeout=7;pooling=true;"
                Case 4
                    ' Same layout as case 1, but with the drawing database's file name appended to
                    ' the startup path.
                    ConnectionStr = "Data Source=" & Application.StartupPath & VelviDex.Settings.DBDrawingDatabase & ";Version=3;"
            End Select
        Catch
        End Try
        ' Callers get String.Empty both for an unknown number and when building the string threw.
        Return ConnectionStr
    End Function

    ''' <summary>Joins a folder and a path relative to it with one "\".</summary>
    Public Function PathAndFile(ByVal folder As String, ByVal relative As String) As String
        ' Both slash kinds are trimmed on each side before one "\" is placed between them, so
        ' "C:\data\" and "/sub\file.txt" give "C:\data\sub\file.txt". Separators inside either
        ' part are left as they are.
        Return folder.TrimEnd("\"c, "/"c) & "\" & relative.TrimStart("\"c, "/"c)
    End Function

    ''' <summary>
    ''' "Y" when an emergency ticket's row shows an arrival strictly before its transmit time plus two
    ''' hours, else "N". Transmitted at 14:00, an arrival at 15:59 is "Y" and one at 16:00 is "N". With
    ''' no arrival or no transmit time the ticket counts as arrived in time ("Y").
    ''' </summary>
    Public Function EmergArrivedWithinTwoHrs(ByVal ticket As DataRow) As String
        ' OrElse stops at the first null column, so CDate below never sees DBNull.
        If IsDBNull(ticket("ArriveTime")) OrElse IsDBNull(ticket("TransmitDate")) Then Return "Y"
        ' The comparison is strict, so an arrival exactly two hours after transmit counts as late.
        Return If(CDate(ticket("ArriveTime")) < DateAdd(DateInterval.Hour, 2, CDate(ticket("TransmitDate"))), "Y", "N")
    End Function

    ''' <summary>
    ''' The same test for a row whose TransmitDate column holds only the date: the full transmit time is
    ''' passed in, and an empty arrival time also counts as arrived in time.
    ''' </summary>
    Public Function EmergArrivedWithinTwoHrs(ByVal ticket As DataRow, ByVal transmitted As Date) As String
        ' Only the null check is made on TransmitDate. Its value is not read; the transmitted
        ' argument supplies the time instead.
        If IsDBNull(ticket("ArriveTime")) Or ticket("ArriveTime") = String.Empty Or IsDBNull(ticket("TransmitDate")) Then Return "Y"
        ' Transmitted at 09:30, an arrival at 11:29 gives "Y" and one at 11:30 gives "N".
        Return If(CDate(ticket("ArriveTime")) < DateAdd(DateInterval.Hour, 2, transmitted), "Y", "N")
    End Function

    'Returns UserID of suggested candidate (0 if nobody available)
    Public Function DetermineAutoDispatchUser(ByVal AssignmentID As Long, ByVal PrimaryID As Long, ByVal NNX As String) As Long
        ' PrimaryID is accepted but only AssignmentID and NNX feed the lookup.
        Try
            ' The value read is the excavator's Code column, found by joining the assignment's
            ' ExcavatorID, and it is passed on as the excavator argument.
            Dim ExcavatorID As Long = cnnServerConnection.SelectScalar("Select Code From tbAdmin_Excavators Join tbCompletions_Assignments Using (ExcavatorID) Where AssignmentID = " & AssignmentID, True, False)
            'Required parameters as of now: ExcavatorID, NNX.
            Return AutoDispatch.SuggestedLocatorID(ExcavatorID, NNX)

        Catch ex As Exception
            ' Any failure, including a missing row or a lookup error, returns 0. Callers cannot
            ' tell this apart from "nobody available".
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Suggests a locator, assigns the ticket to them in both the assignment and primary tables,
    ''' and writes an AutoDispatch log row.
    ''' </summary>
    Public Sub AutoDispatchTicket(ByVal AssignID As Long, ByVal PrimaryID As Long, ByVal NNX As String)
        Try
            ' A return of 0 from the helper is the only signal that no candidate was found.
            Dim suggestedUser As Object = DetermineAutoDispatchUser(AssignID, PrimaryID, NNX)
            ' The message quotes PrimaryID so the user can find the ticket that could not be
            ' dispatched.
            If suggestedUser = 0 Then
                MsgBox("There is no AutoDispatch available for this ticket (Subnumber: " & PrimaryID & ")")
                Exit Sub
            End If

            'Dispatch to this person

            Dim strSQL As String = "Update tbCompletions_Assignments Set SubStatusID = (IF(SubStatusID = " & SubStatusType.Emergency & " OR SubStatusID = " & SubStatusType.PrivateCall & ", 0, SubStatusID)) , CurrentLocatorID = " & suggestedUser & ", LocateStatusID = " & LocateStatusType.DispatchedToLocator & " where AssignmentID = " & AssignID
            ' Emergency and PrivateCall sub-statuses are reset to 0 on dispatch. Any other
            ' sub-status is kept. The locator and the DispatchedToLocator status are set in the
            ' same statement.
            cnn.ExecuteNonQuery(strSQL)

            ' Clearing DateCompleted reopens the primary row for the new user. The two updates run
            ' as separate statements, so if this one fails the assignment change above stays
            ' applied.
            strSQL = "Update tbCompletions_Primary Set tbCompletions_Primary.UserID =" & suggestedUser & ", DateCompleted=Null " & " where tbCompletions_Primary.PrimaryID = " & PrimaryID
            cnn.ExecuteNonQuery(strSQL)

            ' Builds "LastName, FirstName" of the chosen locator for the log text only.
            Dim LocatorName As String = cnnServerConnection.SelectScalar("Select CONCAT(LastName, "", "", FirstName) As Name FROM tbLogin_Users Where UserID = " & suggestedUser, True, False)

            ' UserID and UserName here are the shared current-user values, so the log records who
            ' triggered the dispatch. The suggested locator appears only in the text.
            CreateNewAutolog(AssignID, UserID, LogDescription.AutoDispatchDispatched, "AutoDispatched by " & UserName & " to " & LocatorName, Now)

        Catch ex As Exception
            ' The inner exception's message is shown when there is one, because database wrappers
            ' often carry the useful text there.
            MsgBox(If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AutoDispatchTicket : System was unable to complete the operation", "ERROR IN AutoDispatchTicket")
        Finally

        End Try
    End Sub

    'Special case added : if status string is "TO BE LOCATED", proper fields are updated in AssignmentTable
    Public Sub SendToLSP(ByVal RequestNumber As String, ByVal AssignNumber As String, ByVal Status As String)
        ' Every call queues the request for LSP. The "TO BE LOCATED" status additionally unassigns
        ' the ticket first.
        Dim strSQL As String

        ' The match is exact and case-sensitive, so "To Be Located" skips the unassign steps.
        If Status = "TO BE LOCATED" Then
            ' Removing the current locator comes before the status change and archiving. The three
            ' statements are independent, so a failure part-way leaves the earlier ones applied.
            strSQL = "Update tbCompletions_Assignments Set CurrentLocatorID = 0 where AssignmentID = " & AssignNumber
            cnn.ExecuteNonQuery(strSQL)
            strSQL = "Update tbCompletions_Assignments Set LocateStatusID = 28 where AssignmentID = " & AssignNumber
            cnn.ExecuteNonQuery(strSQL)
            ' Archives the primary rows tied to this assignment, not the one request number.
            strSQL = "Update tbCompletions_Primary Set Archived = 1 where AssignmentID = " & AssignNumber
            cnn.ExecuteNonQuery(strSQL)
            ' AssignNumber is a string here and is converted to the Integer parameter implicitly,
            ' so non-numeric text throws at this point.
            CreateNewAutolog(AssignNumber, UserID, LogDescription.AssignedBy, "Assigned By " & UserName, Now)
        End If
        ' CLng throws on non-numeric request numbers before anything is queued. A Nothing status
        ' is stored as an empty string, and single quotes are doubled.
        strSQL = "Insert Into LSP_Queue (RequestNumber, Status) Values (" & CLng(RequestNumber) & ", '" & If(Status, "").Replace("'", "''") & "')"
        cnn.ExecuteNonQuery(strSQL)

    End Sub

    ' Procedure Name    : registerComputerID
    ' Description       : Register / Update a computer ID to a certain User
    '                     The Computer ID is registered in a remote server
    Public Sub registerComputerID(ByVal CID As String, ByVal UID As Integer)
        ' Store the number of computers registered
        Dim NumberOfComputersRegistered As Integer = 0
        ' The SQL text is reused for the select, then for either the insert or the update.
        Dim strSQL As String ' Declare SQL String
        Dim blnComputerIDFound As Boolean = False ' Declare Boolean

        Dim results As DBResult

        Try

            ' All registered computers are loaded and scanned in memory rather than filtered in
            ' SQL.
            strSQL = "SELECT ComputerID, UserID, VolumeSerial, DateCreated, LastLogin FROM tbLogin_Computers" ' Define SQL Statement
            results = cnnServerConnection.SelectTable(strSQL, True, False) ' Execute SQL Statement

            Dim ComputerIDTable As DataTable = results.result ' Create DataTable from DBResult

            ' Loop through all matching results
            For Each DataRow As DataRow In ComputerIDTable.Rows

                ' The first row whose VolumeSerial equals CID wins. The shared ComputerID is set
                ' from that row.
                If CID = DataRow("VolumeSerial") Then
                    blnComputerIDFound = True ' Set boolean equal to true if computer is already registered in the database
                    ComputerID = DataRow.Item("ComputerID")
                    Exit For ' Exit loop
                End If

            Next

            ' Declare DateTime Variable
            Dim dtmNow As Date = Now

            ' UID is written only when the serial is new. An existing registration keeps its
            ' original UserID and only gets LastLogin refreshed.
            If Not blnComputerIDFound Then ' If Computer ID is not already in database

                ' Define insert statement
                strSQL = "INSERT INTO tbLogin_Computers (UserID, VolumeSerial, DateCreated, LastLogin) VALUES (" & UID & ", '" & MySqlHelper.EscapeString(If(CID, "")) & "', '" & cnnServerConnection.ConvertDateAndTime(dtmNow) & "', '" & cnnServerConnection.ConvertDateAndTime(dtmNow) & "')"
                ' The same timestamp goes into DateCreated and LastLogin for a new row.
                cnnServerConnection.ExecuteNonQuery(strSQL) ' Execute SQL Statement

                ' The new row's ID is read back by serial so the shared ComputerID is set on this
                ' path too.
                ComputerID = cnnServerConnection.SelectScalar("Select ComputerID from tbLogin_Computers where VolumeSerial = '" & MySqlHelper.EscapeString(If(CID, "")) & "'", True, False)

            Else ' If computer ID has already been entered in the past

                ' Edit the "LastLogin" field in the database
                strSQL = "UPDATE tbLogin_Computers SET LastLogin = '" & cnnServerConnection.ConvertDateAndTime(dtmNow) & "' WHERE ComputerID = " & ComputerID
                ' This uses the ComputerID found in the loop above.
                cnnServerConnection.ExecuteNonQuery(strSQL) 'Execute SQL Statement

            End If

        Catch ex As Exception
            ' Errors are not rethrown. ComputerID keeps whatever value it had before the failure.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "registerComputerID: System was unable to complete the operation", "ERROR IN registerComputerID")
        End Try
    End Sub

    'Extract an archive (zipped) to given directory
    Public Sub ExtractArchive(ByVal zipFilename As String, ByVal ExtractDir As String)
        ' Extracts each entry of a zip file under ExtractDir, creating folders as needed and
        ' skipping entries whose path leaves that folder.
        Dim fs As FileStream = Nothing
        Dim entry As ZipEntry = Nothing
        Dim buffer As Integer = 1
        ' The archive is opened before Try, so a missing or locked file throws straight to the
        ' caller with nothing to close.
        Dim s As ZipInputStream = New ZipInputStream(New FileStream(zipFilename, FileMode.Open, FileAccess.Read))
        Try
            entry = s.GetNextEntry
            ' The target folder is created even when the archive has no entries.
            Directory.CreateDirectory(ExtractDir)

            Do Until ((entry Is Nothing))
                ' Entry names such as "..\x.txt" resolve above ExtractDir, and IsPathInsideFolder
                ' rejects them. The loop then just moves to the next entry.
                If Not IsPathInsideFolder(ExtractDir, ExtractDir & "\" & entry.Name) Then
                    ' Entries that resolve outside ExtractDir are not written
                ElseIf entry.IsDirectory Then
                    Directory.CreateDirectory(ExtractDir & "\" & entry.Name)
                Else
                    ' Archives can list files without a separate directory entry, so each file's
                    ' parent folder is created on demand.
                    If Not Directory.Exists(ExtractDir & "\" & Path.GetDirectoryName(entry.Name)) Then
                        Directory.CreateDirectory(ExtractDir & "\" & Path.GetDirectoryName(entry.Name))
                    End If
                    ' FileMode.Create overwrites an existing file of the same name.
                    fs = New FileStream(ExtractDir & "\" & entry.Name, FileMode.Create, FileAccess.Write)
                    ' A VB array bound of 4096 gives 4097 bytes. The reads below use at most 4096
                    ' of them.
                    Dim data(4096) As Byte
                    Dim dataSize As Integer = s.Read(data, 0, 4096)
                    ' Read returns 0 at the end of the current entry, which ends the copy for this
                    ' file only.
                    Do While dataSize > 0
                        fs.Write(data, 0, dataSize)
                        dataSize = s.Read(data, 0, 4096)
                    Loop

                    ' Each output file is closed before the next entry is read. The Finally block
                    ' below covers a file left open by an exception mid-copy.
                    fs.Close()
                End If

                entry = s.GetNextEntry
            Loop

        Finally
            If s IsNot Nothing Then s.Close()
            ' Closing a FileStream that was already closed after its last write is harmless, so
            ' this line may run on either path.
            If Not IsNothing(fs) Then fs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' True when target resolves to baseDir itself or to something below it. An empty or null
    ''' baseDir means the current directory.
    ''' </summary>
    Private Function IsPathInsideFolder(ByVal baseDir As String, ByVal target As String) As Boolean
        ' The root is made absolute with exactly one trailing separator. Without it, "C:\out"
        ' would prefix-match "C:\outside\x".
        Dim root As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseDir), ".", baseDir)).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        ' GetFullPath collapses ".." segments, so "C:\out\..\evil" becomes "C:\evil" and fails the
        ' prefix test.
        Dim full As String = Path.GetFullPath(target)
        ' The comparison ignores case, matching Windows paths. The second clause accepts the
        ' target being the base folder itself, with or without a trailing separator.
        Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase) OrElse (full & Path.DirectorySeparatorChar).Equals(root, StringComparison.OrdinalIgnoreCase)
    End Function

    'Returns MD5 (hash) of input 
    Public Function GetMd5Hash(ByVal md5Hash As MD5, ByVal input As String) As String

        ' Convert the input string to a byte array and compute the hash.
        Dim data As Byte() = md5Hash.ComputeHash(Encoding.UTF8.GetBytes(input))

        ' Create a new Stringbuilder to collect the bytes
        ' and create a string.
        Dim sBuilder As New StringBuilder()

        ' Loop through each byte of the hashed data 
        ' and format each one as a hexadecimal string.
        Dim i As Integer
        ' Each byte becomes two lower-case hex digits. A 16-byte MD5 result gives a 32-character
        ' string. The caller owns and disposes the MD5 instance.
        For i = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next i

        ' Return the hexadecimal string.
        Return sBuilder.ToString()

    End Function

    ''' <summary>
    ''' Locator users write the log on the calling thread. Other users get a background task, so the
    ''' caller never waits and never sees the result. logDate is ByRef, but only its value is passed
    ''' on.
    ''' </summary>
    Public Sub CreateNewAutolog(ByVal assignID As Integer, ByVal logUserID As Integer, ByVal logDescID As String, Optional ByVal logExplaination As String = "", Optional ByRef logDate As Date = Nothing, Optional ByVal serverUpload As Boolean = False)
        If UserCategoryID = UserCategoryType.Locator Then
            CreateNewAutologSynchronized(assignID, logUserID, logDescID, logExplaination, logDate, serverUpload)
        Else
            ' The arguments are boxed into one state object because this Task constructor takes a
            ' single Object parameter.
            Dim pr As New autologParams(assignID, logUserID, logDescID, logExplaination, logDate, serverUpload)
            Dim t As New Threading.Tasks.Task(AddressOf createNewAutologAsync, pr)
            ' The task is started and not awaited. A failure inside it is reported only through
            ' ReportError, and its Boolean result is dropped.
            t.Start()
        End If
    End Sub

    Private Sub createNewAutologAsync(ByVal obj As Object)
        ' The state object is converted back to autologParams implicitly. Any other type would
        ' throw here.
        Dim p As autologParams = obj
        CreateNewAutologSynchronized(p.assignID, p.logUserID, p.logDescID, p.logExplaination, p.logDate, p.serverUpload)
    End Sub

    ''' <summary>
    ''' Returns True once the insert has run and False on any exception, including a Nothing
    ''' explanation, which fails in the trimming step.
    ''' </summary>
    Public Function CreateNewAutologSynchronized(ByVal assignID As Integer, ByVal logUserID As Integer, ByVal logDescID As String, Optional ByVal logExplaination As String = "", Optional ByRef logDate As Date = Nothing, Optional ByVal serverUpload As Boolean = False) As Boolean
        Try
            Dim strSQL, strSQL2 As String

            'Change the fields to a max length of 10,000 characters
            logExplaination = logExplaination.Substring(0, Math.Min(logExplaination.Length, 10000)).Replace("'", "''").Replace(Chr(145), "''").Replace(Chr(146), "''")
            'Replacing apostropes with 2 apostropes - Saving as 1 will terminate access to the fields after the apostrophe
            'Replacing "Smart Quotes with double apostrophes

            If UserCategoryID = UserCategoryType.Locator And Not serverUpload Then
                ' Locator users writing locally use the supplied logDate and flag the row with
                ' bFieldAdded = 1. logDescID is inserted unquoted, so it must be numeric text.
                strSQL = "Insert into tbCompletions_Autolog ( AssignmentID, UserID, DescID, Explaination, logDate, bFieldAdded) values (" & _
                assignID & "," & logUserID & "," & logDescID & ",'" & logExplaination & "', '" & cnn.ConvertDateAndTime(logDate) & "'," & _
                1 & ")"

                ' The local path goes through cnn. The server path below goes through
                ' cnnServerConnection.
                cnn.ExecuteNonQuery(strSQL)

            Else
                ' The server row takes its time from MySQL now(), ignoring logDate. Backslashes
                ' are doubled only on this path.
                strSQL2 = "Insert into tbCompletions_Autolog (AssignmentID, UserID, DescID, Explaination, logDate) values (" & assignID & "," & logUserID & "," & logDescID & ",'" & logExplaination.Replace("\", "\\") & "', now())"
                cnnServerConnection.ExecuteNonQuery(strSQL2)

            End If

            ' A True result says only that no exception occurred. Neither branch checks an
            ' affected-row count.
            Return True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CreateNewAutolog: System was unable to complete the operation", "ERROR IN CreateNewAutolog")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills a combo box with users as ComboItem entries and, optionally, preselects the one whose
    ''' ID is SelectedID.
    ''' </summary>
    Public Sub PopulateListBoxWithEmployees(ByRef cb As ComboBox, Optional ByRef whereClause As String = "", Optional ByVal SelectedID As Integer = 0)

        Dim MySQLConn As MySqlConnection
        Dim MySQLDb As MySqlDataAdapter
        Dim DS As DataSet
        Dim MySQLcmd As MySqlCommand
        Dim strSQL As String

        ' Builds its own server connection text. It matches GetConnectionString case 2 but has no
        ' zero-date conversion or short timeout.
        MySQLConn = New MySqlConnection("Server=" & VelviDex.Settings.DBServer & ";Port=" & VelviDex.Settings.DBPort & ";Database=" & VelviDex.Settings.DBName & ";Uid=" & VelviDex.Settings.DBUsername & ";Pwd=" & VelviDex.Settings.DBPassword & ";pooling=true;")

        Try
            ' This method clears the list first. Most of the other Populate helpers below append
            ' to whatever is already there.
            cb.Items.Clear()

            ' whereClause is inserted into the SQL as raw text, so callers pass a complete
            ' condition such as "UserCategoryID = 3".
            If whereClause = String.Empty Then
                strSQL = "Select * from tbLogin_Users order by LastName"
            Else
                strSQL = "Select * from tbLogin_Users where " & whereClause & " order by LastName"
            End If

            MySQLcmd = New MySqlCommand(strSQL, MySQLConn)
            MySQLDb = New MySqlDataAdapter(MySQLcmd)
            DS = New DataSet()
            ' DataAdapter.Fill opens the closed connection itself and closes it again afterwards.
            MySQLDb.Fill(DS)

            For Each row As DataRow In DS.Tables(0).Rows()

                Dim li As New ComboItem
                li.ID = row("UserID")
                ' Locators get their UserID appended, giving "LastName,FirstName (42)", so
                ' locators with the same name can be told apart.
                If row("UserCategoryID") <> UserCategoryType.Locator Then
                    li.name = row("LastName") & "," & row("FirstName")
                Else
                    li.name = row("LastName") & "," & row("FirstName") & " (" & row("UserID") & ")"
                End If

                cb.Items.Add(li)
                ' Left at its default of 0, SelectedID selects nothing unless some user has ID 0.
                If SelectedID = li.ID Then
                    cb.SelectedItem = li
                End If
            Next

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateLocatorsListBox: System was unable to complete the operation", "ERROR IN PopulateLocatorsListBox")
            End If
        Finally
            ' Close is safe to call even though Fill already closed the connection, so the Finally
            ' covers a failure mid-fill.
            MySQLConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Appends sub-statuses ordered by description. Unlike the employee list, existing items are
    ''' not cleared.
    ''' </summary>
    Public Sub PopulateListBoxWithSubStatus(ByRef cb As ComboBox, Optional ByRef whereClause As String = "")

        Dim MySQLConn As MySqlConnection
        Dim MySQLDb As MySqlDataAdapter
        Dim DS As DataSet
        Dim MySQLcmd As MySqlCommand
        Dim strSQL As String

        MySQLConn = New MySqlConnection("Server=" & VelviDex.Settings.DBServer & ";Port=" & VelviDex.Settings.DBPort & ";Database=" & VelviDex.Settings.DBName & ";Uid=" & VelviDex.Settings.DBUsername & ";Pwd=" & VelviDex.Settings.DBPassword & ";pooling=true;")

        Try

            If whereClause = String.Empty Then
                strSQL = "Select * from tbAdmin_SubStatus order by SubStatusDesc"
            Else
                strSQL = "Select * from tbAdmin_SubStatus where " & whereClause & " order by SubStatusDesc"
            End If

            MySQLcmd = New MySqlCommand(strSQL, MySQLConn)
            MySQLDb = New MySqlDataAdapter(MySQLcmd)
            DS = New DataSet()
            MySQLDb.Fill(DS)

            For Each row As DataRow In DS.Tables(0).Rows()
                Dim li As New ComboItem
                ' ID and name are copied straight from the row. A DBNull description would throw
                ' and stop the fill part-way.
                li.ID = row("SubStatusID")
                li.name = row("SubStatusDesc")
                cb.Items.Add(li)
            Next

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateSubStatusListBox: System was unable to complete the operation", "ERROR IN PopulateSubStatusListBox")
            End If
        Finally
            MySQLConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Appends locate statuses ordered by description, without clearing the box first.
    ''' </summary>
    Public Sub PopulateListBoxWithLocateStatus(ByRef cb As ComboBox, Optional ByRef whereClause As String = "")
        Dim MySQLConn As MySqlConnection
        Dim MySQLDb As MySqlDataAdapter
        Dim DS As DataSet
        Dim MySQLcmd As MySqlCommand
        Dim strSQL As String

        MySQLConn = New MySqlConnection("Server=" & VelviDex.Settings.DBServer & ";Port=" & VelviDex.Settings.DBPort & ";Database=" & VelviDex.Settings.DBName & ";Uid=" & VelviDex.Settings.DBUsername & ";Pwd=" & VelviDex.Settings.DBPassword & ";pooling=true;")

        Try

            If whereClause = String.Empty Then
                strSQL = "Select * from tbAdmin_LocateStatus order by LocateStatusDesc"
            Else
                strSQL = "Select * from tbAdmin_LocateStatus where " & whereClause & " order by LocateStatusDesc"
            End If

            MySQLcmd = New MySqlCommand(strSQL, MySQLConn)
            MySQLDb = New MySqlDataAdapter(MySQLcmd)
            DS = New DataSet()
            MySQLDb.Fill(DS)

            For Each row As DataRow In DS.Tables(0).Rows()
                Dim li As New ComboItem
                li.ID = row("LocateStatusID")
                li.name = row("LocateStatusDesc")
                cb.Items.Add(li)
            Next

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateLocatorsListBox: System was unable to complete the operation", "ERROR IN PopulateLocatorsListBox")
            End If
        Finally
            MySQLConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Appends locate types ordered by description, without clearing the box first.
    ''' </summary>
    Public Sub PopulateListBoxWithLocateType(ByRef cb As ComboBox, Optional ByRef whereClause As String = "")

        Dim MySQLConn As MySqlConnection
        Dim MySQLDb As MySqlDataAdapter
        Dim DS As DataSet
        Dim MySQLcmd As MySqlCommand
        Dim strSQL As String

        MySQLConn = New MySqlConnection("Server=" & VelviDex.Settings.DBServer & ";Port=" & VelviDex.Settings.DBPort & ";Database=" & VelviDex.Settings.DBName & ";Uid=" & VelviDex.Settings.DBUsername & ";Pwd=" & VelviDex.Settings.DBPassword & ";pooling=true;")

        Try

            If whereClause = String.Empty Then
                strSQL = "Select * from tbAdmin_LocateType order by LocateTypeDesc"
            Else
                strSQL = "Select * from tbAdmin_LocateType where " & whereClause & " order by LocateTypeDesc"
            End If

            MySQLcmd = New MySqlCommand(strSQL, MySQLConn)
            MySQLDb = New MySqlDataAdapter(MySQLcmd)
            DS = New DataSet()
            MySQLDb.Fill(DS)

            For Each row As DataRow In DS.Tables(0).Rows()
                Dim li As New ComboItem
                li.ID = row("LocateTypeID")
                li.name = row("LocateTypeDesc")
                cb.Items.Add(li)
            Next

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateLocatorsListBox: System was unable to complete the operation", "ERROR IN PopulateLocatorsListBox")
            End If
        Finally
            MySQLConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this reads tbAdmin_SubRegionsList and appends sub-regions ordered by
    ''' description.
    ''' </summary>
    Public Sub PopulateListBoxWithLocateMuncicpality(ByRef cb As ComboBox, Optional ByRef whereClause As String = "")

        Dim MySQLConn As MySqlConnection
        Dim MySQLDb As MySqlDataAdapter
        Dim DS As DataSet
        Dim MySQLcmd As MySqlCommand
        Dim strSQL As String

        MySQLConn = New MySqlConnection("Server=" & VelviDex.Settings.DBServer & ";Port=" & VelviDex.Settings.DBPort & ";Database=" & VelviDex.Settings.DBName & ";Uid=" & VelviDex.Settings.DBUsername & ";Pwd=" & VelviDex.Settings.DBPassword & ";pooling=true;")

        Try

            If whereClause = String.Empty Then
                strSQL = "Select * from tbAdmin_SubRegionsList order by SubRegionDesc"
            Else
                strSQL = "Select * from tbAdmin_SubRegionsList where " & whereClause & " order by SubRegionDesc"
            End If

            MySQLcmd = New MySqlCommand(strSQL, MySQLConn)
            MySQLDb = New MySqlDataAdapter(MySQLcmd)
            DS = New DataSet()
            MySQLDb.Fill(DS)

            For Each row As DataRow In DS.Tables(0).Rows()
                Dim li As New ComboItem
                li.ID = row("SubRegionID")
                li.name = row("SubRegionDesc")
                cb.Items.Add(li)
            Next

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateListBoxWithLocateMuncicpality: System was unable to complete the operation", "ERROR IN PopulateListBoxWithLocateMuncicpality")
            End If
        Finally
            MySQLConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Appends regions. Unlike the helpers above, it takes its connection text from
    ''' GetConnectionString.
    ''' </summary>
    Public Sub PopulateListBoxWithLocateRegion(ByRef cb As ComboBox, Optional ByRef whereClause As String = "")

        Dim MySQLConn As MySqlConnection
        Dim MySQLDb As MySqlDataAdapter
        Dim DS As DataSet
        Dim MySQLcmd As MySqlCommand
        Dim strSQL As String

        MySQLConn = New MySqlConnection(GetConnectionString(ConnectionType.Server))

        Try

            If whereClause = String.Empty Then
                strSQL = "Select * from tbAdmin_RegionList order by RegionDesc"
            Else
                strSQL = "Select * from tbAdmin_RegionList where " & whereClause & " order by RegionDesc"
            End If

            MySQLcmd = New MySqlCommand(strSQL, MySQLConn)
            MySQLDb = New MySqlDataAdapter(MySQLcmd)
            DS = New DataSet()
            MySQLDb.Fill(DS)

            For Each row As DataRow In DS.Tables(0).Rows()

                Dim li As New ComboItem
                li.ID = row("RegionID")
                li.name = row("RegionDesc")
                cb.Items.Add(li)
            Next

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateListBoxWithLocateRegion: System was unable to complete the operation", "ERROR IN PopulateListBoxWithLocateRegion")
            End If
        Finally
            MySQLConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Appends call types ordered by description, without clearing the box first.
    ''' </summary>
    Public Sub PopulateListBoxWithCallType(ByRef cb As ComboBox, Optional ByRef whereClause As String = "")

        Dim MySQLConn As MySqlConnection
        Dim MySQLDb As MySqlDataAdapter
        Dim DS As DataSet
        Dim MySQLcmd As MySqlCommand
        Dim strSQL As String

        MySQLConn = New MySqlConnection(GetConnectionString(ConnectionType.Server))

        Try

            If whereClause = String.Empty Then
                strSQL = "Select * from tbAdmin_CallType order by CallTypeDesc"
            Else
                strSQL = "Select * from tbAdmin_CallType where " & whereClause & " order by CallTypeDesc"
            End If

            MySQLcmd = New MySqlCommand(strSQL, MySQLConn)
            MySQLDb = New MySqlDataAdapter(MySQLcmd)
            DS = New DataSet()
            MySQLDb.Fill(DS)

            For Each row As DataRow In DS.Tables(0).Rows()
                Dim li As New ComboItem
                li.ID = row("CallTypeID")
                li.name = row("CallTypeDesc")
                cb.Items.Add(li)
            Next

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateLocatorsListBox: System was unable to complete the operation", "ERROR IN PopulateLocatorsListBox")
            End If
        Finally
            MySQLConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Appends utilities ordered by name. The tbAdmin_Utilities.* form selects only that table's
    ''' columns.
    ''' </summary>
    Public Sub PopulateListBoxWithUtility(ByRef cb As ComboBox, Optional ByRef whereClause As String = "")

        Dim MySQLConn As MySqlConnection
        Dim MySQLDb As MySqlDataAdapter
        Dim DS As DataSet
        Dim MySQLcmd As MySqlCommand
        Dim strSQL As String

        MySQLConn = New MySqlConnection(GetConnectionString(ConnectionType.Server))

        Try

            If whereClause = String.Empty Then
                strSQL = "Select tbAdmin_Utilities.* from tbAdmin_Utilities  order by UtilityName"
            Else
                strSQL = "Select tbAdmin_Utilities.*  from tbAdmin_Utilities where " & whereClause & " order by UtilityName"
            End If
            MySQLcmd = New MySqlCommand(strSQL, MySQLConn)
            MySQLDb = New MySqlDataAdapter(MySQLcmd)
            DS = New DataSet()
            MySQLDb.Fill(DS)

            For Each row As DataRow In DS.Tables(0).Rows()
                Dim li As New ComboItem
                li.ID = row("UtilityID")
                li.name = row("UtilityName")

                cb.Items.Add(li)

            Next

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateUtilityListBox: System was unable to complete the operation", "ERROR IN PopulateUtilityListBox")
            End If
        Finally
            MySQLConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Generic filler: Id and Name are column names used both in the SELECT and to read each row
    ''' back.
    ''' </summary>
    Public Sub PopulateListBox(ByRef cb As ComboBox, ByVal tableName As String, ByVal Id As String, ByVal Name As String, Optional ByRef whereClause As String = "", Optional ByRef orderByClause As String = "", Optional ByVal ClearItems As Boolean = True)

        Dim MySQLConn As MySqlConnection
        Dim MySQLDb As MySqlDataAdapter
        Dim DS As DataSet
        Dim MySQLcmd As MySqlCommand
        Dim strSQL As String

        MySQLConn = New MySqlConnection(GetConnectionString(ConnectionType.Server))

        Try

            ' ClearItems lets callers add rows from several tables into one box.
            If ClearItems Then cb.Items.Clear()
            ' orderByClause is ByRef, so a caller passing an empty variable gets it set to the
            ' Name column.
            If orderByClause = "" Then orderByClause = Name
            If whereClause = String.Empty Then
                ' PopulateListBox(cb, "tbAdmin_CallType", "CallTypeID", "CallTypeDesc") runs
                ' "Select CallTypeID,CallTypeDesc from tbAdmin_CallType order by CallTypeDesc".
                strSQL = "Select " & Id & "," & Name & " from " & tableName & " order by " & orderByClause
            Else
                strSQL = "Select " & Id & "," & Name & " from " & tableName & " where " & whereClause & " order by " & orderByClause
            End If
            MySQLcmd = New MySqlCommand(strSQL, MySQLConn)
            MySQLDb = New MySqlDataAdapter(MySQLcmd)
            DS = New DataSet()
            MySQLDb.Fill(DS)

            For Each row As DataRow In DS.Tables(0).Rows()
                Dim li As New ComboItem
                li.ID = row(Id)
                li.name = row(Name)

                cb.Items.Add(li)

            Next

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateLocatorsListBox: System was unable to complete the operation", "ERROR IN PopulateLocatorsListBox")
            End If
        Finally
            MySQLConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Selects the first ComboItem whose ID equals Id and returns True. If none matches, the
    ''' current selection is left as it is and the result is False.
    ''' </summary>
    Public Function SelectListBoxItem(ByRef cb As ComboBox, ByVal Id As String) As Boolean
        Try
            If cb.Items.Count = 0 Then
                Return False
            End If

            Dim i As Integer
            For i = 0 To cb.Items.Count - 1

                Dim li As ComboItem
                ' Plain string items, such as placeholder text, are skipped instead of failing the
                ' cast below.
                If TypeOf cb.Items(i) Is String Then Continue For

                li = CType(cb.Items.Item(i), ComboItem)
                ' ID is compared with the string Id through late binding, so "12" matches a
                ' numeric ID of 12.
                If li.ID = Id Then
                    cb.SelectedIndex = i
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "selectListBoxItem: System was unable to complete the operation", "ERROR IN selectListBoxItem")
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends one message with the given attachments to the addresses that pass isValidEmail, then
    ''' writes a sent or failed autolog row.
    ''' </summary>
    Public Sub SendEmail(ByVal Files As Collection, ByVal EmailAddress As Collection, ByVal RequestNumber As String, ByVal AssignmentID As Long, ByVal StopProceed As String)

        Try

            Using Msg As New MailMessage()

                'FROM
                Msg.From = New MailAddress("Sewer Lateral Locates <sewerlateral@locates.example>")

                'TO
                For Each TO_Address As String In EmailAddress
                    ' Invalid addresses are dropped without notice. If none remain,
                    ' SmtpClient.Send throws for lack of a recipient and the failure branch runs.
                    If isValidEmail(TO_Address) Then
                        Msg.To.Add(New MailAddress(TO_Address))
                    End If
                Next

                ' The subject is built as "<StopProceed> - Sewer Lateral Locate:<RequestNumber>".
                Msg.Subject = StopProceed & " - Sewer Lateral Locate:" & RequestNumber

                Msg.Body = "Here is the locate  for Request Number:" & RequestNumber & vbCrLf & vbCrLf

                'our attachments
                For Each attachment As String In Files
                    ' Each entry is a file path. A missing file throws here, before anything is
                    ' sent.
                    Msg.Attachments.Add(New Attachment(attachment))
                Next

                Using smtp As New SmtpClient("mail.locates.example")
                    smtp.DeliveryMethod = SmtpDeliveryMethod.Network
                    smtp.Port = 587
                    'message creds
                    Dim cred As New NetworkCredential
                    cred.UserName = "sewerlateral@locates.example"
                    cred.Password = "<SMTP_PASSWORD>"
                    ' Default credentials are turned off so the explicit network credential is the
                    ' one sent.
                    smtp.UseDefaultCredentials = False
                    smtp.Credentials = cred
                    smtp.Send(Msg)
                End Using

            End Using
            ' The success message and log come only after both Using blocks have disposed the
            ' client and the message, which releases the attachment files.
            MsgBox("Email Successfully Sent")
            CreateNewAutolog(AssignmentID, UserID, LogDescription.InTheFieldEmailSent, "In the Field Email Sent", Now)

        Catch ex As Exception
            ' The failure is logged before the error is shown, so it is recorded even if the user
            ' dismisses the dialog.
            CreateNewAutolog(AssignmentID, UserID, LogDescription.EmailFailed, "In the Field Email Failed", Now)
            DisplayError(ex, "SendEmail: System was unable to complete the operation")
        End Try

    End Sub

    ''' <summary>
    ''' Returns whether the text contains something shaped like an address. On an exception,
    ''' including a Nothing argument, the error is shown and the function ends with the Boolean
    ''' default, False.
    ''' </summary>
    Public Function isValidEmail(ByVal Email As String) As Boolean
        Try
            Dim strregex As String = "([\w-+]+(?:\.[\w-+]+)*@(?:[\w-]+\.)+[a-zA-Z]{2,7})"
            Return Regex.IsMatch(Email, strregex)
        Catch ex As Exception
            DisplayError(ex, "isValidEmail: System was unable to complete the operation")
        End Try
    End Function

    Public Function isValidFax(ByVal FaxNumber As String) As Boolean
        Try
            ' Only the length is checked, so any ten characters pass, and "(555)12345" counts as
            ' valid.
            If FaxNumber.Length = 10 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' A Nothing argument lands here. The error is shown and the function returns False by
            ' default.
            DisplayError(ex, "isValidEmail: System was unable to complete the operation")
        End Try

    End Function

    ''' <summary>
    ''' Even-odd ray test: a horizontal ray to the left of testPoint is counted against each edge,
    ''' and an odd number of crossings means inside. An empty array returns False.
    ''' </summary>
    Function IsPointInPolygon(ByVal polygon As PointF(), ByVal testPoint As PointF) As Boolean
        Dim result As Boolean = False
        ' j trails i and starts at the last vertex, so the closing edge from the last point back
        ' to the first is tested too.
        Dim j = polygon.Length() - 1
        For i As Integer = 0 To polygon.Length() - 1
            ' VB's And binds tighter than Or, so an edge counts only when its ends lie on opposite
            ' sides of testPoint.Y. One end must be strictly below and the other at or above. This
            ' half-open rule counts a shared vertex once and skips horizontal edges, which also
            ' keeps the division below from hitting zero.
            If polygon(i).Y < testPoint.Y And polygon(j).Y >= testPoint.Y Or polygon(j).Y < testPoint.Y And polygon(i).Y >= testPoint.Y Then
                ' Finds the edge's X where it meets the line Y = testPoint.Y and toggles when that
                ' X is left of the point. Square (0,0),(10,0),(10,10),(0,10) with point (5,5):
                ' only the edge at X = 0 qualifies, one toggle, so the result is True.
                If polygon(i).X + (testPoint.Y - polygon(i).Y) / (polygon(j).Y - polygon(i).Y) * (polygon(j).X - polygon(i).X) < testPoint.X Then
                    result = Not result
                End If
            End If
            j = i
        Next
        Return result
    End Function

    Public Sub InformUserOfProtectedTickets(ByVal ProtectedTicketsList As List(Of TicketInformation))
        ' Nothing is shown for an empty list.
        If ProtectedTicketsList.Count > 0 Then
            Dim Message As String = "The following tickets were not reassigned:" & vbCrLf & vbCrLf
            For Each item In ProtectedTicketsList
                ' One owner-name query runs per ticket. The name is shown as "LastName FirstName".
                Dim UserName As String = cnn.SelectScalar("Select Concat(LastName, ' ', FirstName) From tbLogin_Users Where UserID = " & item.TicketOwner, True, False)
                Message &= "" & item.PrimaryID & " -- Being used by: " & UserName & vbCrLf
            Next

            MsgBox(Message, , "Protected Tickets")
        End If
    End Sub

    ''' <summary>
    ''' Colors ticket grid rows and cells by status, dates and type. The rows must have
    ''' LocateStatusID, CallTypeID, TransmitDate, "Work to Begin Date", "Orig. Excavation Date",
    ''' "Call Date" and "Call Type" columns, because these are read without a Contains check.
    ''' </summary>
    Public Sub RecolorRows(ByVal grid As DataGridView)
        Dim transmitDateColName As String = "Work to Begin Date"
        Dim excavationDateColName As String = "Orig. Excavation Date"

        For Each row As DataGridViewRow In grid.Rows
            ' Row-level colors set here can be replaced further down by the archived and fax
            ' checks, which run later on the same row.
            If grid.Columns.Contains("isPrinted") AndAlso row.Cells("isPrinted").Value = 1 Then
                row.DefaultCellStyle.BackColor = PrintedColour
                row.DefaultCellStyle.SelectionBackColor = Dark(PrintedColour, 15)
            End If

            ' With no "Work to Begin Date" the whole due-date block is skipped.
            If Not IsDBNull(row.Cells(transmitDateColName).Value) Then
                ' Completed, dig-completed and project-finished tickets jump past the lateness
                ' checks. They get DoneColour further down instead.
                If row.Cells("LocateStatusID").Value = LocateStatusType.DigCompleted _
                Or row.Cells("LocateStatusID").Value = LocateStatusType.ProjectFinished _
                Or row.Cells("LocateStatusID").Value = LocateStatusType.LocateCompleted Then GoTo SkipDueDates

                Dim isUrgent As Boolean = False

                'Check for different excavation dates - Color if they are different
                If Not IsDBNull(row.Cells(excavationDateColName).Value) Then
                    ' A changed excavation date marks the cell SandyBrown. If the ticket is also
                    ' late, the LateColour set below replaces it.
                    If CDate(row.Cells(transmitDateColName).Value) <> CDate(row.Cells(excavationDateColName).Value) Then
                        row.Cells(transmitDateColName).Style.BackColor = Color.SandyBrown
                        row.Cells(transmitDateColName).Style.SelectionBackColor = Dark(Color.SandyBrown, 15)
                    End If
                End If

                If row.Cells("CallTypeID").Value = CallType.Emergency AndAlso Not IsDBNull(row.Cells("TransmitDate").Value) Then  'Emergency
                    ' Emergency tickets are late once now passes transmit + 120 minutes.
                    ' Transmitted at 08:00 and viewed at 10:01, DateDiff is -1, so the ticket is
                    ' urgent.
                    If DateDiff(DateInterval.Minute, Now, DateAdd(DateInterval.Minute, 120, CDate(row.Cells("TransmitDate").Value))) < 0 Then
                        isUrgent = True
                    End If
                ElseIf row.Cells("CallTypeID").Value = CallType.Priority0 AndAlso Not IsDBNull(row.Cells("TransmitDate").Value) Then  'Priority 0
                    ' Priority 0 tickets get 1440 minutes, which is 24 hours, from transmit.
                    If DateDiff(DateInterval.Minute, Now, DateAdd(DateInterval.Minute, 1440, CDate(row.Cells("TransmitDate").Value))) < 0 Then
                        isUrgent = True
                    End If
                ElseIf Not IsDBNull(row.Cells(transmitDateColName).Value) AndAlso DateDiff(DateInterval.Minute, Now, CDate(row.Cells(transmitDateColName).Value)) < 0 Then
                    isUrgent = True
                End If

                ' Lateness colors both the work-to-begin cell and the "Call Date" cell.
                If isUrgent Then
                    row.Cells(transmitDateColName).Style.BackColor = LateColour
                    row.Cells(transmitDateColName).Style.SelectionBackColor = Dark(LateColour, 15)
                    row.Cells("Call Date").Style.BackColor = LateColour
                    row.Cells("Call Date").Style.SelectionBackColor = Dark(LateColour, 15)
                End If

            End If
' The label is reached both after the due-date block and by the GoTo for completed tickets, so the
' checks below run for every row.
SkipDueDates:

            'Check if ticket is archived
            If grid.Columns.Contains("Archived") Then
                If Not IsDBNull(row.Cells("Archived").Value) Then
                    ' Archived rows take the archived colors, replacing the printed colors set
                    ' above.
                    If row.Cells("Archived").Value = 1 Then
                        row.DefaultCellStyle.BackColor = ArchivedColour
                        row.DefaultCellStyle.SelectionBackColor = ArchivedColourDark
                    End If
                End If
            End If

            'Check if ticket is FAX (received or to be sent)
            If grid.Columns.Contains("FaxGridType") Then
                ' The fax codes 1, 2 and 3 each replace the whole row's background, overriding the
                ' printed and archived colors.
                If row.Cells("FaxGridType").Value = 1 Then
                    row.DefaultCellStyle.BackColor = Color.ForestGreen
                    row.DefaultCellStyle.SelectionBackColor = Color.FromArgb(26, 105, 26)
                ElseIf row.Cells("FaxGridType").Value = 2 Then
                    row.DefaultCellStyle.BackColor = Color.Salmon
                    row.DefaultCellStyle.SelectionBackColor = Dark(Color.Salmon, 15)
                ElseIf row.Cells("FaxGridType").Value = 3 Then
                    row.DefaultCellStyle.BackColor = Color.DeepSkyBlue
                    row.DefaultCellStyle.SelectionBackColor = Dark(Color.DeepSkyBlue, 15)
                End If
            End If

            If grid.Columns.Contains("ThirdParty") Then
                If Not IsDBNull(row.Cells("ThirdPartyID").Value) Then
                    ' The presence check is on the "ThirdParty" column but the value is read from
                    ' "ThirdPartyID", so both columns must exist together.
                    If row.Cells("ThirdPartyID").Value <> ConstructionType.Construction_Locate Then
                        row.Cells("ThirdParty").Style.BackColor = Color.Ivory
                        row.Cells("ThirdParty").Style.SelectionBackColor = Dark(Color.Ivory, 15)
                    End If
                End If
            End If

            ' Completed tickets skipped the lateness block, so DoneColour is the only date-cell
            ' color they get from this method.
            If row.Cells("LocateStatusID").Value = LocateStatusType.DigCompleted _
            Or row.Cells("LocateStatusID").Value = LocateStatusType.ProjectFinished _
            Or row.Cells("LocateStatusID").Value = LocateStatusType.LocateCompleted Then
                row.Cells("Work to Begin Date").Style.BackColor = DoneColour
                row.Cells("Work to Begin Date").Style.SelectionBackColor = DoneColourDark
                row.Cells("Call Date").Style.BackColor = DoneColour
                row.Cells("Call Date").Style.SelectionBackColor = DoneColourDark
            End If

            'Bring cancelled tickets to attention
            If grid.Columns.Contains("Trans. Type") Then
                If Not IsDBNull(row.Cells("Trans. Type").Value) Then
                    ' InStr is a substring test, so any value containing "CANCELLED" is
                    ' highlighted.
                    If InStr(row.Cells("Trans. Type").Value, "CANCELLED") > 0 Then
                        row.Cells("Trans. Type").Style.BackColor = CancelledColour
                        row.Cells("Trans. Type").Style.SelectionBackColor = CancelledColourDark
                    End If
                End If
            End If

            If grid.Columns.Contains("SubStatus") Then
                If Not IsDBNull(row.Cells("SubStatus").Value) Then
                    ' Sub-status matching is on exact display text. A renamed status in the lookup
                    ' table loses its color.
                    If row.Cells("SubStatus").Value = "Bell CNP" Then

                        row.Cells("SubStatus").Style.BackColor = Color.Blue
                        row.Cells("SubStatus").Style.SelectionBackColor = Dark(Color.Blue, 15)
                        row.Cells("SubStatus").Style.ForeColor = PrivateColourText
                        row.Cells("SubStatus").Style.SelectionForeColor = PrivateColourText

                    ElseIf row.Cells("SubStatus").Value = "Renegotiated" Then

                        row.Cells("SubStatus").Style.BackColor = Color.Orange
                        row.Cells("SubStatus").Style.SelectionBackColor = Color.FromArgb(201, 130, 0)

                    ElseIf row.Cells("SubStatus").Value = "ALRONIA Priority" Then

                        row.Cells("SubStatus").Style.BackColor = Color.LightGreen
                        row.Cells("SubStatus").Style.SelectionBackColor = Dark(Color.LightGreen, 15)

                    ElseIf row.Cells("SubStatus").Value = "Lookup Required" Then

                        row.Cells("SubStatus").Style.BackColor = Color.Gray
                        row.Cells("SubStatus").Style.SelectionBackColor = Dark(Color.Gray, 15)

                    ElseIf row.Cells("SubStatus").Value = "Pre Lookup" Then

                        row.Cells("SubStatus").Style.BackColor = Color.WhiteSmoke
                        row.Cells("SubStatus").Style.SelectionBackColor = Color.FromArgb(227, 227, 227)

                    ElseIf row.Cells("SubStatus").Value = "Sewer Lateral" Then

                        row.Cells("SubStatus").Style.BackColor = SewerColour
                        row.Cells("SubStatus").Style.SelectionBackColor = SewerColourDark

                    ElseIf row.Cells("SubStatus").Value = "Out of Bounds" Then

                        row.Cells("SubStatus").Style.BackColor = Color.LightPink
                        row.Cells("SubStatus").Style.SelectionBackColor = Color.Pink

                    ElseIf row.Cells("SubStatus").Value = "Ongoing" Then

                        row.Cells("SubStatus").Style.BackColor = Color.Orange
                        row.Cells("SubStatus").Style.SelectionBackColor = Color.FromArgb(201, 130, 0)

                    ElseIf row.Cells("SubStatus").Value = "Assistance Needed" Then

                        row.Cells("SubStatus").Style.BackColor = AssistanceNeededColour
                        row.Cells("SubStatus").Style.SelectionBackColor = AssistanceNeededColourDark

                    End If
                End If
            End If

            If Not IsDBNull(row.Cells("Call Type").Value) Then
                ' The tests run in order and the first one wins. "Emergency" must match exactly,
                ' while the others are substring tests, so a value containing both "Planning" and
                ' "Priority" turns Violet.
                If row.Cells("Call Type").Value = "Emergency" Then
                    row.Cells("Call Type").Style.BackColor = EmergColour
                    row.Cells("Call Type").Style.SelectionBackColor = Dark(EmergColour, 15)
                ElseIf InStr(row.Cells("Call Type").Value, "Planning") > 0 Then
                    row.Cells("Call Type").Style.BackColor = Color.Violet
                    row.Cells("Call Type").Style.SelectionBackColor = Color.FromArgb(198, 99, 201)
                ElseIf InStr(row.Cells("Call Type").Value, "Priority") > 0 Then
                    row.Cells("Call Type").Style.BackColor = PriorityCallColour
                    row.Cells("Call Type").Style.SelectionBackColor = PriorityCallColourDark
                ElseIf InStr(row.Cells("Call Type").Value, "Sewer Lateral") > 0 Then
                    row.Cells("Call Type").Style.BackColor = SewerColour
                    row.Cells("Call Type").Style.SelectionBackColor = SewerColourDark
                ElseIf InStr(row.Cells("Call Type").Value, "Private") > 0 Then
                    row.Cells("Call Type").Style.BackColor = PrivateColour
                    row.Cells("Call Type").Style.SelectionBackColor = PrivateColourSelected
                    row.Cells("Call Type").Style.ForeColor = PrivateColourText
                    row.Cells("Call Type").Style.SelectionForeColor = PrivateColourText
                End If
            End If

            If grid.Columns.Contains("Status") Then
                If Not IsDBNull(row.Cells("Status").Value) Then
                    ' Only these three exact status texts are colored. Other statuses keep the
                    ' row's default style.
                    If row.Cells("Status").Value = "READY FOR DISPATCHING" Then
                        row.Cells("Status").Style.BackColor = ReadyForDispatchingColour
                        row.Cells("Status").Style.SelectionBackColor = Dark(ReadyForDispatchingColour, 15)
                    ElseIf row.Cells("Status").Value = "OFFICE CANCELLED" Then
                        row.Cells("Status").Style.BackColor = CancelledColour
                        row.Cells("Status").Style.SelectionBackColor = CancelledColourDark
                    ElseIf row.Cells("Status").Value = "ASSISTANCE NEEDED" Then
                        row.Cells("Status").Style.BackColor = AssistanceNeededColour
                        row.Cells("Status").Style.SelectionBackColor = AssistanceNeededColourDark
                    End If
                End If
            End If

            If grid.Columns.Contains("Meeting Req") Then
                ' There is no DBNull check here, so this relies on the column holding text or on
                ' late-bound comparison accepting the value.
                If row.Cells("Meeting Req").Value = "Required" Then
                    row.Cells("Meeting Req").Style.BackColor = MeetReqColour
                    row.Cells("Meeting Req").Style.SelectionBackColor = Dark(MeetReqColour, 15)
                End If
            End If
            'App Date
            If grid.Columns.Contains("App Date") Then
                ' Any non-null appointment date is highlighted with the meeting-required colour.
                If Not IsDBNull(row.Cells("App Date").Value) Then
                    row.Cells("App Date").Style.BackColor = MeetReqColour
                    row.Cells("App Date").Style.SelectionBackColor = Dark(MeetReqColour, 15)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' When setting 94 equals 1, queues one ThreeSixty response row per polygon on the assignment
    ''' that has a nonzero Password360. Otherwise it does nothing.
    ''' </summary>
    Public Sub Queue360(ByVal AssignmentID As Long, ByVal ResponseType As ThreeSixty.ThreeSixtyResponseType, Optional ByVal Notes As String = "")
        Try
            ' ContainsKey is checked first so a missing setting skips the work instead of
            ' throwing.
            If Settings.ContainsKey(94) AndAlso Settings.Item(94) = 1 Then
                Dim PolygonCodes As DataTable = cnnServerConnection.SelectTable("Select PolygonCode from tbCompletions_AssignmentPolygons inner join tbAdmin_UtilityPolygons using(PolygonCode)  where AssignmentID = " & AssignmentID & " and Password360<>0", True, False)
                For Each row As DataRow In PolygonCodes.Rows
                    ' Only Notes is escaped. A Nothing note is stored as an empty string.
                    Dim strSQL As String = "insert into ThreeSixtyQueue (AssignmentID,PolygonCode,ThreeSixtyResponseType,Notes) values (" & AssignmentID & ",'" & row.Item("PolygonCode") & "'," & ResponseType & ",'" & MySqlHelper.EscapeString(If(Notes, "")) & "')"
                    cnnServerConnection.ExecuteNonQuery(strSQL)
                Next

            End If
        Catch ex As Exception
            ' Failures are shown to the user. Rows already inserted for earlier polygons stay
            ' queued.
            DisplayError(ex, "Queue360: System was unable to complete the operation")
        End Try
    End Sub


    ''' <summary>
    ''' Sets the assignment's drawing status to OasisOnline when either drawing setting is present
    ''' and true. Otherwise nothing changes.
    ''' </summary>
    Public Sub HoldChanges(ByVal AssignmentID As Long)

        ' Each setting's value is used as a Boolean, and ContainsKey guards against absent keys.
        ' Either setting alone is enough.
        If (Settings.ContainsKey(AllowCreateDrawing) AndAlso Settings.Item(AllowCreateDrawing)) _
             OrElse (Settings.ContainsKey(AllowChangePolygonChanges) AndAlso Settings.Item(AllowChangePolygonChanges)) Then

            Dim sql As String = "update tbCompletions_Assignments set DrawingStatusID= " & DrawingStatus.OasisOnline &
                " where assignmentID =" & AssignmentID
            ' The update goes through the local cnn connection, not the server connection.
            cnn.ExecuteNonQuery(sql)
        End If
    End Sub

End Module
