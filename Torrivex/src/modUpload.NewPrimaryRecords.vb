' Moves assignment data between the local database (cnn) and the server (cnnServerConnection, with
' documents read through cnnDocConnection). The download path copies server rows that a local
' table lacks. Before copying, it re-keys local rows marked bFieldAdded=1 whose keys the server
' already uses, and it returns an OR filter of the copied keys. The upload path creates a
' tbCompletions_Primary row for each server assignment that has none, then adds that primary's
' auxiliary, primary-detail and common-detail rows, and pushes locally added autolog entries to
' the server. Errors are reported through ReportError only in reportError debug mode, and the
' detail builders rethrow so ProcessNewAssignments can return False.
Imports VelviDex
Partial Module modUpload

#Region "New Primary Records"
    ''' <summary>
    ''' Downloads server rows that match ServerWhereClause into the local table, skipping rows
    ''' already held locally with bFieldAdded=0. Returns a parenthesised OR filter of the copied
    ''' keys, such as " (Key = 5 or Key = 9)". Returns String.Empty when nothing was copied and
    ''' ErrorMesg on failure, so callers must tell these apart before putting the result in a WHERE
    ''' clause.
    ''' </summary>
    Private Function modUpload_CopyServerTableToLocalTable(ByRef TableName As String, ByVal ServerWhereClause As String, ByVal ChildPrimaryKeyName As String) As String
        Try

            Dim strFilterData As String = String.Empty
            Dim strIDList As String = String.Empty
            strFilterData = "Where " & ServerWhereClause

            'get list of unadded rows and filter them.
            Dim LocalData As DataTable = cnn.SelectTable("Select * from " & TableName & " where bFieldAdded=0", True, False)
            ' Each local downloaded row adds a key exclusion, so the server query returns only
            ' rows the client lacks; with local keys 3 and 4 the filter becomes "Where <clause>
            ' and Key <> 3 and Key <> 4". Field-added rows are not excluded here; their clashes
            ' are resolved in FixDownloadIntheFieldConflicts.
            For Each r As DataRow In LocalData.Rows
                strFilterData &= " and " & ChildPrimaryKeyName & " <> " & r(ChildPrimaryKeyName)
            Next

            Dim TempRes As DBResult
            Dim ServerData As DataTable
            TempRes = New DBResult
            TempRes.success = True
            Dim sqlQuery As String
            ' Documents are read from the document connection with an explicit column list that
            ' leaves out the binary File column, and no DBResult check applies on this path.
            ' DocumentTypeID 7 is filtered out unless setting 87 exists and equals 1.
            If TableName = "tbCompletions_Documents" Then
                If Not Settings.ContainsKey(87) OrElse Settings(87) <> 1 Then
                    strFilterData += " and DocumentTypeID<>7"
                End If
                sqlQuery = "select DocumentId, AssignmentID, CreationDate, Description, FileName, DocumentTypeID, RequestNumber, bFieldAdded,isSendable from " & TableName & " " & strFilterData
                ServerData = cnnDocConnection.SelectTable(sqlQuery, True, False)
            Else
                sqlQuery = "Select * from " & TableName & " " & strFilterData
                TempRes = cnnServerConnection.SelectTable(sqlQuery, True, False)
                ' A failed server query becomes an exception, so the outer Catch reports it and
                ' returns ErrorMesg.
                If Not TempRes.success Then Throw New Exception(TempRes.errorMessage)
                ServerData = CType(TempRes.result, DataTable)
            End If


            'Now we have the data.  We need to make sure that our new primary keys are not used in the server. 
            FixDownloadIntheFieldConflicts(ServerData, LocalData, TableName, ChildPrimaryKeyName)


            ' Re-keying has to run before these inserts, or a server row could be inserted with a
            ' key that a field-added local row already holds. The connection stays open for the
            ' whole insert loop and is closed in Finally even if an insert throws.
            cnn.ManualOpen(True)
            Try

                'The ID's are now fixed on the server side so we can add the data to our client. 
                For Each r As DataRow In ServerData.Rows
                    ' Values are listed by position with no column names, so the server result's
                    ' column order must match the local table's.
                    Dim sql As String = "Insert into " & TableName & " values ("
                    For Each c As DataColumn In ServerData.Columns
                        ' Leaves out any File column in a documents result, keeping the value
                        ' count aligned with the extra '' appended below for the local binary
                        ' column.
                        If Not (c.ColumnName = "File" And TableName = "tbCompletions_Documents") Then
                            If IsDBNull(r(c.ColumnName)) Then
                                sql &= "null,"
                            ElseIf c.DataType.ToString = "System.DateTime" Then
                                ' Dates go through the local connection's formatter and strings
                                ' have embedded quotes doubled; every other non-null value,
                                ' numbers included, is written as a quoted literal.
                                sql &= "'" & cnn.ConvertDateAndTime(CType(r(c.ColumnName), Date)) & "',"
                            ElseIf c.DataType.ToString = "System.String" Then
                                sql &= "'" & r(c.ColumnName).Replace("'", "''") & "',"
                            Else
                                sql &= "'" & r(c.ColumnName) & "',"
                            End If
                        End If
                    Next

                    ' Drops the trailing comma left after the last value.
                    sql = sql.Substring(0, sql.Length - 1)

                    'this is specific to documents because we are not transferring the binary data. 
                    If TableName = "tbCompletions_Documents" Then
                        sql &= ",'')"
                    Else
                        sql &= ")"
                    End If
                    cnn.ExecuteNonQuery(sql)

                    ' Collects the copied keys in insert order; the closing parenthesis is added
                    ' only at return.
                    If strIDList = String.Empty Then
                        strIDList = " (" & ChildPrimaryKeyName & " = " & r(ChildPrimaryKeyName)
                    Else
                        strIDList &= " or " & ChildPrimaryKeyName & " = " & r(ChildPrimaryKeyName)
                    End If
                Next

            Finally
                cnn.ManualClose()
            End Try

            If strIDList <> String.Empty Then
                Return strIDList & ")"
            Else
                Return String.Empty
            End If

        Catch ex As Exception
            ' Any failure, including a single failed insert, abandons the remaining rows and
            ' returns ErrorMesg; rows already inserted stay in the local table.
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "modUpload_CopyServerTableToLocalTable: System was unable to complete the operation", "ERROR IN modUpload_CopyServerTableToLocalTable")
            Return ErrorMesg
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Finds the next free ID above the highest key on the server and in the local rows. For
    ''' example, with a server maximum of 120 and a local maximum of 118, the first replacement ID
    ''' is 121.
    ''' </summary>
    Private Sub FixDownloadIntheFieldConflicts(ByVal ServerData As DataTable, ByVal LocalData As DataTable, ByVal TableName As String, ByVal ChildPrimaryKeyName As String)
        ' Example: server maximum 120 and field-added keys 119 and 125. MaxID reaches 121 after
        ' the first two loops, then 126. A field-added row 119 that matches server row 119 is
        ' renumbered 126, and the next clash gets 127.
        Dim MaxID As Long = 0
        Dim sqlCommand As String
        For Each row As DataRow In ServerData.Rows
            If row(ChildPrimaryKeyName) > MaxID Then MaxID = CLng(row(ChildPrimaryKeyName))
        Next
        For Each row As DataRow In LocalData.Rows
            If row(ChildPrimaryKeyName) > MaxID Then MaxID = CLng(row(ChildPrimaryKeyName))
        Next
        MaxID = MaxID + 1
        Dim NewData As DataTable = cnn.SelectTable("Select * from " & TableName & " where bFieldAdded=1", True, False)
        ' Their keys count too, so a re-keyed row never lands on another field-added row.
        For Each row As DataRow In NewData.Rows
            ' The >= test leaves MaxID strictly above every field-added key in whatever order the
            ' rows arrive.
            If row(ChildPrimaryKeyName) >= MaxID Then MaxID = CLng(row(ChildPrimaryKeyName)) + 1
        Next
        ' NewData is read once, before any update, so each comparison uses a row's original key.
        ' Only field-added rows are renumbered, and only in the local database; server keys are
        ' left as they are.
        For Each newrow As DataRow In NewData.Rows
            For Each servrow As DataRow In ServerData.Rows
                If servrow(ChildPrimaryKeyName) = newrow(ChildPrimaryKeyName) Then
                    'update it 
                    sqlCommand = "update " & TableName & " set " & ChildPrimaryKeyName & "=" & MaxID & " where " & ChildPrimaryKeyName & "=" & newrow(ChildPrimaryKeyName)
                    cnn.ExecuteNonQuery(sqlCommand)
                    ' What points at the moved key follows it: the tickets of a customer added in the field, the billing of
                    ' a utility added in the field.
                    Dim child As String = If(TableName = "tbAdmin_Excavators", "tbCompletions_Assignments", If(TableName = "tbCompletions_AuxiliaryDetails", "tbCompletions_Billing", ""))
                    ' Child rows are matched on a column named the same as ChildPrimaryKeyName;
                    ' other tables get no child update.
                    If child <> "" Then cnn.ExecuteNonQuery("update " & child & " set " & ChildPrimaryKeyName & "=" & MaxID & " where " & ChildPrimaryKeyName & "=" & newrow(ChildPrimaryKeyName))
                    ' Advanced after each use so two clashing rows never share a new key.
                    MaxID += 1

                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Builds the post-download message for the current UserID: a total of assignments with a
    ''' nonzero ExcavatorID, then one "&lt;count&gt; of type: &lt;CallTypeDesc&gt;" line per call
    ''' type. Returns String.Empty if either query fails.
    ''' </summary>
    Public Function modUpload_GetSummaryInformation() As String
        Try
            Dim strSummary As String = String.Empty
            Dim lineCount As DataTable
            Dim strQuery As String
            Dim assignmentCount As Integer = 0
            strQuery = " SELECT count(AssignmentID) " & _
                        " From tbCompletions_Assignments " & _
                        "Where ExcavatorID<>0 and CurrentLocatorID=" & UserID
            assignmentCount = cnn.SelectScalar(strQuery, True, False)
            strSummary = "After the download you have a total of " & assignmentCount & " assignments outstanding. " & ControlChars.NewLine & ControlChars.NewLine

            ' The inner join on CallTypeID means an assignment whose call type has no
            ' tbAdmin_CallType row is counted in the total but appears on no per-type line.
            strQuery = " SELECT count(*) as num, CallTypeDesc " & _
                        " From tbCompletions_Assignments, tbAdmin_CallType " & _
                        " Where ExcavatorID<>0 and tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID and CurrentLocatorID=" & UserID & _
                        " group by tbAdmin_CallType.CallTypeDesc "
            lineCount = cnn.SelectTable(strQuery, True, False)
            For Each r As DataRow In lineCount.Rows
                strSummary &= r("num") & " of type: " & r("CallTypeDesc") & ControlChars.NewLine
            Next

            Return strSummary
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, " modUpload_GetSummaryInformation: System was unable to complete the operation", "ERROR IN modUpload_GetSummaryInformation")
            Return String.Empty
        Finally
        End Try
    End Function

    ''' <summary>
    ''' With AssignmentId 0, every server assignment held by the current UserID is processed;
    ''' otherwise only that assignment is. Returns False when the server reports errorCode 1, when a
    ''' primary cannot be created, or on any exception, including one rethrown by the detail
    ''' builders. A failed primary stops the loop, leaving earlier assignments already set up.
    ''' </summary>
    Public Function ProcessNewAssignments(ByVal AssignmentId As Long) As Boolean
        Try
            Dim AssignmentData As DataTable
            Dim strSQL As String = String.Empty
            Dim bResult As DBResult

            If AssignmentId = 0 Then
                strSQL = "SELECT AssignmentID FROM tbCompletions_Assignments where tbCompletions_Assignments.CurrentLocatorID =" & UserID
            Else
                strSQL = "SELECT AssignmentID FROM tbCompletions_Assignments where AssignmentID=" & AssignmentId
            End If
            bResult = cnnServerConnection.SelectTable(strSQL, True, False)

            If Not bResult.success Then
                ' errorCode 1 returns False quietly without ReportError; other failures are thrown
                ' and reported.
                If bResult.errorCode = 1 Then Return False
                Throw New Exception(bResult.errorMessage)
            End If
            AssignmentData = CType(bResult.result, DataTable)

            Dim bNewPrimary As Boolean = True
            Dim primaryID As Long
            Dim Ipri As Integer

            For Each assignmentRow As DataRow In AssignmentData.Rows
                AssignmentId = CLng(assignmentRow("AssignmentID"))
                'check server first
                primaryID = cnnServerConnection.SelectScalar(" SELECT tbCompletions_Primary.PrimaryID FROM tbCompletions_Primary " & _
                    " WHERE AssignmentID= " & AssignmentId, True, False)

                ' An existing primary means the assignment was already set up, so its detail rows
                ' are not touched.
                If primaryID > 0 Then
                    Ipri = primaryID
                    bNewPrimary = False
                Else

                    'AddNewPrimary
                    Ipri = modUpload_AddNewPrimary(AssignmentId, UserID)
                    If Ipri <= 0 Then Return False
                    bNewPrimary = True
                End If


                ' Each detail set is added only if none exists yet for this PrimaryID. The
                ' auxiliary details also create billing rows for each utility.
                If bNewPrimary Then
                    'ADDING A NEW AUXILIARY LOCATE ENTRY
                    Dim bAuxExists As Integer = cnnServerConnection.SelectScalar(" SELECT count(AuxiliaryDetailID) FROM tbCompletions_AuxiliaryDetails " & _
                                                " WHERE PrimaryID= " & Ipri, True, False)
                    If bAuxExists <= 0 Then modUpload_AddNewAuxilaryLocateDetails(AssignmentId, Ipri)

                    'ADDING A NEW PRIMARY DETAILS RECORDS
                    Dim bExists As Integer = cnnServerConnection.SelectScalar(" Select count(PrimaryDetailID) from tbCompletions_PrimaryDetails " & _
                                            " WHERE PrimaryID=" & Ipri, True, False)
                    If bExists <= 0 Then modUpload_AddNewPrimaryDetails(AssignmentId, Ipri)

                    Dim bExisting As Integer = cnnServerConnection.SelectScalar("Select count(CommonDetailID) from tbCompletions_CommonDetails " & _
                                               " WHERE PrimaryID=" & Ipri, True, False)
                    If bExisting <= 0 Then modUpload_AddNewCommonDetails(AssignmentId, Ipri)

                End If
            Next

            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "modUpload_ProcessNewAssignments: System was unable to complete the operation", "ERROR IN modUpload_ProcessNewAssignments")
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Inserts a primary row with empty comment and From/To fields and ExcavatorCopyStatusID 1, and
    ''' returns the server-generated key. The Catch has no Return, so a failure yields 0, which
    ''' ProcessNewAssignments treats as failure. The report and message box appear only in
    ''' reportError debug mode.
    ''' </summary>
    Public Function modUpload_AddNewPrimary(ByVal iAssignmentID As Integer, ByVal iUserID As Integer) As Long
        Try
            Dim primaryID As Long
            Dim strSQL As String
            strSQL = "Insert into tbCompletions_Primary (CommentsToDispatch,AutologgedComments,AssignmentID,UserID,From1,To1,From2,To2,ExcavatorCopyStatusID) values ("
            strSQL &= "'','',"
            strSQL &= iAssignmentID
            strSQL &= ","
            strSQL &= iUserID
            strSQL &= ",'','','','',1)"
            primaryID = cnnServerConnection.InsertWithNewKey(strSQL)
            ' A nonpositive key counts as failure, and the SQL text becomes the exception message
            ' for the report.
            If primaryID <= 0 Then Throw New Exception(strSQL)

            Return primaryID
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then

                Call ReportError(ex, "modUpload.AddNewPrimary: System was unable to complete the operation", "ERROR IN modUpload.AddNewPrimary")
                MsgBox("Error creating a new primary entry for assignmentID " & iAssignmentID & ". The upload of new assignments is corrupted." & vbNewLine & vbNewLine & Err.Description, MsgBoxStyle.Critical, "ERROR UPLOADING ASSIGNMENTS")

            End If

        Finally
        End Try
    End Function


    ''' <summary>
    ''' Adds one tbCompletions_CommonDetails row for the given primary per field whose category has
    ''' UtilityType 0. The field list does not depend on the assignment, and any failure is rethrown
    ''' to the caller.
    ''' </summary>
    Public Sub modUpload_AddNewCommonDetails(ByVal iAssignmentID As Integer, ByVal iPrimaryID As Integer)
        Try
            Dim sql As String = " SELECT tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID  " & _
                "FROM tbAdmin_PrimaryDetailsCategories INNER JOIN tbAdmin_PrimaryDetailFields  " & _
                "ON tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID =  " & _
                "tbAdmin_PrimaryDetailFields.PrimaryDetailCategoryID " & _
                "WHERE  (((tbAdmin_PrimaryDetailsCategories.UtilityType)=0))"


            Dim TempRes As DBResult = cnnServerConnection.SelectTable(sql, True, False)
            If Not TempRes.success Then Throw New Exception(TempRes.errorMessage)
            Dim AuxData As DataTable = CType(TempRes.result, DataTable)

            Dim cmd As String = String.Empty
            For Each r As DataRow In AuxData.Rows
                cmd = "Insert into tbCompletions_CommonDetails (PrimaryID,CommonDetailsFieldID) values (" & iPrimaryID & "," & r("PrimaryDetailsFieldID") & ")"
                If Not cnnServerConnection.ExecuteNonQuery(cmd) Then Throw New Exception(cmd)
            Next

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "modUpload_AddNewCommonDetails: System was unable to complete the operation", "ERROR IN modUpload_AddNewCommonDetails")
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Finds the assignment's detail fields by following its polygons to the utilities serving
    ''' them, then to those utilities' type categories. It inserts one row per joined result, with
    ''' FieldValue 0. A field reached through more than one polygon or utility of the same type
    ''' yields a row for each path.
    ''' </summary>
    Public Sub modUpload_AddNewPrimaryDetails(ByVal iAssignmentID As Integer, ByVal iPrimaryID As Integer)
        Try
            Dim sql As String = " SELECT tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID  " & _
                "FROM ((tbCompletions_Assignments INNER JOIN (tbAdmin_Utilities INNER JOIN  " & _
                " (tbCompletions_AssignmentPolygons INNER JOIN tbAdmin_UtilityPolygons ON  " & _
                "tbCompletions_AssignmentPolygons.PolygonCode = tbAdmin_UtilityPolygons.PolygonCode)  " & _
                "ON tbAdmin_Utilities.UtilityID = tbAdmin_UtilityPolygons.UtilityID) ON  " & _
                "tbCompletions_Assignments.AssignmentID = tbCompletions_AssignmentPolygons.AssignmentID)  " & _
                "INNER JOIN tbAdmin_PrimaryDetailsCategories ON tbAdmin_Utilities.UtilityType =  " & _
                "tbAdmin_PrimaryDetailsCategories.UtilityType) INNER JOIN tbAdmin_PrimaryDetailFields  " & _
                "ON tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID =  " & _
                "tbAdmin_PrimaryDetailFields.PrimaryDetailCategoryID " & _
                "where tbCompletions_Assignments.AssignmentID = " & iAssignmentID

            Dim TempRes As DBResult = cnnServerConnection.SelectTable(sql, True, False)
            If Not TempRes.success Then Throw New Exception(TempRes.errorMessage)
            Dim AuxData As DataTable = CType(TempRes.result, DataTable)

            Dim cmd As String = String.Empty
            For Each r As DataRow In AuxData.Rows
                cmd = "Insert into tbCompletions_PrimaryDetails (PrimaryID,PrimaryDetailsFieldID,FieldValue) values (" & iPrimaryID & "," & r("PrimaryDetailsFieldID") & ",0)"
                ' A failed insert throws, leaving the earlier rows for this primary in place.
                If Not cnnServerConnection.ExecuteNonQuery(cmd) Then Throw New Exception(cmd)
            Next

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "modUpload_AddNewPrimaryDetails: System was unable to complete the operation", "ERROR IN modUpload_AddNewPrimaryDetails")
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Copies every local autolog row marked bFieldAdded=1 to the server. Errors are reported but
    ''' not rethrown, so the caller never learns of a failure, and rows inserted before it stay on
    ''' the server.
    ''' </summary>
    Public Sub modUpload_AddNewAutologComments()
        Try

            Dim sql As String = "SELECT tbCompletions_Autolog.logDate, tbCompletions_Autolog.Explaination, " & _
                "tbCompletions_Autolog.AssignmentID, tbCompletions_Autolog.UserID, tbCompletions_Autolog.DescID " & _
                "FROM tbCompletions_Autolog WHERE tbCompletions_Autolog.bFieldAdded=1"


            Dim AuxData As DataTable = cnn.SelectTable(sql, True, False)

            Dim cmd As String = String.Empty
            For Each r As DataRow In AuxData.Rows

                ' Backslashes are doubled, and straight quotes and the characters Chr(145) and
                ' Chr(146) each become a doubled straight quote, so the text stays one SQL
                ' literal. The date is formatted by the server connection because it is written
                ' there.
                cmd = "Insert into tbCompletions_Autolog (logdate,Explaination,AssignmentID,UserID,DescID) values ('" _
                    & cnnServerConnection.ConvertDateAndTime(CType(r("logDate"), Date)) & "','" & r("Explaination").Replace("\", "\\").Replace("'", "''").Replace(Chr(145), "''").Replace(Chr(146), "''") & "'," _
                    & r("AssignmentID") & "," & r("UserID") & "," & r("DescID") & ")"


                If Not cnnServerConnection.ExecuteNonQuery(cmd) Then Throw New Exception(cmd)
            Next

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "modUpload_AddNewAutologComments: System was unable to complete the operation", "ERROR IN modUpload_AddNewAutologComments")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Adds one tbCompletions_AuxiliaryDetails row, with DrawingStatusID 1, for each utility
    ''' returned by modUpload_GetUtilityList. Each row then gets billing rows keyed to its new ID,
    ''' and failures rethrow to ProcessNewAssignments.
    ''' </summary>
    Public Sub modUpload_AddNewAuxilaryLocateDetails(ByVal iAssignmentID As Integer, ByVal iPrimaryID As Integer)
        Try
            Dim sql As String = String.Empty
            Dim arrUtilityList() As Integer = modUpload_GetUtilityList(iAssignmentID)
            Dim newKey As Long
            For Each iUtid As Integer In arrUtilityList
                sql = "Insert into tbCompletions_AuxiliaryDetails (PrimaryID,UtilityID,bFieldAdded,DrawingStatusID) values (" & iPrimaryID & "," & iUtid & "," & False & ",1)"
                newKey = cnnServerConnection.InsertWithNewKey(sql)
                If newKey <= 0 Then Throw New Exception(sql)
                ' Billing records are linked through the key that InsertWithNewKey returns, so
                ' they can only be created after the auxiliary row is inserted.
                modUpload_AddNewAuxilaryBillingRecords(newKey, iUtid, False)
            Next
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "modUpload_AddNewAuxilaryLocateDetails: System was unable to complete the operation", "ERROR IN modUpload_AddNewAuxilaryLocateDetails")
            Throw
        Finally
        End Try
    End Sub


#End Region

End Module
