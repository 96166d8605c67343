' Builds the text and station-code lists used when a locate ticket is completed, and exports the
' completion PDFs that carry that text. Each helper walks Primary.auxiliaryDetailsCollection one
' utility at a time. For each utility it reads that utility's LSP settings through
' cnnServerConnection by UtilityID, then checks the utility's billings against either the LSP's
' BillingCategoryID or its comma-separated ClearIDs. GetClearMessage joins FindUtilityNamestoClear
' and GenerateSendtoLSPMessage into one string. The two PDF subs write a message into the first
' row of the report data, export it, check that the file exists, and register it as a supplemental
' document. Every helper with a Try reports errors only when GetDebugMode is reportError and
' otherwise fails quietly with an empty or default result.
Imports System.IO
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports ComponentGo.Calendars
Imports VelviDex.CodeConstructionTools
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Partial Friend Class frmCompletions
	Inherits System.Windows.Forms.Form
#Region "clear Message Generator"
#Region "GetClearMessage"
	''' <summary>
	''' Returns the "cleared" part followed by the "waiting on LSP" part. If FindUtilityNamestoClear
	''' fails it returns Nothing, so reading Count throws and the Catch returns String.Empty.
	''' </summary>
	Private Function GetClearMessage() As String
		Try
			Dim utilitiesToClear As Collection = FindUtilityNamestoClear()
			' If there are utilities to clear then add this portion of the message
			Dim ClearMessage As String = String.Empty
			' Example: the names Gas and Water build "Gas and Water and ". Cutting the last 4
			' characters leaves "Gas and Water ", and appending " - CLEAR. " gives "Gas and Water
			' - CLEAR. ".
			If utilitiesToClear.Count <> 0 Then
				For Each value As String In utilitiesToClear
					ClearMessage &= value & " and "
				Next
				' Cuts only "and " and keeps the space before it, which is why a double space
				' shows up before the dash.
				ClearMessage = ClearMessage.Substring(0, ClearMessage.Length - 4)
				ClearMessage &= " - CLEAR. "
			End If

			' Add the message about utilities still waiting on the LSP
			ClearMessage &= " " & GenerateSendtoLSPMessage()
			Return ClearMessage

		Catch ex As Exception
			If GetDebugMode() = DebugModeTypes.reportError Then
				ReportError(ex, "GetClearMessage: System was unable to complete the operation", "ERROR IN GetClearMessage")
			End If
			Return String.Empty
		Finally
		End Try
	End Function
	''' <summary>
	''' Adds a "please wait" sentence for each utility whose only billings with a positive value are
	''' in its LSP's BillingCategoryID. It uses the same test as FindStationCodestoSend.
	''' </summary>
	Private Function GenerateSendtoLSPMessage() As String
		Dim _message As String
		Try
			For Each det As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
				Dim UtilityID As Integer = CType(det.GetFieldValue("UtilityID"), Integer)

				Dim billingsCol As Collection = det.billingCollection
				Dim utilityName As String = String.Empty
				' The utility name comes from cnn, while the LSP settings below come from
				' cnnServerConnection.
				utilityName = CType(cnn.SelectScalar("Select UtilityName from tbAdmin_Utilities where UtilityID = " & UtilityID, True, False), String)
				Dim queryString As String = "Select BillingCategoryID,Name from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where UtilityID=" & UtilityID
				Dim dt As DataTable = CType(cnnServerConnection.SelectTable(queryString, True, False), DataTable)

				Dim BillingCategoryID As Integer
				Dim LSPName As String
				' Only the first returned row is used. With no row, or a null category, the
				' category falls back to 0.
				If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)("BillingCategoryID")) Then
					BillingCategoryID = CType(dt.Rows(0)("BillingCategoryID"), Integer)
					LSPName = CType(dt.Rows(0)("Name"), String)
				Else
					BillingCategoryID = 0
				End If
				Dim numberOfBillingsToSend As Integer = 0
				' Counts billings outside the LSP category that have a positive value; any such
				' billing stops the message for this utility. Example: category 7 with billings
				' (7, value 1) and (3, value 0) gives a count of 0, because the category-3 billing
				' has no value.
				For Each bill As Billing In billingsCol
					If bill.getBillingCategoryID <> BillingCategoryID AndAlso bill.getValue > 0 Then
						numberOfBillingsToSend += 1
					End If
				Next
				For Each bill As Billing In billingsCol
					' The sentence is appended once per billing in the LSP category, so two such
					' billings repeat it.
					If bill.getBillingCategoryID = BillingCategoryID And numberOfBillingsToSend = 0 Then
						_message &= vbNewLine & vbNewLine & " Please wait for " & LSPName & " to complete locates for " & utilityName & "."
					End If
				Next
			Next
			' Stays Nothing when no sentence was added; the & in GetClearMessage treats Nothing as
			' an empty string.
			Return _message
		Catch ex As Exception
			If GetDebugMode() = DebugModeTypes.reportError Then
				ReportError(ex, "FindUtilityNamestoSend: System was unable to complete the operation", "ERROR IN FindUtilityNamestoSend")
			End If
			Return Nothing
		Finally
		End Try
	End Function
#End Region
#Region "Find Which Utilities to CLEAR on LSP"
	''' <summary>
	''' Uses the same qualifying rule as GenerateSendtoLSPMessage, but collects the utility's
	''' polygon code instead of building text.
	''' </summary>
	Private Function FindStationCodestoSend(Optional ByVal SteelOnly As Boolean = False) As Collection
		Try

			Dim PolygonCodes As New Collection
			For Each det As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
				Dim UtilityID As Integer = CType(det.GetFieldValue("UtilityID"), Integer)
				Dim billingsCol As Collection = det.billingCollection
				Dim utilityName As String = String.Empty
				utilityName = CType(cnn.SelectScalar("Select UtilityDesc from tbAdmin_Utilities where UtilityID = " & UtilityID, True, False), String)
				Dim queryString As String = "Select BillingCategoryID from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where UtilityID=" & UtilityID
				Dim dt As DataTable = CType(cnnServerConnection.SelectTable(queryString, True, False), DataTable)
				Dim BillingCategoryID As Integer
				If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)("BillingCategoryID")) Then
					BillingCategoryID = CType(dt.Rows(0)("BillingCategoryID"), Integer)
				Else
					BillingCategoryID = 0
				End If
				Dim numberOfBillingsToSend As Integer = 0
				For Each bill As Billing In billingsCol
					If bill.getBillingCategoryID <> BillingCategoryID AndAlso bill.getValue > 0 Then
						numberOfBillingsToSend += 1
					End If
				Next

				For Each bill As Billing In billingsCol
					If bill.getBillingCategoryID = BillingCategoryID And numberOfBillingsToSend = 0 Then
						' SelectScalar returns the first non-PRIVATE polygon code found for the
						' utility.
						Dim LSPquery As String = "SELECT PolygonCode FROM `tbAdmin_UtilityPolygons` WHERE PolygonCode <> 'PRIVATE' and UtilityID=" & UtilityID
						Dim PolygonCode As String = CType(cnnServerConnection.SelectScalar(LSPquery, True, False), String)
						' Collection keys must be unique, so Contains is checked first to keep
						' each code once.
						If Not PolygonCodes.Contains(PolygonCode) Then
							PolygonCodes.Add(Item:=PolygonCode, Key:=PolygonCode)
						End If
					End If
				Next
			Next
			Return PolygonCodes
		Catch ex As Exception
			If GetDebugMode() = DebugModeTypes.reportError Then
				ReportError(ex, "FindStationCodestoSend: System was unable to complete the operation", "ERROR IN FindStationCodestoSend")
			End If
			Return Nothing
		Finally
		End Try
	End Function

	''' <summary>
	''' Returns False as soon as a utility has no billing that is either in its LSP category or has
	''' a zero value. An empty billing collection also counts as having none. With no details at all
	''' it returns True.
	''' </summary>
	Private Function isOkaytoSendToLSP() As Boolean
		Try
			For Each det As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
				Dim UtilityID As Integer = CType(det.GetFieldValue("UtilityID"), Integer)
				Dim queryString As String = "Select BillingCategoryID from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where UtilityID=" & UtilityID
				Dim dt As DataTable = CType(cnnServerConnection.SelectTable(queryString, True, False), DataTable)

				Dim BillingCategoryID As Integer
				If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)("BillingCategoryID")) Then
					BillingCategoryID = CType(dt.Rows(0)("BillingCategoryID"), Integer)
				Else
					BillingCategoryID = 0
				End If
				Dim containsUtilityBilling As Boolean = False
				For Each bill As Billing In det.billingCollection
					' The Else branch runs when the category matches or the value is 0. Example:
					' with category 7, a billing (3, value 0) sets the flag, and so does (7, value
					' 5).
					If Not (bill.getBillingCategoryID = BillingCategoryID) And Not (bill.getValue = 0) Then
					Else
						containsUtilityBilling = True
					End If
				Next
				If containsUtilityBilling = False Then
					Return False
				End If
			Next
			Return True
		Catch ex As Exception
			' There is no Return in the Catch, so the function ends with its default of False.
			If GetDebugMode() = DebugModeTypes.reportError Then
				ReportError(ex, "isOkaytoSendToLSP: System was unable to complete the operation", "ERROR IN isOkaytoSendToLSP")
			End If
		Finally
		End Try
	End Function

	''' <summary>
	''' Collects the name of each utility that has a billing with value exactly 1 whose category is
	''' listed in the LSP's ClearIDs.
	''' </summary>
	Private Function FindUtilityNamestoClear() As Collection
		Try

			Dim UtilityNames As New Collection
			For Each det As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
				Dim UtilityID As Integer = CType(det.GetFieldValue("UtilityID"), Integer)
				Dim billingsCol As Collection = det.billingCollection
				Dim utilityName As String = String.Empty
				utilityName = CType(cnn.SelectScalar("Select UtilityName from tbAdmin_Utilities where UtilityID = " & UtilityID, True, False), String)

				Dim queryString As String = "Select ClearIDs,PolygonCode from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where UtilityID=" & UtilityID
				Dim dt As DataTable = CType(cnnServerConnection.SelectTable(queryString, True, False), DataTable)

				Dim ClearIDCollection As New Collection


				' ClearIDs is stored as a comma-separated string. Each piece becomes both the item
				' and the key, with no trimming, so a piece like " 4" will not match category 4. A
				' repeated ID makes Add throw and sends control to the Catch.
				If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)("ClearIDs")) Then
					Dim ClearIDs As String = dt.Rows(0)("ClearIDs").ToString
					For Each ClearID As String In ClearIDs.Split(","c)
						ClearIDCollection.Add(ClearID, ClearID)
					Next
				End If

				For Each bill As Billing In billingsCol
					' Contains takes a string key, so the integer category is converted to text
					' before the lookup.
					If ClearIDCollection.Contains(bill.getBillingCategoryID) And bill.getValue = 1 Then
						' The name is the key, so adding the same utility name a second time
						' throws and the whole result becomes Nothing.
						UtilityNames.Add(Item:=utilityName, Key:=utilityName)
					End If
				Next
			Next
			Return UtilityNames
		Catch ex As Exception
			If GetDebugMode() = DebugModeTypes.reportError Then
				ReportError(ex, "FindUtilityNamestoClear: System was unable to complete the operation", "ERROR IN FindUtilityNamestoClear")
			End If
			Return Nothing
		Finally
		End Try
	End Function

	''' <summary>
	''' Returns the polygon code of each utility that has a cleared billing. ClearedBillingITem lets
	''' a caller also count one billing category as cleared regardless of its ClearIDs entry or
	''' value. The default of -1 only matches a category of -1.
	''' </summary>
	Private Function FindStationCodestoClear(Optional ByVal ClearedBillingITem As Integer = -1) As Collection
		Try

			Dim PolygonCodes As New Collection
			For Each det As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
				Dim UtilityID As Integer = CType(det.GetFieldValue("UtilityID"), Integer)
				Dim billingsCol As Collection = det.billingCollection
				Dim queryString As String = "Select ClearIDs,PolygonCode from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where UtilityID=" & UtilityID
				Dim dt As DataTable = CType(cnnServerConnection.SelectTable(queryString, True, False), DataTable)

				Dim ClearIDCollection As New Collection
				Dim PolygonCode As String
				' The polygon code and ClearIDs come from the same first row and are read
				' independently, since either may be null.
				If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
					If Not IsDBNull(dt.Rows(0)("PolygonCode")) Then
						PolygonCode = dt.Rows(0)("PolygonCode")
					End If
					If Not IsDBNull(dt.Rows(0)("ClearIDs")) Then
						Dim ClearIDs As String = dt.Rows(0)("ClearIDs").ToString
						For Each ClearID As String In ClearIDs.Split(","c)
							ClearIDCollection.Add(ClearID, ClearID)
						Next
					End If
				End If
				If Not IsNothing(PolygonCode) Then
					For Each bill As Billing In billingsCol
						' And binds tighter than Or, so this reads (listed in ClearIDs and value
						' 1) or (category equals ClearedBillingITem). Example: with
						' ClearedBillingITem 9, a billing (9, value 0) still adds the code.
						If ClearIDCollection.Contains(bill.getBillingCategoryID) And bill.getValue = 1 Or bill.getBillingCategoryID = ClearedBillingITem Then
							If Not PolygonCodes.Contains(PolygonCode) Then
								PolygonCodes.Add(Item:=PolygonCode, Key:=PolygonCode)
							End If
						End If
					Next
				End If

			Next
			Return PolygonCodes
		Catch ex As Exception
			If GetDebugMode() = DebugModeTypes.reportError Then
				ReportError(ex, "FindStationCodestoClear: System was unable to complete the operation", "ERROR IN FindStationCodestoClear")
			End If
			Return Nothing
		Finally
		End Try
	End Function
	''' <summary>
	''' Lists every polygon code recorded for the current assignment, not only those of cleared
	''' utilities.
	''' </summary>
	Private Function FindAllStationCodesToCancel(Optional ByVal excludeSteel As Boolean = False) As Collection
		Try

			Dim tblAssignments As DataTable = Nothing
			Dim AssignmentList As New Collection
			'Findout Polygon Codes
			Dim AssignmentsQuery As String = "Select PolygonCode from tbCompletions_AssignmentPolygons where AssignmentID=" & Assignment.GetFieldValue("AssignmentID")
			' This call's return is treated as a DBResult whose result member holds the DataTable.
			Dim s As VelviDex.DBResult = cnnServerConnection.SelectTable(AssignmentsQuery, True, False)
			tblAssignments = CType(s.result, DataTable)
			For Each rw As DataRow In tblAssignments.Rows
				' With excludeSteel set, rows with this single fixed code are skipped. Duplicate
				' codes in the table would make Add throw, and the Catch would return Nothing.
				If excludeSteel = True And rw.Item("PolygonCode") = "GSBY03" Then
				Else
					AssignmentList.Add(Item:=rw.Item("PolygonCode"), Key:=rw.Item("PolygonCode"))
				End If
			Next
			Return AssignmentList
		Catch ex As Exception
			If GetDebugMode() = DebugModeTypes.reportError Then
				ReportError(ex, "FindStationCodesToCancel: System was unable to complete the operation", "ERROR IN FindStationCodesToCancel")
			End If
			Return Nothing
		Finally
		End Try
	End Function

	''' <summary>
	''' Produces the completion PDF using report type 5, with clearMessage placed in the report's
	''' ClearMessage field.
	''' </summary>
	Private Sub GeneratePDFWithClearMessage(ByVal oldStatus As Integer, Optional ByVal clearMessage As String = "")
		' CreateDirectory does nothing if the folder already exists, so repeated completions reuse
		' the per-assignment folder.
		Directory.CreateDirectory(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\")
		Dim cryRpt As New ReportDocument
		cryRpt.Load(Application.StartupPath & "\Reports\" & GetDrawingFileName(5))
		Dim newFileName As String
		Dim dt As Custom.DataTable = PreparePrimaryDrawingsForViewingNew(cryRpt)
		' When no report data can be prepared, the completion is undone. The completing locator is
		' cleared, the status is restored to oldStatus and the date text is emptied before the
		' user is told.
		If IsNothing(dt) Then
			Primary.SetFieldValue("CompletingLocatorID", "")
			Assignment.SetFieldValue("LocateStatusID", oldStatus)
			DateCompleted.Text = ""
			MsgBox("Due to an report generation error the system is unable to complete " & vbNewLine & "this ticket. Please contact your support personnel for " & vbNewLine & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
			Exit Sub
		End If
		If Not IsNothing(dt) Then
			' Example: AssignmentID 120 and PrimaryID 45 give "120_45.pdf". Exporting again for
			' the same ticket writes to the same path.
			newFileName = Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & ".pdf"
			Assignment.SetFieldValue("PrimaryReportTypeID", 5)
			' The report's data must have a ClearMessage column; only the first row receives the
			' text.
			dt(0)("ClearMessage") = clearMessage
			cryRpt.SetDataSource(CType(dt, Data.DataTable))
			cryRpt.ExportToDisk(ExportFormatType.PortableDocFormat, Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & newFileName)
			cryRpt.Close()
			' The file's existence is checked after export before the document is registered.
			If File.Exists(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & newFileName) Then
			Else
				MsgBox("Due to an report generation error the system is unable to complete " & vbNewLine & "this ticket. Please contact your support personnel for " & vbNewLine & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
				Exit Sub
			End If
			' Locators record the document in a local table; other users send the file to the
			' server.
			If UserCategoryID = EnumUserCategoryID.Locator Then
				AddSupplementalDocumentToLocalTable(CInt(Assignment.GetFieldValue("AssignmentID")), newFileName, "Completed Locate Document", True, SupplementalDocumentTypes.CompletionLocateDocument)
			Else
				AddSupplementalDocumentToSever(newFileName, Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & newFileName, True, "Completed Document", SupplementalDocumentTypes.CompletionLocateDocument)
			End If
		Else
			Throw New ApplicationException
		End If
	End Sub
	''' <summary>
	''' Produces the sent-to-LSP PDF from report type 18, with Message placed in the report's
	''' Message field. It otherwise follows the same steps as GeneratePDFWithClearMessage.
	''' </summary>
	Private Sub GeneratePDFSentToLSP(ByVal oldStatus As Integer, ByVal Message As String)
		' When PromptExpiration is 1, the expiration prompt is shown before any report work starts.
		If Settings.ContainsKey(SettingType.PromptExpiration) AndAlso Settings.Item(SettingType.PromptExpiration) = 1 Then
			ExpirationPrompt()
		End If

		Directory.CreateDirectory(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\")
		Dim cryRpt As ReportDocument
		Dim newFileName As String
		Dim dt As New DataTable
		cryRpt = New ReportDocument
		cryRpt.Load(Application.StartupPath & "\Reports\" & GetDrawingFileName(18))
		dt = PreparePrimaryDrawingsForViewingNew(cryRpt)
		' This write is guarded because dt is only known to be non-Nothing after the check below.
		If Not IsNothing(dt) Then dt.Rows(0)("Message") = Message
		If IsNothing(dt) Then
			Primary.SetFieldValue("CompletingLocatorID", "")
			Assignment.SetFieldValue("LocateStatusID", oldStatus)
			DateCompleted.Text = ""
			MsgBox("Due to an report generation error the system is unable to complete " & vbNewLine & "this ticket. Please contact your support personnel for " & vbNewLine & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
			Exit Sub
		End If
		If Not IsNothing(dt) Then
			' The "_pri" suffix keeps this file apart from the one written by
			' GeneratePDFWithClearMessage in the same folder. Both still set PrimaryReportTypeID
			' to 5.
			newFileName = Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & "_pri.pdf"
			Assignment.SetFieldValue("PrimaryReportTypeID", 5)
			cryRpt.SetDataSource(dt)
			cryRpt.ExportToDisk(ExportFormatType.PortableDocFormat, Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & newFileName)
			cryRpt.Close()
			If File.Exists(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & newFileName) Then
			Else
				MsgBox("Due to an report generation error the system is unable to complete " & vbNewLine & "this ticket. Please contact your support personnel for " & vbNewLine & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
				Exit Sub
			End If
			If UserCategoryID = EnumUserCategoryID.Locator Then
				AddSupplementalDocumentToLocalTable(CInt(Assignment.GetFieldValue("AssignmentID")), newFileName, "Completed Locate Document", True, SupplementalDocumentTypes.CompletionLocateDocument)
			Else
				AddSupplementalDocumentToSever(newFileName, Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & newFileName, True, "Completed Document", SupplementalDocumentTypes.CompletionLocateDocument)
			End If
		Else
			Throw New ApplicationException
		End If

	End Sub
#End Region

#End Region

End Class
