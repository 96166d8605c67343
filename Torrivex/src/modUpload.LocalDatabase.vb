Imports System.ComponentModel
Imports MySql.Data.MySqlClient

Partial Module modUpload

    ' Local tables made from the server's layout: the admin tables the refresh copies, then the work tables the download copies.
    Private ReadOnly LocalAdminTables() As String = {"tbAdmin_ClearOptions", "tbAdmin_AutologDesc", "tbAdmin_CallType", "tbAdmin_ExcavatorCopyStatus",
        "tbAdmin_BillingRules", "tbAdmin_LocateStatus", "tbAdmin_SubStatus", "tbAdmin_LocateType", "tbAdmin_PrimaryDetailFields",
        "tbAdmin_PrimaryDetailsCategories", "tbAdmin_RegionList", "tbAdmin_ReportFieldCategories", "tbAdmin_RequesterType",
        "tbAdmin_SubRegionsList", "tbAdmin_Utilities", "tbAdmin_UtilityBillingCategories", "tbAdmin_UtilityBillingDetails",
        "tbAdmin_UtilityPolygons", "tbAdmin_AssignmentDrawingCategories", "tbAdmin_DetailsBilling"}
    Private ReadOnly LocalWorkTables() As String = {"tbCompletions_Assignments", "tbCompletions_Primary", "tbCompletions_PrimaryDetails",
        "tbCompletions_CommonDetails", "tbCompletions_AuxiliaryDetails", "tbCompletions_AssignmentPolygons", "tbCompletions_Autolog",
        "tbCompletions_Billing", "Emails", "tbAdmin_Excavators", "tbCompletions_AssignmentDetailDrawings",
        "tbCompletions_AssignmentDetailDrawingsLocatingFor"}

    ''' <summary>
    ''' Creates every local table that is missing, with the server's columns in the server's order (the downloads
    ''' insert without a column list); tbCompletions_Documents comes from the documents database, File last.
    ''' </summary>
    Public Function modUpload_BuildLocalDatabase() As Boolean
        Try
            For Each table As String In LocalAdminTables.Concat(LocalWorkTables)
                If Not CreateLocalTable(table, ServerConnectionString) Then Return False
            Next
            ' The upload sends a detail's or billing row's value only when isUpdated = 1, which no screen sets.
            For Each table As String In {"tbCompletions_PrimaryDetails", "tbCompletions_CommonDetails", "tbCompletions_Billing"}
                cnn.ExecuteNonQuery("create trigger if not exists " & table & "_isUpdated after update of FieldValue on " & table &
                    " when new.FieldValue is not old.FieldValue begin update " & table & " set isUpdated = 1 where rowid = new.rowid; end")
            Next
            Return CreateLocalTable("tbCompletions_Documents", DocumentsConnectionString)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "modUpload_BuildLocalDatabase: System was unable to complete the operation", "ERROR IN modUpload_BuildLocalDatabase")
            Return False
        End Try
    End Function

    Private Function CreateLocalTable(ByVal tableName As String, ByVal connectionString As String) As Boolean
        Dim layout As DataTable = MySqlHelper.ExecuteDataset(connectionString, "select COLUMN_NAME, DATA_TYPE, EXTRA, COLUMN_DEFAULT from information_schema.COLUMNS " &
            "where TABLE_SCHEMA = database() and TABLE_NAME = @table order by ORDINAL_POSITION", New MySqlParameter("@table", tableName)).Tables(0)
        If layout.Rows.Count = 0 Then Return False
        Dim columns As New List(Of String)
        For Each col As DataRow In layout.Rows
            ' A document's local row is the download's nine listed columns and File (modUpload_CopyServerTableToLocalTable): the server's Date stays there.
            If tableName = "tbCompletions_Documents" AndAlso col("COLUMN_NAME") = "Date" Then Continue For
            Dim type As String
            Select Case CStr(col("DATA_TYPE")).ToLower
                Case "int", "tinyint", "smallint", "mediumint", "bigint", "bit" : type = "integer"
                Case "decimal", "float", "double" : type = "real"
                Case "datetime", "timestamp", "date", "time" : type = "datetime"
                Case "blob", "longblob", "mediumblob", "varbinary" : type = "blob"
                Case Else : type = "text"
            End Select
            If CStr(col("EXTRA")).Contains("auto_increment") Then type &= " primary key"
            ' The server's plain defaults too: rows added in the field leave columns out, and the upload sends them on.
            If Text.RegularExpressions.Regex.IsMatch(col("COLUMN_DEFAULT") & "", "^(NULL|-?[0-9.]+|'.*')$") Then type &= " default " & col("COLUMN_DEFAULT")
            columns.Add("""" & col("COLUMN_NAME") & """ " & type)
        Next
        Return cnn.ExecuteNonQuery("create table if not exists " & tableName & " (" & String.Join(", ", columns) & ")")
    End Function

    ''' <summary>Replaces the local admin tables, the users and their categories with the server's rows.</summary>
    Public Function modUpload_RefreshAdminTables() As Boolean
        If Not modUpload_BuildLocalDatabase() Then Return False
        For Each table As String In LocalAdminTables
            If Not modUpload_ReplaceLocalTable(table) Then Return False
        Next
        Return modUpload_ReplaceUsersTable() AndAlso modUpload_ReplaceLocalTable("tbLogin_UserCategories")
    End Function

    ''' <summary>True when the local table answers and holds at least minimumRows rows, or is as empty as the server's.</summary>
    Private Function VerifyTableRefresh(ByVal tableName As String, ByVal minimumRows As Integer) As Boolean
        Dim count As DBResult = cnn.SelectScalar("select count(*) from " & tableName, True, True)
        If Not count.success Then Return False
        Return CInt(count.result) >= minimumRows OrElse CInt(cnnServerConnection.SelectScalar("select count(*) from " & tableName, True, True).result) = 0
    End Function

    ''' <summary>
    ''' Downloads the user's assignments and everything that hangs off them into the local database: all of them
    ''' (bInTheField False, after the clear and rebuild), or only those not held yet. Progress codes 0-6 are reported
    ''' once each, 8 at the end; a cancel stops at the next step.
    ''' </summary>
    Public Function modUpload_GetAssignments(ByVal bInTheField As Boolean, ByVal worker As BackgroundWorker) As Boolean
        Try
            Dim report = Sub(code As Integer) If worker IsNot Nothing Then worker.ReportProgress(code)
            Dim cancelled = Function() worker IsNot Nothing AndAlso worker.CancellationPending
            report(0)
            If Not modUpload_BuildLocalDatabase() Then Return False
            report(1)
            Dim serverAssignments As DataTable = MySqlHelper.ExecuteDataset(ServerConnectionString,
                "select AssignmentID from tbCompletions_Assignments where CurrentLocatorID = @user", New MySqlParameter("@user", UserID)).Tables(0)
            For Each row As DataRow In serverAssignments.Rows
                If Not ProcessNewAssignments(CLng(row("AssignmentID"))) Then Return False
            Next
            If cancelled() Then Return True

            report(2)
            ' Customers not held yet (the ticket screens join them); the table survives the clears.
            If modUpload_CopyServerTableToLocalTable("tbAdmin_Excavators", "ExcavatorID > 0", "ExcavatorID") = ErrorMesg Then Return False
            ' Local assignments have no bFieldAdded (all come from the server), so the ones held are left out here.
            Dim held As String = String.Concat(CType(cnn.SelectTable("select AssignmentID from tbCompletions_Assignments", True, False), DataTable).Rows.Cast(Of DataRow).Select(Function(r) " and AssignmentID <> " & r(0)))
            Dim assignments As String = modUpload_CopyServerTableToLocalTable("tbCompletions_Assignments", "CurrentLocatorID = " & UserID & held, "AssignmentID")
            If assignments = ErrorMesg Then Return False
            If assignments <> String.Empty Then
                If cancelled() Then Return True
                report(3)
                Dim primaries As String = modUpload_CopyServerTableToLocalTable("tbCompletions_Primary", assignments, "PrimaryID")
                If primaries = ErrorMesg OrElse primaries = String.Empty Then Return False
                If modUpload_CopyServerTableToLocalTable("tbCompletions_PrimaryDetails", primaries, "PrimaryDetailID") = ErrorMesg Then Return False
                If modUpload_CopyServerTableToLocalTable("tbCompletions_CommonDetails", primaries, "CommonDetailID") = ErrorMesg Then Return False
                If cancelled() Then Return True
                report(4)
                Dim auxiliaries As String = modUpload_CopyServerTableToLocalTable("tbCompletions_AuxiliaryDetails", primaries, "AuxiliaryDetailID")
                If auxiliaries = ErrorMesg Then Return False
                If modUpload_CopyServerTableToLocalTable("tbCompletions_AssignmentPolygons", assignments, "AssignmentID") = ErrorMesg Then Return False
                If modUpload_CopyServerTableToLocalTable("tbCompletions_Autolog", assignments, "AutologID") = ErrorMesg Then Return False
                If cancelled() Then Return True
                report(5)
                If auxiliaries <> String.Empty AndAlso modUpload_CopyServerTableToLocalTable("tbCompletions_Billing", auxiliaries, "BillingID") = ErrorMesg Then Return False
                If cancelled() Then Return True
                report(6)
                If modUpload_CopyServerTableToLocalTable("tbCompletions_Documents", assignments, "DocumentID") = ErrorMesg Then Return False
                ' Both take the condition with its closing parenthesis still open.
                Dim openCondition As String = assignments.Substring(0, assignments.Length - 1)
                modUpload_GetUpdateOfDocumentID(openCondition)
                modUpload_GetEmails(openCondition)
                If Not modUpload_DownloadSupplementalDocuments(worker) Then Return False
            End If
            If Not bInTheField Then CleanDocumentsFolder("Documents", 30)
            report(8)
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "modUpload_GetAssignments: System was unable to complete the operation", "ERROR IN modUpload_GetAssignments")
            Return False
        End Try
    End Function

    ''' <summary>The utilities of the assignment, through its polygons (server).</summary>
    Public Function modUpload_GetUtilityList(ByVal AssignmentID As Integer) As Integer()
        Dim utilities As DataTable = MySqlHelper.ExecuteDataset(ServerConnectionString, "select distinct UtilityID from tbCompletions_AssignmentPolygons " &
            "inner join tbAdmin_UtilityPolygons using (PolygonCode) where AssignmentID = @id", New MySqlParameter("@id", AssignmentID)).Tables(0)
        Return (From row As DataRow In utilities.Rows Select CInt(row("UtilityID"))).ToArray()
    End Function

    ''' <summary>
    ''' One tbCompletions_Billing row (FieldValue 0) per billing category tbAdmin_UtilityBillingDetails gives the utility:
    ''' in the local database for a row added in the field, otherwise on the server.
    ''' </summary>
    Public Sub modUpload_AddNewAuxilaryBillingRecords(ByVal AuxiliaryDetailID As Long, ByVal UtilityID As Integer, ByVal bFieldAdded As Boolean)
        Dim db As IVelviDexDB = If(bFieldAdded, cnn, cnnServerConnection)
        Dim categories As DataTable = db.SelectTable("select UtilityID, UtilityBillingCatID from tbAdmin_UtilityBillingDetails", True, False)
        If categories Is Nothing Then Exit Sub
        For Each category As DataRow In categories.Select("UtilityID = " & UtilityID)
            db.ExecuteParameterizedNonQuery("insert into tbCompletions_Billing (UtilityBillingCatID, AuxiliaryDetailID, FieldValue, bFieldAdded) values (@category, @auxiliary, 0, @added)",
                New Dictionary(Of String, Object) From {{"@category", category("UtilityBillingCatID")}, {"@auxiliary", AuxiliaryDetailID}, {"@added", If(bFieldAdded, 1, 0)}}, False)
        Next
    End Sub

    ''' <summary>False when a local ticket no longer belongs to the user on the server (it was reassigned meanwhile).</summary>
    Private Function VerifyTicketOwnership() As Boolean
        Dim localTickets As DataTable = cnn.SelectTable("select AssignmentID from tbCompletions_Assignments", True, False)
        If localTickets Is Nothing Then Return False
        Dim serverTickets As DataTable = MySqlHelper.ExecuteDataset(ServerConnectionString,
            "select AssignmentID from tbCompletions_Assignments where CurrentLocatorID = @user", New MySqlParameter("@user", UserID)).Tables(0)
        For Each ticket As DataRow In localTickets.Rows
            If serverTickets.Select("AssignmentID = " & ticket("AssignmentID")).Length = 0 Then Return False
        Next
        Return True
    End Function

    ''' <summary>Inserts on the server the detail rows added in the field (bFieldAdded = 1), without their local key.</summary>
    Private Function modUpload_InsertNewPrimaryDetailsToServer(ByVal tableName As String, ByVal primaryKey As String) As Boolean
        Try
            Dim added As DataTable = cnn.SelectTable("select * from " & tableName & " where bFieldAdded = 1", True, False)
            For Each row As DataRow In added.Rows
                Dim values As New Dictionary(Of String, Object)
                For Each col As DataColumn In added.Columns
                    If col.ColumnName <> primaryKey Then values.Add("@" & col.ColumnName, If(col.ColumnName = "bFieldAdded", 0, row(col)))
                Next
                Dim sql As String = "insert into " & tableName & " (" & String.Join(",", values.Keys.Select(Function(k) k.Substring(1))) & ") values (" & String.Join(",", values.Keys) & ")"
                If cnnServerConnection.ExecuteParameterizedNonQuery(sql, values, False) = -1 Then Throw New Exception(sql)
            Next
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "modUpload_InsertNewPrimaryDetailsToServer: System was unable to complete the operation", "ERROR IN modUpload_InsertNewPrimaryDetailsToServer")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The completed tickets the upload hands back with a sendable document on the server (the office's rule,
    ''' frmCompletions.QueueExcavatorDocumentSending), with their primary and addresses; Nothing when the read fails.
    ''' </summary>
    Private Function CompletedLocalTickets() As List(Of DataRow)
        Dim tickets As DataTable = cnn.SelectTable("select a.AssignmentID, p.PrimaryID, a.email, a.FaxNumber from tbCompletions_Assignments a inner join tbCompletions_Primary p on a.AssignmentID = p.AssignmentID " &
            "where a.LocateStatusID in (" & LocateStatusType.DigCompleted & "," & LocateStatusType.LocateCompleted & "," & LocateStatusType.ProjectFinished & ")", True, False)
        If tickets Is Nothing Then Return Nothing
        Return tickets.Rows.Cast(Of DataRow).Where(Function(t) CInt(MySqlHelper.ExecuteScalar(DocumentsConnectionString, "select count(*) from tbCompletions_Documents where isSendable = 1 and AssignmentID = @id", New MySqlParameter("@id", t("AssignmentID")))) > 0).ToList()
    End Function

    ''' <summary>True when the address is valid and not on the blacklist table.</summary>
    Private Function Sendable(ByVal address As String, ByVal valid As Boolean, ByVal blacklist As String, ByVal column As String) As Boolean
        Return valid AndAlso CInt(MySqlHelper.ExecuteScalar(ServerConnectionString, "select count(*) from " & blacklist & " where " & column & " = @a", New MySqlParameter("@a", address))) = 0
    End Function

    ''' <summary>
    ''' The only hazard e-mail the completion screen holds back for a locator is the hydro locate request (office users
    ''' queue it as they answer, frmCompletions.HydroPrompt), which UploadAdditionalHydroLocate sends.
    ''' </summary>
    Private Function UploadHazards() As Boolean
        Return True
    End Function

    ''' <summary>Third-party locates are dispatched from the office; a locator's database holds none to send.</summary>
    Private Function UploadNew3rdParty() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Queues the hydro locate e-mail (HazardQueue) for each completed ticket where the locator answered
    ''' "Addtional Hydro Locate Required"; office users queue it when they answer (frmCompletions.HydroPrompt).
    ''' </summary>
    Private Function UploadAdditionalHydroLocate() As Boolean
        Dim hydro As DataTable = cnn.SelectTable("select a.AssignmentID, c.PrimaryID from tbCompletions_CommonDetails c inner join tbAdmin_PrimaryDetailFields f on c.CommonDetailsFieldID = f.PrimaryDetailsFieldID " &
            "inner join tbCompletions_Primary p on c.PrimaryID = p.PrimaryID inner join tbCompletions_Assignments a on p.AssignmentID = a.AssignmentID " &
            "where f.DisplayText = 'Addtional Hydro Locate Required' and c.FieldValue = '1'", True, False)
        If hydro Is Nothing Then Return False
        Dim queue As New FaxQueue
        For Each ticket As DataRow In hydro.Rows
            Dim emailID As Long = queue.AddHazardEmail(ticket("PrimaryID"), ticket("AssignmentID"), 0, 0)
            If emailID = -1 Then Return False
            queue.AddStatus("Hazard", emailID, FaxQueue.FaxStatus.Gathered, "")
        Next
        Return True
    End Function

    ''' <summary>Queues the fax copy of a completed ticket that gets no e-mail (or every one, setting 58), as the office does.</summary>
    Private Function UploadFaxQueue() As Boolean
        Dim tickets As List(Of DataRow) = CompletedLocalTickets()
        If tickets Is Nothing Then Return False
        Dim queue As New FaxQueue
        For Each ticket As DataRow In tickets
            If (Settings.ContainsKey(58) AndAlso Settings(58) = 1 OrElse Not Sendable(ticket("email") & "", isValidEmail(ticket("email") & ""), "EmailBlacklist", "EmailAddress")) AndAlso
                Sendable(ticket("FaxNumber") & "", isValidFax(ticket("FaxNumber") & ""), "FaxBlacklist", "FaxNumber") Then
                Dim faxID As Long = queue.AddFax(ticket("PrimaryID"), ticket("FaxNumber"), ticket("AssignmentID"))
                If faxID = -1 Then Return False
                queue.AddStatus(faxID, FaxQueue.FaxStatus.Gathered)
            End If
        Next
        Return True
    End Function

    ''' <summary>Queues the e-mail copy of each completed ticket with a valid address that is not blacklisted.</summary>
    Private Function UploadEmailQueue() As Boolean
        Dim tickets As List(Of DataRow) = CompletedLocalTickets()
        If tickets Is Nothing Then Return False
        Dim queue As New FaxQueue
        For Each ticket As DataRow In tickets
            If Sendable(ticket("email") & "", isValidEmail(ticket("email") & ""), "EmailBlacklist", "EmailAddress") Then
                Dim emailID As Long = queue.AddEmail(ticket("PrimaryID"), ticket("email"), ticket("AssignmentID"), 0, 1)
                If emailID = -1 Then Return False
                queue.AddStatus("Email", emailID, FaxQueue.FaxStatus.Gathered)
            End If
        Next
        Return True
    End Function

End Module
