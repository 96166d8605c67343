' Loads one assignment record and its related primary records into collections, writes them back,
' and gathers the assignment's supplemental documents. Each load method first replaces Fields and
' primaryCollection with fresh collections, so a repeated load never mixes rows from an earlier
' assignment. The assignment fields come from tbCompletions_Assignments joined to lookup tables
' for their descriptions, keyed by AssignmentID. Primaries come either as one Primary object
' chosen by ID or as the tbCompletions_Primary rows filed under the assignment. Update hands
' primaryCollection to UpdateSubCollection, so a load must have filled it first.
Imports VelviDex

Friend Class Assignment
    Inherits LocateObject

    ''' <summary>
    ''' Primary objects of the loaded assignment: one Primary after the two-ID loads when a primary
    ''' ID is given, or what LoadSubCollection finds under the assignment after the single-ID
    ''' LoadRecord.
    ''' </summary>
    Public primaryCollection As Collection
    ''' <summary>
    ''' Supplemental documents filled by LoadDocs; the single-ID LoadRecord resets it to empty.
    ''' </summary>
    Public docCollection As Collection

    ''' <summary>
    ''' Loads the assignment and one primary from a single stored-procedure call, so both reads
    ''' share one DataSet. Returns False when the procedure returns nothing; exceptions go to the
    ''' caller rather than being reported here.
    ''' </summary>
    Public Function LoadRecordProcedure(ByVal assignmentID As Integer, ByVal primaryID As Integer) As Boolean
        Try
            '// Make sure the "Fields" Collection is empty
            Fields = New Collection
            primaryCollection = New Collection

            Dim data As DataSet = cnnServerConnection.StoredProcedure("LoadRecord", _
                New SQLParameter("aID", assignmentID), New SQLParameter("pID", primaryID))
            If IsNothing(data) Then Return False
            Dim status As Boolean = LoadFieldColectionFromSQL(assignmentID, "", "AssignmentID", Fields, Nothing, data)

            ' A primary ID of -1 means no primary is wanted, so primaryCollection stays empty and
            ' only the field-load status is returned.
            If primaryID <> -1 Then
                Dim objPrimary As New Primary
                objPrimary.LoadRecord(primaryID, data)
                primaryCollection.Add(objPrimary)
            End If
            Return status

        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Same result as LoadRecordProcedure but built from an inline join query, with the Primary
    ''' running its own load by ID. Errors are reported only in reportError debug mode and always
    ''' end in False.
    ''' </summary>
    Public Overloads Function LoadRecord(ByVal assignmentID As Integer, ByVal primaryID As Integer) As Boolean
        Try
            '// Make sure the "Fields" Collection is empty
            Fields = New Collection
            primaryCollection = New Collection
            ' The inner joins drop the assignment when any lookup row (status, call type, locate
            ' type, sub-status, requester type, sub-region or excavator) is missing; ID aliases
            ' AssignmentID.
            Dim sql As String = _
                "SELECT tbCompletions_Assignments.AssignmentID AS ID, " & _
                "tbCompletions_Assignments.*,tbAdmin_LocateStatus.LocateStatusDesc,tbAdmin_CallType.CallTypeDesc, tbAdmin_LocateType.LocateTypeDesc, tbAdmin_SubStatus.SubStatusID,  tbAdmin_RequesterType.RequesterTypeDesc, tbAdmin_SubRegionsList.SubRegionDesc, tbAdmin_Excavators.ExcavatorName, tbAdmin_Excavators.ExcavatorAddress, tbAdmin_Excavators.ExcavatorCity " & _
                "FROM tbCompletions_Assignments JOIN tbAdmin_SubStatus USING (SubStatusID) " & _
                " inner join tbAdmin_RequesterType ON tbAdmin_RequesterType.RequesterTypeID = tbCompletions_Assignments.RequesterTypeID " & _
                "inner join tbAdmin_LocateType ON tbAdmin_LocateType.LocateTypeID = tbCompletions_Assignments.LocateTypeID " & _
                "inner join tbAdmin_LocateStatus ON tbAdmin_LocateStatus.LocateStatusID = tbCompletions_Assignments.LocateStatusID inner join tbAdmin_CallType ON tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID inner join tbAdmin_SubRegionsList ON tbCompletions_Assignments.SubRegionID = tbAdmin_SubRegionsList.SubRegionID inner join tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID"
            Dim status As Boolean = LoadFieldColectionFromSQL(assignmentID, sql, "AssignmentID", Fields, Nothing, Nothing)

            If primaryID <> -1 Then
                Dim objPrimary As New Primary
                objPrimary.LoadRecord(primaryID)
                primaryCollection.Add(objPrimary)
            End If
            Return status

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "Assignment.LoadRecord: System was unable to complete the operation", "ERROR IN Assignment.LoadRecord")
                MsgBox("Error Looking up record for given assignment number" & assignmentID & vbCrLf & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR LOADING DATA")
            End If
            Return False

        Finally
        End Try
    End Function
    ''' <summary>
    ''' Fills docCollection with the documents of this assignment and, when UpdateOf is given, also
    ''' with those of the assignment whose RequestNumber equals UpdateOf, both in the same
    ''' collection.
    ''' </summary>
    Public Function LoadDocs(ByVal AssignmentID As Long, Optional ByVal UpdateOf As String = "")
        docCollection = New Collection

        Dim UpdateOfID As Long = 0
        ' Backslashes and single quotes are doubled before the value goes inside the string
        ' literal; a result of 0 skips the second load.
        If UpdateOf <> "" Then UpdateOfID = modGV.cnn.SelectScalar("Select AssignmentID From tbCompletions_Assignments Where RequestNumber = '" & Replace(Replace(UpdateOf, "\", "\\"), "'", "''") & "'", True, False)

        '// Subclasses

        If UserCategoryID = UserCategoryType.Locator Then
            ' Locators read documents through the default connection (Nothing); all other users go
            ' through modGV.cnnDocConnection.
            LoadSubCollection(AssignmentID, "tbCompletions_Documents", "AssignmentID", "DocumentID", "SupplementalDocument", docCollection, Nothing, Nothing)
            If UpdateOf <> "" And UpdateOfID <> 0 Then
                LoadSubCollection(UpdateOfID, "tbCompletions_Documents", "AssignmentID", "DocumentID", "SupplementalDocument", docCollection, Nothing, Nothing)
            End If
        Else
            LoadSubCollection(AssignmentID, "tbCompletions_Documents", "AssignmentID", "DocumentID", "SupplementalDocument", docCollection, modGV.cnnDocConnection, Nothing)
            If UpdateOf <> "" And UpdateOfID <> 0 Then
                LoadSubCollection(UpdateOfID, "tbCompletions_Documents", "AssignmentID", "DocumentID", "SupplementalDocument", docCollection, modGV.cnnDocConnection, Nothing)
            End If
        End If

    End Function
    ''' <summary>
    ''' Loads the fields and the primaries filed under the assignment; the query matches the two-ID
    ''' overload's except that it has no sub-status join and no ExcavatorCity column.
    ''' </summary>
    Public Overloads Overrides Function LoadRecord(ByVal AssignmentID As Integer, Optional ByRef data As DataSet = Nothing) As Boolean
        Try
            '// Make sure the "Fields" Collection is empty
            Fields = New Collection
            primaryCollection = New Collection
            docCollection = New Collection
            Dim sql As String = _
                " SELECT tbCompletions_Assignments.AssignmentID AS ID, tbCompletions_Assignments.*, " & _
                " tbAdmin_LocateStatus.LocateStatusDesc, " & _
                " tbAdmin_CallType.CallTypeDesc, tbAdmin_LocateType.LocateTypeDesc, " & _
                " tbAdmin_RequesterType.RequesterTypeDesc, tbAdmin_SubRegionsList.SubRegionDesc, " & _
                " tbAdmin_Excavators.ExcavatorName,tbAdmin_Excavators.ExcavatorAddress " & _
                " FROM (((tbAdmin_RequesterType INNER JOIN (tbAdmin_LocateType INNER JOIN (tbAdmin_LocateStatus INNER JOIN tbCompletions_Assignments ON tbAdmin_LocateStatus.LocateStatusID = tbCompletions_Assignments.LocateStatusID) ON tbAdmin_LocateType.LocateTypeID = tbCompletions_Assignments.LocateTypeID) ON tbAdmin_RequesterType.RequesterTypeID = tbCompletions_Assignments.RequesterTypeID) INNER JOIN tbAdmin_CallType ON tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID) INNER JOIN tbAdmin_SubRegionsList ON tbCompletions_Assignments.SubRegionID = tbAdmin_SubRegionsList.SubRegionID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID "

            Dim status As Boolean = LoadFieldColectionFromSQL(AssignmentID, sql, "AssignmentID", Fields, Nothing, Nothing)

            ' VB And evaluates both sides, so primaries load even when the field load failed; the
            ' result is True only if both succeed.
            status = status And LoadSubCollection(AssignmentID, "tbCompletions_Primary", "AssignmentID", "PrimaryID", "Primary", primaryCollection, Nothing, Nothing)

            Return status
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "Assignment.LoadRecord: System was unable to complete the operation", "ERROR IN Assignment.LoadRecord")
                MsgBox("Error Looking up record for given assignment number" & AssignmentID & vbCrLf & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR LOADING DATA")
            End If
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Writes the assignment fields only when UPDATED is set, then always saves the primaries. The
    ''' value returned is False if either save fails.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Try
            Dim status As Boolean = True
            '// Are there any normal field values to update?
            If GetFieldValue("UPDATED") Then status = UpdateFieldColectionFromTable("tbCompletions_Assignments", "AssignmentID", Fields)

            '// Update the subclass collection
            status = UpdateSubCollection(primaryCollection) And status
            Return status

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "Assignment.Update: System was unable to complete the operation", "ERROR IN Assignment.Update")
            End If
            ' Any exception, including one from saving primaries, gives False even when the fields
            ' were already written.
            Return False
        Finally
        End Try
    End Function
End Class
