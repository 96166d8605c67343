' Builds the rows for the dispatch screen's outbound queue grid and handles the buttons that act
' on the tickets selected in these grids. Three query builders share one SELECT over assignments
' and their lookup tables, each joined to a different queue table: FaxQueue, EmailQueue or
' HazardQueue. Each tags its rows with a FaxGridType code and exposes the queue row's key as
' FaxID. The manual-send and abandon handlers read FaxGridType back from each selected row to
' choose which queue status call and autolog entry to write, then refresh the form. The archive
' handler checks every selected ticket before changing any, and tab changes trigger the same
' refresh.
Imports VelviDex
Imports VelviDex.CodeConstructionTools
Imports ReportingModule.Utility_Module
Imports Microsoft.VisualBasic.DateInterval
Imports ComponentGo
Imports ComponentGo.Calendars
Imports System.Data
Imports System.Data.SqlClient
Imports ComponentGo.Data
Imports ComponentGo.Framework

Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

#Region "UDRAW Populate Grid functions"
    ''' <summary>
    ''' Returns the fax-queue rows as a DataTable, or Nothing if the query throws. whereClause is
    ''' appended directly after the final join, so it must begin with WHERE (or be empty), and
    ''' orderbyClause must begin with ORDER BY.
    ''' </summary>
    Private Function PopulateFaxGrid(ByVal grid As CustomDataGridView, ByVal whereClause As String, Optional ByVal orderbyClause As String = "", Optional ByVal selectedTickets As ArrayList = Nothing) As DataTable
        Try
            ' Only this builder resets the shared ticket counters; the email and hazard builders
            ' leave them untouched.
            numPopulatedEmergencyTickets = 0
            numPopulatuedLates = 0
            numPopulatedTickets = 0
            ' Optional columns are inserted just before EntryDate, each with a trailing comma, so
            ' the SELECT list stays valid whether zero, one or both settings are on. A setting
            ' only counts when its key exists and its value is exactly 1.
            Dim extraColumns As String = ""
            If Settings.ContainsKey(Setting.ShowMapRefInApps) AndAlso Settings(Setting.ShowMapRefInApps) = 1 Then
                extraColumns = " tbCompletions_Assignments.InternalMapRef, "
            End If
            If Settings.ContainsKey(Setting.ShowTownshipInAppsPages) AndAlso Settings(Setting.ShowTownshipInAppsPages) = 1 Then
                extraColumns &= " tbCompletions_Assignments.Township, "
            End If

            ' Meeting Req is 'Required' when ExtentOfWork or Remarks contains "meet" anywhere
            ' (LIKE '%meet%'), or when bSiteMeetRequired is true; otherwise it is 'None'. For
            ' example, Remarks "site meeting at 9" gives 'Required' even if the flag is false.
            ' isPrinted is 1 when the assignment has any autolog row with DescID 23. The queue
            ' tables are inner-joined through tbCompletions_Primary, so an assignment appears only
            ' when it has a Primary row with a queue entry. It appears once per queue entry, and
            ' FaxGridType is fixed at 0 for these rows.
            Dim strSelect As String = " SELECT tbCompletions_Assignments.AssignmentID, " &
                " tbCompletions_Primary.PrimaryID as 'SubNum', " &
                " tbCompletions_Primary.Archived, " &
                " tbCompletions_Assignments.CallDate as 'Call Date', " &
                " tbCompletions_Assignments.Latitude, " &
                " tbCompletions_Assignments.Longitude, " &
                " tbCompletions_Assignments.RequestNumber as 'RequestNum', " &
                " tbCompletions_Primary.DateCompleted as 'Date Completed', " &
                " tbCompletions_Assignments.CallTypeID, " &
                " tbCompletions_Assignments.Remarks, " &
                " tbCompletions_Assignments.TransmitDate, " &
                " tbCompletions_Assignments.AppointmentDate as 'App Date', " &
                " tbCompletions_Assignments.SubRequestNumber as 'WAP', " &
                " tbCompletions_Assignments.ExcavationDate as 'Work to Begin Date', " &
                " tbCompletions_Assignments.OriginalExcavationDate as 'Orig. Excavation Date', " &
                " tbCompletions_Assignments.LocateSubDivision as 'City', " &
                " tbCompletions_Assignments.LocateAddress as 'Street Name', " &
                " tbCompletions_Assignments.StartHouseNumber as 'House #', " &
                " tbCompletions_Assignments.MapReference as 'MapRef', " & extraColumns & " tbCompletions_Assignments.EntryDate, " &
                " tbCompletions_Assignments.RegionID, " &
                " tbCompletions_Assignments.AutologgedComments, " &
                " tbCompletions_Assignments.CurrentLocatorID, " &
                " tbCompletions_Assignments.ExtentOfWork, " &
                " tbCompletions_Assignments.LocateStatusID, " &
                " tbCompletions_Assignments.SubStatusID, " &
                " tbCompletions_Assignments.TypeOfWork as 'Type of Work', " &
                " tbAdmin_LocateStatus.LocateStatusDesc as 'Status', " &
                " tbAdmin_SubStatus.SubStatusDesc as 'SubStatus', " &
                " tbAdmin_Excavators.ExcavatorName as 'Company', " &
                " tbAdmin_RegionList.RegionDesc as 'Region', " &
                " tbAdmin_SubRegionsList.SubRegionDesc as 'Community', " &
                " tbAdmin_CallType.CallTypeDesc as 'Call Type', " &
                " tbAdmin_LocateType.LocateTypeDesc as 'Trans. Type', " &
                " ThirdParty.Description as ThirdParty, ThirdParty.ID as ThirdPartyID, " &
                " 0 as 'FaxGridType', " &
                " FaxQueue.FaxID as 'FaxID', " &
                " If(ExtentOfWork like '%meet%', 'Required', If(Remarks like '%meet%', 'Required', If(bSiteMeetRequired = true, 'Required', 'None'))) as 'Meeting Req', " &
                " Concat(tbLogin_Users.FirstName, ' ', tbLogin_Users.LastName) as 'Assigned Name',tbCompletions_Assignments.bSiteMeetRequired, " &
                " if(tbCompletions_Assignments.AssignmentID in (Select AssignmentID from tbCompletions_Autolog where DescID=23),1,0) as isPrinted " &
                " FROM (((((tbAdmin_CallType INNER JOIN ((tbAdmin_RegionList INNER JOIN tbCompletions_Assignments ON tbAdmin_RegionList.RegionID = tbCompletions_Assignments.RegionID) INNER JOIN tbLogin_Users ON tbCompletions_Assignments.CurrentLocatorID = tbLogin_Users.UserID) ON tbAdmin_CallType.CallTypeID = tbCompletions_Assignments.CallTypeID) INNER JOIN tbAdmin_SubRegionsList ON tbCompletions_Assignments.SubRegionID = tbAdmin_SubRegionsList.SubRegionID) INNER JOIN tbAdmin_LocateType ON tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID) INNER JOIN tbAdmin_LocateStatus ON tbCompletions_Assignments.LocateStatusID = tbAdmin_LocateStatus.LocateStatusID) LEFT JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " &
                " inner join FaxQueue on tbCompletions_Primary.PrimaryId = FaxQueue.PrimaryID " &
                " inner join ThirdParty on FaxQueue.ThirdPartyID = ThirdParty.ID " &
                " inner join tbAdmin_SubStatus using (SubStatusID) "

            ' The whereClause and orderbyClause strings go into the SQL text as given, joined by
            ' one space.
            Dim strsql As String = strSelect & whereClause & " " & orderbyClause

            ' SelectTable's result member is what is returned; the meaning of its two Boolean
            ' flags is defined by the connection class.
            Dim result As DBResult = cnnServerConnection.SelectTable(strsql, True, False)
            Return result.result
        Catch ex As Exception
            ' Outside reportError debug mode the failure is swallowed. In either mode the caller
            ' receives Nothing and must check for it before binding.
            If Not GetDebugMode() = DebugModeTypes.reportError Then Return Nothing
            ReportError(ex, "frmOverviewDispatch.PopulateFaxGrid: System was unable to complete the operation", "ERROR IN frmOverviewDispatch.PopulateFaxGrid")
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Same query shape as PopulateFaxGrid, but joined to EmailQueue, with the same
    ''' whereClause/orderbyClause rules and a Nothing return on failure. It differs in a few ways:
    ''' it does not reset the shared ticket counters, leaves OriginalExcavationDate unaliased, and
    ''' adds the queue's StatusID instead of the ThirdParty columns.
    ''' </summary>
    Private Function PopulateFaxGridWithEmails(ByVal grid As CustomDataGridView, ByVal whereClause As String, Optional ByVal orderbyClause As String = "", Optional ByVal selectedTickets As ArrayList = Nothing) As DataTable
        Try
            Dim extraColumns As String = ""
            If Settings.ContainsKey(Setting.ShowMapRefInApps) AndAlso Settings(Setting.ShowMapRefInApps) = 1 Then
                extraColumns = " tbCompletions_Assignments.InternalMapRef, "
            End If
            If Settings.ContainsKey(Setting.ShowTownshipInAppsPages) AndAlso Settings(Setting.ShowTownshipInAppsPages) = 1 Then
                extraColumns &= " tbCompletions_Assignments.Township, "
            End If

            ' FaxGridType is computed per row from FormatID. FormatID 1 gives 1; any other value,
            ' including 2, gives 3. The button handlers use this code to pick the email status
            ' path and the autolog entry. EmailID is aliased as FaxID so the handlers can read one
            ' column name from every queue type.
            Dim strSelect As String = " SELECT tbCompletions_Assignments.AssignmentID, " &
                " tbCompletions_Primary.PrimaryID as 'SubNum', " &
                " tbCompletions_Primary.Archived, " &
                " tbCompletions_Assignments.CallDate as 'Call Date', " &
                " tbCompletions_Assignments.Latitude, " &
                " tbCompletions_Assignments.Longitude, " &
                " tbCompletions_Assignments.RequestNumber as 'RequestNum', " &
                " tbCompletions_Primary.DateCompleted as 'Date Completed', " &
                " tbCompletions_Assignments.CallTypeID, " &
                " tbCompletions_Assignments.Remarks, " &
                " tbCompletions_Assignments.TransmitDate, " &
                " tbCompletions_Assignments.AppointmentDate as 'App Date', " &
                " tbCompletions_Assignments.SubRequestNumber as 'WAP', " &
                " tbCompletions_Assignments.ExcavationDate as 'Work to Begin Date', " &
                " tbCompletions_Assignments.OriginalExcavationDate, " &
                " tbCompletions_Assignments.LocateSubDivision as 'City', " &
                " tbCompletions_Assignments.LocateAddress as 'Street Name', " &
                " tbCompletions_Assignments.StartHouseNumber as 'House #', " &
                " tbCompletions_Assignments.MapReference as 'MapRef', " & extraColumns & " tbCompletions_Assignments.EntryDate, " &
                " tbCompletions_Assignments.RegionID, " &
                " tbCompletions_Assignments.AutologgedComments, " &
                " tbCompletions_Assignments.CurrentLocatorID, " &
                " tbCompletions_Assignments.ExtentOfWork, " &
                " tbCompletions_Assignments.LocateStatusID, " &
                " tbCompletions_Assignments.SubStatusID, " &
                " tbCompletions_Assignments.TypeOfWork as 'Type of Work', " &
                " tbAdmin_LocateStatus.LocateStatusDesc as 'Status', " &
                " tbAdmin_SubStatus.SubStatusDesc as 'SubStatus', " &
                " tbAdmin_Excavators.ExcavatorName as 'Company', " &
                " tbAdmin_RegionList.RegionDesc as 'Region', " &
                " tbAdmin_SubRegionsList.SubRegionDesc as 'Community', " &
                " tbAdmin_CallType.CallTypeDesc as 'Call Type', " &
                " tbAdmin_LocateType.LocateTypeDesc as 'Trans. Type', " &
                " EmailQueue.StatusID as 'StatusID', " &
                " if(FormatID=1,1,3) as 'FaxGridType', " &
                " EmailQueue.EmailID as 'FaxID', " &
                " If(ExtentOfWork like '%meet%', 'Required', If(Remarks like '%meet%', 'Required', If(bSiteMeetRequired = true, 'Required', 'None'))) as 'Meeting Req', " &
                " Concat(tbLogin_Users.FirstName, ' ', tbLogin_Users.LastName) as 'Assigned Name',tbCompletions_Assignments.bSiteMeetRequired, " &
                " if(tbCompletions_Assignments.AssignmentID in (Select AssignmentID from tbCompletions_Autolog where DescID=23),1,0) as isPrinted " &
                " FROM (((((tbAdmin_CallType INNER JOIN ((tbAdmin_RegionList INNER JOIN tbCompletions_Assignments ON tbAdmin_RegionList.RegionID = tbCompletions_Assignments.RegionID) INNER JOIN tbLogin_Users ON tbCompletions_Assignments.CurrentLocatorID = tbLogin_Users.UserID) ON tbAdmin_CallType.CallTypeID = tbCompletions_Assignments.CallTypeID) INNER JOIN tbAdmin_SubRegionsList ON tbCompletions_Assignments.SubRegionID = tbAdmin_SubRegionsList.SubRegionID) INNER JOIN tbAdmin_LocateType ON tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID) INNER JOIN tbAdmin_LocateStatus ON tbCompletions_Assignments.LocateStatusID = tbAdmin_LocateStatus.LocateStatusID) LEFT JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " &
                " inner join EmailQueue on tbCompletions_Primary.PrimaryId = EmailQueue.PrimaryID " &
                " inner join tbAdmin_SubStatus using (SubStatusID) "

            ' With the default orderbyClause the statement simply ends in the whereClause plus a
            ' trailing space.
            Dim strsql As String = strSelect & whereClause & " " & orderbyClause

            Dim result As DBResult = cnnServerConnection.SelectTable(strsql, True, False)
            Return result.result
        Catch ex As Exception
            If Not GetDebugMode() = DebugModeTypes.reportError Then Return Nothing
            ReportError(ex, "frmOverviewDispatch.PopulateFaxGridWithEmails: System was unable to complete the operation", "ERROR IN frmOverviewDispatch.PopulateFaxGridWithEmails")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Hazard-queue version of the same query, with the same column layout as the email builder.
    ''' The same whereClause/orderbyClause rules and Nothing-on-failure behaviour apply.
    ''' </summary>
    Private Function PopulateFaxGridWithHazardEmails(ByVal grid As CustomDataGridView, ByVal whereClause As String, Optional ByVal orderbyClause As String = "", Optional ByVal selectedTickets As ArrayList = Nothing) As DataTable
        Try
            Dim extraColumns As String = ""
            If Settings.ContainsKey(Setting.ShowMapRefInApps) AndAlso Settings(Setting.ShowMapRefInApps) = 1 Then
                extraColumns = " tbCompletions_Assignments.InternalMapRef, "
            End If
            If Settings.ContainsKey(Setting.ShowTownshipInAppsPages) AndAlso Settings(Setting.ShowTownshipInAppsPages) = 1 Then
                extraColumns &= " tbCompletions_Assignments.Township, "
            End If
            ' FaxGridType is the constant 2 for every hazard row, which routes these rows to the
            ' "Hazard" status call in the handlers. HazardQueue.EmailID is exposed under the
            ' shared FaxID alias.
            Dim strSelect As String = " SELECT tbCompletions_Assignments.AssignmentID, " &
                " tbCompletions_Primary.PrimaryID as 'SubNum', " &
                " tbCompletions_Primary.Archived, " &
                " tbCompletions_Assignments.CallDate as 'Call Date', " &
                " tbCompletions_Assignments.Latitude, " &
                " tbCompletions_Assignments.Longitude, " &
                " tbCompletions_Assignments.RequestNumber as 'RequestNum', " &
                " tbCompletions_Primary.DateCompleted as 'Date Completed', " &
                " tbCompletions_Assignments.CallTypeID, " &
                " tbCompletions_Assignments.Remarks, " &
                " tbCompletions_Assignments.TransmitDate, " &
                " tbCompletions_Assignments.AppointmentDate as 'App Date', " &
                " tbCompletions_Assignments.SubRequestNumber as 'WAP', " &
                " tbCompletions_Assignments.ExcavationDate as 'Work to Begin Date', " &
                " tbCompletions_Assignments.OriginalExcavationDate, " &
                " tbCompletions_Assignments.LocateSubDivision as 'City', " &
                " tbCompletions_Assignments.LocateAddress as 'Street Name', " &
                " tbCompletions_Assignments.StartHouseNumber as 'House #', " &
                " tbCompletions_Assignments.MapReference as 'MapRef', " & extraColumns & " tbCompletions_Assignments.EntryDate, " &
                " tbCompletions_Assignments.RegionID, " &
                " tbCompletions_Assignments.AutologgedComments, " &
                " tbCompletions_Assignments.CurrentLocatorID, " &
                " tbCompletions_Assignments.ExtentOfWork, " &
                " tbCompletions_Assignments.LocateStatusID, " &
                " tbCompletions_Assignments.SubStatusID, " &
                " tbCompletions_Assignments.TypeOfWork as 'Type of Work', " &
                " tbAdmin_LocateStatus.LocateStatusDesc as 'Status', " &
                " tbAdmin_SubStatus.SubStatusDesc as 'SubStatus', " &
                " tbAdmin_Excavators.ExcavatorName as 'Company', " &
                " tbAdmin_RegionList.RegionDesc as 'Region', " &
                " tbAdmin_SubRegionsList.SubRegionDesc as 'Community', " &
                " tbAdmin_CallType.CallTypeDesc as 'Call Type', " &
                " tbAdmin_LocateType.LocateTypeDesc as 'Trans. Type', " &
                " HazardQueue.StatusID as 'StatusID', " &
                " 2 as 'FaxGridType', " &
                " HazardQueue.EmailID as 'FaxID', " &
                " If(ExtentOfWork like '%meet%', 'Required', If(Remarks like '%meet%', 'Required', If(bSiteMeetRequired = true, 'Required', 'None'))) as 'Meeting Req', " &
                " Concat(tbLogin_Users.FirstName, ' ', tbLogin_Users.LastName) as 'Assigned Name',tbCompletions_Assignments.bSiteMeetRequired, " &
                " if(tbCompletions_Assignments.AssignmentID in (Select AssignmentID from tbCompletions_Autolog where DescID=23),1,0) as isPrinted " &
                " FROM (((((tbAdmin_CallType INNER JOIN ((tbAdmin_RegionList INNER JOIN tbCompletions_Assignments ON tbAdmin_RegionList.RegionID = tbCompletions_Assignments.RegionID) INNER JOIN tbLogin_Users ON tbCompletions_Assignments.CurrentLocatorID = tbLogin_Users.UserID) ON tbAdmin_CallType.CallTypeID = tbCompletions_Assignments.CallTypeID) INNER JOIN tbAdmin_SubRegionsList ON tbCompletions_Assignments.SubRegionID = tbAdmin_SubRegionsList.SubRegionID) INNER JOIN tbAdmin_LocateType ON tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID) INNER JOIN tbAdmin_LocateStatus ON tbCompletions_Assignments.LocateStatusID = tbAdmin_LocateStatus.LocateStatusID) LEFT JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " &
                " inner join HazardQueue on tbCompletions_Primary.PrimaryId = HazardQueue.PrimaryID " &
                " inner join tbAdmin_SubStatus using (SubStatusID) "

            ' The caller's WHERE and ORDER BY text is appended after the final USING join, exactly
            ' as in the other two builders.
            Dim strsql As String = strSelect & whereClause & " " & orderbyClause

            Dim result As DBResult = cnnServerConnection.SelectTable(strsql, True, False)
            Return result.result
        Catch ex As Exception
            ' As in the other builders, a failure yields Nothing, and an error report is shown
            ' only in reportError debug mode.
            If Not GetDebugMode() = DebugModeTypes.reportError Then Return Nothing
            ReportError(ex, "frmOverviewDispatch.PopulateFaxGridWithEmails: System was unable to complete the operation", "ERROR IN frmOverviewDispatch.PopulateFaxGridWithEmails")
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' One handler serves four archive buttons and acts on whichever grid DetermineActiveGrid
    ''' returns. That grid must carry Status, Trans. Type, AssignmentID and SubNum columns.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdArchiveTickets.Click, btnArchiveMyTickets.Click, btnArchiveLookup.Click, Button15.Click
        ' This call is outside the Try, so an exception while choosing the grid is not handled by
        ' the Catch below.
        Dim dgv = DetermineActiveGrid()
        Dim strsql As String
        Dim msg As String
        Try
            'make sure that there is at least one ticket selected
            If dgv.SelectedRows.Count = 0 Then
                ' Nothing is archived when the selection is empty; the user is told and the
                ' handler returns.
                MsgBox("There are no tickets currently selected. " & vbNewLine _
                & " You must choose one or more tickets before you " & vbNewLine _
                & "can archieve them.  Please select the desired tickets  " & vbNewLine _
                & "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If
            'first go throughthe selected items and make sure that each ticket is eligibile for archival
            'first loop through the ticket
            Dim StatusDesc As String
            Dim TypeDesc As String
            ' This pass only validates. Any ineligible row aborts before the update loop runs, so
            ' a mixed selection never ends up partly archived.
            For Each row As DataGridViewRow In dgv.SelectedRows
                StatusDesc = row.Cells("Status").Value
                TypeDesc = row.Cells("Trans. Type").Value
                ' A ticket is eligible when its status is one of the four listed values. Otherwise
                ' its Trans. Type must be exactly "CANCELLED". For example, status "ASSIGNED" with
                ' type "CANCELLED" passes, while "ASSIGNED" with type "NORMAL" stops the whole
                ' request.
                If StatusDesc = "LOCATE COMPLETED" Or StatusDesc = "PROJECT FINISHED" Or StatusDesc = "DIG COMPLETED" Or StatusDesc = "OFFICE CANCELLED" Then
                Else
                    If Not TypeDesc = "CANCELLED" Then
                        msg = "One or the tickets you have selected is not " & vbNewLine _
                        & "yet completed, or it has not beeen cancelled " & vbNewLine _
                        & "and is therefore not archivable.  Please " & vbNewLine _
                        & "deselect this ticket and try again."
                        MsgBox(msg, MsgBoxStyle.Exclamation, "UNABLE TO COMPLETE REQUEST")
                        Exit Sub
                    End If
                End If
            Next
            'at this point we know that the tickets are good to archive
            'loop through each ticket and update the ArchivedData
            Dim AssignID As String
            Dim SubID As String
            ' The second pass runs only after every selected row has passed the check above.
            For Each row As DataGridViewRow In dgv.SelectedRows
                AssignID = row.Cells("AssignmentID").Value
                SubID = row.Cells("SubNum").Value

                'update the properties for that particular assignment
                For Each completionform As frmCompletions In frmCompletionCollection
                    ' Any open completion form showing this same assignment and primary pair is
                    ' saved through UpdateAssignment and then detached. The save happens before
                    ' Assignment and Primary are cleared, so the form's pending edits are written
                    ' out first.
                    If Not completionform.Assignment Is Nothing And Not completionform.Primary Is Nothing Then
                        If completionform.Assignment.GetFieldValue("AssignmentID") = AssignID And completionform.Primary.GetFieldValue("PrimaryID") = SubID Then
                            completionform.UpdateAssignment()
                            completionform.Assignment = Nothing
                            completionform.Primary = Nothing
                        End If
                    End If
                Next

                'complete the sql string to update the given ticket to an archived type
                strsql = "Update tbCompletions_Primary Set tbCompletions_Primary.Archived =" & True & " where tbCompletions_Primary.PrimaryID = " & SubID
                ' Each ticket is updated with its own statement; VB turns True into the text True,
                ' so the SQL reads Archived =True for that PrimaryID.
                cnnServerConnection.ExecuteNonQuery(strsql)

            Next

            ' Refreshes once, after all selected tickets have been updated, so the grids stop
            ' showing the archived rows.
            RefreshFormData(True, True, False, "Unused")

        Catch ex As Exception
            If Not GetDebugMode() = DebugModeTypes.reportError Then Exit Sub
            ReportError(ex, "frmOverviewDispatch.cmdArchiveTickets_Click: System was unable to complete the operation", "ERROR IN frmOverviewDispatch.cmdArchiveTickets_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes whenever the user switches tabs, so each tab shows current data when it is opened.
    ''' </summary>
    Private Sub tcOverviewScreen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcOverviewScreen.SelectedIndexChanged
        Try
            ' Skips the refresh while the form is still loading, so changes made during setup do
            ' not fire extra queries.
            If Not formLoading Then
                RefreshFormData(True, True, False, "Unused")
            End If

        Catch ex As Exception
            If Not GetDebugMode() = DebugModeTypes.reportError Then Exit Sub
            ReportError(ex, " tcOverviewScreen_SelectedIndexChanged: System was unable to complete the operation", "ERROR IN ")
        End Try
    End Sub

    ''' <summary>
    ''' Marks every selected queue row as manually sent and writes one autolog entry per row against
    ''' its assignment. It works only on dgvFax, whose rows come from the three builders above.
    ''' </summary>
    Private Sub btnEmailManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFaxManual.Click
        Try
            'first make sure that there are FaxIDs selected and use those FaxIDs to populate the Auto-log table with 
            'information that tells the Database Administrator
            If dgvFax.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbNewLine _
                       & "grid.  You must choose one or more tickets before you " & vbNewLine _
                       & "can assign them.  Please select the desired tickets  " & vbNewLine _
                       & "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If
            Dim assignID As String = String.Empty
            Dim SubID As String = String.Empty
            Dim FaxID As String = String.Empty
            Dim EmailType As Integer = 0
            Dim AutoLogText As String = ""
            Dim AutoLogID As Integer = 0
            ' A single FaxQueue instance records the status for all three queue kinds.
            Dim oFaxModule As New FaxQueue()
            For Each oRow As DataGridViewRow In dgvFax.SelectedRows
                assignID = oRow.Cells("AssignmentID").Value
                SubID = oRow.Cells("SubNum").Value
                FaxID = oRow.Cells("FaxID").Value
                ' FaxGridType comes from the query that built the row: 0 for fax, 1 or 3 for
                ' email, 2 for hazard.
                EmailType = oRow.Cells("FaxGridType").Value
                ' Codes 1 and 3 take the same email status path and the same autolog ID. They
                ' differ only in which FormatID produced the row.
                Select Case EmailType
                    Case 0
                        'fax queue
                        oFaxModule.AddFaxStatus(FaxID, FaxQueue.FaxStatus.ManuallySent, "")
                        ' The autolog ID and text are set in the same case as the status call, so
                        ' each row's log entry matches its queue kind.
                        AutoLogID = 27
                        AutoLogText = "FaxID: " & FaxID & "  Faxed Manually by User  "
                    Case 1
                        'email queue - report
                        oFaxModule.AddEmailStatus(FaxID, FaxQueue.FaxStatus.ManuallySent, "")
                        AutoLogID = 32
                        AutoLogText = "EmailID: " & FaxID & "  Emailed Manually by User  "
                    Case 2
                        'Hazard Queue
                        oFaxModule.AddStatus("Hazard", FaxID, FaxQueue.FaxStatus.ManuallySent, "")
                        AutoLogID = 32
                        AutoLogText = "HazardID: " & FaxID & "  Emailed Manually by User  "
                    Case 3
                        'email queue - notifications
                        oFaxModule.AddEmailStatus(FaxID, FaxQueue.FaxStatus.ManuallySent, "")
                        AutoLogID = 32
                        AutoLogText = "EmailID: " & FaxID & "  Emailed Manually by User  "
                End Select
                ' AssignmentID must convert to an integer here; a non-numeric value throws and
                ' ends the loop, so rows already handled keep their new status.
                CreateNewAutolog(CInt(assignID), UserID, AutoLogID, AutoLogText, Now, False)
            Next

            ' A single refresh after the loop lets the grid reflect all the new statuses at once.
            RefreshFormData(True, False, True, "Unused")

        Catch ex As Exception
            If Not GetDebugMode() = DebugModeTypes.reportError Then Exit Sub
            ReportError(ex, "btnFaxAbandon_Click: System was unable to complete the operation", "ERROR IN btnFaxAbandon_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the manual-send handler. It records the Adandoned status for each selected row and
    ''' writes the matching autolog entry, using the same FaxGridType routing.
    ''' </summary>
    Private Sub btnEmailAbandon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFaxAbandon.Click
        Try
            'first make sure that there are FaxIDs selected and use those FaxIDs to populate the Auto-log table with 
            'information the Database Administrator
            If dgvFax.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbNewLine _
                       & "grid.  You must choose one or more tickets before you " & vbNewLine _
                       & "can assign them.  Please select the desired tickets  " & vbNewLine _
                       & "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If
            Dim assignID As String = String.Empty
            Dim SubID As String = String.Empty
            Dim FaxID As String = String.Empty
            Dim EmailType As Integer = 0
            Dim AutoLogText As String = ""
            Dim AutoLogID As Integer = 0
            Dim oFaxModule As New FaxQueue()
            For Each oRow As DataGridViewRow In dgvFax.SelectedRows
                assignID = oRow.Cells("AssignmentID").Value
                SubID = oRow.Cells("SubNum").Value
                FaxID = oRow.Cells("FaxID").Value
                ' The same codes as in the manual handler pick the queue: 0 fax, 1 and 3 email, 2
                ' hazard.
                EmailType = oRow.Cells("FaxGridType").Value
                Select Case EmailType
                    Case 0
                        ' fax queue
                        oFaxModule.AddFaxStatus(FaxID, FaxQueue.FaxStatus.Adandoned, "")
                        AutoLogID = 28
                        AutoLogText = "FaxID: " & FaxID & " User unable to fax, adandoned  "
                    Case 1
                        ' email queue - report
                        oFaxModule.AddEmailStatus(FaxID, FaxQueue.FaxStatus.Adandoned, "")
                        AutoLogID = 33
                        AutoLogText = "EmailID: " & FaxID & " User unable to email, adandoned  "
                    Case 2
                        'Hazard
                        oFaxModule.AddStatus("Hazard", FaxID, FaxQueue.FaxStatus.Adandoned, "")
                        ' Hazard rows write their status under the "Hazard" queue name but share
                        ' the email cases' autolog ID; only the text prefix differs.
                        AutoLogID = 33
                        AutoLogText = "HazardID: " & FaxID & " User unable to email, adandoned  "
                    Case 3
                        ' email queue - notifications
                        oFaxModule.AddEmailStatus(FaxID, FaxQueue.FaxStatus.Adandoned, "")
                        AutoLogID = 33
                        AutoLogText = "EmailID: " & FaxID & " User unable to email, adandoned  "
                End Select
                ' One autolog row is created per selected queue entry, so an assignment with two
                ' selected entries gets two log rows.
                CreateNewAutolog(CInt(assignID), UserID, AutoLogID, AutoLogText, Now, False)
            Next

            ' This uses the same refresh arguments as the manual-send handler, applied once after
            ' every selected row has been processed.
            RefreshFormData(True, False, True, "Unused")

        Catch ex As Exception
            ' Errors are silent unless debug mode is reportError. Rows processed before the
            ' exception keep their updated status.
            If Not GetDebugMode() = DebugModeTypes.reportError Then Exit Sub
            ReportError(ex, "btnFaxAbandon_Click: System was unable to complete the operation", "ERROR IN btnFaxAbandon_Click")
        End Try
    End Sub

End Class
