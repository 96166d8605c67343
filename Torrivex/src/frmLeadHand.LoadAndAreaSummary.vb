' Handles closing and opening of the lead hand form and builds its per-area ticket summary. On
' load the form sets default dates and header fonts, restores grid column layouts, refreshes its
' data, hides two tabs and fills the team member lists from users supervised by the current
' UserID. On exit it saves column layouts, sets exitingCompletions, lets frmCompletion save any
' open assignment, returns to the main form and disposes itself. PopulateSummaryByLeadHandAreas
' groups assignments by supervisor into one row per area, buckets them by time until excavation,
' and writes those rows plus a Total row into dgvAllLeadHandSummary.
Imports VelviDex

Partial Public Class frmLeadHand
    Inherits System.Windows.Forms.Form

    Private Sub ExitLeadHandOverview()

        Try

            ' Column layouts are saved while the grids still exist, before Dispose runs below.
            SaveColumnInformation()

            exitingCompletions = True

            ' UpdateAssignment is called only when frmCompletion holds an assignment; both
            ' branches then show the main form, close frmCompletion and dispose this form in the
            ' same order.
            If frmCompletion.Assignment IsNot Nothing Then

                'this will check any open assignments for changes to be saved
                frmCompletion.UpdateAssignment()

                'this will show the main form
                frmMain.DefInstance.Show()

                'this will dispose of the completions form
                frmCompletion.Close()


                Dispose()

            Else

                'this will show the main form
                frmMain.DefInstance.Show()

                'this will dispose of the completions form
                frmCompletion.Close()

                Dispose()

            End If

        Catch ex As Exception
            ' Errors are shown only when debug mode is reportError; otherwise they are swallowed,
            ' and if the failure came before Dispose this form stays open.
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLeadHand.cmdExit_Click: System was unable to complete the operation", "ERROR IN frmLeadHand.cmdExit_Click")
            End If

        End Try

    End Sub


    Private Sub frmLeadHand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The team performance range defaults to the seven days ending at the current moment,
            ' with the time of day kept on both ends.
            calTeamPerformanceStartDate.SelectedDate = DateAdd(DateInterval.Day, -7, Now)
            calTeamPerformanceEndDate.SelectedDate = Now

            ' Only grids placed directly on a tab page are styled; grids nested inside other
            ' containers are not reached, and the exact type comparison skips subclasses of
            ' CustomDataGridView.
            For Each t As TabPage In tcLeadHandFunctions.TabPages
                For Each c As Control In t.Controls
                    If c.GetType = GetType(CustomDataGridView) Then
                        CType(c, CustomDataGridView).ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point)
                    End If
                Next
            Next

            'this will load column information for datagridviews
            LoadColumnInformation()

            '--Refresh the form--
            RefreshFormData(False)

            'how to remove tabpage
            tcLeadHandFunctions.TabPages.Remove(tcLeadHandFunctions.TabPages("tpMap"))
            ' Both tabs are removed after RefreshFormData, so that refresh runs while they are
            ' still in the tab control.
            tcLeadHandFunctions.TabPages.Remove(tcLeadHandFunctions.TabPages("tpLocatorPerformance"))

            Dim query As String
            Dim dt As DataTable
            Dim item As ComboItem


            'this will populate the first dropdown   
            query = " SELECT UserID, LastName, FirstName from tbLogin_Users " & _
                    "Where Supervisor = " & UserID & " and Archived=0 order by LastName"

            ' Team members are the non-archived users whose Supervisor is the current UserID,
            ' ordered by last name.
            dt = cnn.SelectTable(query, True, False)

            For Each dr As DataRow In dt.Rows

                item = New ComboItem

                With item

                    ' Both combo boxes get the same "LastName, FirstName UserID" text;
                    ' cbTeamMembers also carries the ID in a ComboItem, while cbMapTeamMembers
                    ' holds only the string.
                    .name = dr("LastName") & ", " & dr("FirstName") & " " & dr("UserID")
                    .ID = dr("UserID")

                End With

                cbTeamMembers.Items.Add(item)
                cbMapTeamMembers.Items.Add(dr("LastName") & ", " & dr("FirstName") & " " & dr("UserID"))
            Next

            rbAllLocators.Checked = True

            BuildContextMenuStrip()

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLeadHand_Load: System was unable to complete the operation", "ERROR IN frmLeadHand_Load")
            End If
        End Try
    End Sub

    '-----------------Lead Hand Overview Functions----------------

    Private Function PopulateSummaryByLeadHandAreas() As Boolean

        ' Returns True after filling dgvAllLeadHandSummary, or False if any step throws.
        Try

            Dim dt As DataTable
            Dim dr As DataRow

            Dim dtLeadHands As DataTable
            Dim drArea As DataRow
            Dim CurrentSupervisor As String
            Dim CurrentSupervisorID As String = ""
            Dim result As DBResult
            Dim NumLeadHandsRecords As Integer

            Dim query As String

            Dim TotNumLates As Integer
            Dim TotNumOneDayLeft As Integer
            Dim TotNumTwoDaysLeft As Integer
            Dim TotNumThreeDaysLeft As Integer
            Dim TotNumFourDaysLeft As Integer
            Dim TotNumFiveDaysLeft As Integer
            Dim TotNumTickets As Integer


            ' dtLeadHands is an in-memory buffer holding one finished row per supervisor area,
            ' read back below to fill the grid.
            dtLeadHands = New DataTable

            dtLeadHands.Columns.Add("Area", Type.GetType("System.String"))
            dtLeadHands.Columns.Add("NumTickets", Type.GetType("System.Int32"))
            dtLeadHands.Columns.Add("NumLates", Type.GetType("System.Int32"))
            dtLeadHands.Columns.Add("NumOneDayLeft", Type.GetType("System.Int32"))
            dtLeadHands.Columns.Add("NumTwoDaysLeft", Type.GetType("System.Int32"))
            dtLeadHands.Columns.Add("NumThreeDaysLeft", Type.GetType("System.Int32"))
            dtLeadHands.Columns.Add("NumFourDaysLeft", Type.GetType("System.Int32"))
            dtLeadHands.Columns.Add("NumFiveDaysLeft", Type.GetType("System.Int32"))

            ' Each result row pairs a supervisor with one assignment currently held by one of that
            ' supervisor's users; the WHERE clause filters on assignment columns and on the
            ' supervisor's UserCategoryID being 2, and ordering by FirstName then UserID keeps
            ' each supervisor's rows together.
            query = "SELECT tbLogin_Users_1.UserID, tbLogin_Users.UserID AS SupervisorID, tbLogin_Users.FirstName, tbLogin_Users.LastName, tbCompletions_Assignments.AssignmentID, tbCompletions_Assignments.CallTypeID, " & _
                                   "tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AppointmentDate " & _
                                   "FROM (tbLogin_Users INNER JOIN tbLogin_Users AS tbLogin_Users_1 ON tbLogin_Users.UserID = tbLogin_Users_1.Supervisor) " & _
                                   "LEFT JOIN tbCompletions_Assignments ON tbLogin_Users_1.UserID = tbCompletions_Assignments.CurrentLocatorID " & _
                                   "WHERE tbCompletions_Assignments.CurrentLocatorID <> " & UnassignedUserID & " and tbCompletions_Assignments.ExcavatorID <> 0 and tbLogin_Users.UserCategoryID=" & 2 & " " & _
                                   "ORDER BY tbLogin_Users.FirstName, tbLogin_Users.UserID"

            result = cnnServerConnection.SelectTable(query, True, False)
            dt = result.result

            ' "STARTING" is a sentinel meaning no source row has been read yet; it is replaced by
            ' the first supervisor's name and checked again after the loop to detect an empty
            ' result.
            CurrentSupervisor = "STARTING"
            drArea = dtLeadHands.NewRow

            drArea.BeginEdit()
            drArea("Area") = CurrentSupervisor

            ' Rows must arrive sorted by supervisor, because a new area row starts only when the
            ' supervisor's UserID changes.
            For Each dr In dt.Rows

                ' Runs once: after this block CurrentSupervisor takes the first supervisor's name,
                ' so the sentinel no longer matches.
                If CurrentSupervisor = "STARTING" Then

                    CurrentSupervisorID = CStr(dr("SupervisorID"))
                    drArea("Area") = dr("FirstName")
                    drArea("NumTickets") = 0
                    drArea("NumLates") = 0
                    drArea("NumOneDayLeft") = 0
                    drArea("NumTwoDaysLeft") = 0
                    drArea("NumThreeDaysLeft") = 0
                    drArea("NumFourDaysLeft") = 0
                    drArea("NumFiveDaysLeft") = 0

                End If


                ' This takes the name from the row being built.
                CurrentSupervisor = drArea("Area")


                ' A changed SupervisorID closes the current area row into dtLeadHands and starts a
                ' fresh zeroed one; the last area is not closed here and is added after the loop.
                If CStr(dr("SupervisorID")) <> CurrentSupervisorID Then
                    drArea.EndEdit()
                    dtLeadHands.Rows.Add(drArea)

                    drArea = dtLeadHands.NewRow
                    CurrentSupervisorID = CStr(dr("SupervisorID"))

                    drArea("Area") = dr("FirstName")
                    drArea("NumTickets") = 0
                    drArea("NumLates") = 0
                    drArea("NumOneDayLeft") = 0
                    drArea("NumTwoDaysLeft") = 0
                    drArea("NumThreeDaysLeft") = 0
                    drArea("NumFourDaysLeft") = 0
                    drArea("NumFiveDaysLeft") = 0

                End If

                ' A row without an assignment adds nothing to NumTickets.
                If IsDBNull(dr("AssignmentID")) Then
                Else
                    drArea("NumTickets") = drArea("NumTickets") + 1
                End If

                If IsDBNull(dr("ExcavationDate")) Then

                Else

                    ' Buckets compare the excavation time, in minutes, with now plus whole days,
                    ' and the first match wins. E.g. at 09:00 an excavation at 08:00 the next day
                    ' is -60 minutes from now plus one day, so it counts as one day left; one at
                    ' 10:00 four days out matches none of these branches.
                    If DateDiff(DateInterval.Minute, Now, CDate(dr("ExcavationDate"))) < 0 Then 'this will be late tickets
                        drArea("NumLates") = drArea("NumLates") + 1
                    ElseIf DateDiff(DateInterval.Minute, DateAdd(DateInterval.Day, 1, Now), CDate(dr("ExcavationDate"))) < 0 Then 'one-day left tickets
                        drArea("NumOneDayLeft") = drArea("NumOneDayLeft") + 1
                    ElseIf DateDiff(DateInterval.Minute, DateAdd(DateInterval.Day, 2, Now), CDate(dr("ExcavationDate"))) < 0 Then 'two-days left tickets
                        drArea("NumTwoDaysLeft") = drArea("NumTwoDaysLeft") + 1
                    ElseIf DateDiff(DateInterval.Minute, DateAdd(DateInterval.Day, 3, Now), CDate(dr("ExcavationDate"))) < 0 Then 'three-days left tickets
                        drArea("NumThreeDaysLeft") = drArea("NumThreeDaysLeft") + 1
                    ElseIf DateDiff(DateInterval.Minute, DateAdd(DateInterval.Day, 4, Now), CDate(dr("ExcavationDate"))) < 0 Then 'four-days left tickets
                        drArea("NumFourDaysLeft") = drArea("NumFourDaysLeft") + 1

                    End If

                    ' NumFiveDaysLeft is recomputed as a remainder on each dated row rather than
                    ' incremented, so it holds every ticket counted so far that sits in no other
                    ' bucket. E.g. 10 tickets with 2 late and 1, 1, 0, 1 in the one to four day
                    ' buckets leaves 10-2-1-1-0-1 = 5.
                    drArea("NumFiveDaysLeft") = drArea("NumTickets") - drArea("NumOneDayLeft") - drArea("NumTwoDaysLeft") - drArea("NumThreeDaysLeft") - drArea("NumFourDaysLeft") - drArea("NumLates")

                End If

            Next

            ' The grid is cleared before refilling, so rerunning does not append duplicate rows.
            dgvAllLeadHandSummary.Rows.Clear()

            ' The last area row is added here; when the query returned nothing this is the
            ' untouched sentinel row.
            dtLeadHands.Rows.Add(drArea)

            NumLeadHandsRecords = 0

            TotNumTickets = 0
            TotNumLates = 0
            TotNumOneDayLeft = 0
            TotNumTwoDaysLeft = 0
            TotNumThreeDaysLeft = 0
            TotNumFourDaysLeft = 0
            TotNumFiveDaysLeft = 0

            If drArea("Area") <> "STARTING" Then
                ' Rows.Add with a count adds that many blank rows: one per area plus three spare,
                ' one of which receives the Total row. E.g. 4 areas give 7 grid rows, with areas
                ' at indexes 0 to 3 and Total at 4.
                dgvAllLeadHandSummary.Rows.Add(dtLeadHands.Rows.Count + 3)

                For i = 0 To dtLeadHands.Rows.Count - 1

                    dgvAllLeadHandSummary.Rows(i).Cells(0).Value = dtLeadHands.Rows(i)("Area")
                    dgvAllLeadHandSummary.Rows(i).Cells(1).Value = dtLeadHands.Rows(i)("NumTickets")
                    dgvAllLeadHandSummary.Rows(i).Cells(2).Value = dtLeadHands.Rows(i)("NumLates")
                    dgvAllLeadHandSummary.Rows(i).Cells(3).Value = dtLeadHands.Rows(i)("NumOneDayLeft")
                    dgvAllLeadHandSummary.Rows(i).Cells(4).Value = dtLeadHands.Rows(i)("NumTwoDaysLeft")
                    dgvAllLeadHandSummary.Rows(i).Cells(5).Value = dtLeadHands.Rows(i)("NumThreeDaysLeft")
                    dgvAllLeadHandSummary.Rows(i).Cells(6).Value = dtLeadHands.Rows(i)("NumFourDaysLeft")
                    dgvAllLeadHandSummary.Rows(i).Cells(7).Value = dtLeadHands.Rows(i)("NumFiveDaysLeft")

                    TotNumTickets += dtLeadHands.Rows(i)("NumTickets")
                    TotNumLates += dtLeadHands.Rows(i)("NumLates")
                    TotNumOneDayLeft += dtLeadHands.Rows(i)("NumOneDayLeft")
                    TotNumTwoDaysLeft += dtLeadHands.Rows(i)("NumTwoDaysLeft")
                    TotNumThreeDaysLeft += dtLeadHands.Rows(i)("NumThreeDaysLeft")
                    TotNumFourDaysLeft += dtLeadHands.Rows(i)("NumFourDaysLeft")
                    TotNumFiveDaysLeft += dtLeadHands.Rows(i)("NumFiveDaysLeft")

                    ' Ends as the index of the last area row, so the Total row goes directly
                    ' beneath it.
                    NumLeadHandsRecords = i

                Next
            End If


            ' With no source rows nothing was added to the grid, so the Total row is skipped too.
            If dt.Rows.Count > 0 Then

                NumLeadHandsRecords = NumLeadHandsRecords + 1

                dgvAllLeadHandSummary.Rows(NumLeadHandsRecords).Cells(0).Value = "Total"
                dgvAllLeadHandSummary.Rows(NumLeadHandsRecords).Cells(1).Value = TotNumTickets
                dgvAllLeadHandSummary.Rows(NumLeadHandsRecords).Cells(2).Value = TotNumLates
                dgvAllLeadHandSummary.Rows(NumLeadHandsRecords).Cells(3).Value = TotNumOneDayLeft
                dgvAllLeadHandSummary.Rows(NumLeadHandsRecords).Cells(4).Value = TotNumTwoDaysLeft
                dgvAllLeadHandSummary.Rows(NumLeadHandsRecords).Cells(5).Value = TotNumThreeDaysLeft
                dgvAllLeadHandSummary.Rows(NumLeadHandsRecords).Cells(6).Value = TotNumFourDaysLeft
                dgvAllLeadHandSummary.Rows(NumLeadHandsRecords).Cells(7).Value = TotNumFiveDaysLeft

            End If

            Return True

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLeadHand.PopulateLocatorSummary: System was unable to complete the operation", "ERROR IN frmLeadHand.PopulateLocatorSummary")
            End If

            ' False tells the caller the summary was not filled; the grid may already be cleared
            ' or partly written.
            Return False

        End Try

    End Function

End Class
