' Pushes a locator's offline work from the local database (cnn) to the server
' (cnnServerConnection), then resets the local copy. modUpload_PutAssignments drives the whole
' run. It checks ticket ownership, records the user's tickets in ProtectedTickets, inserts new
' excavators and re-keys their assignments, and pushes edited excavators. Next it calls the table,
' drawing and document uploads in a fixed order, turning a False from most steps into an exception
' caught by one handler. It then settles each ticket's locator, status and archive flag on the
' server, uploads queued faxes and emails, clears the local database and refreshes user tables.
' The remaining routines prune old files and upload the local error log.
Imports UDraw
Imports VelviDex
Imports System.Text
Imports System.IO

Partial Module modUpload
    Private elapsed_time As System.TimeSpan
    Dim ErrorMesg As String = "ERROR"

    Private maxNumAttempts As Integer = 3

    ''' <summary>
    ''' Runs one local UPDATE per map entry, moving assignments from the local ExcavatorID (key) to
    ''' the server ExcavatorID (value). Passing Nothing makes the For Each throw, so a failed
    ''' InsertOntoServer stops the caller.
    ''' </summary>
    Private Sub UpdateCustomerIDs(newCustomers As Dictionary(Of Long, Long))
        For Each dp In newCustomers
            cnn.ExecuteNonQuery($"Update tbCompletions_Assignments set ExcavatorID={dp.Value} where ExcavatorID={dp.Key}")
        Next

    End Sub

    ''' <summary>
    ''' Sends locally edited, not newly added, excavators to the server as parameterized UPDATEs,
    ''' with every row in this run stamped with the same new UpdateNum. Exceptions are only reported
    ''' in debug mode and are not rethrown, so the upload continues past any failure here.
    ''' </summary>
    Private Sub UpdateExcavators()
        Dim dt As DataTable
        Try
            Dim sql As String = "PRAGMA table_info(tbAdmin_Excavators);"
            dt = cnn.SelectTable(sql, True, False)
            If dt.Rows.Count >= 21 Then
                dt = cnn.SelectTable("Select * From tbAdmin_Excavators Where bFieldEdited = 1 And bFieldAdded = 0", True, False)
                If dt.Rows.Count > 0 Then
                    ' One number for the whole batch: if the server's highest UpdateNum is 41,
                    ' every row sent in this run gets 42.
                    Dim UpdateNum As Integer = cnnServerConnection.SelectScalar("Select Max(UpdateNum) From tbAdmin_Excavators", True, False).result + 1
                    For Each dr As DataRow In dt.Rows
                        Dim updateSQL As String = "Update tbAdmin_Excavators Set "
                        Dim values As New Dictionary(Of String, Object)
                        For Each col As DataColumn In dt.Columns
                            ' ExcavatorID is left out of SET because it identifies the row in
                            ' WHERE. bFieldEdited is never sent, while bFieldAdded is sent and is
                            ' 0 here because of the filter above.
                            If col.ColumnName <> "bFieldEdited" AndAlso col.ColumnName <> "ExcavatorID" Then
                                If col.ColumnName = "UpdateNum" Then
                                    updateSQL &= col.ColumnName & "= @" & col.ColumnName & ","
                                    values.Add("@" & col.ColumnName, UpdateNum)
                                Else
                                    ' Concatenating with "" turns DBNull into an empty string, so
                                    ' a NULL local value is written as ''. The value goes as a
                                    ' parameter, so the server stores the text as it is.
                                    updateSQL &= col.ColumnName & "= @" & col.ColumnName & ","
                                    values.Add("@" & col.ColumnName, CStr(dr(col.ColumnName) & ""))
                                End If
                            End If
                        Next
                        ' Drops the trailing comma: "Set A= @A,B= @B," becomes "Set A= @A,B= @B".
                        updateSQL = updateSQL.Remove(updateSQL.Length - 1, 1)
                        updateSQL &= " Where ExcavatorID = " & dr("ExcavatorID")
                        cnnServerConnection.ExecuteParameterizedNonQuery(updateSQL, values, False)
                    Next
                End If
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "UpdateExcavators: System was unable to complete the operation", "ERROR IN UpdateExcavators")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Inserts locally added excavators on the server and returns a map from local ExcavatorID to
    ''' the new server key. It also rewrites the local row to the server key. The map is empty when
    ''' nothing was added, and the function returns Nothing if any step throws (a failed insert included).
    ''' </summary>
    Private Function InsertOntoServer() As Dictionary(Of Long, Long)
        Dim CustomerChangeDictionary As New Dictionary(Of Long, Long)
        Try
            Dim changedExcavators As DataTable = cnn.SelectTable("Select * from tbAdmin_Excavators where bFieldAdded=1", True, False)
            If changedExcavators.Rows.Count > 0 Then
                ' Same numbering as UpdateExcavators: the server maximum plus one, shared by every
                ' row inserted in this run.
                Dim UpdateNum As Integer = cnnServerConnection.SelectScalar("Select Max(UpdateNum) From tbAdmin_Excavators", True, False).result + 1

                For Each Excavator As DataRow In changedExcavators.Rows
                    ' The flags are set on the DataRow before the insert so that the server copy
                    ' arrives with bFieldAdded = 0 and the new UpdateNum.
                    Excavator("bFieldAdded") = 0
                    Excavator("UpdateNum") = UpdateNum
                    Dim newID As Long = cnnServerConnection.InsertRowWIthKey(Excavator, "tbAdmin_Excavators", "ExcavatorID")
                    If newID = -1 Then Throw New Exception("Insert into tbAdmin_Excavators failed for customer " & Excavator("ExcavatorID"))
                    ' The DataRow still holds the local key at this point, so it becomes the map
                    ' key. A repeated local ID would make Add throw, which sends control to the
                    ' Catch.
                    CustomerChangeDictionary.Add(Excavator("ExcavatorID"), newID)

                    'the row was inserted on the server... update the sent column for the record to false since it not needs to update with the server only after some change has been made
                    cnn.ExecuteNonQuery("Update tbAdmin_Excavators set ExcavatorID =" & newID & ",bFieldAdded=0, UpdateNum=" & UpdateNum &
                    " where ExcavatorID =" & Excavator("ExcavatorID"))
                Next
            End If
            ' Empty map when no rows were flagged as added, so the caller's UpdateCustomerIDs then
            ' does nothing.
            Return CustomerChangeDictionary
        Catch ex As Exception
            Call VelviDexError.DisplayError(ex)
            ' The customers already re-keyed locally still get their assignments moved; Nothing then stops the upload.
            UpdateCustomerIDs(CustomerChangeDictionary)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when every step finishes. It returns False when the ownership check fails,
    ''' when the server query reports errorCode 1, or when any step throws. The server connection is
    ''' opened manually twice: around the ownership check, and from the excavator step through to
    ''' the fax and email uploads.
    ''' </summary>
    Function modUpload_PutAssignments() As Boolean
        SQLGathering = True
        Try
            Dim result As Boolean
            Dim uploadSuccess As Boolean
            Dim UnassignedTickets As DataTable
            Dim CallStatusUpdate As Boolean
            Dim TicketUpdateSQL As String
            Dim StatusIDUpdate As String
            Dim res As DBResult
            Dim sql As String
            Dim CreatedByID As Integer
            Dim ownsTickets As Boolean

            Try
                ' ownsTickets holds the ownership check result here. False aborts before anything
                ' is written to the server.
                ownsTickets = True
                cnnServerConnection.ManualOpen(False)
                ownsTickets = VerifyTicketOwnership()
                cnnServerConnection.ManualClose()
                If ownsTickets = False Then
                    MsgBox("There has been one or more issue with your upload.  The system is unable " & vbCrLf & "to upload your work at this time.  Please contact office dispatch or " & vbCrLf & "support personnel to rectify the problems.", MsgBoxStyle.Critical, "ERROR: UPLOAD FAILURE")
                    Return False
                End If

                ' Lists the assignments the server currently gives to this user. Only errorCode 1
                ' is treated as "nothing to update"; any other failure becomes an exception.
                res = cnnServerConnection.SelectTable("Select AssignmentID From tbCompletions_Assignments where CurrentLocatorID=" & UserID, True, False)
                If res.success = False Then
                    If res.errorCode = 1 Then
                        Return False ' Nothing to update
                    Else
                        Throw New Exception(res.errorMessage)
                    End If
                End If
                UnassignedTickets = CType(res.result, DataTable)
                ' For assignments 5 and 8 with UserID 3, the loop builds "Delete From
                ' ProtectedTickets Where AssignmentID in (5,8" plus ")" and "...Values (5, 3),(8,
                ' 3),(". Removing the last two characters leaves "...(8, 3)". The delete runs
                ' first so that earlier rows for these assignments do not remain alongside the new
                ' ones.
                If UnassignedTickets.Rows.Count > 0 Then
                    Dim TicketIDRemoveSQL As String = "Delete From ProtectedTickets Where AssignmentID in ("
                    Dim TicketIDInsertSQL As String = "Insert Into ProtectedTickets (AssignmentID, UserID) Values ("
                    For Each TicketRow As DataRow In UnassignedTickets.Rows
                        TicketIDRemoveSQL &= TicketRow.ItemArray(0) & ","
                        TicketIDInsertSQL &= TicketRow.ItemArray(0) & ", " & UserID & "),("
                    Next
                    TicketIDRemoveSQL = TicketIDRemoveSQL.Remove(TicketIDRemoveSQL.Length - 1) & ")"
                    TicketIDInsertSQL = TicketIDInsertSQL.Remove(TicketIDInsertSQL.Length - 2)
                    cnnServerConnection.ExecuteNonQuery(TicketIDRemoveSQL)
                    cnnServerConnection.ExecuteNonQuery(TicketIDInsertSQL)
                End If

                With frmMain.DefInstance
                    .prgsDownloadStatus.Visible = True
                    .Refresh()
                End With

                ArchiveLocalDB()

                frmMain.DefInstance.prgsDownloadStatus.Value += 5
                frmMain.DefInstance.Refresh()

                cnnServerConnection.ManualOpen(False)
                ' Excavators are inserted and assignments re-keyed before assignment data is
                ' uploaded at the table steps below, so uploaded assignments carry server
                ' ExcavatorIDs. If InsertOntoServer returns Nothing, this call throws and the
                ' handler returns False.
                UpdateCustomerIDs(InsertOntoServer())

                ' Failures inside UpdateExcavators are not rethrown, so they never stop the
                ' upload.
                UpdateExcavators()


                ' uploadSuccess and result are reused for each step. A False is turned into an
                ' exception so that the single Catch below ends the run.
                uploadSuccess = False

                uploadSuccess = UploadHazards()
                If uploadSuccess = False Then Throw New Exception("Upload of Hazards Failed")

                uploadSuccess = UploadNew3rdParty()
                If uploadSuccess = False Then Throw New Exception("upload of New Hazards function failed")
                With frmMain.DefInstance
                    .prgsDownloadStatus.Value += 5
                    .Refresh()
                End With

                ' Runs only when setting 3 exists and equals 1.
                If Settings.ContainsKey(3) AndAlso Settings(3) = 1 Then

                    uploadSuccess = UploadAdditionalHydroLocate()
                    If uploadSuccess = False Then Throw New Exception("Upload of AdditionalHydroLocate Failed")
                End If

                ' These steps throw an IOException with no message, so the report for them carries
                ' only the generic text from the handler.
                uploadSuccess = modUpload_UploadDrawingsToServer()
                If uploadSuccess = False Then
                    Throw New IO.IOException
                End If
                frmMain.DefInstance.prgsDownloadStatus.Value += 5
                frmMain.DefInstance.Refresh()

                uploadSuccess = mopUpload_UploadSupplementalDocuments()
                If uploadSuccess = False Then
                    Throw New IO.IOException
                End If

                frmMain.DefInstance.prgsDownloadStatus.Value += 5
                frmMain.DefInstance.Refresh()

                result = True

                ' The table uploads run in a fixed order: assignments, primary, common details,
                ' primary details and billing. New primary details and auxiliaries are inserted
                ' after that.
                result = modUpload_UpdateAssignmentDataToServer("tbCompletions_Assignments", "AssignmentID")
                If result = False Then
                    Throw New IO.IOException
                End If
                frmMain.DefInstance.prgsDownloadStatus.Value += 5
                frmMain.DefInstance.Refresh()

                result = modUpload_UpdateTableDataToServer("tbCompletions_Primary", "PrimaryID")
                If result = False Then
                    Throw New IO.IOException
                End If

                frmMain.DefInstance.prgsDownloadStatus.Value += 5
                frmMain.DefInstance.Refresh()

                result = modUpload_UpdateDetailDataToServer("tbCompletions_CommonDetails", "CommonDetailID")
                If result = False Then
                    Throw New IO.IOException
                End If
                frmMain.DefInstance.prgsDownloadStatus.Value += 5
                frmMain.DefInstance.Refresh()

                result = modUpload_UpdateDetailDataToServer("tbCompletions_PrimaryDetails", "PrimaryDetailID")
                If result = False Then
                    Throw New IO.IOException
                End If
                frmMain.DefInstance.prgsDownloadStatus.Value += 5
                frmMain.DefInstance.Refresh()

                result = modUpload_UpdateDetailDataToServer("tbCompletions_Billing", "BillingID")
                If result = False Then
                    Throw New IO.IOException
                End If
                frmMain.DefInstance.prgsDownloadStatus.Value += 5
                frmMain.DefInstance.Refresh()

                uploadSuccess = modUpload_InsertNewPrimaryDetailsToServer("tbCompletions_PrimaryDetails", "PrimaryDetailID")
                If uploadSuccess = False Then
                    Throw New IO.IOException
                End If
                frmMain.DefInstance.prgsDownloadStatus.Value += 5
                frmMain.DefInstance.Refresh()

                uploadSuccess = modUpload_InsertNewAuxiliaryOnServer()
                If uploadSuccess = False Then
                    Throw New IO.IOException
                End If
                frmMain.DefInstance.prgsDownloadStatus.Value += 5
                frmMain.DefInstance.Refresh()

                ' Delete any utilities that are added but then later deleted
                uploadSuccess = DeleteUtilitiesOnUpload()
                If uploadSuccess = False Then
                    Throw New IO.IOException
                End If

                ''''''''' New bits which include exstention of the billing bits
                sql = "SELECT tbCompletions_Assignments.ExcavationDate, ExcavatorID, tbCompletions_Assignments.CurrentLocatorID, tbCompletions_Primary.PrimaryID, tbCompletions_Primary.Archived, tbCompletions_Assignments.AssignmentID, tbCompletions_Assignments.LocateStatusID FROM tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID"

                UnassignedTickets = New DataTable
                ' Reads the local assignment rows joined to their primary rows, so an assignment
                ' contributes one row for each of its primary records.
                UnassignedTickets = cnn.SelectTable(sql, True, False)
                CallStatusUpdate = False

                If UnassignedTickets.Rows.Count > 0 Then
                    StatusIDUpdate = UnassignedTickets.Rows(0).Item("LocateStatusID")
                End If

                TicketUpdateSQL = String.Empty
                ' Each row decides three values: the locator the ticket goes to (CreatedByID), the
                ' status written back, and the primary's Archived flag.
                For Each TicketRow As DataRow In UnassignedTickets.Rows

                    ' The completed statuses hand the ticket to UnassignedUserID, keep its status,
                    ' take the archive flag from shouldArchive and queue a CompletedTicket
                    ' response.
                    If TicketRow("LocateStatusID") = LocateStatusType.DigCompleted Or TicketRow("LocateStatusID") = LocateStatusType.LocateCompleted Or TicketRow("LocateStatusID") = LocateStatusType.ProjectFinished Then

                        CallStatusUpdate = shouldArchive(TicketRow("AssignmentID"))

                        CreatedByID = UnassignedUserID
                        StatusIDUpdate = TicketRow("LocateStatusID")


                        Queue360(TicketRow("AssignmentID"), ThreeSixty.ThreeSixtyResponseType.CompletedTicket, "")

                    ElseIf TicketRow("LocateStatusID") = LocateStatusType.AssistanceNeeded Then
                        CallStatusUpdate = False

                        CreatedByID = UnassignedUserID
                        StatusIDUpdate = LocateStatusType.AssistanceNeeded

                    ElseIf TicketRow("LocateStatusID") = LocateStatusType.InTheField Then
                        CallStatusUpdate = False
                        CreatedByID = UserID
                        StatusIDUpdate = LocateStatusType.DispatchedToLocator

                    ElseIf TicketRow("LocateStatusID") = LocateStatusType.LocateOnGoing Then
                        CallStatusUpdate = shouldArchive(TicketRow("AssignmentID"))
                        CreatedByID = UserID
                        StatusIDUpdate = LocateStatusType.LocateOnGoing

                        'I need to duplicate the the ongoing project.....
                        'First the Primary
                        Dim pID As Integer = modUpload_AddNewPrimary(TicketRow("AssignmentID"), CreatedByID)
                        ' modUpload_AddNewPrimary returns the new PrimaryID; zero or below aborts
                        ' the whole upload through the handler.
                        If pID <= 0 Then Throw New IO.IOException
                        modUpload_AddNewPrimaryDetails(TicketRow("AssignmentID"), pID)
                        modUpload_AddNewCommonDetails(TicketRow("AssignmentID"), pID)
                        modUpload_AddNewAuxilaryLocateDetails(TicketRow("AssignmentID"), pID)
                        ' then cascade........
                        Queue360(TicketRow("AssignmentID"), ThreeSixty.ThreeSixtyResponseType.SendNotes, "Ongoing Project in progress")
                    Else
                        StatusIDUpdate = TicketRow("LocateStatusID")
                        CallStatusUpdate = False
                        CreatedByID = UserID
                    End If

                    ' Updates both tables in one multi-table statement. The Boolean is
                    ' concatenated as text. For example, CreatedByID 7, status 4 and archive True
                    ' on assignment 100 with primary 200 give "... a.CurrentLocatorID = 7,
                    ' a.LocateStatusID = 4, b.Archived = True where a.AssignmentID = 100 And
                    ' b.PrimaryID = 200".
                    TicketUpdateSQL = "Update tbCompletions_Assignments a, tbCompletions_Primary b set a.CurrentLocatorID = " & CreatedByID & ", a.LocateStatusID = " & StatusIDUpdate & ", b.Archived = " & CallStatusUpdate & " where a.AssignmentID = " & TicketRow("AssignmentID") & " And b.PrimaryID = " & TicketRow("PrimaryID")
                    ' The failing statement itself becomes the exception message, so the error
                    ' report shows the exact SQL.
                    If cnnServerConnection.ExecuteNonQuery(TicketUpdateSQL) = False Then
                        Throw New Exception(TicketUpdateSQL)
                    End If
                    ' An autolog entry of type 22 is written only for rows whose ExcavatorID is
                    ' nonzero.
                    If TicketRow("ExcavatorID") <> 0 Then
                        CreateNewAutolog(TicketRow("AssignmentID"), UserID, 22, "Locate uploaded by " & UserName, Now, True)
                    End If
                Next

                '''''''''''New bits to add autolog comments


                frmMain.DefInstance.prgsDownloadStatus.Value += 25
                frmMain.DefInstance.Refresh()
                modUpload_AddNewAutologComments()
                frmMain.DefInstance.prgsDownloadStatus.Value += 10
                frmMain.DefInstance.Refresh()

                ''MSOW facilitates OOIP of the faxes
                If (Settings.ContainsKey(66) AndAlso Settings(66) = 0) Or Not (Settings.ContainsKey(66)) Then
                    uploadSuccess = UploadFaxQueue()
                    If uploadSuccess = False Then Throw New Exception("Upload of Faxes Failed")
                    frmMain.DefInstance.prgsDownloadStatus.Value += 5
                    frmMain.DefInstance.Refresh()
                    uploadSuccess = UploadEmailQueue()
                    If uploadSuccess = False Then Throw New Exception("Upload of Emails Failed")
                    frmMain.DefInstance.prgsDownloadStatus.Value += 5
                    frmMain.DefInstance.Refresh()
                End If
                cnnServerConnection.ManualClose()

                ' Reached only after every server write above has succeeded. Any earlier exception
                ' returns False before the local database is cleared.
                modUpload_ClearLocalDatabase()

                With frmMain.DefInstance
                    ' The increments add 55 before the ticket loop and 35 after it, giving 90,
                    ' plus 10 when faxes and emails run. Setting the value to 100 ends the bar
                    ' full in either case.
                    .prgsDownloadStatus.Value = 100
                    .Refresh()
                End With

                modUpload_ReplaceUsersTable()
                modUpload_ReplaceLocalTable("tbLogin_UserCategories")

                ' Removes the ProtectedTickets rows inserted for this user at the start of the
                ' run.
                cnnServerConnection.ExecuteNonQuery("Delete From ProtectedTickets Where UserID = " & UserID)
                ' Errors.log is deleted only after its entries were inserted on the server. A
                ' failed delete is ignored and the upload still counts as successful.
                If UploadAllErrorsIfPossible() Then
                    Try
                        IO.File.Delete(Application.StartupPath & "\Errors.log")
                    Catch
                    End Try
                End If
                Return True
            Catch ex As Exception
                If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                    CodeConstructionTools.ReportError(ex, "modUpload_PutAssignments: System was unable to complete the operation", "ERROR IN modUpload_PutAssignments")
                End If
                Return False


            End Try
        Finally
            ' Runs on every exit, including the early Return False paths, so SQLGathering is
            ' always reset.
            SQLGathering = False
        End Try
    End Function

    ''' <summary>
    ''' Reads local auxiliary details flagged bFieldRemoved = 1 on this user's assignments with
    ''' CallTypeID 9 or 12. Each one is deleted on the server from both the auxiliary and billing
    ''' tables by AuxiliaryDetailID. The ExecuteNonQuery results are not checked, so only an
    ''' exception produces False; no matching rows gives True.
    ''' </summary>
    Private Function DeleteUtilitiesOnUpload() As Boolean
        Try
            Dim sql As String = ""
            Dim dt As New DataTable

            sql = "SELECT aux.AuxiliaryDetailID FROM tbCompletions_Assignments as ass, tbCompletions_Primary as pri, tbCompletions_AuxiliaryDetails as aux WHERE ass.AssignmentID=pri.AssignmentID and aux.PrimaryID=pri.PrimaryID and (ass.CallTypeID=9 or ass.CallTypeID=12) and ass.CurrentLocatorID=" & UserID & " and aux.bFieldRemoved=1"

            dt = cnn.SelectTable(sql, True, False)

            If IsNothing(dt) = False Then
                For Each dr As DataRow In dt.Rows
                    sql = "delete from tbCompletions_AuxiliaryDetails where AuxiliaryDetailID=" & dr.Item("AuxiliaryDetailID")

                    cnnServerConnection.ExecuteNonQuery(sql)

                    sql = "delete from tbCompletions_Billing where AuxiliaryDetailID=" & dr.Item("AuxiliaryDetailID")

                    cnnServerConnection.ExecuteNonQuery(sql)

                Next

            End If

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "DeleteUtilitiesOnUpload: System was unable to complete the operation", "ERROR IN DeleteUtilitiesOnUpload")
            End If
            Return False

        Finally

        End Try

        Return True

    End Function

    ''' <summary>
    ''' FolderName is relative to the startup path, and the recursive call passes the nested
    ''' relative path. Files and subfolders whose last write is more than days old are deleted. A
    ''' subfolder is emptied by recursion before its own Delete, and a Delete that throws, for
    ''' example on a folder still holding newer files, is swallowed.
    ''' </summary>
    Public Sub CleanDocumentsFolder(ByVal FolderName As String, ByVal days As Integer)
        Dim FolderPath As String = Application.StartupPath & "\" & FolderName
        Dim FolderInfo As New IO.DirectoryInfo(FolderPath)

        Dim oSWFile As IO.FileInfo
        Dim oSWDir As IO.DirectoryInfo

        For Each oSWFile In FolderInfo.GetFiles
            ' TimeSpan.Days counts whole days only. With days = 30, a file 30 days and 20 hours
            ' old gives 30 and is kept, while one 31 days old is deleted.
            If (Now() - oSWFile.LastWriteTime).Days > days Then
                Try
                    oSWFile.Delete()
                Catch
                End Try

            End If
        Next

        For Each oSWDir In FolderInfo.GetDirectories
            ' A subfolder's age comes from its own LastWriteTime. A younger subfolder is never
            ' entered, so old files inside it stay.
            If (Now() - oSWDir.LastWriteTime).Days > days Then
                Try
                    CleanDocumentsFolder(FolderName & "\" & oSWDir.Name, days)
                    oSWDir.Delete()
                Catch

                End Try

            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes old files in one folder without recursion, holding the local connection open for the
    ''' whole loop. A file with a numeric name such as "1234" is taken as a DrawingID, and its rows
    ''' in both local drawing tables are removed first. "1234.png" is not numeric, so only that file
    ''' is deleted.
    ''' </summary>
    Public Sub CleanDrawingsFolder(ByVal FolderName As String, ByVal days As Integer)
        Dim FolderPath As String = Application.StartupPath & "\" & FolderName
        Dim FolderInfo As New IO.DirectoryInfo(FolderPath)

        Dim oSWFile As IO.FileInfo

        cnn.ManualOpen(True)

        For Each oSWFile In FolderInfo.GetFiles
            If (Now() - oSWFile.LastWriteTime).Days > days Then
                If IsNumeric(oSWFile.Name) Then
                    ' The rows are deleted even when the file deletion below then fails.
                    cnn.ExecuteNonQuery("Delete from tbCompletions_AssignmentDetailDrawings Where DrawingID = " & oSWFile.Name)
                    cnn.ExecuteNonQuery("Delete from tbCompletions_AssignmentDetailDrawingsLocatingFor Where DrawingID = " & oSWFile.Name)
                End If
                Try
                    oSWFile.Delete()
                Catch
                End Try

            End If
        Next

        cnn.ManualClose()

    End Sub

    ''' <summary>
    ''' Errors.log holds "|"-separated fields in groups of five: time, pre-message, user, stack
    ''' trace and comments. All entries become one parameterized multi-row INSERT sent through the
    ''' server connection string. Any failure, such as a missing file, a field count that is not a
    ''' multiple of five, or an unparsable time, returns False, so the caller keeps the log.
    ''' </summary>
    Public Function UploadAllErrorsIfPossible() As Boolean
        Try
            Dim tempPath As String = Application.StartupPath & "\" & "Errors.log"
            Dim sql As StringBuilder
            Dim sqlUploader As String
            Dim Uploads() As String
            Dim Iterator As Integer
            Dim parameters As New List(Of MySql.Data.MySqlClient.MySqlParameter)

            sql = New StringBuilder
            sql.Append("Insert Into tbError_Logs (PreMessage, UserID, StackTrace, LogTime, UserComments) Values ")
            Using ErrorsHistory As New StreamReader(File.Open(tempPath, FileMode.Open))
                Uploads = ErrorsHistory.ReadToEnd.Split("|")
                ' The text ends with "|", so Split leaves one trailing element, which is dropped
                ' here. For example, "t|p|u|s|c|" gives six elements, and five are kept.
                ReDim Preserve Uploads(Uploads.Length - 2)

            End Using
            ' Parameters are suffixed with the index where each group starts: the first entry uses
            ' @pre0 to @comments0, and the second uses @pre5 to @comments5, keeping every name
            ' unique.
            For Iterator = 0 To Uploads.Length - 1 Step 5
                Dim n As String = CStr(Iterator)
                sql.Append("(@pre" & n & ",@user" & n & ",@stack" & n & ",@time" & n & ",@comments" & n & "),")
                parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@pre" & n, Uploads(Iterator + 1)))
                parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@user" & n, Uploads(Iterator + 2)))
                parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@stack" & n, Uploads(Iterator + 3)))
                parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@time" & n, cnnServerConnection.ConvertDateAndTime(CDate(Uploads(Iterator)))))
                parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@comments" & n, Uploads(Iterator + 4)))
            Next
            ' Strips the comma left after the last values group.
            sqlUploader = sql.ToString.Remove(sql.ToString.Length - 1, 1)
            MySql.Data.MySqlClient.MySqlHelper.ExecuteNonQuery(ServerConnectionString, sqlUploader, parameters.ToArray())

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns False when the DontArchiveTickets setting is 1, when the ticket's excavator has
    ''' NotificationMethod 3, or on any error; otherwise it returns True. The lookup runs directly
    ''' against the server connection string.
    ''' </summary>
    Private Function shouldArchive(ByVal AssignmentID As Long) As Boolean
        Try
            If Settings.ContainsKey(SettingType.DontArchiveTickets) AndAlso Settings(SettingType.DontArchiveTickets) = 1 Then Return False


            ' If no row matches, ExecuteScalar returns Nothing, which CType turns into 0, so the
            ' ticket is archived. A NULL value fails the cast and ends in the Catch, which returns
            ' False.
            Dim TicketNotificationMethodExcavator As Integer = CType(MySql.Data.MySqlClient.MySqlHelper.ExecuteScalar(ServerConnectionString, "Select NotificationMethod from tbAdmin_Excavators inner join tbCompletions_Assignments on  tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID where AssignmentID=" & AssignmentID), Integer)
            If TicketNotificationMethodExcavator = 3 Then Return False
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "shouldArchive: System was unable to complete the operation", "ERROR IN shouldArchive")
            End If
            Return False
        Finally
        End Try
    End Function

End Module
