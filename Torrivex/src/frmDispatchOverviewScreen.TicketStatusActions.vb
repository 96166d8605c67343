Imports MySql.Data.MySqlClient
Imports System.Threading
Imports VelviDex.CodeConstructionTools

Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

#Region "Event Handlers"

    Private Sub cmdUncomplete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUncomplete.Click
        Dim result As MsgBoxResult
        Dim strStatement As String
        Dim intAssignmentID As Integer
        Dim intSubNum As Integer
        Dim dgvr As DataGridViewRow
        Dim drInvalid As DataTable
        Dim dro As DataRow
        ' Declared As Object, so SelectedRows, Rows, Parent and Tag are resolved late at run time.
        Dim ActiveGrid As Object

        Try

            'Determine the active grid 
            ActiveGrid = DetermineActiveGrid()

            'Test to make sure that a row has been selected
            If ActiveGrid.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf &
                "grid.  You must choose one or more tickets before you " & vbCrLf &
                "can alter them.  Please select the desired tickets  " & vbCrLf &
                "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            result = MsgBox("Warning, you have requested to uncomplete a completed sheet " & vbCrLf &
            "from the system.  This will restore it to the " & vbCrLf &
            "system. Are you sure you wish to proceed with this operation?", MsgBoxStyle.YesNo, "WARNING: PRIMARY SHEET DELETION")

            'Determin the users intent
            If result = MsgBoxResult.No Then Exit Sub

            ' Each row is committed on its own; an exception on one row stops the loop, and rows
            ' already handled keep their changes.
            For Each dgvr In ActiveGrid.SelectedRows

                'Determine the primary ID that we are processing and the ID of the completion list
                intAssignmentID = dgvr.Cells("AssignmentID").Value

                'Determine the subnumber that we have to update
                intSubNum = dgvr.Cells("SubNum").Value

                'Update the primary table to show that its not completed
                strStatement = "update tbCompletions_Primary set " &
                "DateCompleted=null,CompletingLocatorID=null,Archived=" & False & " where primaryID = " & intSubNum
                cnnServerConnection.ExecuteNonQuery(strStatement)

                'Update the assignment table to show that this is now pending
                strStatement = "update tbCompletions_Assignments set LocateStatusID=" & LocateStatus.Pending & " where AssignmentID=" & intAssignmentID
                cnnServerConnection.ExecuteNonQuery(strStatement)

                drInvalid = cnnDocConnection.SelectTable("Select FileName,isSendable,Description,DocumentID from tbCompletions_Documents Where AssignmentID = " & intAssignmentID)
                For Each dro In drInvalid.Rows
                    ' FileName is split on underscores and only the second part is compared with
                    ' the ticket's primary ID; for example "x_123_y" yields 123, so only documents
                    ' belonging to this sub number are marked invalid.
                    Dim DocSplit() As String = dro("FileName").ToString.Split("_"c)
                    Dim expectedPartCount As Integer = 3
                    ' When setting 57 equals 1, names have two parts and the second carries an
                    ' extension, as in "x_123.pdf", so the extension is split off before
                    ' comparing.
                    If Settings.ContainsKey(57) AndAlso Settings(57) = 1 Then expectedPartCount = 2
                    If DocSplit.Length = expectedPartCount Then
                        Try
                            Dim primaryID As String = DocSplit(1)
                            If Settings.ContainsKey(57) AndAlso Settings(57) = 1 Then

                                primaryID = DocSplit(1).Split("."c).First
                            End If
                            ' A second part that is not numeric makes CInt throw; the first Catch
                            ' then skips that one document and the loop goes on.
                            If CInt(primaryID) = intSubNum Then
                                Dim descrip As String = cnnDocConnection.SelectScalar("Select Description from tbCompletions_Documents Where DocumentID = " & dro("DocumentID"))
                                Dim filnam As String = dro("FileName")
                                ' The prefix is added only once, so uncompleting the same ticket
                                ' again leaves the name and description unchanged; isSendable is
                                ' cleared either way.
                                If descrip.Contains("(Invalid)") = False Then

                                    descrip = "(Invalid) " & descrip

                                    filnam = "(Invalid) " & filnam
                                End If
                                ' Embedded double quotes are doubled because both values sit
                                ' inside double-quoted MySQL string literals.
                                cnnDocConnection.ExecuteNonQuery("Update tbCompletions_Documents Set isSendable = 0, " _
                                & "Filename = """ + filnam.Replace("""", """""") + """, " _
                                & "Description = """ + descrip.Replace("""", """""") + """ " _
                                & "Where DocumentID = " & dro("DocumentID"))
                            End If
                        Catch ex As InvalidCastException
                        Catch ex As Exception
                            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "cmdUncomplete_Click: System was unable to mark document " & dro("DocumentID").ToString & " as invalid", "ERROR IN cmdUncomplete_Click")
                        End Try
                    End If
                Next

                'Now that it is gone from the completion view lets notify the world
                CreateNewAutolog(intAssignmentID, UserID, 36, " Ticket UNCOMPLETED ", Now)

            Next

            'If we fall through to this point, we have successfully uncompleted a ticket
            'We should send this message instantly to our clients to have the executable 
            'recheck its web service to see if there really is anything to check.  Here we 
            'are just calling another process to set off a remote event.  
            cmdOverrideAssignment.PerformClick()

            'Now update the overview screen
            RefreshFormData(True, False, False, ActiveGrid.tag)

        Catch ex As Exception
            ' Outside debug mode 1, errors are swallowed with no message, and any rows already
            ' updated stay updated.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "cmdUncomplete_Click: System was unable to complete the operation", "ERROR IN cmdUncomplete_Click")
            End If
        Finally
        End Try

    End Sub

    Private Sub cmdMarkAsProcessed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMarkAsProcessed.Click
        Dim strStatement As String
        Dim intAssignmentID As Integer

        Dim frmCompletion As frmCompletions
        Dim ActiveGrid As Object

        Try

            'Determine the active grid 
            ActiveGrid = DetermineActiveGrid()

            'Test to make sure that a row has been selected
            If ActiveGrid.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf &
                "grid.  You must choose one or more tickets before you " & vbCrLf &
                "can alter them.  Please select the desired tickets  " & vbCrLf &
                "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            ' A single selected row is marked without asking; confirmation is only asked for bulk
            ' changes.
            If ActiveGrid.SelectedRows.Count > 1 Then
                Dim mbResult4 As MsgBoxResult = MsgBox("Warning, you have requested to bulk mark as processed " & vbCrLf &
                "a group of tickets from the system. Are you sure you  " & vbCrLf &
                "wish to proceed with this operation?", MsgBoxStyle.YesNo, "PLEASE CONFIRM BULK PROCESSING OPERATION")
                If mbResult4 = MsgBoxResult.No Then Exit Sub
            End If

            ' Every open completion form is updated before any status below is changed.
            For Each frmCompletion In frmCompletionCollection
                frmCompletion.UpdateAssignment()
            Next

            For Each dgvr As DataGridViewRow In ActiveGrid.SelectedRows

                'Determine the primary ID that we are processing and the ID of the completion list
                intAssignmentID = dgvr.Cells("AssignmentID").Value

                'Mark the assignment as processed
                strStatement = "update tbCompletions_Assignments set locateStatusID=" & LocateStatus.Processed & " where assignmentID = " & intAssignmentID
                cnnServerConnection.ExecuteNonQuery(strStatement)
            Next

            For Each dgvr As DataGridViewRow In ActiveGrid.SelectedRows
                For Each frmAssign As frmCompletions In frmCompletionCollection
                    ' Forms without both an assignment and a primary record loaded are left as
                    ' they are.
                    If frmAssign.Assignment Is Nothing = False And frmAssign.Primary Is Nothing = False Then
                        ' A form showing a ticket that was just processed, matched on both
                        ' AssignmentID and PrimaryID, has its assignment cleared before its list
                        ' is reloaded.
                        If frmAssign.Assignment.GetFieldValue("AssignmentID") = dgvr.Cells("AssignmentID").Value And _
                            frmAssign.Primary.GetFieldValue("PrimaryID") = dgvr.Cells("SubNum").Value Then
                            frmAssign.Assignment = Nothing
                            frmAssign.DisplayAssignmentIfPossible(False)
                        End If
                        frmAssign.LoadListViewWithRequestNumbers(0)
                        frmAssign.DisplayAssignmentIfPossible(False)
                    End If
                Next
            Next

            'Load the overview screen
            RefreshFormData(True, True, False, "Unused")

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "cmdMarkAsProcessed_Click: System was unable to complete the operation", "ERROR IN cmdMarkAsProcessed_Click")
            End If
        Finally

        End Try

    End Sub

    Private Sub cmdSearchForLocatorOrLeadHand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchForLocatorOrLeadHand.Click
        Dim tbrecords As DataTable
        Dim cbFoundItem As ComboItem
        Dim tpAll As TabPage
        Dim ActiveGrid As Object

        Try

            'Determine the current active grid
            ActiveGrid = DetermineActiveGrid()

            'First ensure that we stop the refresh timer.  This is not serially reusable code so
            'if the time's event fires, it will try collecting the data on top of itself
            timerRefreshOverview.Stop()

            'Clear out the search text box
            txtSearchID.Text = String.Empty

            'Test to make sure that a locator has been chosen
            If cbSearchLocator.Text = String.Empty Then
                MsgBox("You have requested a search by a locator, but you " & vbCrLf &
                "have not provided one from the list.  Please enter one " & vbCrLf &
                "and try again.", MsgBoxStyle.Exclamation, "NO SEARCH CRITERIA ENTERED")
                ' Exit Sub still runs the Finally block, so the refresh timer is restarted here as
                ' well.
                Exit Sub
            End If

            'Get the selected item in the request manager combobox
            cbFoundItem = cbSearchLocator.SelectedItem

            'Build the WHERE clause based on the ID found 
            If cbFoundItem.ID > 0 Then
                ' A non-positive ID adds a filter so only tickets without a completion date are
                ' returned.
                searchClause = " WHERE CurrentLocatorID =" & cbFoundItem.ID
            Else
                searchClause = " WHERE CurrentLocatorID =" & cbFoundItem.ID & " AND tbCompletions_Primary.DateCompleted IS NULL"
            End If

            ' The clause is kept on the grid's Tag so that later refreshes, which are passed
            ' ActiveGrid.tag, reuse the same locator filter.
            ActiveGrid.tag = searchClause
            'Change the text on the tab
            'Store the tab in a temp variable
            tpAll = ActiveGrid.Parent

            'Change its text 
            If tpAll.Text.Contains("       ") Then
                tpAll.Text = "Locator = " & cbFoundItem.name & "       "
            Else
                tpAll.Text = "Locator = " & cbFoundItem.name
            End If

            'Turn the progress bar on
            pbSearchBar.Value = 0
            pbSearchBar.Visible = True

            'Disable cross threading violations
            Control.CheckForIllegalCrossThreadCalls = False

            RunningSearchThread = New Threading.Thread(AddressOf PopulateGridSearch)
            ' GetSearchData receives the grid and the clause packed in one Object array in this
            ' order.
            RunningSearchThread.Start(New Object() {ActiveGrid, searchClause})
            bSearchingThread = True
            tcSearchControl.Enabled = False
            tcOverviewScreen.Enabled = False
            cmdSearchForLocatorOrLeadHand.Enabled = False
            cmdFullSearch.Enabled = False
            cmdIDSearch.Enabled = False
            cmdRequestNumSearch.Enabled = False

            ' DoEvents keeps the form painting while the search runs; the loop ends only once
            ' bSearchingThread becomes False.
            While bSearchingThread = True
                Application.DoEvents()
            End While

            ' Join makes sure the worker has finished writing SearchData before it is read below.
            RunningSearchThread.Join()
            If SearchCancelled = True Then
                Exit Sub
            End If

            ' This line, and the re-enabling of the controls below it, runs only when the search
            ' was not cancelled and no exception was raised.
            Control.CheckForIllegalCrossThreadCalls = True

            'Set the datatable to the returned result                                       '
            tbrecords = SearchData

            'Enable all tabs and assignment button
            EnableSearchControls()

            'Now process the data
            If ActiveGrid.Rows.Count = 0 Then
                MsgBox("There were no matching records for you search criteria.", MsgBoxStyle.Information, "NO RECORDS FOUND")
                txtSearchResultsFeedback.Text = "NO MATCHING RESULTS"
            Else
                txtSearchResultsFeedback.Text = "THERE WERE " & ActiveGrid.Rows.Count & " MATCHES TO YOUR SEARCH CRITERIA"
            End If

            If cbFoundItem.ID <= 0 Then
                txtSearchResultsFeedback.Text = txtSearchResultsFeedback.Text & " - EXCLUDING COMPLETED TICKETS"
            End If

        Catch ex As Exception

            'Turn the search controls back on and report the error
            EnableSearchControls()
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.cmdRequestNumSearch_Click : System was unable to " &
                "complete the operation", "ERROR IN frmDispatchOverview.cmdRequestNumSearch_Click")
            End If

        Finally

            'Start the refresh timer again regardless of the outcome of the search
            timerRefreshOverview.Start()

        End Try

    End Sub

#End Region

    Private Sub btnFaxAbandon_Click(sender As System.Object, e As System.EventArgs)
        Dim strAssignmentID As String
        Dim strSubNum As String
        Dim ThirdPartyID As Integer
        Dim FaxQueueList As FaxQueue
        Try
            If dgvFax.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & _
                    "grid.  You must choose one or more tickets before you " & vbCrLf & _
                    "can assign them.  Please select the desired tickets  " & vbCrLf & _
                    "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            strAssignmentID = String.Empty
            strSubNum = String.Empty
            ThirdPartyID = 0
            FaxQueueList = New FaxQueue()
            For Each dgvr As DataGridViewRow In dgvFax.SelectedRows
                strAssignmentID = dgvr.Cells("AssignmentID").Value
                strSubNum = dgvr.Cells("SubNum").Value
                ThirdPartyID = dgvr.Cells("ThirdPartyID").Value
                ' SubNum is passed as a string into a Long parameter; a non-numeric value throws
                ' before the query and ends the loop in the outer handler.
                FaxQueueList.AddStatus(GetFaxID(strSubNum, ThirdPartyID), FaxQueue.FaxStatus.Adandoned)

                ' Log code 28 records an abandoned fax; earlier rows have already been queued and
                ' logged if a later row fails.
                CreateNewAutolog(strAssignmentID, UserID, 28, " User unable to fax, adandoned  ", Now)


            Next

            'Redraw the screens, but stay on this tab!
            Call RefreshFormData(True, False, True, "Unused") 'THIS SHOULD NOT AFFECT THE CURRENT ASSIGNMENT

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnFaxAbandon_Click: System was unable to complete the operation", "ERROR IN btnFaxAbandon_Click")

            End If
        Finally
        End Try


    End Sub

    ''' <summary>
    ''' Returns 0 when no FaxQueue row matches, since ExecuteScalar then returns Nothing, and also
    ''' on any error, so callers cannot tell the two cases apart.
    ''' </summary>
    Private Function GetFaxID(ByVal PrimaryID As Long, ByVal ThirdPartyID As Integer) As Long
        Dim connx As New MySqlConnection(MySQLDriver)
        Try
            connx.Open()
            Dim strGetFaxID As String = "select FaxID from FaxQueue where PrimaryID = " & PrimaryID & " and ThirdPartyID=" & ThirdPartyID
            Dim dataAdapt As New MySqlDataAdapter(strGetFaxID, connx)

            ' ExecuteScalar reads only the first column of the first row, so with several matches
            ' only one FaxID comes back.
            Return CLng(dataAdapt.SelectCommand.ExecuteScalar())

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetFaxID: System was unable to complete the operation", "ERROR IN GetFaxID")
            End If
            Return 0
        Finally
            ' Finally runs after the Return value has been computed, so each call opens and closes
            ' its own connection.
            connx.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 when EmailQueue has no row for the primary ID or when the query fails.
    ''' </summary>
    Private Function GetEmailID(ByVal PrimaryID As Long) As Long
        Dim connx As New MySqlConnection(MySQLDriver)
        Try
            connx.Open()
            Dim strGetEmailID As String = "select EmailID from EmailQueue where PrimaryID = " & PrimaryID
            Dim dataAdapt As New MySqlDataAdapter(strGetEmailID, connx)

            Return CLng(dataAdapt.SelectCommand.ExecuteScalar())

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetEmailID: System was unable to complete the operation", "ERROR IN GetEmailID")
            End If
            Return 0
        Finally
            connx.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 when HazardQueue has no row for the primary ID or when the query fails.
    ''' </summary>
    Private Function GetHazardEmailID(ByVal PrimaryID As Long) As Long
        Dim connx As New MySqlConnection(MySQLDriver)
        Try
            connx.Open()
            Dim strGetEmailID As String = "select EmailID from HazardQueue where PrimaryID = " & PrimaryID
            Dim dataAdapt As New MySqlDataAdapter(strGetEmailID, connx)

            Return CLng(dataAdapt.SelectCommand.ExecuteScalar())

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetEmailID: System was unable to complete the operation", "ERROR IN GetEmailID")
            End If
            Return 0
        Finally
            connx.Close()
        End Try
    End Function

    Private Sub btnFaxManual_Click(sender As System.Object, e As System.EventArgs)
        Dim strAssignmentID As String
        Dim strSubNum As String
        Dim ThirdPartyID As Integer
        Dim FaxQueueList As FaxQueue
        Try
            If dgvFax.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & _
                    "grid.  You must choose one or more tickets before you " & vbCrLf & _
                    "can assign them.  Please select the desired tickets  " & vbCrLf & _
                    "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            strAssignmentID = String.Empty
            strSubNum = String.Empty
            ThirdPartyID = 0
            FaxQueueList = New FaxQueue()

            For Each dgvr As DataGridViewRow In dgvFax.SelectedRows
                strAssignmentID = dgvr.Cells("AssignmentID").Value
                strSubNum = dgvr.Cells("SubNum").Value
                ThirdPartyID = dgvr.Cells("ThirdPartyID").Value
                ' A FaxID of 0 from GetFaxID is passed to AddStatus unchanged.
                FaxQueueList.AddStatus(GetFaxID(strSubNum, ThirdPartyID), FaxQueue.FaxStatus.ManuallySent)

                ' Log code 27 records a manual fax and is written once for each selected row.
                CreateNewAutolog(strAssignmentID, UserID, 27, " Faxed Manually by User  ", Now)


            Next

            Call RefreshFormData(True, False, True, "Unused") 'NO ACTIVE ASSIGNMENT SHOULD CHANGE DURING A LOCATORS ACTIONS SUCH AS FAXING

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnFaxAbandon_Click: System was unable to complete the operation", "ERROR IN btnFaxAbandon_Click")

            End If
        Finally
        End Try

    End Sub


End Class
