Imports System.Threading
Imports VelviDex.CodeConstructionTools

Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

#Region "Search Tab Controls"

    ''' <summary>
    ''' Turns the search tabs and buttons back on and hides the progress bar, once a search has
    ''' ended or failed.
    ''' </summary>
    Private Sub EnableSearchControls()
        tcSearchControl.Enabled = True
        tcOverviewScreen.Enabled = True
        pbSearchBar.Visible = False
        cmdSearchForLocatorOrLeadHand.Enabled = True
        cmdFullSearch.Enabled = True
        cmdIDSearch.Enabled = True
        cmdRequestNumSearch.Enabled = True
    End Sub

    Private Sub SearchBy(ByVal SearchField As String, ByVal Value As String)
        Try
            Dim numericValue As Long
            Dim Grid As Object = DetermineActiveGrid()
            timerRefreshOverview.Stop()

            txtSearchID.Text = String.Empty
            If Value = String.Empty Then
                MsgBox("You have requested a search by " & SearchField & ", but you " & vbCrLf & "have not provided one in the textbox.  Please enter one " & vbCrLf & "and try again.", MsgBoxStyle.Exclamation, "NO SEARCH CRITERIA ENTERED")
            ElseIf Not Long.TryParse(Value, numericValue) Then
                MsgBox("The value entered for " & SearchField & " must be a whole number.  " & vbCrLf & "Please correct it and try again.", MsgBoxStyle.Exclamation, "INVALID SEARCH CRITERIA")
            Else

                searchClause = " WHERE " & SearchField & " = " & Value & " "
                Grid.tag = searchClause
                Dim CurrentTab As TabPage = Grid.Parent
                If CurrentTab.Text.Contains("       ") = True Then
                    CurrentTab.Text = SearchField & " = " & Value & "       "
                Else
                    CurrentTab.Text = SearchField & " = " & Value
                End If

                pbSearchBar.Value = 0
                pbSearchBar.Visible = True

                CheckForIllegalCrossThreadCalls = False

                RunningSearchThread = New System.Threading.Thread(AddressOf PopulateGridSearch)
                RunningSearchThread.Start(New Object() {Grid, searchClause})

                bSearchingThread = True
                tcSearchControl.Enabled = False
                tcOverviewScreen.Enabled = False
                cmdSearchForLocatorOrLeadHand.Enabled = False
                cmdFullSearch.Enabled = False
                cmdIDSearch.Enabled = False
                cmdRequestNumSearch.Enabled = False
                While bSearchingThread = True
                    Application.DoEvents()
                End While
                RunningSearchThread.Join()
                If SearchCancelled = True Then
                    Return
                End If
                CheckForIllegalCrossThreadCalls = True

                Dim dt As DataTable = SearchData
                EnableSearchControls()

                If Grid.Rows.Count = 0 Then
                    MsgBox("There were no matching records for you search criteria.", , "NO RECORDS FOUND")
                    txtSearchResultsFeedback.Text = "NO MATCHING RESULTS"
                Else
                    txtSearchResultsFeedback.Text = "THERE WERE " & Grid.Rows.Count & " MATCHES TO YOUR SEARCH CRITERIA"
                End If
            End If
        Catch ex As Exception
            EnableSearchControls()
            txtSearchResultsFeedback.Text = "SEARCH COULD NOT BE COMPLETED"
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmDispatchOverview.SearchBy : System was unable to complete the operation", "ERROR IN frmDispatchOverview.SearchBy")
        Finally
            timerRefreshOverview.Start()
        End Try
    End Sub

    Private Sub cmdRequestNumSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRequestNumSearch.Click
        SearchBy("RequestNumber", txtSearchRequestNum.Text)
    End Sub

    Private Sub cmdFullSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFullSearch.Click
        Try
            Dim Grid As Object = DetermineActiveGrid()
            timerRefreshOverview.Stop()

            If fullSearchForm Is Nothing Then
                fullSearchForm = New frmFullSearchCriteria
                fullSearchForm.SetupSearchForm()
            End If

            fullSearchForm.ShowDialog()
            If fullSearchForm.bCancelled = True Then
                Return
            Else
                searchClause = fullSearchForm.SearchClause
            End If
            Grid.tag = searchClause

            pbSearchBar.Value = 0
            pbSearchBar.Visible = True

            CheckForIllegalCrossThreadCalls = False

            RunningSearchThread = New System.Threading.Thread(AddressOf PopulateGridSearch)
            RunningSearchThread.Start(New Object() {Grid, searchClause})

            bSearchingThread = True
            tcSearchControl.Enabled = False
            tcOverviewScreen.Enabled = False
            cmdSearchForLocatorOrLeadHand.Enabled = False
            cmdFullSearch.Enabled = False
            cmdIDSearch.Enabled = False
            cmdRequestNumSearch.Enabled = False
            While bSearchingThread = True
                Application.DoEvents()
            End While
            RunningSearchThread.Join()
            If SearchCancelled = True Then
                Return
            End If
            CheckForIllegalCrossThreadCalls = True

            Dim dt As DataTable = SearchData
            EnableSearchControls()

            If Grid.Rows.Count = 0 Then
                MsgBox("There were no matching records for you search criteria.", MsgBoxStyle.Information, "NO RECORDS FOUND")
                txtSearchResultsFeedback.Text = "NO MATCHING RESULTS"
            Else
                txtSearchResultsFeedback.Text = "THERE WERE " & Grid.Rows.Count & " MATCHES TO YOUR SEARCH CRITERIA"
            End If
        Catch ex As Exception
            EnableSearchControls()
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmDispatchOverview.cmdFullSearch_Click: System was unable to complete the operation", "ERROR IN frmDispatchOverview.cmdFullSearch_Click")
        Finally
            timerRefreshOverview.Start()
        End Try
    End Sub

    Private Sub cmdIDSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIDSearch.Click
        SearchBy("PrimaryID", txtSearchID.Text)
    End Sub
#End Region

#Region "Overview Form Controls"
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        RefreshVisableGrid()
    End Sub

    Sub RefreshVisableGrid()
        cnn.ManualOpen(False)
        If tcOverviewScreen.SelectedTab.Name = "tpSearchScreen" Then
            Dim dgv As CustomDataGridView = DetermineActiveGrid()
            RefreshFormData(True, False, True, dgv.Tag)
        Else
            RefreshFormData(True, False, True, "Unused")
        End If
        cnn.ManualClose()
    End Sub
    Private Function SetCommonAppointmentDate(ByRef grid As CustomDataGridView) As Boolean
        Try

            If grid.SelectedRows.Count = 0 Then
                MsgBox("There are currently no selected locates in the grid, so the " & vbCrLf & "is unable to set a common appointment.  Please select the locates " & vbCrLf & "you want to assign the appointment to, and try again.", MsgBoxStyle.Exclamation, "ERROR: NO LOCATES SELECTED")
                Return True
            End If

            Dim WAP As String = grid.SelectedRows(0).Cells("WAP").Value

            Dim frmMeet As New frmMeetScheduler
            frmMeet.AppointmentDate = System.DateTime.MinValue
            If grid.SelectedRows.Count = 1 Then
                frmMeet.AppointmentArea = DetermineAutoDispatchUser(grid.SelectedRows(0).Cells("AssignmentID").Value, grid.SelectedRows(0).Cells("SubNum").Value, grid.SelectedRows(0).Cells("MapRef").Value)
            End If

            frmMeet.ShowDialog()
            If frmMeet.Cancelled = True Then
                'Do Nothing
            Else  'not Cancelled
                If frmMeet.AppointmentDate <> System.DateTime.MinValue Then
                    For Each frmCompletion As frmCompletions In frmCompletionCollection
                        frmCompletion.UpdateAssignment()
                    Next
                    Dim TicketList As New ArrayList
                    Dim WhereClause As String = String.Empty
                    For Each row As DataGridViewRow In grid.SelectedRows
                        TicketList.Add(row.Cells("AssignmentID").Value)
                        If WhereClause = String.Empty Then
                            WhereClause = " where tbCompletions_Assignments.AssignmentID = " & row.Cells("AssignmentID").Value
                        Else
                            WhereClause = WhereClause & " or tbCompletions_Assignments.AssignmentID = " & row.Cells("AssignmentID").Value
                        End If
                    Next
                    Dim sql As String = "update tbCompletions_Assignments set AppointmentDate='" & cnnServerConnection.ConvertDateAndTime(frmMeet.AppointmentDate) & "', AppointmentArea='" & frmMeet.AppointmentArea & "' " & WhereClause
                    cnnServerConnection.ExecuteNonQuery(sql)

                    RefreshFormData(True, True, False, "Unused")

                    For Each frmCompletion As frmCompletions In frmCompletionCollection
                        Dim assign As Assignment = frmCompletion.Assignment
                        If Not assign Is Nothing Then
                            frmCompletion.LoadAssignment(assign.GetFieldValue("AssignmentID"), frmCompletion.Primary.GetFieldValue("PrimaryID"))

                            frmCompletion.UpdateDisplay()
                        End If
                    Next
                End If
            End If
            frmMeet.Dispose()

            Return True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "SetCommonAppointmentDate: System was unable to complete the operation", "ERROR IN SetCommonAppointmentDate")
            Return False
        Finally

        End Try
    End Function

    Private Function GroupTicketsTogether(ByRef grid As CustomDataGridView) As Boolean
        Try
            If grid.SelectedRows.Count = 0 Then
                MsgBox("There are currently no selected locates in the grid, so the " & vbCrLf & "is unable to group any together.  Please select the locates " & vbCrLf & "you want to group, and try again.", MsgBoxStyle.Exclamation, "ERROR: NO LOCATES SELECTED")
                Return True
            End If

            For Each row As DataGridViewRow In grid.SelectedRows
                If row.Cells("WAP").Value <> String.Empty Then
                    MsgBox("One or more of the tickets you have chosen are already inside " & vbCrLf & "another group, and therefore cannot be put into another one." & vbCrLf & _
                   "Please remove the already grouped ticket and try again.", MsgBoxStyle.Exclamation, "ERROR: SELECTION CONTAINS LOCATES ALREADY IN A GROUP")
                    Return True
                End If
            Next
            For Each frmCompletion As frmCompletions In frmCompletionCollection
                frmCompletion.UpdateAssignment()
            Next
            Dim TicketList As New ArrayList
            For Each row As DataGridViewRow In grid.SelectedRows
                TicketList.Add(row.Cells("AssignmentID").Value)
            Next
            Dim frmGroupings As New frmManageGroupings
            frmGroupings.locateList = TicketList
            frmGroupings.ShowDialog()
            frmGroupings.Dispose()

            RefreshFormData(True, True, False, "Unused")


            For Each frmCompletion As frmCompletions In frmCompletionCollection
                Dim assign As Assignment = frmCompletion.Assignment
                If Not assign Is Nothing Then
                    frmCompletion.LoadAssignment(assign.GetFieldValue("AssignmentID"), frmCompletion.Primary.GetFieldValue("PrimaryID"))

                    frmCompletion.UpdateDisplay()
                End If
            Next


            Return True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "GroupTicketsTogether: System was unable to complete the operation", "ERROR IN GroupTicketsTogether")
            Return False
        Finally

        End Try
    End Function

    Private Sub cmdGroupUnProcessedTicketsTogether_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupUnProcessedTicketsTogether.Click
        GroupTicketsTogether(dgvYourTickets_Unprocessed)
    End Sub

    Private Sub cmdGroupProcessedTicketsTogether_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupProcessedTicketsTogether.Click
        GroupTicketsTogether(dgvYourTickets_Processed)
    End Sub
    Private Sub PrintTickets(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintMyTickets.Click
        Dim Button As Button = CType(sender, Button)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim Grid As Object = DetermineActiveGrid()
            If Grid.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & "grid.  You must choose one or more tickets before you " & vbCrLf & "can assign them.  Please select the desired tickets  " & vbCrLf & "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
            Else
                timerRefreshOverview.Stop()
                Dim Assignment As frmCompletions
                For Each Assignment In frmCompletionCollection
                    Assignment.UpdateAssignment()
                Next
                Dim Print As New DotMatrixPrint
                Dim AssignmentID As Long
                Dim SubNum As Long
                For Each Row As DataGridViewRow In Grid.SelectedRows
                    AssignmentID = Row.Cells("AssignmentID").Value
                    SubNum = Row.Cells("SubNum").Value
                    Dim Ticket As New DotMatrixPrint.Tickets(AssignmentID, SubNum)

                    Print.AssignmentTickets.Add(Ticket)
                Next
                Print.Print()
                Dim ReqNum As String
                Dim SubNumb As String
                For Each Row As DataGridViewRow In Grid.SelectedRows
                    SubNumb = Row.Cells("SubNum").Value
                    ReqNum = Row.Cells("RequestNum").Value
                    CreateNewAutolog(Row.Cells("AssignmentID").Value, UserID, EnumAutoLogTypes.alTicketPrinted, Now & " Ticket Printed by " & UserName & " with full request number " & ReqNum & "-" & SubNumb & vbCrLf, Now, False)
                Next

            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmOverviewDispatch.PrintTickets (" & Button.Name & "): System was unable to complete the operation", "ERROR IN frmOverviewDispatch.PrintTickets")
        Finally
            Me.Cursor = Cursors.Default
            timerRefreshOverview.Start()
        End Try

    End Sub

    Private Sub cmdProcessedSetCommonAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetUnprocessedCommonAppointment.Click, cmdProcessedSetCommonAppointment.Click
        Dim Grid As Object = DetermineActiveGrid()
        SetCommonAppointmentDate(Grid)
    End Sub

    Private Sub cmdUnarchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnarchive.Click
        Dim Grid As Object = DetermineActiveGrid()
        Try
            If Grid.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & "grid.  You must choose one or more tickets before you " & vbCrLf & "can alter them.  Please select the desired tickets  " & vbCrLf & "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
            Else
                Dim AssignmentID As String
                Dim SubNumb As String
                Dim Status As String
                For Each row As DataGridViewRow In Grid.SelectedRows
                    AssignmentID = row.Cells("AssignmentID").Value
                    SubNumb = row.Cells("SubNum").Value
                    Status = row.Cells("Status").Value
                    If Status = "IN THE FIELD" Then
                        MsgBox("A selected ticket, with id " & SubNumb & " is currently " & vbCrLf & "out in the field, and therefore cannot be modified. " & vbCrLf & _
                                "It could be reassigned if that locator the " & vbCrLf & "the ticket is assigned to were to upload their work back " & vbCrLf & _
                                "to the server.  Additionally office dispatch can reassign " & vbCrLf & "the ticket as well.", MsgBoxStyle.Exclamation, "ERROR: TICKET IS UNAVAILABLE FOR REASSIGNMENT")
                    Else

                        Dim SQL As String = "Update tbCompletions_Primary Set tbCompletions_Primary.Archived = 0 where tbCompletions_Primary.PrimaryID = " & SubNumb
                        cnnServerConnection.ExecuteNonQuery(SQL)
                        CreateNewAutolog(CInt(AssignmentID), UserID, EnumTaskTypes.ttDispatch, " Ticket UnArchived By User ", Now, False)
                    End If
                Next
                Me.DontReorderColumns = True
                Grid.DataSource = PopulateGrid(Grid, searchClause, "", "")
                DontReorderColumns = False
                For Each frmCompletion As frmCompletions In frmCompletionCollection
                    frmCompletion.LoadListViewWithRequestNumbers(0)
                    frmCompletion.DisplayAssignmentIfPossible(False)
                Next
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "cmdModifyExcavDate_Click: System was unable to complete the operation", "ERROR IN cmdModifyExcavDate_Click")
        Finally

        End Try
    End Sub

#End Region

End Class
