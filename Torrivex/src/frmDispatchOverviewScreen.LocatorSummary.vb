' Builds a per-locator workload summary for the dgvLocatorSummary grid, and holds handlers that
' escalate selected fax tickets, start the background worker once the form is shown, and print
' selected tickets. PopulateLocatorSummary queries non-archived assignments joined to their
' current locator. It folds the ordered rows into one count row per locator in a DataTable, then
' writes seven grid rows for each locator. The escalate and print handlers both end by calling
' RefreshFormData so the grids reload after their changes. The three methods with Try blocks
' report a caught error only when GetDebugMode returns reportError.
Imports System.ComponentModel
Imports VelviDex
Imports System.Transactions
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports ComponentGo.Calendars.Trees
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports VelviDex.DailyVariables

Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

#Region "DBInfoGathering"

    ''' <summary>
    ''' Returns True once the grid is redrawn. It returns False when the query fails with errorCode
    ''' 1, or when any exception is caught.
    ''' </summary>
    Private Function PopulateLocatorSummary() As Boolean
        Try
            Dim SQL As String
            Dim result As DBResult

            Dim dtTempTable As DataTable
            Dim drTempRow As DataRow

            Dim dtOutputTable As DataTable
            Dim drOutputRow As DataRow

            ' Working table with one row per locator holding the six running counters, which are
            ' filled in the loop below and then copied into the grid.
            dtOutputTable = New DataTable
            dtOutputTable.Columns.Add("LocatorID", Type.GetType("System.Int32"))
            dtOutputTable.Columns.Add("LocatorFirstName", Type.GetType("System.String"))
            dtOutputTable.Columns.Add("LocatorLastName", Type.GetType("System.String"))
            dtOutputTable.Columns.Add("NumAssignments", Type.GetType("System.Int32"))
            dtOutputTable.Columns.Add("NumMeets", Type.GetType("System.Int32"))
            dtOutputTable.Columns.Add("NumAppts", Type.GetType("System.Int32"))
            dtOutputTable.Columns.Add("NumProjects", Type.GetType("System.Int32"))
            dtOutputTable.Columns.Add("NumLates", Type.GetType("System.Int32"))
            dtOutputTable.Columns.Add("NumNearLates", Type.GetType("System.Int32"))

            ' Ordering by LastName then UserID keeps every row of one locator together, which the
            ' loop relies on: it starts a new summary row whenever UserID changes, so an unordered
            ' result would split a locator into several rows.
            SQL = "SELECT bSiteMeetRequired,tbLogin_Users.UserID, tbLogin_Users.FirstName,tbLogin_Users.LastName, tbCompletions_Assignments.AssignmentID, " & _
                  "tbCompletions_Assignments.CallTypeID, tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AppointmentDate  FROM tbLogin_Users " & _
                  "inner JOIN tbCompletions_Assignments ON tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID  " & _
                  "INNER JOIN tbAdmin_RegionList ON tbAdmin_RegionList.RegionID = tbCompletions_Assignments.RegionID " & _
                  "inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & _
                  "where tbCompletions_Primary.Archived = false and ExcavatorID<>0 " & _
                  "ORDER BY LastName, UserID"

            dtTempTable = New DataTable
            dtTempTable.Columns.Add("Column1", Type.GetType("System.String"))
            dtTempTable.Columns.Add("Column2", Type.GetType("System.String"))

            result = cnnServerConnection.SelectTable(SQL, True, False)

            ' An errorCode of 1 ends the method quietly with False. Any other failure is thrown so
            ' the Catch block below can report it.
            If result.success = False Then
                If result.errorCode = 1 Then
                    Return False
                End If
                Throw New System.Exception(result.errorMessage)
            End If


            dtTempTable = CType(result.result, DataTable)

            ' -1 marks that no query row has been read yet. It stays in LocatorID if the query
            ' returns no rows.
            Dim PreviousID As String = -1

            ' The first summary row is created before the loop so the first query row can be
            ' counted into it without triggering a group break.
            drOutputRow = dtOutputTable.NewRow()
            drOutputRow.BeginEdit()
            drOutputRow.Item("LocatorID") = PreviousID

            For Each drTempRow In dtTempTable.Rows
                ' Only the first query row reaches this branch: it fills the pending row with that
                ' locator and zeroes its counters.
                If CDbl(PreviousID) = -1 Then
                    'CREATE MASTER ROW
                    drOutputRow.Item("LocatorID") = drTempRow.Item("UserID")
                    drOutputRow.Item("LocatorFirstName") = drTempRow.Item("FirstName")
                    drOutputRow.Item("LocatorLastName") = drTempRow.Item("LastName")
                    PreviousID = CStr(drTempRow.Item("UserID"))
                    drOutputRow.Item("NumAssignments") = 0
                    drOutputRow.Item("NumMeets") = 0
                    drOutputRow.Item("NumAppts") = 0
                    drOutputRow.Item("NumProjects") = 0
                    drOutputRow.Item("NumLates") = 0
                    drOutputRow.Item("NumNearLates") = 0

                End If
                ' Reloaded from the pending row so the comparison below is always against the
                ' locator currently being counted.
                PreviousID = CStr(drOutputRow.Item("LocatorID"))
                ' A changed UserID closes the current locator's row, adds it to the table, and
                ' starts a zeroed row for the new locator. The current query row is then counted
                ' into that new row.
                If drTempRow.Item("UserID") <> PreviousID Then
                    drOutputRow.EndEdit()
                    dtOutputTable.Rows.Add(drOutputRow)
                    drOutputRow = dtOutputTable.NewRow
                    'Add current table row to output table and create a new master row
                    drOutputRow.Item("LocatorID") = drTempRow.Item("UserID")
                    drOutputRow.Item("LocatorFirstName") = drTempRow.Item("FirstName")
                    drOutputRow.Item("LocatorLastName") = drTempRow.Item("LastName")
                    drOutputRow.Item("NumAssignments") = 0
                    drOutputRow.Item("NumMeets") = 0
                    drOutputRow.Item("NumAppts") = 0
                    drOutputRow.Item("NumProjects") = 0
                    drOutputRow.Item("NumLates") = 0
                    drOutputRow.Item("NumNearLates") = 0

                End If
                ' Each query row is one assignment, so NumAssignments counts every joined row
                ' whose AssignmentID is not null.
                If Not IsDBNull(drTempRow.Item("AssignmentID")) Then
                    drOutputRow.Item("NumAssignments") += 1
                End If

                If Not IsDBNull(drTempRow.Item("AppointmentDate")) Then
                    drOutputRow.Item("NumAppts") += 1
                End If

                ' The flag is tested both as a Boolean and as 1, so a database that returns the
                ' bit as a number is still counted.
                If drTempRow.Item("bSiteMeetRequired") = True Or drTempRow.Item("bSiteMeetRequired") = 1 Then
                    drOutputRow.Item("NumMeets") = drOutputRow.Item("NumMeets") + 1
                End If

                ' The null check comes first so that only typed rows are compared with
                ' CallType.ProjectWork.
                If Not IsDBNull(drTempRow.Item("CallTypeID")) Then
                    If drTempRow.Item("CallTypeID") = CallType.ProjectWork Then
                        drOutputRow.Item("NumProjects") = drOutputRow.Item("NumProjects") + 1
                    End If
                End If

                If Not IsDBNull(drTempRow.Item("ExcavationDate")) Then
                    ' The first DateDiff is negative once ExcavationDate has passed, so the row
                    ' counts as late. Otherwise, the second DateDiff measures against one day from
                    ' now. An excavation 3 hours away gives 180 minutes in the first test, then
                    ' 180 - 1440 = -1260 in the second, so it counts as near late.
                    If DateDiff(DateInterval.Minute, Now, CDate(drTempRow.Item("ExcavationDate"))) < 0 Then
                        drOutputRow.Item("NumLates") = drOutputRow.Item("NumLates") + 1
                    ElseIf DateDiff(DateInterval.Minute, DateAdd(DateInterval.Day, 1, Now), CDate(drTempRow.Item("ExcavationDate"))) < 0 Then
                        drOutputRow.Item("NumNearLates") = drOutputRow.Item("NumNearLates") + 1
                    End If
                End If
            Next

            ' The last locator's row is added after the loop because no later UserID change closes
            ' it.
            dtOutputTable.Rows.Add(drOutputRow)

            Dim i As Integer
            Dim j As Integer

            ' With no query rows, the pending row still has LocatorID -1. The grid is then left
            ' exactly as it was, neither cleared nor refilled.
            If drOutputRow.Item("LocatorID") <> -1 Then
                dgvLocatorSummary.Rows.Clear()
                ' j tracks the index of the grid row just added. Because the grid was cleared
                ' first, it matches Rows.Add order: locator k's header lands at index 7*k.
                j = 0
                ' Each locator yields a gray header row with the first and last name, then six
                ' label/value rows for its counters.
                For i = 0 To dtOutputTable.Rows.Count - 1
                    dgvLocatorSummary.Rows.Add(CStr(dtOutputTable.Rows(i).Item("LocatorFirstName")), CStr(dtOutputTable.Rows(i).Item("LocatorLastName")))
                    dgvLocatorSummary.Rows(j).Cells(0).Style.BackColor = System.Drawing.Color.Gray
                    dgvLocatorSummary.Rows(j).Cells(1).Style.BackColor = System.Drawing.Color.Gray
                    dgvLocatorSummary.Rows(j).Cells(0).Style.ForeColor = System.Drawing.Color.White
                    dgvLocatorSummary.Rows(j).Cells(1).Style.ForeColor = System.Drawing.Color.White
                    j += 1
                    dgvLocatorSummary.Rows.Add("Num:", CStr(dtOutputTable.Rows(i).Item("NumAssignments")))
                    j += 1
                    dgvLocatorSummary.Rows.Add("Meet Rq'd:", CStr(dtOutputTable.Rows(i).Item("NumMeets")))
                    j += 1
                    dgvLocatorSummary.Rows.Add("Appts:", CStr(dtOutputTable.Rows(i).Item("NumAppts")))
                    j += 1
                    dgvLocatorSummary.Rows.Add("Projects:", CStr(dtOutputTable.Rows(i).Item("NumProjects")))
                    j += 1
                    dgvLocatorSummary.Rows.Add("Lates:", CStr(dtOutputTable.Rows(i).Item("NumLates")))
                    ' j points at the Lates row here, so only its value cell is coloured, and only
                    ' when the count is non-zero.
                    If dtOutputTable.Rows(i).Item("NumLates") <> 0 Then
                        dgvLocatorSummary.Rows(j).Cells(1).Style.BackColor = LateColour
                        dgvLocatorSummary.Rows(j).Cells(1).Style.ForeColor = System.Drawing.Color.White
                    End If
                    j += 1
                    dgvLocatorSummary.Rows.Add("Near Lates:", CStr(dtOutputTable.Rows(i).Item("NumNearLates")))
                    If dtOutputTable.Rows(i).Item("NumNearLates") <> 0 Then
                        dgvLocatorSummary.Rows(j).Cells(1).Style.BackColor = System.Drawing.Color.Orange
                        dgvLocatorSummary.Rows(j).Cells(1).Style.ForeColor = System.Drawing.Color.White
                    End If
                    j += 1
                Next

            End If

            ' Invalidate followed by Update forces the grid to repaint now instead of waiting for
            ' the message loop.
            dgvLocatorSummary.Invalidate()
            dgvLocatorSummary.Update()

            Return True

        Catch ex As Exception
            ' The error is swallowed when not in reportError mode; the caller sees only the False
            ' result.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLeadHand.PopulateLocatorSummary: System was unable to complete the operation", "ERROR IN frmLeadHand.PopulateLocatorSummary")
            End If
            Return False
        Finally

        End Try
    End Function
#End Region

    ''' <summary>
    ''' For every selected row in dgvFax, looks up the hazard email for that row's SubNum and sets
    ''' its priority to Emergency through a new FaxQueue. It then refreshes the form data.
    ''' </summary>
    Private Sub btnDiscrepancy_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim dgvrThisRow As DataGridViewRow
            Dim strThisAssignmentID As String
            Dim strThisSubNum As String
            Dim strTime As String
            Dim strDate As String

            ' With nothing selected, the user gets a warning and no data is changed.
            If dgvFax.SelectedRows.Count = 0 Then
                Dim strMessage As String
                strMessage = "Currently there are no selected tickets in the selection " & vbCrLf & _
                                "grid.  You must choose one or more tickets before you " & vbCrLf & _
                                "can assign them.  Please select the desired tickets  " & vbCrLf & _
                                "and try again."
                MsgBox(strMessage, MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            strThisAssignmentID = String.Empty
            strThisSubNum = String.Empty
            strTime = String.Empty
            strDate = String.Empty

            ' Each selected row gets its own FaxQueue. SubNum must convert to a Long, or CLng
            ' throws and the Catch below ends the loop, skipping the refresh.
            For Each dgvrThisRow In dgvFax.SelectedRows
                strThisAssignmentID = dgvrThisRow.Cells("AssignmentID").Value
                strThisSubNum = dgvrThisRow.Cells("SubNum").Value

                Dim oFaxQ As New FaxQueue
                oFaxQ.EditHazardEmailforPriority(GetHazardEmailID(CLng(strThisSubNum)), MainMapHazardEmail.Emergency)
            Next

            ' The refresh runs once after all selected rows are updated, not once per row.
            RefreshFormData(True, False, True, "Unused")

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnEmailNow_Click: System was unable to complete the operation", "ERROR IN btnEmailNow_Click")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The background worker starts only after the form is visible and brought to front, so the
    ''' form appears before the worker runs.
    ''' </summary>
    Private Sub frmDispatchOverviewScreen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.BringToFront()
        BackgroundWorker1.RunWorkerAsync()  'Start BGW
    End Sub

    ''' <summary>
    ''' One handler serves four print buttons. It prints the selected rows of whichever grid
    ''' DetermineActiveGrid returns, which is accessed late-bound as Object.
    ''' </summary>
    Private Sub btnPrintTickets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintTickets.Click, btnPrintActive.Click, btnPrintSearch.Click, btnPrintTicketsLookup.Click
        Dim dgPrintGrid As Object = DetermineActiveGrid()
        Try
            Dim dgrThisRow As DataGridViewRow
            Dim printList As New List(Of PrintDocument)

            ' PrintOOCPrintout is passed printList for each selected row's AssignmentID. Printing
            ' waits until every row has been handled.
            For Each dgrThisRow In dgPrintGrid.SelectedRows
                PrintOOCPrintout(dgrThisRow.Cells("AssignmentID").Value, printList)
            Next

            ' Documents print in the order they were added to printList.
            For Each pd As PrintDocument In printList
                pd.Print()
            Next

            RefreshFormData(True, True, False, "Unused")

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.btnPrintTickets_Click : System was unable to complete the operation", "ERROR IN frmDispatchOverview.btnPrintTickets_Click")
            End If
        Finally
            ' The refresh timer is restarted whether printing succeeded or failed.
            timerRefreshOverview.Start()
        End Try
    End Sub

End Class
