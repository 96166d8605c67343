' Pulls extra data from the server connection into the local program: report files, e-mail rows
' and documents from earlier tickets. Each server query returns a DBResult; an errorCode of 1
' makes the method return quietly, and any other failure is thrown. Every method catches its own
' exceptions and reports them only when the debug mode is reportError. SyncReports refreshes the
' local Reports folder and AdvancedData. The two private methods copy server rows into the local
' cnn database for assignments picked by a SQL condition the caller supplies.
Imports VelviDex
Imports VelviDex.CodeConstructionTools

Partial Module modUpload
	Public Sub SyncReports()
		Try
			Dim FilePath As String
			Dim dtReports As New DataTable
			Dim strSQL As String = " WHERE ID IN ("
			Dim read As DBResult

			Dim bChanged As Boolean = False

			read = cnnServerConnection.SelectTable("Select ID, LastChanged, FileName from tbReports_Advanced")

			If read.success = False Then
				If read.errorCode = 1 Then Exit Sub
				Throw New Exception(read.errorMessage)
			End If

			dtReports = CType(read.result, DataTable)

			' A report is requested when its local copy is missing or older than the server's
			' LastChanged, and the ID list grows as "3, 7, " until it is trimmed later.
			For Each r As DataRow In dtReports.Rows
				FilePath = Application.StartupPath & "\Reports\" & r.Item("FileName")
				' Swaps the last three characters of the stored name for rpt, so a stored name
				' such as Sales.abc is looked up as Reports\Sales.rpt.
				FilePath = FilePath.Remove(FilePath.Length - 3, 3)
				FilePath &= "rpt"

				If IO.File.Exists(FilePath) Then
					If r.Item("LastChanged") > IO.File.GetLastWriteTime(FilePath) Then
						strSQL += r.Item("ID") & ", "
						bChanged = True
					End If
				Else
					strSQL += r.Item("ID") & ", "
					bChanged = True
				End If
			Next

			If bChanged Then
				' Drops the trailing comma and space and closes the list, so " WHERE ID IN (3, 7,
				' " becomes " WHERE ID IN (3, 7)"; this runs only after at least one ID was added.
				strSQL = strSQL.Remove(strSQL.Length - 2, 2)
				strSQL += ")"
				dtReports = New DataTable
				read = cnnServerConnection.SelectTable("Select ID, FileName, ReportFile from tbReports_Advanced" & strSQL, read.success)

				If read.success = False Then
					If read.errorCode = 1 Then Exit Sub
					Throw New Exception(read.errorMessage)
				End If

				dtReports = CType(read.result, DataTable)

				For Each r As DataRow In dtReports.Rows
					Dim fileData As Byte() = r.Item("ReportFile")
					' Nothing converts to 0 for an Integer, so rows with an empty ReportFile are
					' skipped.
					If fileData.Length <> Nothing Then

						' The archive is written under its FileName relative to the current
						' directory, unpacked into the Reports folder, then deleted, which leaves
						' only the extracted files.
						IO.File.WriteAllBytes(r.Item("FileName"), fileData)
						ExtractArchive(r.Item("FileName"), Application.StartupPath & "\Reports")
						IO.File.Delete(r.Item("FileName"))

					End If
				Next
			Else
				strSQL = ""
			End If

			' AdvancedData is rebuilt on every call, whether or not any report file changed.
			AdvancedData = New DataTable

			read = cnnServerConnection.SelectTable("Select Name, ButtonName, Description from tbReports_Advanced", read.success)

			If read.success = False Then
				If read.errorCode = 1 Then Exit Sub
				Throw New Exception(read.errorMessage)
			End If

			AdvancedData = CType(read.result, DataTable)

		Catch ex As Exception
			If GetDebugMode() = DebugModeTypes.reportError Then
				ReportError(ex, "SyncReports: System was unable to complete the operation", "ERROR IN SyncReports")
			Else
				'No Frontend
			End If
		Finally

		End Try
	End Sub

	Private Sub modUpload_GetEmails(Assignments As String)
		Try
			Dim sql As String
			Dim count As Integer
			' Checks SQLite's catalog, so the copy happens only when the local Emails table
			' exists.
			sql = "SELECT count(*) FROM sqlite_master WHERE type='table' AND name='Emails'"
			count = cnn.SelectScalar(sql)
			If count = 1 Then
				sql = "PRAGMA table_info(Emails);"
				Dim fields As DataTable = cnn.SelectTable(sql)
				' Server rows are inserted only when the local Emails table has exactly seven
				' columns.
				If fields.Rows.Count = 7 Then
					' The caller's Assignments fragment must open the parenthesis that this
					' trailing ")" closes.
					fields = cnn.SelectTable("Select AssignmentID, RequestNumber From tbCompletions_Assignments Where " & Assignments & ")")
					If fields.Rows.Count = 0 Then
						Exit Sub
					End If
					Dim requestNumber As String = "Where RequestNumber in ("
					For Each dr As DataRow In fields.Rows
						' A RequestNumber of 0 is left out of the server query.
						If dr.Item("RequestNumber") <> 0 Then
							requestNumber = requestNumber & dr.Item("RequestNumber") & ","
						Else
							Dim OldAssignmentID As String = String.Empty
						End If
					Next
					' If every RequestNumber was 0, the clause is still "Where RequestNumber in ("
					' and nothing is fetched.
					If requestNumber.EndsWith("(") Then
						Exit Sub
					End If
					' Replaces the final comma with ")", so "in (12,15," becomes "in (12,15)".
					requestNumber = requestNumber.Substring(0, requestNumber.Length - 1) & ")"

					Dim read = cnnServerConnection.SelectTable("Select * From Emails " & requestNumber)
					If read.success = False Then
						If read.errorCode = 1 Then Exit Sub
						Throw New Exception(read.errorMessage)
					End If
					fields = CType(read.result, DataTable)
					For Each dr As DataRow In fields.Rows
						cnn.InsertRow(dr, "Emails")
					Next
				End If
			End If
		Catch ex As Exception
			If GetDebugMode() = DebugModeTypes.reportError Then
				ReportError(ex, "modUpload_GetEmails: System was unable to complete the operation", "ERROR IN modUpload_GetEmails")
			Else
				'No Frontend
			End If
		Finally
		End Try
	End Sub

	''' <summary>
	''' Copies documents from tickets that local assignments update. UpdateOf holds a server
	''' RequestNumber, the server assignments with that number are looked up, and their documents
	''' are inserted locally under the local AssignmentID.
	''' </summary>
	Private Sub modUpload_GetUpdateOfDocumentID(Assignments As String)
		Try
			Dim dtPrimary As DataTable
			Dim dtAssignment As DataTable
			Dim LocalAssignmentOf As New Dictionary(Of Int64, Int64)
			Dim ListOfAssignments As String = "Where AssignmentID in ("
			dtPrimary = cnn.SelectTable("Select AssignmentID, UpdateOf, UtilityID From tbCompletions_Assignments " & _
										"Join tbCompletions_Primary Using (AssignmentID) Join tbCompletions_AuxiliaryDetails using (PrimaryID) Where UpdateOf <> '' AND " & Assignments & ")")

			If dtPrimary.Rows.Count = 0 Then
				Exit Sub
			End If

			For Each drPrimary As DataRow In dtPrimary.Rows
				Dim read = cnnServerConnection.SelectTable("Select AssignmentID From tbCompletions_Assignments where RequestNumber = " & drPrimary("UpdateOf"))
				If read.success = False Then
					If read.errorCode = 1 Then Exit Sub
					Throw New Exception(read.errorMessage)
				End If
				dtAssignment = CType(read.result, DataTable)
				For Each dr As DataRow In dtAssignment.Rows
					' Each server AssignmentID is mapped only once, so when two local assignments
					' update the same request, the first one read receives the documents.
					If Not LocalAssignmentOf.ContainsKey(dr("AssignmentID")) Then
						LocalAssignmentOf.Add(dr("AssignmentID"), drPrimary("AssignmentID"))
						ListOfAssignments = ListOfAssignments & dr("AssignmentID") & ","
					End If
				Next
			Next
			If LocalAssignmentOf.Count > 0 Then
				ListOfAssignments = ListOfAssignments.Substring(0, ListOfAssignments.Length - 1) & ")"
				Dim sql As String = "select DocumentId, AssignmentID, CreationDate, Description, FileName, DocumentTypeID, RequestNumber, bFieldAdded,isSendable from tbCompletions_Documents " & ListOfAssignments
				' Documents are read through the separate document connection, keyed by the server
				' assignment IDs.
				Dim dtDocuments As DataTable = cnnDocConnection.SelectTable(sql)
				If Not IsNothing(dtDocuments) Then
					For Each dr As DataRow In dtDocuments.Rows
						dr("Description") = "Document From Previous Ticket"
						' Points each document at the local assignment that updates its ticket
						' before the row is inserted.
						dr("AssignmentID") = LocalAssignmentOf(dr("AssignmentID"))
						dr("DocumentTypeID") = SupplementalDocType.OldDocument
						cnn.InsertRow(dr, "tbCompletions_Documents")
					Next
				End If
			End If
		Catch ex As Exception
			If GetDebugMode() = DebugModeTypes.reportError Then
				ReportError(ex, "modUpload_GetUpdateOfDocumentID: System was unable to complete the operation", "ERROR IN modUpload_GetUpdateOfDocumentID")
			Else
				'No Frontend
			End If
		Finally

		End Try
	End Sub

End Module
