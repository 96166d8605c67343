' Builds and formats the data grids on the completions form, and also drives a numeric keypad and
' two time-stamp buttons. The Populate functions build SQL from the form's state (filter
' checkboxes, Assignment, UserCategoryID, isShowingHiddenDocs) and return DataTables. The matching
' Setup methods then look up columns by the aliases those queries produce, so they must run after
' the table is bound. SetupDetailDataGrid rebuilds a category/subcategory grid from scratch. For
' the common grid it also rearranges the surrounding controls once, guarded by the shared
' commonAndPrimaryGridsSwitched flag.
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports ComponentGo
Imports VelviDex


Partial Friend Class frmCompletions
	Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    Public WithEvents txtManagerArea As System.Windows.Forms.TextBox
#Region "Upgrade Support "
	Public Shared Property DefInstance() As frmCompletions
		Get
			' A new form is created when none exists or the cached one was disposed, so closing
			' the form and asking again gives a fresh instance.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag is True only while the constructor runs inside this getter.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmCompletions()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmCompletions)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
#End Region
	Private WithEvents bmb As System.Windows.Forms.BindingManagerBase

	Private Sub cmdKeyPad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' The button index comes from the control name after the "_cmdKeyPad_" prefix (11
		' characters), so "_cmdKeyPad_4" gives Mid(..., 12) = "4" and index 4.
		Dim index As Integer = CInt(Mid(eventSender.Name, Len("_cmdKeyPad_") + 1))
		Select Case index
			' Indexes 0 to 8 are the digit keys 1 to 9, so index 4 appends "5".
			Case 0, 1, 2, 3, 4, 5, 6, 7, 8
				' A lone "0" is replaced rather than appended to, so pressing index 2 on "0" gives
				' "3", not "03".
				If txtKeyPadResult.Text = "0" Then
					txtKeyPadResult.Text = index + 1
				Else
					txtKeyPadResult.Text = txtKeyPadResult.Text & (index + 1)
				End If
			' Index 9 is the zero key; it is ignored on a lone "0" so the display never reads
			' "00".
			Case 9
				If txtKeyPadResult.Text <> "0" Then
					txtKeyPadResult.Text = txtKeyPadResult.Text & "0"
				End If
			Case 10
				' A decimal point is added only if the text has none yet.
				If InStr(1, txtKeyPadResult.Text, ".") = 0 Then
					txtKeyPadResult.Text = txtKeyPadResult.Text & "."
				End If
			Case 11
				' Val parses the leading number, so "12.5" becomes "-12.5", and text Val cannot
				' parse becomes "0".
				txtKeyPadResult.Text = -Val(txtKeyPadResult.Text)
			Case 12
				txtKeyPadResult.Text = "0"
			' Backspace removes the last character but leaves a lone "0" alone; "7" becomes an
			' empty string, and the next digit is then appended to it.
			Case 13
				If Len(txtKeyPadResult.Text & "") > 0 Then
					If txtKeyPadResult.Text <> "0" Then
						txtKeyPadResult.Text = Mid(txtKeyPadResult.Text, 1, Len(txtKeyPadResult.Text) - 1)
					End If
				End If
		End Select
	End Sub

	Private Sub cmdRecordTimeIn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' Stores the current date and time as text in the local culture's format.
		TimeIn.Text = Now
	End Sub
	Private Sub cmdRecordTimeOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		TimeOut.Text = Now
	End Sub

	Private Sub SetupAutologGrid()
		Dim col As DataGridViewColumn
		Try
			For Each col In dgvAutolog.Columns
				' The ID columns stay in the table but are hidden; only Explanation stretches to
				' fill the remaining width.
				If col.Name.Equals("AutologID") Or col.Name.Equals("RequestNumber") Then
					col.Visible = False
				ElseIf col.Name.Equals("Explanation") Then
					col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
				End If
			Next
			' Any error here, for example if the grid has no columns yet, is swallowed.
			dgvAutolog.ClearSelection()
		Catch

		End Try
	End Sub

	Private Function PopulateAutologGrid(ByRef grid As DataGridView, ByVal AssignmentID As Integer) As DataTable
		Try
			Dim i As Integer = 1
			Dim where As String = ""

			' Each checked filter adds the DescIDs it excludes; with DownUps and Examines checked,
			' where becomes "21, 22, 19".
			If cbAutologFilterDownUps.Checked Then where = "21, 22"
			If cbAutologFilterExamines.Checked Then
				If where <> "" Then
					where += ", 19"
				Else
					where = "19"
				End If
			End If
			If cbAutologFilterTicketProtection.Checked Then
				If where <> "" Then
					where += ", 54, 55, 56, 57, 58"
				Else
					where = "54, 55, 56, 57, 58"
				End If
			End If
			If where <> "" Then
				' The clause is added only when some filter is checked, so with none checked every
				' log entry for the assignment is returned.
				where = " AND tbCompletions_Autolog.DescID Not In (" + where + ")"
			End If

			Dim concat As String = "CONCAT(tbLogin_Users.LastName, ' ', tbLogin_Users.FirstName)"
			' SQLite has no CONCAT here, so its || operator is used to build the same "Last First"
			' name.
			If TypeOf cnn Is SQLiteDB Then
				concat = "tbLogin_Users.LastName || ' ' || tbLogin_Users.FirstName"
			End If

			' The aliases (AutologID, Explanation, RequestNumber) must match the column names
			' SetupAutologGrid looks up. Rows come back newest first.
			Dim strSQL As String = "SELECT tbCompletions_Autolog.AutologID, tbCompletions_Autolog.logDate as Date, " + concat +
  " as 'Name', tbAdmin_AutologDesc.AutologDesc as 'Desc', " +
			  " tbCompletions_Autolog.Explaination as 'Explanation', tbCompletions_Assignments.RequestNumber " +
			  "FROM tbAdmin_AutologDesc INNER JOIN tbCompletions_Autolog ON tbAdmin_AutologDesc.AutologDescID = " +
			  "tbCompletions_Autolog.DescID INNER JOIN tbLogin_Users ON tbCompletions_Autolog.UserID = tbLogin_Users.UserID " +
			  " INNER JOIN tbCompletions_Assignments on tbCompletions_Assignments.AssignmentID = tbCompletions_Autolog.AssignmentID " +
			  " WHERE tbCompletions_Autolog.AssignmentID= " & AssignmentID & where & " order by logDate DESC"
			Return cnn.SelectTable(strSQL, True, False)
		Catch Ex As Exception
			Throw Ex
		Finally

		End Try
	End Function

	Private Sub SetupDocumentsGrid()
		Try
			' The ID columns are hidden but not removed, because the row loop below still reads
			' AssignmentID and DocumentTypeID.
			dgvDocuments.Columns("DocumentID").Visible = False
			dgvDocuments.Columns("AssignmentID").Visible = False
			dgvDocuments.Columns("DocumentTypeID").Visible = False
			dgvDocuments.Columns("isSendable").Visible = False
			dgvDocuments.Columns("Date").ReadOnly = True
			dgvDocuments.Columns("FileName").ReadOnly = True
			dgvDocuments.Columns("Description").ReadOnly = True
			dgvDocuments.Columns("Type").ReadOnly = True

			dgvDocuments.Columns("FileName").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
			dgvDocuments.Columns("Date").AutoSizeMode = DataGridViewAutoSizeColumnMode.None

			dgvDocuments.Columns("FileName").Width = 120
			dgvDocuments.Columns("Date").Width = 120
			dgvDocuments.Columns("Description").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

			'If updated or completely old, set to ArchivedColour
			Dim assId As Long = Assignment.GetFieldValue("AssignmentID")
			' The current cell is cleared first, because a DataGridView refuses to hide the row
			' that holds the current cell.
			dgvDocuments.CurrentCell = Nothing
			For Each row As DataGridViewRow In dgvDocuments.Rows
				' A row is coloured as archived when it belongs to a different assignment (pulled
				' in through UpdateOf) or is an old document.
				If row.Cells("AssignmentID").Value <> assId OrElse row.Cells("DocumentTypeID").Value = SupplementalDocType.OldDocument Then
					row.DefaultCellStyle.BackColor = ArchivedColour
					row.DefaultCellStyle.SelectionBackColor = ArchivedColourDark
				End If
				If Not isShowingHiddenDocs Then
					' Unless hidden documents are shown, drawings are hidden unless their file
					' name contains ".jpg"; the match is case-sensitive.
					If row.Cells("DocumentTypeID").Value = SupplementalDocType.Drawing AndAlso
					   Not row.Cells("Filename").Value.contains(".jpg") Then
						row.Visible = False
					End If
				End If
			Next

			dgvDocuments.ClearSelection()
		Catch ex As Exception
			' Errors are reported only in the reportError debug mode; otherwise they are ignored.
			If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "frmCompletions.SetupDocumentsGrid: System was unable to complete the operation", "ERROR IN frmCompletions.SetupDocumentsGrid")
		End Try

	End Sub
	Private Function PopulateSupplementalDocGrid(ByRef grid As DataGridView) As DataTable
		Try
			' The IN list always starts with the current assignment; related assignments are
			' appended to where below.
			Dim assId As Long = Assignment.GetFieldValue("AssignmentID")

			Dim where As String = ""
			' Only non-admins on an update assignment get the related-assignment lookup; admins
			' and originals see just the current assignment.
			If UserCategoryID <> UserCategories.Admin AndAlso Assignment.GetFieldValue("UpdateOf") <> "" Then
				Dim utility As String = ""
				'only include docs with the matching utility in the update, or the original
				For Each aux As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
					' Builds a comma list of the primary's utilities; IDs 3 and 5 give "3,5,",
					' trimmed below to " AND UtilityID IN (3,5) ".
					utility += aux.GetFieldValue("UtilityID") & ","
				Next

				If utility <> "" Then
					utility = " AND UtilityID IN (" & utility.Remove(utility.Length - 1, 1) & ") "
				End If

				Dim updateOf As String = Assignment.GetFieldValue("UpdateOf")
				Dim updateOfNumber As Long
				' A non-numeric UpdateOf becomes NULL, and in SQL "RequestNumber = NULL" matches
				' no rows, so no extra assignments are added.
				If Not Long.TryParse(updateOf, updateOfNumber) Then updateOf = "NULL"

				Dim result As DBResult = cnnServerConnection.SelectTable("Select AssignmentID, UtilityID From tbCompletions_Assignments Join tbCompletions_Primary Using(AssignmentID) Join tbCompletions_AuxiliaryDetails using (PrimaryID) Where RequestNumber = " _
																 & updateOf & utility & " Group by AssignmentID", True, False) 'Get all assignments with same requests number

				Dim requestTable As DataTable = result.result
				' Each match adds ", id"; with assId 100 and matches 80 and 90 the final list
				' reads "in (100, 80, 90)".
				For Each row As DataRow In requestTable.Rows 'All the assignments with the same request and utility
					where += ", " & row("AssignmentID")
				Next
			End If

			where += ")"
			Dim whereShowHidden As String = ""
			If Not isShowingHiddenDocs Then
				' Documents of type ID 7 are left out unless hidden documents are being shown.
				whereShowHidden = " And DocumentTypeID <> 7 "
			End If
			' 'OOC' only creates the Type column; the loop below overwrites it per row.
			Dim strSQL As String = "Select DocumentID, AssignmentID, CreationDate as 'Date', Description, FileName, DocumentTypeID, 'OOC' as 'Type', isSendable From tbCompletions_Documents where AssignmentID in (" & assId & where & " " & whereShowHidden & " Order By CreationDate Desc"
			Dim dt As DataTable
			'Allow the admin to see all files in all Completions
			If UserCategoryID = UserCategories.Admin Then
				' Admins read through cnn, while everyone else reads through cnnDocConnection.
				dt = cnn.SelectTable(strSQL, True, False)
			Else
				dt = cnnDocConnection.SelectTable(strSQL, True, False)
			End If

			' Send starts as a copy of isSendable, so the grid gets a Boolean column separate from
			' the hidden source flag.
			dt.Columns.Add(New DataColumn("Send", GetType(Boolean)))
			For Each dr As DataRow In dt.Rows
				dr("Send") = dr("isSendable")
			Next

			For Each dr As DataRow In dt.Rows
				' Maps each document type ID to a display label; any ID not listed becomes "Newly
				' Added".
				Select Case dr("DocumentTypeID")
					Case SupplementalDocType.OOC
						dr("Type") = "OOC"
					Case SupplementalDocType.MapDiscrepancy
						dr("Type") = "Map Discrepancy"
					Case SupplementalDocType.PDF
						dr("Type") = "PDF"
					Case SupplementalDocType.Internal
						dr("Type") = "Internal"
					Case SupplementalDocType.Drawing
						dr("Type") = "Drawing"
					Case SupplementalDocType.OldDocument
						dr("Type") = "Previous Doc"
					Case Else
						dr("Type") = "Newly Added"
				End Select
			Next
			Return dt
		Catch Ex As Exception
			Throw Ex
		Finally

		End Try
	End Function

    ''' <summary>
    ''' Returns True once the grid is rebuilt and False on any exception, leaving the grid in
    ''' whatever state it reached. categories and subCategories are parallel: subCategories(n) must
    ''' be an enumerable list for categories(n).
    ''' </summary>
    Private Function SetupDetailDataGrid(ByRef grid As DataGridView, ByRef categories As ArrayList, ByRef subCategories As ArrayList) As Boolean
        Dim category As String
        Dim subCategory As String
		Dim i As Integer

		Try
            grid.SuspendLayout()
			grid.Columns.Clear()
            grid.Rows.Clear()
            Dim imgc As DataGridViewImageColumn
            ' Eight columns are created, and column 3 is the image column that holds the collapse
            ' icon.
            For i = 0 To 7
                If i = 3 Then
                    imgc = New DataGridViewImageColumn()
                    imgc.Name = "Column" & i
                    ' With NullValue set to Nothing, image cells with no value show blank instead
                    ' of the default missing-image icon.
                    imgc.DefaultCellStyle.NullValue = Nothing
                    imgc.ImageLayout = DataGridViewImageCellLayout.Stretch
                    grid.Columns.Add(imgc)
                Else
                    grid.Columns.Add("Column" & i, "")
                End If
            Next
            ' A first row at index 0 makes Rows.Insert at index 1 valid.
            grid.Rows.Add(1)

            ' For type 1, the additional-information group takes the primary grid's spot. The
            ' checkbox and person controls move up by the panel height and the group shrinks by
            ' the same amount.
            If grid.Name = "dgvCommonDetails" AndAlso AdditionalDetailsType = 1 Then
                If commonAndPrimaryGridsSwitched = False Then
                    gbAdditionalInformation.Visible = True
                    DigAreaAlteredCheckbox.Visible = True
                    DigAreaAlteredPerson.Visible = True
                    gbAdditionalInformation.Location = New Point(dgvPrimaryDetails.Location)
                    DigAreaAlteredCheckbox.Location = New Point(DigAreaAlteredCheckbox.Location.X, DigAreaAlteredCheckbox.Location.Y - pnlExtendedInfo.Height)
                    DigAreaAlteredPerson.Location = New Point(DigAreaAlteredPerson.Location.X, DigAreaAlteredPerson.Location.Y - pnlExtendedInfo.Height)
                    gbAdditionalInformation.Height = gbAdditionalInformation.Height - pnlExtendedInfo.Height
                    grid.Width = 352
                    ' The flag makes this rearrangement happen once, so repeated calls do not keep
                    ' moving controls.
                    commonAndPrimaryGridsSwitched = True
                End If
			ElseIf grid.Name = "dgvCommonDetails" Then
				' Types 2 and 3 swap the locations of the common and primary grids. The common
				' grid takes the primary's size, and the primary gets the common's old height at
				' width 352.
				If AdditionalDetailsType = 2 OrElse AdditionalDetailsType = 3 Then
					If commonAndPrimaryGridsSwitched = False Then
						pnlExtendedInfo.Visible = True
						gbAdditionalInformation.Visible = True
						DigAreaAlteredCheckbox.Visible = True
						DigAreaAlteredPerson.Visible = True
						lblEVBENORCompletionDetails.Visible = True
						Dim oldCommonPosition As Point = dgvCommonDetails.Location
						Dim oldCommonSize As Size = dgvCommonDetails.Size
						dgvCommonDetails.Location = New Point(dgvPrimaryDetails.Location)
						dgvCommonDetails.Size = New Size(dgvPrimaryDetails.Size)
						dgvCommonDetails.Anchor = AnchorStyles.Right Or AnchorStyles.Top

						dgvPrimaryDetails.Location = oldCommonPosition
						dgvPrimaryDetails.Size = oldCommonSize
						dgvPrimaryDetails.Width = 352 'common width
						dgvPrimaryDetails.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
						lblCompletions_Details_GeneralDetails.Text = "Utility Specific Completion Details"
						dgvPrimaryDetails.Visible = True
						commonAndPrimaryGridsSwitched = True
                        lblAcceptedBy.Visible = True
                        AcceptedBy.Visible = True

                        ' Type 3 additionally hides these four fields and their labels.
                        If AdditionalDetailsType = 3 Then
                            AtlasPlates.Visible = False
                            Label18.Visible = False
                            DiameterOfMain.Visible = False
                            Label23.Visible = False
                            NetworkXNum.Visible = False
                            Label19.Visible = False
                            DatapackNum.Visible = False
                            Label20.Visible = False
                        End If
                    End If
                End If
            End If

            Dim categoryCounter As Integer = 0
            Dim row As Integer = 1

            'Control the grid columns/format.
            grid.Columns(0).Visible = False
            grid.Columns(1).Visible = False
            grid.Columns(7).Visible = False

            ' With categories {"A","B"} and subCategories {{"a1","a2"},{"b1"}}, rows 1 to 5 become
            ' A, a1, a2, B, b1, with row 0 left blank above them.
            For Each category In categories
				grid.Rows.Insert(row, 1)

				grid.Rows(row).Cells(2).Value = category
                grid.Rows(row).Cells(2).Style.Font = New Font("Tahoma", 8, FontStyle.Bold)
                grid.Rows(row).Cells(2).Style.WrapMode = DataGridViewTriState.True
                row += 1
                ' A subCategories list shorter than categories throws, and the function then
                ' returns False.
                For Each subCategory In subCategories(categoryCounter)

                    grid.Rows.Insert(row, 1)

                    grid.Rows(row).Cells(3).Value = CollapseImage
                    ' The Tag records the icon's current state alongside the image.
                    grid.Rows(row).Cells(3).Tag = "Collapse"
                    grid.Rows(row).Cells(4).Value = subCategory
                    grid.Rows(row).Cells(4).Style.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    grid.Rows(row).Cells(4).Style.WrapMode = DataGridViewTriState.True
                    row += 1
                Next
                categoryCounter += 1
            Next

            grid.Columns(1).Visible = False
            ' Column roles: 2 holds category headers, 3 the icon, 4 subcategory names, and 5 and 6
            ' the values.
            grid.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            grid.Columns(1).ReadOnly = True
            If grid.Name = "dgvCommonDetails" Then
				grid.Columns(2).Visible = False
			End If
            grid.Columns(2).ReadOnly = True
            grid.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            grid.Columns(2).Width = 75
            grid.Columns(3).ReadOnly = True
            grid.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            grid.Columns(4).Width = 90
            grid.Columns(4).ReadOnly = True
            grid.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            grid.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Column 5 stays editable only on the drawing details grid.
            If grid.Name <> "dgvDrawingDetails" Then
                grid.Columns(5).ReadOnly = True
            End If
            grid.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' On the common grid with type 1, column 6 keeps Fill and gets no fixed width; every
            ' other case uses 45.
            If grid.Name = "dgvCommonDetails" Then
                If AdditionalDetailsType <> 1 Then grid.Columns(6).Width = 45
            Else
                grid.Columns(6).Width = 45
            End If
            If AdditionalDetailsType = 0 And grid.Name = "dgvCommonDetails" Then
                grid.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Else
                grid.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End If
            ' The order of these checks matters. Admins are blocked only for the listed
            ' LocateStatusIDs, non-admins are then decided by TicketOwnership alone, and the
            ' auxiliary grid check at the end overrides both.
            If UserCategoryID = UserCategories.Admin _
                    AndAlso (Assignment.GetFieldValue("LocateStatusID") = 18 _
                    OrElse Assignment.GetFieldValue("LocateStatusID") = 19 _
                    OrElse Assignment.GetFieldValue("LocateStatusID") = 20 _
                    OrElse Assignment.GetFieldValue("LocateStatusID") = 23 _
                    OrElse Assignment.GetFieldValue("LocateStatusID") = 24 _
                    OrElse Assignment.GetFieldValue("LocateStatusID") = 28) Then
                grid.Columns(6).ReadOnly = True
            Else
                grid.Columns(6).ReadOnly = False
            End If
            If UserCategoryID <> UserCategories.Admin Then
                If TicketOwnership = False Then
                    grid.Columns(6).ReadOnly = True
				Else
                    grid.Columns(6).ReadOnly = False
                End If
            End If
            row = 1
            ' Three blank rows are appended after the last subcategory.
            grid.Rows.Add()
            grid.Rows.Add()
            grid.Rows.Add()
            If grid.Name = "dgvAuxiliaryDetails" Then
                grid.Columns(6).ReadOnly = True
            End If
            grid.ResumeLayout()
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
