' Moves data between the local SQLite database, the application's local folders and the MySQL
' server during an upload or sync. ArchiveLocalDB copies the local database file into a
' timestamped folder and stores that copy on the server through DBFile.StoreFile.
' modUpload_ClearLocalDatabase drops the local tables through modUpload_DeleteLocalTable and then
' vacuums the file. The download functions write document blobs into folders under Documents and
' check each path with IsPathInsideFolder first. The upload functions push documents and drawings
' for assignments in a fixed set of LocateStatusIDs. Most functions catch their own exceptions and
' report failure by returning False.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports VelviDex
Partial Module modUpload
    'For sending data to the server
    Private Sub ArchiveLocalDB()
        Try
            ' Strips slashes, colons, dots, dashes, backslashes, commas and spaces from the
            ' culture-formatted current time, so the result can be used as one folder name.
            Dim str As String = Now.ToString.Replace("/", "").Replace(":", "").Replace(".", "").Replace("-", "").Replace("\", "").Replace(",", "").Replace(" ", "")
            Directory.CreateDirectory(Application.StartupPath & "\Databases\ " & str)
            ' File.Copy throws if the target already exists, so two calls within the same second
            ' land in the catch and nothing is uploaded.
            File.Copy((Application.StartupPath & VelviDex.Settings.DBLocalServer), (Application.StartupPath & "\Databases\ " & str & "\utilocate.db"))

            Dim DBFile As New DBFile
            ' ?ID and ?File are left as markers in the SQL text, and UserID is concatenated
            ' directly into it.
            Dim sql As String = "Insert into LocatorDatabases (FileID,CreationDate,LocatorID, FileName,`File`) Values(?ID,NULL," & UserID & ",'utilocate.db',?File)"
            DBFile.StoreFile(Application.StartupPath & "\Databases\ " & str & "\utilocate.db", sql, "LocatorDatabases")

        Catch ex As Exception
            ' Errors are reported only in debug mode, and as a Sub this method gives its caller no
            ' sign of failure.
            If CodeConstructionTools.GetDebugMode Then CodeConstructionTools.ReportError(ex, "frmMain.ArchiveLocalDB:  System was unable to complete the operation", "ERROR IN frmMain.ArchiveLocalDB")
        Finally
        End Try
    End Sub
    Public Function modUpload_ClearLocalDatabase() As Boolean
        Try
            ' The connection is opened once for all the drops below and is closed again before the
            ' vacuum runs.
            cnn.ManualOpen(True)

            Dim SQL As String = "SELECT count(*) FROM sqlite_master WHERE type='table' AND name='tbAdmin_Excavators'"
            ' The column check only runs when sqlite_master shows the table exists, that is when
            ' the count equals 1.
            If cnn.SelectScalar(SQL, True, False) = 1 Then
                SQL = "PRAGMA table_info(tbAdmin_Excavators);"
                Dim tbl As DataTable = cnn.SelectTable(SQL, True, False)
                If tbl.Rows.Count < 21 Then
                    modUpload_DeleteLocalTable("tbAdmin_Excavators")
                End If
            End If
            ' modUpload_DeleteLocalTable catches its own errors and returns False, and that value
            ' is ignored here. One failed drop therefore does not stop the rest, and the function
            ' still returns True.
            modUpload_DeleteLocalTable("tbAdmin_ClearOptions")
            modUpload_DeleteLocalTable("tbCompletions_Assignments")
            modUpload_DeleteLocalTable("tbCompletions_Primary")
            modUpload_DeleteLocalTable("tbCompletions_CommonDetails")
            modUpload_DeleteLocalTable("tbCompletions_PrimaryDetails")
            modUpload_DeleteLocalTable("tbCompletions_AuxiliaryDetails")
            modUpload_DeleteLocalTable("tbCompletions_Billing")
            modUpload_DeleteLocalTable("tbCompletions_Documents")
            modUpload_DeleteLocalTable("tbCompletions_Autolog")
            modUpload_DeleteLocalTable("tbCompletions_AssignmentPolygons")

            modUpload_DeleteLocalTable("tbLogin_Users")
            modUpload_DeleteLocalTable("Emails")

            modUpload_DeleteLocalTable("tbAdmin_AutologDesc")
            modUpload_DeleteLocalTable("tbAdmin_AssignmentType")
            modUpload_DeleteLocalTable("tbAdmin_CallType")
            modUpload_DeleteLocalTable("tbAdmin_Companies")
            modUpload_DeleteLocalTable("tbAdmin_DrawingStatus")
            modUpload_DeleteLocalTable("tbAdmin_Customers")

            modUpload_DeleteLocalTable("tbAdmin_ExcavatorCopyStatus")
            modUpload_DeleteLocalTable("tbAdmin_FixedLocatorSchedule")
            modUpload_DeleteLocalTable("tbAdmin_Addresses")
            modUpload_DeleteLocalTable("tbAdmin_BillingRules")
            modUpload_DeleteLocalTable("tbAdmin_LocateStatus")
            modUpload_DeleteLocalTable("tbAdmin_SubStatus")
            modUpload_DeleteLocalTable("tbAdmin_LocateType")

            modUpload_DeleteLocalTable("tbAdmin_PrimaryDetailFields")
            modUpload_DeleteLocalTable("tbAdmin_PrimaryDetailsCategories")
            modUpload_DeleteLocalTable("tbAdmin_RegionList")
            modUpload_DeleteLocalTable("tbAdmin_ReportFieldCategories")
            modUpload_DeleteLocalTable("tbAdmin_RequesterType")
            modUpload_DeleteLocalTable("tbAdmin_SubRegionsList")
            modUpload_DeleteLocalTable("tbAdmin_Utilities")
            modUpload_DeleteLocalTable("tbAdmin_UtilityBillingCategories")
            modUpload_DeleteLocalTable("tbAdmin_UtilityBillingDetails")
            modUpload_DeleteLocalTable("tbAdmin_UtilityExclusivity")
            modUpload_DeleteLocalTable("tbAdmin_UtilityPolygons")
            modUpload_DeleteLocalTable("tbAdmin_VersionInfo")

            modUpload_DeleteLocalTable("tbLogin_UserCategories")
            modUpload_DeleteLocalTable("tbLogin_UsersAppointments")
            modUpload_DeleteLocalTable("tbLogin_UsersRegion")
            modUpload_DeleteLocalTable("tbLogin_UsersSubRegion")
            modUpload_DeleteLocalTable("tbAdmin_AssignmentDrawingCategories")
            modUpload_DeleteLocalTable("tbAdmin_DetailsBilling")

            cnn.ManualClose()
            ' VACUUM rebuilds the SQLite file, which gives back the space freed by the dropped
            ' tables.
            cnn.ExecuteNonQuery("vacuum")

            Return True

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode Then CodeConstructionTools.ReportError(ex, "modUpload_ClearLocalDatabase: System was unable to complete the operation", "ERROR IN modUpload_ClearLocalDatabase")
            Return False
        Finally
        End Try
    End Function

    Private Function modUpload_MoveLocalDrawingsToLocalStorage() As Boolean
        Try
            ' Moves every file from Drawings into BackupDrawings under the same name.
            Dim Directory As New DirectoryInfo(Application.StartupPath + "\Drawings\")
            Dim fileList() As FileInfo = Directory.GetFiles("*")
            For i = 0 To fileList.Length - 1
                ' MoveTo throws if BackupDrawings is missing or already holds a file of that name.
                ' Files moved before the failure stay moved, and the function returns False.
                fileList(i).MoveTo(Application.StartupPath & "\BackupDrawings\" & fileList(i).Name)
            Next
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode Then CodeConstructionTools.ReportError(ex, "modUpload_MoveLocalDrawingsToLocalStorage: System was unable to complete the operation", "ERROR IN modUpload_MoveLocalDrawingsToLocalStorage")
            Return False
        Finally
        End Try
    End Function

    Private Function modUpload_DownloadSupplementalDocuments(ByVal worker As BackgroundWorker) As Boolean
        Try
            Dim complete As Boolean = True
            Dim DBFile As New DBFile
            Dim j As Integer = 0
            ' Only the metadata is read here; each blob is fetched separately by DocumentID inside
            ' the loop.
            Dim tblDocs As DataTable = cnn.SelectTable("Select FileName, AssignmentID, DocumentID from tbCompletions_Documents ", True, False)
            ' With no document rows nothing is created and the result is success.
            If tblDocs.Rows.Count = 0 Then
                Return True
            End If
            Dim RetrieveString As String = "Select file, filename from tbCompletions_Documents Where DocumentID="
            For Each dr As DataRow In tblDocs.Rows
                ' worker is optional; progress is always reported with the fixed value 9 and the
                ' file name.
                If worker IsNot Nothing Then
                    worker.ReportProgress(9, vbTab & "Downloading Document " & dr("FileName"))
                End If

                Dim docFolder As String = Application.StartupPath + "\Documents\" & dr("AssignmentID")
                Dim docPath As String = docFolder & "\" & dr("FileName")
                ' Rows whose AssignmentID or FileName would resolve outside the Documents folder
                ' are skipped silently. For example, FileName "..\..\x" resolves above docFolder,
                ' so that row is skipped.
                If Not IsPathInsideFolder(docFolder, Application.StartupPath + "\Documents\") OrElse Not IsPathInsideFolder(docPath, docFolder) Then
                    Continue For
                End If
                If Not Directory.Exists(docFolder) Then
                    Directory.CreateDirectory(docFolder)
                End If
                ' A file that already exists locally is never downloaded again, so the local copy
                ' is kept.
                If Not File.Exists(docPath) Then
                    j = 0
                    complete = False
                    ' Because j < 1, only one attempt is made; the loop shape means raising that
                    ' bound adds retries.
                    While Not complete And j < 1
                        complete = DBFile.RetrieveFile(docPath, RetrieveString & dr("DocumentID"))
                        j += 1
                    End While
                    ' One failed document stops the whole loop. Files already written stay on
                    ' disk, and the catch returns False with no error report.
                    If Not complete Then Throw New IO.IOException
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' DocIDs maps each DocumentID to the file name it will be saved under inside fileLocation.
    ''' </summary>
    Public Function modUpload_DownloadSpecificDocuments(ByVal DocIDs As Dictionary(Of Integer, String), ByVal fileLocation As String) As Boolean
        Try
            Dim complete As Boolean = True
            Dim DBFile As New DBFile
            Dim k As Integer = 0
            ' An empty dictionary returns success before the target folder is created.
            If DocIDs.Count = 0 Then Return True
            If Not Directory.Exists(fileLocation) Then Directory.CreateDirectory(fileLocation)
            Dim RetrieveString As String = "Select file, filename from tbCompletions_Documents Where DocumentID="
            For Each i As Integer In DocIDs.Keys
                If Not IsPathInsideFolder(fileLocation & "/" & DocIDs(i), fileLocation) Then Continue For
                k = 0
                complete = False
                ' Allows a single attempt, as in the supplemental download; any failure throws and
                ' the function returns False.
                While Not complete And k < 1
                    complete = DBFile.RetrieveFile(fileLocation & "/" & DocIDs(i), RetrieveString & i)
                    k += 1
                End While
                If Not complete Then Throw New IO.IOException
            Next
            Return True
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function


    Private Function mopUpload_UploadSupplementalDocuments() As Boolean
        Try
            Dim SQL As String = " SELECT tbCompletions_Documents.AssignmentID, tbCompletions_Documents.Description, " & _
" tbCompletions_Documents.DocumentTypeID, tbCompletions_Documents.RequestNumber, " & _
" tbCompletions_Documents.CreationDate, " & _
" tbCompletions_Documents.FileName,isSendable, tbCompletions_Assignments.LocateStatusID FROM tbCompletions_Documents JOIN tbCompletions_Assignments USING (AssignmentID) "
            ' bFieldAdded = 1 limits the upload to locally added rows. A row qualifies if its
            ' assignment's status is in the listed set, or if it has DocumentTypeID 2 whatever the
            ' status. The same status set appears in modUpload_UploadDrawingsToServer.
            Dim whereString As String = " where bFieldAdded = 1 AND (LocateStatusID IN (18, 19, 20, 23, 24) OR DocumentTypeID=2)"
            Dim tblDocs As DataTable = cnn.SelectTable(SQL & whereString, True, False)
            For Each dr As DataRow In tblDocs.Rows
                ' Same folder layout as the download, Documents\AssignmentID\FileName, so
                ' downloaded and locally added files share one location.
                Dim path As String = Application.StartupPath & "\Documents\" & dr("AssignmentID") & "\" & dr("FileName")
                ' Rows whose file is missing on disk are skipped without error.
                If System.IO.File.Exists(path) Then
                    Dim i As Integer = 0
                    Dim stored As Boolean = False
                    ' Description and FileName have their single quotes doubled. Numeric fields
                    ' and isSendable are concatenated raw. The server copy is written with
                    ' bFieldAdded false.
                    Dim sql2 As String = "Insert into tbCompletions_Documents " & _
                    "(DocumentID,AssignmentID,`CreationDate`,Description,FileName,DocumentTypeID,RequestNumber,bFieldAdded,isSendable,`File`) " & _
                    "Values(?ID," & dr("AssignmentID") & ",NULL,'" & dr("Description").ToString().Replace("'", "''") & "','" & dr("FileName").ToString().Replace("'", "''") & "'," & dr("DocumentTypeID") & "," & dr("RequestNumber") & ",false," & dr("isSendable") & ", ?File)"
                    Dim DBFile As New DBFile
                    ' Tries up to maxNumAttempts times; if that value is zero or less no attempt
                    ' is made and the next check throws.
                    While Not stored And i < maxNumAttempts
                        stored = DBFile.StoreFile(path, sql2, "tbCompletions_Documents")
                        i = i + 1
                    End While
                    If Not stored Then
                        Throw New IO.IOException
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function


    Private Function modUpload_TransferCompletedDrawingsToBackupStorage() As Boolean
        Try
            ' The folder name uses month, day and hour, so every run within the same hour shares
            ' one backup folder.
            Dim CopyDirectory As String = Application.StartupPath + "\Backup\" & Now.Month & "_" & Now.Day & "_" & Now.Hour

            'Create the backup directory if necessary
            Dim currentDirectory As New DirectoryInfo(CopyDirectory)
            If Not currentDirectory.Exists Then currentDirectory.Create()

            'Copy each file to the backup directory
            currentDirectory = New DirectoryInfo(Application.StartupPath + "\Drawings\")
            Dim fileList() As FileInfo = currentDirectory.GetFiles()
            For i = 0 To fileList.Length - 1
                ' MoveTo throws on a name clash with a file moved earlier in the same hour, which
                ' makes the function return False.
                fileList(i).MoveTo(CopyDirectory & "\" & fileList(i).Name)
            Next

            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode Then CodeConstructionTools.ReportError(ex, "modUpload_TransferCompletedDrawingsToBackupStorage: System was unable to complete the operation", "ERROR IN modUpload_TransferCompletedDrawingsToBackupStorage")
            Return False
        Finally
        End Try
    End Function
    Private Function modUpload_UploadDrawingsToServer() As Boolean
        Try
            Dim Completed As Boolean = True
            'get list of primaryID for completed tickets
            Dim SQL As String = " Select tbCompletions_AssignmentDetailDrawings.PrimaryID " & _
                "FROM tbCompletions_AssignmentDetailDrawings inner join tbCompletions_Primary " & _
                "on tbCompletions_Primary.PrimaryID = tbCompletions_AssignmentDetailDrawings.PrimaryID " & _
                "JOIN tbCompletions_Assignments Using (AssignmentID) WHERE tbCompletions_Assignments.LocateStatusID in (18, 19, 20, 23, 24) " & _
                "GROUP BY tbCompletions_AssignmentDetailDrawings.PrimaryID "
            ' GROUP BY gives one row per PrimaryID that has drawings and belongs to an assignment
            ' in the listed statuses.
            Dim tbl As DataTable = cnn.SelectTable(SQL, True, False)

            Dim whereString As String = String.Empty
            For Each dr As DataRow In tbl.Rows
                whereString &= " PrimaryID =" & dr("PrimaryID") & " or "
            Next
            ' With no matching PrimaryIDs, nothing is deleted on the server and the result is
            ' success.
            If whereString = String.Empty Then Return True

            whereString = " where " & Strings.Left(whereString, Len(whereString) - 4)


            'delete from SERVER
            MySqlHelper.ExecuteNonQuery(ServerConnectionString, "delete from tbCompletions_AssignmentDetailDrawings " & whereString)
            ' The same where clause, first used to delete the server rows, now selects the local
            ' rows. The server rows for these PrimaryIDs are replaced rather than merged.
            SQL = "Select * from tbCompletions_AssignmentDetailDrawings " & whereString
            tbl = cnn.SelectTable(SQL, True, False)

            Dim cmd As New MySqlCommand
            For Each dr As DataRow In tbl.Rows
                ' DBNull values are written as null and text has its quotes doubled.
                ' AssignmentDrawingCategoryID and FieldValue are cast to Integer, so a non-numeric
                ' value throws.
                Dim sql2 As String = "Insert into tbCompletions_AssignmentDetailDrawings (PrimaryID,DrawingName,AssignmentDrawingCategoryID,FieldValue) values ("
                sql2 &= dr("PrimaryID") & ","
                If IsDBNull(dr("DrawingName")) Then sql2 &= "null," Else sql2 &= "'" & dr("DrawingName").ToString().Replace("'", "''") & "',"
                If IsDBNull(dr("AssignmentDrawingCategoryID")) Then sql2 &= "null," Else sql2 &= CType(dr("AssignmentDrawingCategoryID"), Integer) & ","
                If IsDBNull(dr("FieldValue")) Then sql2 &= "null)" Else sql2 &= CType(dr("FieldValue"), Integer) & ")"
                ' The new server key, not the local DrawingID, becomes the file name of both
                ' uploaded documents. For example, key 412 gives "412.jpg" and "412".
                Dim DrawingAssignmentDetailDrawingID As Long = cnnServerConnection.InsertWithNewKey(sql2)
                'insert into documents
                Dim Path As String = Application.StartupPath & "\Drawings\" & dr("DrawingID") & ".jpg"
                If System.IO.File.Exists(Path) Then
                    Dim AssignmentID As Long = GetAssignmentID(CType(dr("PrimaryID"), Long))
                    ' A Long used as a condition is False only when it is 0. That includes the
                    ' Nothing returned by GetAssignmentID on error, so such drawings are inserted
                    ' but get no documents.
                    If AssignmentID Then
                        Dim DBFile As New DBFile
                        ' The image is stored as DocumentTypeID 5 with the description
                        ' 'Supplemental Doc'.
                        Dim sqlInsertDocument As String = "Insert into tbCompletions_Documents (DocumentID,AssignmentID,CreationDate,Description,FileName,DocumentTypeID,RequestNumber,bFieldAdded,isSendable,`File`) Values(?ID," & AssignmentID & ",NULL,'Supplemental Doc','" & DrawingAssignmentDetailDrawingID & ".jpg',5,NULL,false,0,?File)"
                        Completed = False
                        Dim i As Integer = 0
                        While Not Completed And i < maxNumAttempts
                            Completed = DBFile.StoreFile(Path, sqlInsertDocument, "tbCompletions_Documents")
                            i = i + 1
                        End While
                        If Not Completed Then Throw New IO.IOException
                        ' The attempt counter is reset so the native file gets its own
                        ' maxNumAttempts tries.
                        i = 0
                        Path = Application.StartupPath & "\Drawings\" & dr("DrawingID")
                        sqlInsertDocument = "Insert into tbCompletions_Documents (DocumentID,AssignmentID,CreationDate,Description,FileName,DocumentTypeID,RequestNumber,bFieldAdded,isSendable,`File`) Values(?ID," & AssignmentID & ",NULL,'Native Drawing File','" & DrawingAssignmentDetailDrawingID & "',5,NULL,false,0,?File)"
                        Completed = False
                        While Not Completed And i < maxNumAttempts
                            Completed = DBFile.StoreFile(Path, sqlInsertDocument, "tbCompletions_Documents")
                            i = i + 1
                        End While
                        ' A failure on either file aborts the rest of the loop, after the server
                        ' rows have already been deleted and partly reinserted.
                        If Not Completed Then Throw New IO.IOException
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Both paths are resolved to full paths first, so ".." segments and "/" separators are
    ''' normalised before the comparison. GetFullPath throws on an invalid path; in the callers that
    ''' exception reaches their catch and they return False.
    ''' </summary>
    Private Function IsPathInsideFolder(ByVal filePath As String, ByVal folder As String) As Boolean
        ' Forces exactly one trailing separator, so "C:\Docs" does not count as containing
        ' "C:\Docs2\a.txt". The comparison ignores case.
        Dim fullFolder As String = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim fullFile As String = Path.GetFullPath(filePath)
        Return fullFile.StartsWith(fullFolder, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function GetAssignmentID(ByVal PrimaryId As Long) As Long
        Try
            ' Returns the AssignmentID of the first row for this PrimaryID; the join goes through
            ' the drawings table, so a primary with no drawings gives no row.
            Dim sql As String = "Select AssignmentID from tbCompletions_AssignmentDetailDrawings inner join tbCompletions_Primary on tbCompletions_AssignmentDetailDrawings.PrimaryID =tbCompletions_Primary.PrimaryID where tbCompletions_Primary.PrimaryID=" & PrimaryId
            Return cnn.SelectScalar(sql, True, False)
        Catch ex As Exception
            ' Nothing converts to 0 for a Long, and the caller treats 0 as "no assignment".
            Return Nothing
        Finally
        End Try
    End Function

    Public Function modUpload_DeleteLocalTable(ByVal TableName As String) As Boolean
        Try
            ' When the connection string contains "MySQL" (a case-sensitive match), nothing is
            ' dropped and the function still returns True.
            If cnn.ConnectionString.Contains("MySQL") Then
            Else
                ' The name is wrapped in double quotes with any embedded double quote doubled, so
                ' a"b becomes "a""b". "if exists" makes a missing table succeed.
                cnn.ExecuteNonQuery("drop table if exists """ & Replace(TableName, """", """""") & """")
            End If
            Return True
        Catch ex As Exception
            ' The message names modUpload_DeleteTableContents and joins TableName directly to
            ' "System" with no space between them.
            If CodeConstructionTools.GetDebugMode Then CodeConstructionTools.ReportError(ex, "modUpload_DeleteTableContents: " & TableName & "System was unable to complete the operation", "ERROR IN modUpload_DeleteLocalTable")
            Return False
        Finally
        End Try
    End Function


End Module
