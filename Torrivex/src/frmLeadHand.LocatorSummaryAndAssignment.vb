Imports VelviDex
Imports Torrivex.modGlobalFunctions
Partial Public Class frmLeadHand
    Inherits System.Windows.Forms.Form

#Region "Initialization"
    ''' <summary>
    ''' Builds the per-worker summary grid for this supervisor's staff. Returns True when it
    ''' completes and False when any exception was caught.
    ''' </summary>
    Private Function PopulateLocatorSummary() As Boolean
        Try ' Try
            ' CHECK THE DEBUG MODE, IF WE ARE IN RELEASE MODE THEN WE WILL
            ' IGNORE ANY SYSTEM EXCEPTIONS

            ' BEGIN BY LOADING THE DATA FROM OUR SERVER
            Dim NewTable As New DataTable

            ' DEFINE A NEW TABLE TO HOLD THE LOCATOR SUMMARY INFORMATION
            NewTable.Columns.Add("LocatorID", Type.GetType("System.Int32"))
            NewTable.Columns.Add("LocatorFirstName", Type.GetType("System.String"))
            NewTable.Columns.Add("LocatorLastName", Type.GetType("System.String"))
            NewTable.Columns.Add("NumAssignments", Type.GetType("System.Int32"))
            NewTable.Columns.Add("NumMeets", Type.GetType("System.Int32"))
            NewTable.Columns.Add("NumProjects", Type.GetType("System.Int32"))
            NewTable.Columns.Add("NumLates", Type.GetType("System.Int32"))
            NewTable.Columns.Add("NumNearLates", Type.GetType("System.Int32"))

            Dim assignmentsStr = "SELECT tbLogin_Users.UserID, tbLogin_Users.FirstName,tbLogin_Users.LastName, tbCompletions_Assignments.AssignmentID, tbCompletions_Assignments.CallTypeID, tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AppointmentDate  FROM tbLogin_Users " & _
                        "inner JOIN tbCompletions_Assignments ON tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID where tbLogin_Users.Supervisor = " & _
                        UserID & " and tbCompletions_Primary.Archived = false and ExcavatorID<>0 ORDER BY LastName, UserID"

            ' Fetches one row per unarchived ticket held by a worker under this supervisor. The
            ' ORDER BY keeps each worker's rows together, which the grouping loop below depends
            ' on.
            Dim db As DBResult = cnnServerConnection.SelectTable(assignmentsStr, True, False)
            Dim AssignmentData As DataTable = CType(db.result, DataTable)

            ' Fetches the same supervisor's workers who hold no such ticket, so they still appear
            ' with zero counts.
            Dim noAssignmentsStr = "SELECT tbLogin_Users.UserID, tbLogin_Users.FirstName,tbLogin_Users.LastName FROM tbLogin_Users " & _
                        "where tbLogin_Users.Supervisor = " & UserID _
                        & " AND tbLogin_Users.UserID Not IN (" _
                        & "SELECT tbLogin_Users.UserID FROM tbLogin_Users " & _
                        "inner JOIN tbCompletions_Assignments ON tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID where tbLogin_Users.Supervisor = " & _
                        UserID & " and tbCompletions_Primary.Archived = false and ExcavatorID<>0) ORDER BY LastName, UserID"

            Dim db2 As DBResult = cnnServerConnection.SelectTable(noAssignmentsStr, True, False)
            Dim noAssignmentData As DataTable = CType(db2.result, DataTable)

            '
            ' COPY OVER ALL OF THE USERS WITH NO ASSIGNMENTS
            '
            For Each LeadHand As DataRow In noAssignmentData.Rows
                ' Only the ID and name columns are filled. The ticket columns stay DBNull, so the
                ' counting loop adds nothing and the worker shows all zeros. These rows go after
                ' the sorted ticket rows, and each worker appears at most once.
                Dim newLeadHand = AssignmentData.NewRow()
                newLeadHand(0) = LeadHand(0)
                newLeadHand(1) = LeadHand(1)
                newLeadHand(2) = LeadHand(2)
                AssignmentData.Rows.Add(newLeadHand)
            Next

            ' SET THE CURRENT LOCATOR REFERENCE TO A VALUE THAT WE KNOW THAT IT
            ' SHOULD NEVER HAVE
            Dim LastLocatorID As String
            ' Minus one marks "no worker seen yet". The variable is a String, so it is compared
            ' through CDbl below.
            LastLocatorID = -1

            Dim newRow As DataRow = NewTable.NewRow
            newRow.BeginEdit()

            newRow("LocatorID") = LastLocatorID
            ' LOOP THROUGH EACH ROW AND UPDATE THE VALUES IN THE DATABASE
            For Each RowToCopy As DataRow In AssignmentData.Rows
                ' CHECK TO SEE IF WE NEED TO CHANGE ROWS
                If CDbl(LastLocatorID) = -1 Then
                    ' INSERT THE INITIAL LOCATOR ID AND NAME
                    newRow("LocatorID") = RowToCopy("UserID")
                    newRow("LocatorFirstName") = RowToCopy("FirstName")
                    newRow("LocatorLastName") = RowToCopy("LastName")

                    ' ADJUST THE LOOP PARAMETERS
                    LastLocatorID = RowToCopy("UserID")

                    ' INITIALIZE THE VALUES FOR THIS LOCATOR
                    newRow("NumAssignments") = 0
                    newRow("NumMeets") = 0
                    newRow("NumProjects") = 0
                    newRow("NumLates") = 0
                    newRow("NumNearLates") = 0

                End If

                ' CHECK TO SEE IF WE NEED TO START A NEW ROW
                LastLocatorID = newRow("LocatorID")
                ' A change of UserID closes the current worker's row. This is only correct while
                ' each worker's rows are contiguous.
                If RowToCopy("UserID") <> LastLocatorID Then
                    ' LOOKS LIKE WE DO NEED TO START A NEW ROW, SO WE CAN ADD 
                    ' THE CURRENT ROW TO OUR TABLE
                    newRow.EndEdit()
                    NewTable.Rows.Add(newRow)

                    ' CREATE A NEW ROW
                    newRow = NewTable.NewRow

                    ' POPULATE OUR BASIC ROW INFORMATION
                    newRow("LocatorID") = RowToCopy("UserID")
                    newRow("LocatorFirstName") = RowToCopy("FirstName")
                    newRow("LocatorLastName") = RowToCopy("LastName")

                    ' INITIALIZE THE VALUES FOR THIS LOCATOR
                    newRow("NumAssignments") = 0
                    newRow("NumMeets") = 0
                    newRow("NumProjects") = 0
                    newRow("NumLates") = 0
                    newRow("NumNearLates") = 0

                End If

                ' SET OUR LOCATOR ID INSIDE OUR LOOP SO WE CAN KEEP
                ' TRACK OF WHAT LOCATOR WE ARE WORKING WITH
                ' SO...IF OUR CURRENT LOCATOR HAS NEEDED THEN WE WILL
                ' UPDATE THE APPROPRIATE COLUMNS
                If Not IsDBNull(RowToCopy("AssignmentID")) Then
                    newRow("NumAssignments") += 1
                End If
                If Not IsDBNull(RowToCopy("AppointmentDate")) Then newRow("NumMeets") += 1
                If Not IsDBNull(RowToCopy("CallTypeID")) Then
                    If RowToCopy("CallTypeID") = CallType.ProjectWork Then
                        newRow("NumProjects") += 1
                    End If
                End If
                ' CHECK TO SEE IF WE HAVE A LATE OR NEAR LATE
                If Not IsDBNull(RowToCopy("ExcavationDate")) Then
                    ' Late means the excavation time has already passed, for example excavation at
                    ' 09:00 and now 10:00 gives -60 minutes.
                    If DateDiff(DateInterval.Minute, Now, CDate(RowToCopy("ExcavationDate"))) < 0 Then
                        newRow("NumLates") += 1
                    Else
                        ' Near late means due within the next 24 hours. With now at 10:00 and
                        ' excavation tomorrow at 09:00, it is -60 minutes against now plus one
                        ' day, so it counts. Exactly 24 hours ahead gives 0 and does not count.
                        If DateDiff(DateInterval.Minute, DateAdd(DateInterval.Day, 1, Now), CDate(RowToCopy("ExcavationDate"))) < 0 Then
                            newRow("NumNearLates") += 1
                        End If
                    End If
                End If
            Next

            ' APPEND THE LAST ROW TO THE TABLE
            NewTable.Rows.Add(newRow)

            ' CHECK TO SEE IF WE PROCESSED AT LEAST ONE ROW
            If newRow("LocatorID") <> -1 Then
                ' UPDATE OUR LOCATOR SUMMARY GRID
                dgvLocatorSummary.Rows.Clear()
                ' Each worker takes six grid rows: name, Num, Meets, Projects, Lates and Near
                ' Lates. CurrentRow tracks the index of the row just added, which relies on the
                ' Clear above. For example, the second worker's Lates row is index 10.
                Dim CurrentRow As Integer = 0
                For CurrentLocator As Integer = 0 To NewTable.Rows.Count - 1
                    ' UPDATE EACH COLUMN VALUE WITH THE APPROPRIATE VALUES
                    dgvLocatorSummary.Rows.Add(New String() {NewTable.Rows(CurrentLocator)("LocatorFirstName"), NewTable.Rows(CurrentLocator)("LocatorLastName")})
                    dgvLocatorSummary.Rows(CurrentRow).Cells(0).Style.BackColor = Color.Gray
                    dgvLocatorSummary.Rows(CurrentRow).Cells(1).Style.BackColor = Color.Gray
                    dgvLocatorSummary.Rows(CurrentRow).Cells(0).Style.ForeColor = Color.White
                    dgvLocatorSummary.Rows(CurrentRow).Cells(1).Style.ForeColor = Color.White
                    CurrentRow += 1

                    ' UPDATE THE NUMBER OF ASSIGNMENTS
                    dgvLocatorSummary.Rows.Add(New String() {"Num:", NewTable.Rows(CurrentLocator)("NumAssignments")})
                    CurrentRow += 1

                    ' UPDATE THE NUMBER OF MEETS
                    dgvLocatorSummary.Rows.Add(New String() {"Meets:", NewTable.Rows(CurrentLocator)("NumMeets")})
                    CurrentRow += 1

                    ' UDPATE THE NUMBER OF PROJECTS
                    dgvLocatorSummary.Rows.Add(New String() {"Projects:", NewTable.Rows(CurrentLocator)("NumProjects")})
                    CurrentRow += 1

                    ' FINALLY WE UPDATE THE NUMBER OF LATES AND NEAR LATES
                    dgvLocatorSummary.Rows.Add(New String() {"Lates:", NewTable.Rows(CurrentLocator)("NumLates")})
                    ' A non-zero late count is highlighted in the late colour. A non-zero
                    ' near-late count is highlighted in orange below.
                    If NewTable.Rows(CurrentLocator)("NumLates") <> 0 Then
                        dgvLocatorSummary.Rows(CurrentRow).Cells(1).Style.BackColor = modGV.LateColour
                        dgvLocatorSummary.Rows(CurrentRow).Cells(1).Style.ForeColor = Color.White
                    End If
                    CurrentRow += 1
                    dgvLocatorSummary.Rows.Add(New String() {"Near Lates:", NewTable.Rows(CurrentLocator)("NumNearLates")})
                    If NewTable.Rows(CurrentLocator)("NumNearLates") <> 0 Then
                        dgvLocatorSummary.Rows(CurrentRow).Cells(1).Style.BackColor = Color.Orange
                        dgvLocatorSummary.Rows(CurrentRow).Cells(1).Style.ForeColor = Color.White
                    End If
                    CurrentRow += 1
                Next

            End If
            Return True
        Catch ex As Exception ' Catch
            ' TELL THE PROGRAMMER THAT AN ERROR HAS OCCURRED IF WE ARE
            ' IN DEBUG MODE
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLeadHand.PopulateLocatorSummary: " + "System was unable to complete the operation", "ERROR IN frmLeadHand.PopulateLocatorSummary")
            End If
            Return False
        End Try ' End try
    End Function
#End Region

#Region "Screen Control"
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' CLOSE THIS WINDOW SINCE WE DON'T NEED DO ANYTHING ELSE
        ExitLeadHandOverview()
    End Sub
#End Region

#Region "Assignment"
    ''' <summary>
    ''' Returns the last CustomDataGridView on the selected tab, skipping the summary grid. Returns
    ''' Nothing when there is none. The exact-type test means subclasses of the grid are not
    ''' matched.
    ''' </summary>
    Private Function DetermineActiveGrid() As CustomDataGridView
        ' DETERMINE WHICH GRID IS VISIBLE AT THE MOMENT
        Dim ReturnValue As CustomDataGridView = Nothing
        For Each CurrentControl As System.Windows.Forms.Control In tcLeadHandFunctions.SelectedTab.Controls
            ' CHECK TO SEE IF WE HAVE THE CORRECT GRID TYPE
            If CurrentControl.GetType Is GetType(CustomDataGridView) AndAlso CurrentControl.Name <> "dgvLocatorSummary" Then

                ' ASSIGN THE RETURN VALUE
                ReturnValue = CType(CurrentControl, CustomDataGridView)
            End If
        Next

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Serves both the new-work and outstanding-work buttons, acting on whichever grid is on the
    ''' selected tab.
    ''' </summary>
    Private Sub cmdAssignNewWork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAssignNewWork.Click, cmdReassignOutstandingWork.Click
        Try

            ' The Finally block restores the cursor, including after the early Exit Sub paths.
            Me.Cursor = Cursors.WaitCursor

            ' LOCATE THE APPROPRIATE GRID
            Dim ActiveGrid As CustomDataGridView = DetermineActiveGrid()

            ' CHECK TO SEE IF WE HAVE ANY ASSIGNMENTS SELECTED
            If ActiveGrid.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbNewLine & _
                       "grid.  You must choose one or more tickets before you " & vbNewLine & _
                       "can assign them.  Please select the desired tickets  " & vbNewLine & _
                       "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            ' LET THE USER CHOOSE WHO THEY WANT TO APPOINT THE TICKET TO
            Dim fmSelectUser As New frmSelectPersonToAssignTicketTo
            fmSelectUser.ShowDialog()


            ' CHECK TO SEE IF THE USER DID NOT CANCEL OUT
            If Not fmSelectUser.bCancelled Then

                ' CHECK TO SEE IF THE USER WAS AN ADMIN AND WAS CHOOSING TO
                ' ALLOW AUTOASSIGNMENT TO HAPPEN
                If fmSelectUser.SelectedUserCategory = EnumUserCategoryID.Locator AndAlso fmSelectUser.SelectedUserID = 0 Then
                    ' CALL THE AUTO ASSIGN ROUTINE AND THEN END SINCE WE ALREADY  HANDLED THE UPDATE
                    DispatchToAuto()
                    Exit Sub
                End If

                ' LOOP THROUGH EACH SELECTED ROW AND CHANGE THE LOCATOR ID
                For Each row As DataGridViewRow In ActiveGrid.SelectedRows
                    ' DEFINE OUR UPDATE STATEMENT
                    Dim assignmentID As String = row.Cells("AssignmentID").Value
                    Dim primaryID As String = row.Cells("SubNum").Value
                    Dim CurrentUpdate As String
                    Dim StatusUpdate As String = String.Empty
                    Dim UpdatePrimary As String = String.Empty
                    Dim TempDescription As String = String.Empty
                    ' Category 1 makes the ticket Available again and clears DateCompleted on its
                    ' primary record. Category 2 marks it OutSourced. Category 3 returns it to
                    ' dispatch.
                    Select Case fmSelectUser.SelectedUserCategory
                        Case EnumUserCategoryID.Locator
                            StatusUpdate = ", tbCompletions_Assignments.LocateStatusID = " & CStr(modGV.LocateStatus.Available)
                            UpdatePrimary = ", DateCompleted=Null "
                        Case EnumUserCategoryID.Lead
                            StatusUpdate = ", tbCompletions_Assignments.LocateStatusID = " & CStr(modGV.LocateStatus.OutSourced)
                        Case EnumUserCategoryID.Dispatcher
                            StatusUpdate = String.Empty
                            StatusUpdate = ", tbCompletions_Assignments.LocateStatusID = " & CStr(modGV.LocateStatus.ReturnToDispatch)
                            ' CHECK TO MAKE SURE THAT THE DESCRIPTION IS NOT BLANK
                            ' InputBox gives an empty string on Cancel as well as on blank input,
                            ' so this loop only ends once text is entered. The reason is asked for
                            ' once per selected row.
                            While TempDescription = String.Empty
                                TempDescription = InputBox("Please enter a reason for the ticket return to dispatch:", "ENTER DESCRIPTION", "", -1, -1)
                                If TempDescription = String.Empty Then
                                    MsgBox("You cannot have a reassignment without a valid " & vbNewLine & _
                                           "description.  Please try again. ", MsgBoxStyle.Exclamation, "INVALID DESCRIPTION")
                                End If
                            End While
                    End Select
                    CurrentUpdate = "Update tbCompletions_Assignments Set tbCompletions_Assignments.CurrentLocatorID =" & fmSelectUser.SelectedUserID & StatusUpdate & "  where tbCompletions_Assignments.AssignmentID = " & CLng(assignmentID)

                    ' CREATE THE AUTOLOG FOR THIS CHANGE

                    CreateNewAutolog(CInt(assignmentID), modGV.UserID, CStr(modGV.AutologStatus.Assignment), "Lead Hand Assignment by " & modGV.UserName & " to " & fmSelectUser.SelectedUserID & If(TempDescription = String.Empty, "", ": " & TempDescription), Now, False)
                    cnnServerConnection.ExecuteNonQuery(CurrentUpdate)

                    ' Rows without a SubNum have no primary record to reassign.
                    If primaryID <> String.Empty Then
                        CurrentUpdate = "Update tbCompletions_Primary Set tbCompletions_Primary.UserID =" & fmSelectUser.SelectedUserID & UpdatePrimary & " where tbCompletions_Primary.PrimaryID = " & CLng(primaryID)

                        cnnServerConnection.ExecuteNonQuery(CurrentUpdate)
                    End If

                Next

                ' UPDATE THE CALL HANDLER SCREEN
                RefreshFormData(False)
                frmCompletion.Assignment = Nothing
                frmCompletion.Primary = Nothing
                frmCompletion.LoadListViewWithRequestNumbers(0)
                frmCompletion.DisplayAssignmentIfPossible(False)
            End If

            ' NOW CLOSE OUT THE FORM TO END ANY MEMORY LEAKS
            fmSelectUser.Dispose()
        Catch ex As Exception ' Catch
            ' TELL THE PROGRAMMER THAT AN ERROR HAS OCCURRED IF WE ARE
            ' IN DEBUG MODE
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmDispatchOverview.cmdReassignYourTickets_Click: " + "System was unable to complete the operation", "ERROR IN frmDispatchOverview.cmdReassignYourTickets_Click")
            End If
        Finally
            Me.Cursor = Cursors.Arrow
        End Try ' End try
    End Sub
#End Region

#Region "Formatting"
    ''' <summary>
    ''' Runs after each data binding. It applies saved widths, hides the listed columns, and gives
    ''' only visible headers the column context menu. Errors while doing this are ignored so that
    ''' reordering and row colouring still run.
    ''' </summary>
    Private Sub SetupGrid(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvLocatesToAssign.DataBindingComplete, dgvOutstandingWork.DataBindingComplete
        Dim grid As CustomDataGridView = CType(sender, CustomDataGridView)

        Try
            For Each col As DataGridViewColumn In grid.Columns
                If ColumnWidth.ContainsKey(col.Name) Then
                    col.Width = ColumnWidth(col.Name)
                End If
                If HiddenColumns.Contains(col.Name) Then
                    col.Visible = False
                Else
                    col.Visible = True
                    col.HeaderCell.ContextMenuStrip = CMSDataGridView
                End If
            Next
        Catch

        End Try

        ReorderColumns(grid)
        RecolorRows(grid)

    End Sub

    ''' <summary>
    ''' A mouse-down on a header (row index -1) comes before a sort. The selected AssignmentIDs are
    ''' saved so the selection can be restored by ID, because row positions change when the grid
    ''' sorts.
    ''' </summary>
    Private Sub SaveRowsBeforeSorting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvLocatesToAssign.CellMouseDown, dgvOutstandingWork.CellMouseDown
        If e.RowIndex = -1 Then
            Dim grid As CustomDataGridView = CType(sender, CustomDataGridView)
            temporarySelectedTickets = New List(Of Long)
            For Each row As DataGridViewRow In grid.SelectedRows
                temporarySelectedTickets.Add(row.Cells("AssignmentID").Value)
            Next
        End If
    End Sub

    Private Sub RestoreRowsAfterSorting(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvLocatesToAssign.Sorted, dgvOutstandingWork.Sorted
        If temporarySelectedTickets.Count > 0 Then
            Dim grid As CustomDataGridView = CType(sender, CustomDataGridView)
            grid.ClearSelection()

            For Each row As DataGridViewRow In grid.Rows
                If temporarySelectedTickets.Contains(row.Cells("AssignmentID").Value) Then
                    row.Selected = True
                End If
            Next
            ' The saved list is dropped so one saved selection is restored only once.
            temporarySelectedTickets = Nothing
        End If
    End Sub


    Private Sub ReorderColumns(ByVal grid As CustomDataGridView)
        ' Indexes are applied in ascending order. Setting a DisplayIndex shifts the other columns,
        ' so placing lower positions first keeps them from being pushed out again.
        Dim ColumnDispayList = From item In ColumnOrderDict Order By item.Value Ascending

        ' The list is copied before looping. Each DisplayIndex change raises
        ' ColumnDisplayIndexChanged, which writes to ColumnOrderDict, and changing a dictionary
        ' while it is being enumerated throws.
        For Each columnData In ColumnDispayList.ToDictionary(Function(x) x.Key, Function(x) x.Value)
            ' A failure on one column is ignored so the remaining columns are still placed.
            Try
                If grid.Columns.Contains(columnData.Key) Then
                    grid.Columns(columnData.Key).DisplayIndex = columnData.Value
                End If
            Catch

            End Try
        Next
    End Sub

    Private Sub ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvLocatesToAssign.ColumnDisplayIndexChanged, dgvOutstandingWork.ColumnDisplayIndexChanged
        Dim grid As CustomDataGridView = CType(sender, CustomDataGridView)
        ' DontReorderColumns stops display index changes from being recorded as the user's layout.
        If Not DontReorderColumns Then

            Try
                ' The loop iterates a copy because it overwrites ColumnOrderDict entries as it
                ' goes.
                Dim ColumnDispayList = New List(Of KeyValuePair(Of String, Integer))(ColumnOrderDict)
                ' Moving one column shifts the others, so every known column's current index is
                ' recorded, not just the moved one.
                For Each pair As KeyValuePair(Of String, Integer) In ColumnDispayList
                    If grid.Columns.Contains(pair.Key) Then
                        ColumnOrderDict(pair.Key) = grid.Columns(pair.Key).DisplayIndex
                    End If
                Next
                ' This adds the moved column even when it had no saved position yet.
                ColumnOrderDict(e.Column.Name) = e.Column.DisplayIndex
            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region

    Private Sub CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLocatesToAssign.CellDoubleClick, dgvOutstandingWork.CellDoubleClick
        ' Double-clicks on the header row are ignored.
        If e.RowIndex = -1 Then Exit Sub

        Dim grid As CustomDataGridView = CType(sender, CustomDataGridView)

        Dim assignmentID As String = grid.Rows(e.RowIndex).Cells(0).Value
        Dim primaryID As String = grid.Rows(e.RowIndex).Cells("SubNum").Value

        ' CHECK TO SEE IF WE ARE FORCING AN ASSIGNMENT CHECK OUT
        If Not frmCompletion.Assignment Is Nothing And Not frmCompletion.Primary Is Nothing Then
            If frmCompletion.Assignment.GetFieldValue("AssignmentID") = assignmentID And frmCompletion.Primary.GetFieldValue("PrimaryID") = primaryID Then
                frmCompletion.RestoreWindowState()
                frmCompletion.Activate()
                Exit Sub
            End If
        End If
        Me.Cursor = Cursors.WaitCursor


        ' ONLY LOAD THE ASSIGNMENT IF WE HAVE BOTH AN ASSIGNMENT AND A PRIMARY
        If Not assignmentID = String.Empty And Not primaryID = String.Empty Then

            ' LOAD THE ASSIGNMENT ON THE APPROPRIATE FORM
            frmCompletion.UpdateAssignment()
            frmCompletion.LoadAssignment(CLng(assignmentID), CLng(primaryID))
            frmCompletion.DisplayAssignmentIfPossible(True)
            frmCompletion.UpdateDisplay()
            frmCompletion.RestoreWindowState()
            frmCompletion.Activate()
        End If
        Me.Cursor = Cursors.Default
    End Sub

End Class
