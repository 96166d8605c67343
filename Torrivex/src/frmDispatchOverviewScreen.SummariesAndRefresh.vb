' Implements the dispatch overview's refresh cycle: it opens or focuses completion windows, counts
' outstanding work in the background, shows those counts, refreshes the grid of the chosen tab and
' closes the screen down. RefreshFormData reloads the active grid and, when asked, starts
' BackgroundWorker1, whose DoWork runs ReportSummaries. ReportSummaries writes its counts into
' form-level fields (numUnassignedTickets, numUnassignedEmergencies, numFaxMaintenance and others)
' and signals through ReportProgress codes. BackgroundWorker1_ProgressChanged maps code 1 to a
' connection warning, 99 to a grid refresh and 100 to copying those fields into the summary boxes.
' Numeric Settings keys switch status filters and optional counters, and frmCompletionCollection
' holds every open completions window these methods search, refresh or close.
Imports System.ComponentModel
Imports VelviDex

Partial Public Class frmDispatchOverviewScreen
    Inherits Form

    ''' <summary>
    ''' Looks up every assignment/primary pair for the request number and returns False when none
    ''' exist. Otherwise it focuses the open completions window holding the last pair returned, or
    ''' opens a new one for it. It returns True whenever at least one row came back, whether or not
    ''' a window was opened.
    ''' </summary>
    Public Function NewCompletions(ByVal RequestNumber As Long) As Boolean
        Dim completionsMDIFound As Boolean
        Dim dt As DataTable
        Dim result As DBResult

        NewCompletions = True

        ' RequestNumber is a Long, so concatenating it can only insert digits into the WHERE
        ' clause.
        result = cnnServerConnection.SelectTable("Select AssignmentID, PrimaryID From tbCompletions_Assignments Join tbCompletions_Primary Using (AssignmentID) Where RequestNumber = " & RequestNumber, True, False)
        dt = result.result

        If dt.Rows.Count = 0 Then
            Return False
        End If

        Dim lastAssignmentID, lastPrimaryID As String
        ' Only the final row is used, in whatever order the database returns, since the query has
        ' no ORDER BY. The values become strings for comparison with GetFieldValue.
        lastAssignmentID = dt.Rows(dt.Rows.Count - 1)("AssignmentID")
        lastPrimaryID = dt.Rows(dt.Rows.Count - 1)("PrimaryID")

        completionsMDIFound = False
        For Each frm As frmCompletions In frmCompletionCollection
            ' Windows that have not loaded an assignment or primary record are skipped, so
            ' GetFieldValue is only called on loaded records.
            If (Not frm.Assignment Is Nothing) And (Not frm.Primary Is Nothing) Then
                If frm.Assignment.GetFieldValue("AssignmentID") = lastAssignmentID And frm.Primary.GetFieldValue("PrimaryID") = lastPrimaryID Then
                    frm.RestoreWindowState()
                    frm.Activate()

                    completionsMDIFound = True
                    Exit For
                End If
            End If
        Next

        ' A new window is created only when no open window already holds this exact assignment and
        ' primary pair.
        If completionsMDIFound = False Then
            Me.Cursor = Cursors.WaitCursor
            ' CLng below needs numeric text, so the window is only created when both IDs are
            ' present.
            If lastAssignmentID <> String.Empty And lastPrimaryID <> String.Empty Then
                Dim newMDIchild As New frmCompletions
                newMDIchild.Opacity = 100
                newMDIchild.frmDispatchOverview = Me
                ' The window joins the collection before it is shown, so the refresh and exit
                ' loops include it from the start.
                frmCompletionCollection.Add(newMDIchild)

                ' The start IDs are set before Show is called.
                newMDIchild.StartLoadedAssignmentID = CLng(lastAssignmentID)
                newMDIchild.StartLoadedPrimaryID = CLng(lastPrimaryID)

                newMDIchild.Show()
                newMDIchild.RestoreWindowState()
                newMDIchild.Activate()
            End If
            Me.Cursor = Cursors.Default
        End If

        Return True 'There was at least 1 result returned from the DB
    End Function

    Public Sub ShowCompletions(ByVal frmIndex As Integer)
        frmCompletionCollection(frmIndex).Show()
    End Sub
    ''' <summary>
    ''' Shows the first completions window and hides it again if it has no assignment loaded. The
    ''' collection must hold at least one window.
    ''' </summary>
    Public Sub ShowCompletions()
        frmCompletionCollection(0).Show()
        If frmCompletionCollection(0).Assignment Is Nothing Then frmCompletionCollection(0).Hide()
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It only gathers counts, and the controls are updated later
    ''' through ProgressChanged.
    ''' </summary>
    Public Sub backgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ReportSummaries(Nothing, Nothing, False)
    End Sub

    ''' <summary>
    ''' Counts unassigned tickets, emergencies, sewer laterals, damages, minutes since the last OOC
    ''' discovery and queued fax/email items. It stores each count in a form-level field and reports
    ''' 100 then 0 when finished.
    ''' </summary>
    Public Sub ReportSummaries(sender As Object, e As EventArgs, Optional ByVal refreshForm As Boolean = True)
        Dim dt As DataTable
        Dim rowView As String = String.Empty
        Dim countEmerg, countSewLat As Integer
        Dim faxMaint As Long = 0


        countEmerg = 0
        countSewLat = 0

        Dim subStatus As String = ""
        ' With setting 6 on, the summary count leaves out both Canceled and PastTheDate tickets.
        ' RefreshFormData instead splits these between settings 6 and 61.
        If Settings.ContainsKey(6) Then
            If Settings(6) = 1 Then
                subStatus = " And tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.Canceled & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.PastTheDate & " "
            End If
        End If

        ' Selects the call type of every unarchived (False or NULL) assignment with no locator
        ' (CurrentLocatorID = 0), excluding OOCJeopardy and Completed. Concatenating False writes
        ' the text False into the SQL.
        Dim strSQL = " SELECT tbCompletions_Assignments.CallTypeID " &
                     " FROM tbCompletions_Assignments JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " &
                     " WHERE CurrentLocatorID = 0 and (tbCompletions_Primary.Archived =" & False & " or tbCompletions_Primary.Archived is Null) " & subStatus & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.OOCJeopardy & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.Completed
        ' Builds its own connection from the shared connection string rather than issuing these
        ' queries through cnnServerConnection.
        Dim conDispOverview As New MySQLDB(cnnServerConnection.ConnectionString)

        Dim result As DBResult
        result = conDispOverview.SelectTable(strSQL, True, True)
        dt = result.result

        ' On a failed query, code 1 raises the balloon warning. All summary fields keep their
        ' previous values because the method exits here.
        If Not result.success Then
            BackgroundWorker1.ReportProgress(1) 'Show Balloon Tip to notify user of server problems
            BackgroundWorker1.ReportProgress(0) 'Return to normal icon
            Exit Sub 'Skip the rest
        End If

        ' The ticket total includes every row, so emergencies and sewer laterals are also counted
        ' here.
        numUnassignedTickets = dt.Rows.Count

        ' Each row adds to at most one counter, with emergency checked first. Example: 5 rows with
        ' 2 emergencies and 1 sewer lateral give 5 tickets, 2 emergencies and 1 sewer with setting
        ' 17 on, or 0 sewers with it off.
        For Each row As DataRow In dt.Rows
            If row("CallTypeID") = CallType.Emergency Then
                countEmerg += 1
            ElseIf Settings.ContainsKey(17) AndAlso Settings(17) = 1 And row("CallTypeID") = CallType.SewerLateral Then
                countSewLat += 1
            End If
        Next

        ' Counts are summed in locals and assigned once, so the fields only ever hold finished
        ' totals.
        numUnassignedEmergencies = countEmerg
        numUnassignedSewers = countSewLat

        ' With setting 7 off, numUnassignedDamages is not touched and keeps its earlier value.
        If Settings.ContainsKey(7) Then
            If Settings(7) = 1 Then
                strSQL = " SELECT count(tbCompletions_DamageReports.AssignmentID) " &
                         " from tbCompletions_DamageReports " &
                         " where tbCompletions_DamageReports.LocateStatusID <> " & DBDamageAgreementStatus.Completed

                ' Counts damage reports whose status is anything other than Completed.
                numUnassignedDamages = conDispOverview.SelectScalar(strSQL, True, False)
            End If
        End If

        ' With setting 75 on, the time since the newest DateDiscovered is measured across all
        ' station codes except the listed ones. A TIMEDIFF of 01:30:00 arrives as a TimeSpan and
        ' becomes 90 minutes.
        If Settings.ContainsKey(75) Then
            If Settings(75) = 1 Then
                strSQL = "Select TIMEDIFF(Now(), MAX(DateDiscovered)) as OOCTime From LookupStationCodes Where StationCode Not In ('BCOS01', 'BAONW01', 'BAOS01', 'ROGWIN01', 'ROGNTH01', 'BAHN01','BCHN01', 'BCHN01Z', 'BELL1', 'BLK01', 'BLKHN01', 'BLKHN02', 'ROGHN01', 'GSBYW01', 'GSBYSS01', 'GSBYS01', 'GSBY03')"

                Dim dt2 As DataTable = conDispOverview.SelectTable(strSQL, True, False)

                Dim timeSinceOOC As TimeSpan
                ' No rows or a NULL result leaves numSinceLastOOC at its previous value.
                If dt2.Rows.Count > 0 AndAlso Not IsDBNull(dt2.Rows(0)("OOCTime")) Then
                    timeSinceOOC = dt2.Rows(0)("OOCTime")
                    numSinceLastOOC = timeSinceOOC.TotalMinutes
                End If
            End If
        End If

        ' Adds the email, fax and hazard queue entries with StatusID 2 or 8, the same sources the
        ' tpFax tab merges. Example: 3 emails, 1 fax and 0 hazard items give 4.
        faxMaint = conDispOverview.SelectScalar("select sum(Num) from (SELECT count(EmailQueue.EmailID) as Num FROM `EmailQueue`  WHERE StatusID in (2,8) union all Select count(FaxQueue.FaxID) as Num from FaxQueue where StatusID in (2,8) union all Select count(HazardQueue.EmailID) as Num from HazardQueue where StatusID in (2,8)) as t", True, False)

        numFaxMaintenance = faxMaint

        conDispOverview = Nothing

        ' Code 100 makes ProgressChanged copy the fields just set into the summary controls.
        BackgroundWorker1.ReportProgress(100) 'Update the form using the retrieved results
        BackgroundWorker1.ReportProgress(0) 'Return to normal icon
    End Sub

    ''' <summary>
    ''' Receives the worker's progress codes. Code 1 warns about the server, 99 refreshes the grid
    ''' and 100 redraws the summary boxes, and any other code is ignored.
    ''' </summary>
    Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Select Case e.ProgressPercentage
            Case 1
                NotifyIcon1.ShowBalloonTip(10000, "UtiLocate : Attention Required", "There was an issue connecting to the server, please check your internet connection", System.Windows.Forms.ToolTipIcon.Info)
                Exit Sub
            Case 99
                ' The automatic refresh is skipped on the search tab, so search results are not
                ' replaced, and it is also skipped while the refresh timer is off.
                If tcOverviewScreen.SelectedTab.Name <> "tpSearchScreen" And timerRefreshOverview.Enabled Then
                    RefreshFormData(True, False)
                End If
            Case 100
                ' The balloon text collects only emergencies, unassigned tickets and fax items.
                ' Damages, sewers and OOC minutes change colours but add no wording.
                Dim notifyWording As String = String.Empty
                txtUnassignedEmergencies.Text = numUnassignedEmergencies
                If numUnassignedEmergencies > 0 Then
                    txtUnassignedEmergencies.BackColor = EmergColour
                    notifyWording = numUnassignedEmergencies & " Emergency Tickets" & vbNewLine
                Else
                    txtUnassignedEmergencies.BackColor = Color.Gainsboro
                End If

                txtNumUnassigned.Text = numUnassignedTickets
                If numUnassignedTickets > 0 Then
                    notifyWording = notifyWording & numUnassignedTickets & " Unassigned Tickets" & vbNewLine
                End If

                txtUnassignedDamages.Text = numUnassignedDamages
                If numUnassignedDamages > 0 Then
                    txtUnassignedDamages.BackColor = EmergColour
                Else
                    txtUnassignedDamages.BackColor = Color.Gainsboro
                End If

                ' The sewer box is only updated when setting 17 is on, matching the condition
                ' under which ReportSummaries counts sewers.
                If Settings.ContainsKey(17) AndAlso Settings(17) = 1 Then
                    txtUnassignedSewers.Text = numUnassignedSewers
                    If numUnassignedSewers > 0 Then
                        txtUnassignedSewers.BackColor = SewerColour
                    Else
                        txtUnassignedSewers.BackColor = Color.Gainsboro
                    End If
                End If

                If Settings.ContainsKey(75) Then
                    If Settings(75) = 1 Then
                        txtOOCMinutes.Text = numSinceLastOOC
                        ' OOC minutes turn red once they exceed OOCMaxAllowedMinutes. A value
                        ' exactly equal to the limit stays black.
                        If numSinceLastOOC > OOCMaxAllowedMinutes Then
                            txtOOCMinutes.ForeColor = Color.Red
                            lblOOCMin.ForeColor = Color.Red
                        Else
                            txtOOCMinutes.ForeColor = Color.Black
                            lblOOCMin.ForeColor = Color.Black
                        End If
                    End If
                End If

                txtFaxCount.Text = numFaxMaintenance
                If numFaxMaintenance > 0 Then
                    txtFaxCount.BackColor = Color.Salmon
                    notifyWording = notifyWording & numFaxMaintenance & " Fax Maintenance Items"
                Else
                    txtFaxCount.BackColor = Color.Gainsboro
                End If

                ' Emergencies are already part of numUnassignedTickets, so they count twice here.
                ' For example, 3 tickets including 1 emergency plus 2 fax items give 6. Damages
                ' and sewers are not included.
                Dim itemTotal As Long = numUnassignedTickets + numUnassignedEmergencies + numFaxMaintenance
                ' The balloon appears only when there is something to report and neither this form
                ' nor any completions window is the foreground window.
                If itemTotal > 0 AndAlso Not IsForegroundWindow(Me) Then
                    Dim Matched As Boolean = False
                    For Each frm As Form In frmCompletionCollection
                        If IsForegroundWindow(frm) Then
                            Matched = True
                            Exit For
                        End If
                    Next
                    If Matched = False Then
                        NotifyIcon1.ShowBalloonTip(10000, "UtiLocate : Attention Required", notifyWording, System.Windows.Forms.ToolTipIcon.Info)
                    End If
                End If
        End Select
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        ExitDispatcherOverview()
    End Sub

    ''' <summary>
    ''' Shuts the screen down in order. It aborts any running search, requests worker cancellation,
    ''' saves column layout, saves and closes each completions window, hides the tray icon, shows
    ''' the main form and disposes this form. Any exception stops the sequence and is reported only
    ''' in reportError debug mode.
    ''' </summary>
    Private Sub ExitDispatcherOverview()
        Try

            If Not RunningSearchThread Is Nothing Then
                If RunningSearchThread.IsAlive Then
                    ' The flag is cleared before Abort is called on the thread.
                    bSearchingThread = False
                    RunningSearchThread.Abort()

                    Dim searchCancelMsg As New CustomMessageBox(1, "Please wait while we cancel the running search query...", "Background Query closing", Nothing)
                    searchCancelMsg.Show()
                    ' Pumping messages while waiting lets the wait message box paint and keeps the
                    ' UI responsive until the thread has ended.
                    While RunningSearchThread.IsAlive
                        System.Windows.Forms.Application.DoEvents()
                        'wait for the thread to actually abort
                    End While

                    searchCancelMsg.Dispose()
                End If
            End If

            If Not BackgroundWorker1 Is Nothing Then
                ' CancelAsync only requests cancellation. ReportSummaries never checks
                ' CancellationPending, so a summary already running finishes its queries.
                BackgroundWorker1.CancelAsync()
            End If

            SaveColumnInformation()

            ' Set before the windows are closed, so it is already true while each one closes.
            exitingCompletions = True

            For Each frmCompletion As frmCompletions In frmCompletionCollection
                ' Each window saves its assignment before it is closed.
                frmCompletion.UpdateAssignment()
                frmCompletion.Close()
            Next

            NotifyIcon1.Visible = False

            frmMain.DefInstance.Show()
            Me.Dispose()

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.cmdExit_Click: System was unable to complete the operation", "ERROR IN frmDispatchOverview.cmdExit_Click")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the selected tab while keeping its sort column, selected AssignmentIDs
    ''' and scroll position. It can also start the summary worker and then refreshes each
    ''' completions window's request list. It returns False only when an exception reaches the outer
    ''' Catch. A SearchClause of "Unused" means no search query was supplied.
    ''' </summary>
    Public Function RefreshFormData(ByVal retainSelectedRows As Boolean, Optional ByVal RefreshSupplementalTabs As Boolean = True, Optional ByVal RefreshSummary As Boolean = False, Optional ByVal SearchClause As String = "Unused") As Boolean
        Try
            lastRefreshTime = Now
            ' Held True for the whole refresh and reset in Finally, even when an error occurs.
            DontReorderColumns = True

            Dim countEmerg, countSewLat As Integer
            Dim rowView As String = String.Empty
            Dim faxMaint As Long = 0

            countEmerg = 0
            countSewLat = 0

            Dim CurrentOverviewGrid As CustomDataGridView = DetermineActiveGrid()

            Dim selectedRows As New List(Of Long)
            Dim primaryScrollID As Integer = 0

            Dim doSort As Boolean = False
            Dim sortByColumn As String = ""
            Dim sortDir As Integer = 0

            ' sortDir stores a ListSortDirection value. If the grid reports a sorted column with
            ' SortOrder None, it stays 0, which is Ascending.
            If Not CurrentOverviewGrid.SortedColumn Is Nothing Then
                doSort = True
                sortByColumn = CurrentOverviewGrid.SortedColumn.Name
                If CurrentOverviewGrid.SortOrder = SortOrder.Ascending Then
                    sortDir = ListSortDirection.Ascending
                ElseIf CurrentOverviewGrid.SortOrder = SortOrder.Descending Then
                    sortDir = ListSortDirection.Descending
                End If
            End If

            ' Selection is remembered by AssignmentID rather than row index because the rows are
            ' rebuilt. Scroll position is kept only as a row index.
            If retainSelectedRows Then
                primaryScrollID = CurrentOverviewGrid.FirstDisplayedScrollingRowIndex
                For Each row As DataGridViewRow In CurrentOverviewGrid.SelectedRows
                    selectedRows.Add(row.Cells("AssignmentID").Value)
                Next
            End If

            Dim subStatus As String = ""

            ' Here setting 6 excludes only PastTheDate and setting 61 excludes Canceled, so the
            ' grid can list tickets that the summary count leaves out.
            If Settings.ContainsKey(6) Then
                If Settings(6) = 1 Then
                    subStatus = " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.PastTheDate & " "
                End If
            End If

            If Settings.ContainsKey(61) Then
                If Settings(61) = 1 Then
                    subStatus = subStatus & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.Canceled & " "
                End If
            End If


            Me.Cursor = Cursors.WaitCursor

            If tcOverviewScreen.SelectedTab.Name = "tpLookupRequired" Then
                ' This tab shows only unassigned tickets with SubStatusID 4, excluding Completed
                ' and OOCJeopardy.
                CurrentOverviewGrid.DataSource = PopulateGrid(dgvLookupRequired, " WHERE CurrentLocatorID = 0 and (tbCompletions_Primary.Archived =" & False & " or tbCompletions_Primary.Archived is Null) " & subStatus & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.OOCJeopardy & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.Completed & " and tbCompletions_Assignments.SubStatusID = " & 4 & "  ", "", "")
                tbLookupResults.Text = "THERE ARE " & CurrentOverviewGrid.Rows.Count & " TICKETS MATCHING THIS CRITERIA"

            ElseIf tcOverviewScreen.SelectedTab.Name = "tpOverviewScreen" Then
                Dim unitySubstatusClause As String = ""

                ' With setting 42 on, SubStatusID 4 tickets move off this tab and appear only on
                ' the Lookup Required tab. Unlike that tab, Completed tickets are not excluded
                ' here.
                If Settings.ContainsKey(42) Then
                    If Settings(42) = 1 Then
                        unitySubstatusClause = " and tbCompletions_Assignments.SubStatusID <> " & 4 & " "
                    End If
                End If

                CurrentOverviewGrid.DataSource = PopulateGrid(dgvOverviewScreen, " WHERE CurrentLocatorID = 0 and (tbCompletions_Primary.Archived =" & False & " or tbCompletions_Primary.Archived is Null) " & subStatus & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.OOCJeopardy & unitySubstatusClause & "  ", "", "")
                tbUnassignedResults.Text = "THERE ARE " & CurrentOverviewGrid.Rows.Count & " TICKETS MATCHING THIS CRITERIA"

            ElseIf tcOverviewScreen.SelectedTab.Name = "tpDamages" Then
                ' PopulateDamages loads its own grid, so DataSource is not assigned on this
                ' branch.
                PopulateDamages()
            ElseIf tcOverviewScreen.SelectedTab.Name = "tpYourTickets_UnProcessed" Then
                CurrentOverviewGrid.DataSource = PopulateGrid(dgvYourTickets_Unprocessed, " WHERE (  tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.Completed & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatus.CompletedPending & ") and (tbCompletions_Primary.Archived =" & False & " or tbCompletions_Primary.Archived is Null)  and CurrentLocatorID =" & UserID, "", "")
                tbUnprocessedResults.Text = "THERE ARE " & CurrentOverviewGrid.Rows.Count & " TICKETS MATCHING THIS CRITERIA"
            ElseIf tcOverviewScreen.SelectedTab.Name = "tpYourTickets_Processed" Then
                ' With setting 5 on, the processed tab is limited to Completed and
                ' CompletedPending. Otherwise it lists all of the user's unarchived tickets.
                If Settings.ContainsKey(5) AndAlso Settings(5) = 1 Then
                    CurrentOverviewGrid.DataSource = PopulateGrid(dgvYourTickets_Processed, " WHERE (tbCompletions_Assignments.LocateStatusID = " & LocateStatus.Completed & " or tbCompletions_Assignments.LocateStatusID = " & LocateStatus.CompletedPending & ") and (tbCompletions_Primary.Archived =" & False & " or tbCompletions_Primary.Archived is Null)  and CurrentLocatorID =" & UserID, "", "")
                Else
                    CurrentOverviewGrid.DataSource = PopulateGrid(dgvYourTickets_Processed, " WHERE (tbCompletions_Primary.Archived =" & False & " or tbCompletions_Primary.Archived is Null)  and CurrentLocatorID =" & UserID, "", "")
                End If
                tbMyTicketsResults.Text = "THERE ARE " & CurrentOverviewGrid.Rows.Count & " TICKETS MATCHING THIS CRITERIA"
            ElseIf tcOverviewScreen.SelectedTab.Name = "tpSearchScreen" And SearchClause <> "Unused" Then
                ' The search grid is requeried only when a real clause is passed. With "Unused" no
                ' branch matches and the grid keeps its rows.
                CurrentOverviewGrid.DataSource = PopulateGrid(CurrentOverviewGrid, SearchClause, "", "")

            ElseIf tcOverviewScreen.SelectedTab.Name = "tpTicketsSpecial" Then
                CurrentOverviewGrid.DataSource = PopulateGrid(dgvTicketsSpecial, " WHERE CurrentLocatorID = 0 and (tbCompletions_Primary.Archived =" & False & " or tbCompletions_Primary.Archived is Null)  and (tbCompletions_Assignments.LocateStatusID = " & LocateStatus.PastTheDate & " or tbCompletions_Assignments.LocateStatusID = " & LocateStatus.Canceled & ")", "", "")
                tbSpecialResults.Text = "THERE ARE " & CurrentOverviewGrid.Rows.Count & " TICKETS MATCHING THIS CRITERIA"

            ElseIf tcOverviewScreen.SelectedTab.Name = "tpActive" Then
                Dim sqlWhere As String
                ' By default the Active tab lists every unarchived ticket. The user or map
                ' reference checkboxes replace this clause entirely.
                sqlWhere = "where tbCompletions_Primary.Archived=" & False

                If chkUsers.Checked Or chkMapRef.Checked Then
                    sqlWhere = FilterActiveUsers()
                End If

                CurrentOverviewGrid.DataSource = PopulateGrid(dgvActiveTickets, sqlWhere, "", "")
                tbActiveResults.Text = "THERE ARE " & CurrentOverviewGrid.Rows.Count & " ACTIVE TICKETS MATCHING THIS CRITERIA"

                PopulateLocatorSummary()

            ElseIf tcOverviewScreen.SelectedTab.Name = "tpCompleted" Then
                CurrentOverviewGrid.DataSource = PopulateGrid(dgvCompleted, "where tbCompletions_Primary.Archived=" & False & " and tbCompletions_Assignments.LocateStatusID in (18,19,20,23,24)", "", "")

            ElseIf tcOverviewScreen.SelectedTab.Name = "tpFax" Then
                ' Rows from the fax, email and hazard queues are merged into one table, and that
                ' combined table becomes the grid's source.
                Dim dt8 As DataTable = PopulateFaxGrid(dgvFax, " where FaxQueue.StatusID=2 or FaxQueue.StatusID=8", "", Nothing)
                dt8.Merge(PopulateFaxGridWithEmails(dgvFax, " where EmailQueue.StatusID=2 or EmailQueue.StatusID=8", "", Nothing))
                dt8.Merge(PopulateFaxGridWithHazardEmails(dgvFax, " where HazardQueue.StatusID=2 or HazardQueue.StatusID=8", "", Nothing))
                CurrentOverviewGrid.DataSource = dt8

            ElseIf tcOverviewScreen.SelectedTab.Name = "tpFaxCheck" Then
                PopulateFaxCheck()

            ElseIf tcOverviewScreen.SelectedTab.Name = "tpMyActivityLog" Then
                Dim logFilter As String = ""
                ' Index 0 limits the log to today, 1 to this week and 2 to this month. Index 3, or
                ' no selection, leaves the filter empty and shows everything.
                Select Case cbAutologFilter.SelectedIndex
                    Case 0
                        logFilter = "And Date(logDate) = Date(Now())"
                    Case 1
                        logFilter = "And Year(logDate) = Year(Now()) And WeekOfYear(logDate) = WeekOfYear(Now())"
                    Case 2
                        logFilter = "And Year(logDate) = Year(Now()) And Month(logDate) = Month(Now())"
                    Case 3 'All time
                End Select

                PopulateMyActivityLog(logFilter, "Order By logDate Desc")
            End If

            If RefreshSummary Then
                ' RunWorkerAsync throws while the worker is busy, so a summary already in progress
                ' is simply left to finish.
                If Not BackgroundWorker1.IsBusy Then
                    BackgroundWorker1.RunWorkerAsync()
                End If
            End If

            If doSort Then
                ' AutoSort is raised only for the duration of this programmatic sort.
                AutoSort = True
                CurrentOverviewGrid.Sort(CurrentOverviewGrid.Columns(sortByColumn), sortDir)
                AutoSort = False
            End If

            ' Selection restore errors are swallowed so the refresh still succeeds. For example,
            ' if the grid was scrolled to row 40 and now holds 10 rows, setting the scroll index
            ' fails and is ignored.
            Try
                CurrentOverviewGrid.ClearSelection()

                For Each row As DataGridViewRow In CurrentOverviewGrid.Rows
                    If selectedRows.Contains(row.Cells("AssignmentID").Value) Then
                        row.Selected = True
                    End If
                Next

                ' Scroll position is restored only if at least one previously selected ticket is
                ' still in the grid.
                If CurrentOverviewGrid.SelectedRows.Count > 0 Then
                    CurrentOverviewGrid.FirstDisplayedScrollingRowIndex = primaryScrollID
                End If
            Catch : End Try

            For Each cmp As frmCompletions In frmCompletionCollection
                ' Every open completions window reloads its request-number list, passing 0.
                cmp.LoadListViewWithRequestNumbers(0)
            Next

            Return True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.RefreshFormData: System was unable to complete the operation", "ERROR IN ")
            End If
            Return False
        Finally
            DontReorderColumns = False
            Me.Cursor = Cursors.Arrow
        End Try

    End Function

End Class
