' Handles the dispatch overview's timed refreshes and the assignment of selected tickets to a
' chosen user. When one of the assign buttons is clicked, pending edits in open completion forms
' are saved first. Each selected row is checked against ProtectedTickets, and rows held by another
' user go into an exclusion list. The user then picks an assignee in a popup, and the assignment
' table is updated row by row, skipping excluded tickets. Around the work, the overview refresh
' timer is stopped and then restarted in the Finally block, so automatic refreshes cannot reload
' the grid mid-assignment.
Imports System.Data
Imports System.ComponentModel
Imports VelviDex


Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    Private Sub timerRefreshSummary_Tick(sender As Object, e As System.EventArgs) Handles timerRefreshSummary.Tick
        Try
            ' Toggling Active off and back on makes the summary grid re-run its Active setup on
            ' every tick.
            gridRowSummary.Active = False
            gridRowSummary.Active = True
            ' The background worker is started only when idle, because RunWorkerAsync throws if a
            ' run is still in progress; a tick that lands mid-run is simply skipped.
            If BackgroundWorker1.IsBusy = False Then
                BackgroundWorker1.RunWorkerAsync()
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "timerRefreshSummary_Tick : System was unable to complete the operation", "ERROR IN timerRefreshSummary_Tick")
            End If
        Finally

        End Try
    End Sub

    Private Sub timerRefreshOverview_Tick(sender As Object, e As System.EventArgs) Handles timerRefreshOverview.Tick
        Try
            ' DateDiff counts minute boundaries crossed, so a refresh needs at least 6: with
            ' lastRefreshTime at 10:00:30, a tick at 10:06:00 gives 6 and refreshes, while one at
            ' 10:05:59 gives 5 and does nothing.
            If DateDiff(DateInterval.Minute, lastRefreshTime, Now) > 5 Then
                ' The search tab is never auto-refreshed, so a user's search results stay in
                ' place.
                If Not (tcOverviewScreen.SelectedTab.Name = "tpSearchScreen") Then
                    RefreshFormData(True, False, False, "Unused")
                End If
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "timerRefreshOverview_Tick : System was unable to complete the operation", "ERROR IN timerRefreshOverview_Tick")
            End If
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Returns the distinct non-empty WAP values of the grid's selected rows, each stored with
    ''' itself as key. It returns Nothing when no row is selected or when an error is caught. Rows
    ''' with WAP "A", "B", "A" yield a collection of "A" and "B".
    ''' </summary>
    Private Function GetAllWAPNumbersFromSelectedList(ByRef grid As CustomDataGridView, Optional ByRef ExcludeList As List(Of TicketInformation) = Nothing) As Collection
        Try
            If ExcludeList Is Nothing Then
                ExcludeList = New List(Of TicketInformation)
            End If

            Dim WAPCollection As New Collection
            Dim sWAP As String = String.Empty

            If grid.SelectedRows.Count > 0 Then

                For Each dgvLocalRows As DataGridViewRow In grid.SelectedRows
                    For Each ticket As TicketInformation In ExcludeList
                        If ticket.AssignmentID = dgvLocalRows.Cells("AssignmentID").Value Then

                        End If
                    Next
                    If dgvLocalRows.Cells("WAP").Value <> String.Empty Then
                        sWAP = dgvLocalRows.Cells("WAP").Value
                        Try
                            ' Looking up a key that is not in a VB Collection throws, so the
                            ' handlers below add the value only on a miss; a hit leaves the
                            ' collection unchanged, which removes duplicates.
                            Dim sTemp As String = WAPCollection(sWAP)
                        Catch ex As IndexOutOfRangeException
                            WAPCollection.Add(sWAP, sWAP)
                        Catch ex As ArgumentException
                            WAPCollection.Add(sWAP, sWAP)
                        End Try
                    End If
                Next
            Else
                Return Nothing
            End If
            Return WAPCollection
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.GetAllWAPNumbersFromSelectedList: System was unable to complete the operation", "ERROR IN frmDispatchOverview.GetAllWAPNumbersFromSelectedList")
            End If
            Return Nothing
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns the current UserID when the ticket is free or already held by this user, and
    ''' otherwise the other holder's UserID. Only ProtectedTickets rows updated within two minutes
    ''' before the server-formatted current time count. A row touched three minutes ago is ignored,
    ''' the scalar comes back as 0, and the ticket is treated as unprotected.
    ''' </summary>
    Private Function CheckTicketOwnership(ByVal AssignmentID As Int64) As Int64
        'We need to pass through an assignment ID, and then we get back a UserID.  If that UserID is 
        'this users, then we don't have an issue.  If it is something else, then we return that UserID.
        Dim LocalUserID As Int32 = cnn.SelectScalar("Select UserID from ProtectedTickets where AssignmentID = " & AssignmentID & " And LastUpdated > DATE_ADD('" & cnnServerConnection.ConvertDateAndTime(Now) & "',Interval -2 Minute )", True, False)
        'Now from here, we query the ProtectedTickets database to see if this ticket is protected already.
        If LocalUserID = 0 OrElse LocalUserID = UserID Then 'It isn't protected,  or this is our ticket.  Either way, we are fine.
            'Scenario 1 - Not Protected.  So, we Protect it for ourselves.
            'Scenario 2 - Protected, and protected by this User.  No need to re-assure.
            Return UserID
        ElseIf Not LocalUserID = UserID Then 'it is protected and by someone else.

            Return LocalUserID
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Workhorse routine that handles the actual assignment of requests to different groups.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdAssignLocates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReassignSpecialTickets.Click, cmdUnassignLocate.Click, _
                                                                                cmdReassignYourTickets.Click, cmdOverrideAssignment.Click, _
                                                                                cmdAssignLocatesLookup.Click, cmdAssignLocates.Click, _
                                                                                btnActiveReassign.Click



        ' The grid comes back as Object, so SelectedRows, Cells and tag below are resolved
        ' late-bound at run time.
        Dim tmpgridView As Object = DetermineActiveGrid()
        Dim PopupUserSelection As frmSelectPersonToAssignTicketTo = Nothing
        Try

            'First, push all the data in the data collection into the database...
            For Each form As frmCompletions In frmCompletionCollection
                ' Open completion forms write their pending data before any reassignment, so edits
                ' made there are not left behind by the changes below.
                If Not form.Assignment Is Nothing And Not form.Primary Is Nothing Then

                    form.UpdateAssignment()
                End If
            Next
            lbUnassignedTicketsTab_ProcessingRequest.Visible = True

            ' The early Return still passes through Finally, which restarts the refresh timer and
            ' hides the processing label.
            If tmpgridView.SelectedRows.Count = 0 Then
                MsgBox("There are no tickets currently selected. " & vbCrLf & " You must choose one or more tickets before you " & vbCrLf & "can assign them.  Please select the desired tickets  " & vbCrLf & "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Return
            Else

                ' Automatic overview refreshes are paused while the assignment runs; Finally
                ' starts the timer again on every exit path.
                timerRefreshOverview.Stop()

                Dim sExcludeListSQL As String = ""
                Dim AssignmentIDList As New List(Of TicketInformation)
                If tmpgridView.SelectedRows.Count > 0 Then
                    'We want to develop a list of assignment ID's that are excluded because they have already been protected by other people
                    sExcludeListSQL = " And AssignmentID Not In ("
                    For Each dgvLocalRows As DataGridViewRow In tmpgridView.SelectedRows
                        Dim lAssignmentID As Int64 = dgvLocalRows.Cells("AssignmentID").Value
                        'Call the function to determine if we need to add the user to our exclusion list.
                        Dim CheckValue As Int64 = CheckTicketOwnership(lAssignmentID)
                        ' Any ticket held by someone else goes into AssignmentIDList, which
                        ' carries the holder's UserID, and its ID is appended to the NOT IN
                        ' clause. Selecting 101, 102 and 103, with 102 and 103 held by others,
                        ' builds " And AssignmentID Not In (102,103,".
                        If Not CheckValue = UserID Then
                            sExcludeListSQL &= lAssignmentID & ","
                            Dim ticket As New TicketInformation(lAssignmentID, dgvLocalRows.Cells("SubNum").Value, CheckValue)
                            AssignmentIDList.Add(ticket)
                        End If
                    Next
                    If AssignmentIDList.Count = 0 Then
                        sExcludeListSQL = ""
                    Else
                        ' Removing the trailing comma and closing the list turns the example into
                        ' " And AssignmentID Not In (102,103)". When nothing is excluded, the
                        ' fragment is emptied so that no empty IN list reaches SQL.
                        sExcludeListSQL = sExcludeListSQL.Remove(sExcludeListSQL.LastIndexOf(","), 1)
                        sExcludeListSQL &= ")"
                    End If
                End If
                'Let's set up a form so that we can pick a user to assign tickets to.

                PopupUserSelection = New frmSelectPersonToAssignTicketTo
                ' With exactly one row, the popup receives its assignment, primary and map
                ' reference, and MapRef is skipped when it is DBNull. With several rows, only the
                ' MultipleRows flag is set.
                If tmpgridView.SelectedRows.Count = 1 Then 'Only one row.  We want to highlight it
                    PopupUserSelection.AssignmentID = tmpgridView.SelectedRows(0).Cells("AssignmentID").Value
                    PopupUserSelection.PrimaryID = tmpgridView.SelectedRows(0).Cells("SubNum").Value
                    If Not IsDBNull(tmpgridView.SelectedRows(0).Cells("MapRef").Value) Then
                        PopupUserSelection.NNX = tmpgridView.SelectedRows(0).Cells("MapRef").Value
                    End If

                Else
                    PopupUserSelection.MultipleRows = True
                End If
                PopupUserSelection.ShowDialog()
                Me.Cursor = Cursors.WaitCursor

                Dim WAPCollection As New Collection
                Dim sWAP As String = String.Empty
                If PopupUserSelection.bCancelled = False Then
                    ' Only when the pick is another user whose category is not 0, rows showing
                    ' "Lookup Required" have their SubStatusID reset to NoSubstatus. Appending the
                    ' exclusion fragment leaves tickets held by others untouched.
                    If tmpgridView.SelectedRows.Count > 0 And PopupUserSelection.SelectedUserID <> UserID And PopupUserSelection.SelectedUserCategory <> 0 Then
                        'This person is trying to push the ticket off their plate...This person cannot release from ROC everything that was assigned to them
                        'It has to go through the Rate Center
                        For Each dgvLocalRows As DataGridViewRow In tmpgridView.SelectedRows
                            If dgvLocalRows.Cells("SubStatus").Value = "Lookup Required" Then
                                Dim lAssignmentID As Int64 = dgvLocalRows.Cells("AssignmentID").Value
                                Dim query As String = "Update tbCompletions_Assignments Set SubStatusID = " & SubStatusType.NoSubstatus &
                                                  " where AssignmentID = " & lAssignmentID &
                                                  sExcludeListSQL
                                cnn.ExecuteNonQuery(query)
                            End If
                        Next
                    End If
                    Dim sAdditionalSQL As String = String.Empty
                    Dim sAdditionalSQL_AddlUpdate As String = String.Empty
                    Dim sAdditionalSQL_LocateType As String = String.Empty
                    ' The assignee's category builds SQL fragments that the later updates append.
                    ' Category 1 also clears DateCompleted on the primary record and maps
                    ' SubStatusID 4 or 10 to 0. Categories 4 and 6 keep LocateStatusID 26 and set
                    ' everything else to 29.
                    Select Case PopupUserSelection.SelectedUserCategory
                        Case 2 'SS
                            sAdditionalSQL = ", LocateStatusID = " & 16
                        Case 0 'LSP
                            sAdditionalSQL = ", LocateStatusID = " & 30
                        Case 1 'Locator.. 
                            sAdditionalSQL = ", LocateStatusID=" & LocateStatusType.DispatchedToLocator
                            sAdditionalSQL_AddlUpdate = ", DateCompleted=Null "
                            sAdditionalSQL_LocateType = ", SubStatusID = (IF(SubStatusID = " & 4 & " OR SubStatusID = " & 10 & ", 0, SubStatusID)) "
                        Case 4, 6 'ROC, NOC/ Multi-Serve
                            sAdditionalSQL = ", LocateStatusID= IF(LocateStatusID =" & 26 & ", LocateStatusID," & 29 & ")"
                        ' This branch sends every selected row to SendToLSP without checking
                        ' ownership, refreshes the form and returns before any CurrentLocatorID
                        ' update; Finally still runs.
                        Case 20 'Cannot Locate (Assign to Cannot Locate queue)
                            If tmpgridView.SelectedRows.Count > 0 Then
                                For Each dgvLocalRows As DataGridViewRow In tmpgridView.SelectedRows
                                    SendToLSP(dgvLocalRows.Cells("AssignmentID").Value, dgvLocalRows.Cells("SubNum").Value)
                                Next
                            End If
                            'Skip the rest of this algorithm
                            RefreshFormData(True, False, False, tmpgridView.tag)

                            Return
                        Case Else
                            'do nothing here
                    End Select




                    ' Picking the unassigned user with category 1 while the AutoDispatchEnabled
                    ' setting is 1 passes AssignmentIDList to DispatchToAuto and stops there. In
                    ' every other case, selected rows not in the exclusion list get LocateStatusID
                    ' 30, and the main loop below still runs.
                    If UnassignedUserID = PopupUserSelection.SelectedUserID Then
                        If PopupUserSelection.SelectedUserCategory = 1 AndAlso Settings.ContainsKey(guSetting.AutoDispatchEnabled) AndAlso Settings(guSetting.AutoDispatchEnabled) = 1 Then
                            DispatchToAuto(AssignmentIDList)
                            Return
                        End If
                        If tmpgridView.SelectedRows.Count > 0 Then
                            For Each dgvLocalRows As DataGridViewRow In tmpgridView.SelectedRows
                                Dim lAssignmentID As Int64 = dgvLocalRows.Cells("AssignmentID").Value
                                Dim query As String = "Update tbCompletions_Assignments Set LocateStatusID = 30 " & sAdditionalSQL_LocateType &
                                                      " where AssignmentID = " & lAssignmentID &
                                                      sExcludeListSQL
                                cnn.ExecuteNonQuery(query)
                            Next
                        End If
                    End If
                    '5/06/2013 - Note - if the assigned person is the Unassigned User, 
                    'then check if we are using the Dispatch to Auto.  
                    'If we are, then we want to instead of assigning the person to the ROC user, we want to set the status to 
                    'SENT TO REVIEW.
                    Dim DispatchedTickets As Int64 = 0
                    Dim LateDispatchedTickets As Int64 = 0
                    Dim bDispatchNotifier As Boolean = False
                    If tmpgridView.SelectedRows.Count > 0 Then

                        For Each dgvLocalRows As DataGridViewRow In tmpgridView.SelectedRows
                            Dim bContinue As Boolean = False
                            ' Rows found in AssignmentIDList are held by another user and are
                            ' skipped entirely: no status change, email, log or form update.
                            For Each ticket As TicketInformation In AssignmentIDList
                                If ticket.AssignmentID = dgvLocalRows.Cells("AssignmentID").Value Then
                                    bContinue = True
                                    Exit For
                                End If
                            Next
                            If bContinue Then
                                Continue For
                            End If


                            ' When setting 24 is 1, a row whose Status is "NOT STARTED" triggers
                            ' SendCancelsToLSP before it is reassigned.
                            If Settings.ContainsKey(24) AndAlso Settings(24) = 1 Then
                                'Need to send an email to LSP if it is being assigned.
                                Dim TDS As String = dgvLocalRows.Cells("Status").Value
                                If TDS = "NOT STARTED" Then
                                    Call SendCancelsToLSP(dgvLocalRows.Cells("AssignmentID").Value, dgvLocalRows.Cells("SubNum").Value)
                                End If
                            End If

                            Dim primaryID As String = dgvLocalRows.Cells("SubNum").Value
                            'Next, update the database
                            Dim strQueryString As String = "update tbCompletions_Assignments set CurrentLocatorID =" & PopupUserSelection.SelectedUserID & sAdditionalSQL & sAdditionalSQL_LocateType & " where " & vbCrLf & _
                            "tbCompletions_Assignments.AssignmentID = " & dgvLocalRows.Cells("AssignmentID").Value


                            ' A failed update throws with the query text as its message, so Catch
                            ' reports it and the rows after it in the loop are not processed.
                            If Not cnnServerConnection.ExecuteNonQuery(strQueryString) Then Throw New Exception(strQueryString)
                            ' DateCompleted lives on the primary record, not the assignment.
                            If sAdditionalSQL_AddlUpdate <> String.Empty Then
                                ' The primary record is keyed by the row's SubNum converted to
                                ' Long, and a return value of -1 is treated as failure.
                                If cnnServerConnection.ExecuteParameterizedNonQuery("update tbCompletions_Primary set DateCompleted=Null where PrimaryID = @PrimaryID", New Dictionary(Of String, Object) From {{"@PrimaryID", CLng(primaryID)}}, False) = -1 Then Throw New Exception("update tbCompletions_Primary set DateCompleted=Null where PrimaryID = " & primaryID)
                            End If
                            ' Each row that is reassigned gets an AssignedBy autolog entry naming
                            ' both the acting user and the assignee.
                            CreateNewAutolog(dgvLocalRows.Cells("AssignmentID").Value, UserID, LogDescription.AssignedBy, "Assigned by " & UserName & " to " & PopupUserSelection.SelectedUserName, Now, False)
                            'And next, fix our form collection
                            For Each frm As frmCompletions In frmCompletionCollection
                                If Not frm.Assignment Is Nothing And Not frm.Primary Is Nothing Then
                                    ' An open form showing this exact assignment and primary drops
                                    ' its Assignment and redisplays. Every open form with loaded
                                    ' data reloads its request list, whether or not it matched.
                                    If (frm.Assignment.GetFieldValue("AssignmentID") = dgvLocalRows.Cells("AssignmentID").Value) And
                                        frm.Primary.GetFieldValue("PrimaryID") = dgvLocalRows.Cells("SubNum").Value Then
                                        frm.Assignment = Nothing 'Frees up memory.

                                        frm.DisplayAssignmentIfPossible(False)

                                    End If
                                    frm.LoadListViewWithRequestNumbers(0)
                                End If


                            Next


                        Next


                    End If

                    RefreshFormData(True, False, False, tmpgridView.tag)

                    ' Once the grid is refreshed, the user is told about the tickets that were
                    ' skipped because someone else held them.
                    InformUserOfProtectedTickets(AssignmentIDList)

                End If



                PopupUserSelection.Dispose()

                timerRefreshOverview.Start()
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.cmdAssignLocates_Click : System was unable to complete the operation", "ERROR IN frmDispatchOverview.cmdAssignLocates_Click")
            End If
        Finally
            ' These steps run after every path, including the early Returns and caught errors, so
            ' the cursor, processing label, popup and refresh timer are always put back.
            Me.Cursor = Cursors.Default
            lbUnassignedTicketsTab_ProcessingRequest.Visible = False
            If PopupUserSelection IsNot Nothing Then
                PopupUserSelection.Dispose()
            End If
            timerRefreshOverview.Start()
        End Try

    End Sub

End Class
