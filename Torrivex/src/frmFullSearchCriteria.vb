' Collects search criteria from text boxes, combo boxes, check boxes and date pickers, and turns
' them into one SQL WHERE clause that the caller reads from SearchClause after the dialog closes.
' SetupSearchForm fills the combos and must run before the dialog is shown. cmdAccept_Click then
' adds one " AND"-terminated fragment for each active criterion and trims the last one off.
' bCancelled tells the caller which button closed the dialog. Several settings, checked in both
' setup and accept, decide which optional filters appear and take part.
Imports VelviDex

Public Class frmFullSearchCriteria
    ''' <summary>
    ''' Holds the finished clause: either empty or a string starting with " WHERE ". cmdExit sets it
    ''' to empty, and cmdAccept rebuilds it from scratch on every press.
    ''' </summary>
    Public SearchClause As String
    ''' <summary>
    ''' Is True only when the dialog was left through cmdExit. A successful accept sets it back to
    ''' False, so the caller should read it before using SearchClause.
    ''' </summary>
    Public bCancelled As Boolean = False

    ''' <summary>
    ''' Clears the clause as well as flagging the cancel, so a caller that ignores bCancelled still
    ''' gets no filter.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        bCancelled = True
        SearchClause = String.Empty
        ' Closing a dialog shown with ShowDialog only hides it, so the instance and its fields stay
        ' readable by the caller (Hide would leave the caller disabled under Mono).
        Me.Close()
    End Sub
    ''' <summary>
    ''' Nothing in this class calls this method, so the owner has to call it before ShowDialog.
    ''' Otherwise the combos have no "Any" entry and cmdClear has nothing to reset them to.
    ''' </summary>
    Public Sub SetupSearchForm()
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Both ends of every range start at today, so turning on a range without touching the
            ' pickers matches only today's records.
            calEarlyCallDate.Value = Now
            calEarlyTransDate.Value = Now
            calEarlyEntryDate.Value = Now
            calEarlyOrgExavDate.Value = Now
            calEarlyCompDate.Value = Now
            calEarlyExavDate.Value = Now

            calLateCallDate.Value = Now
            calLateTransDate.Value = Now
            calLateEntryDate.Value = Now
            calLateOrgExavDate.Value = Now
            calLateCompDate.Value = Now
            calLateExavDate.Value = Now

            ' One shared item with ID -1 goes into every combo. cmdAccept treats ID -1 as "no
            ' filter", so leaving a combo on this entry adds nothing to the clause.
            Dim objNew As New ComboItem

            objNew.ID = -1
            objNew.name = "Any"

            ' For the two employee combos the list is filled first and "Any" is then inserted at
            ' index 0. The other combos add "Any" before they are filled, which also leaves it
            ' first as long as the fill methods append.
            PopulateListBoxWithEmployees(cbLocators, String.Empty, 0)
            cbLocators.Items.Insert(0, objNew)
            cbLocators.SelectedItem = objNew

            PopulateListBoxWithEmployees(cbCompletedBy, String.Empty, 0)
            cbCompletedBy.Items.Insert(0, objNew)
            cbCompletedBy.SelectedItem = objNew

            ' The "Any" item is selected before the list is filled, so it stays the default
            ' whatever the fill method adds.
            cbLocateStatus.Items.Add(objNew)
            cbLocateStatus.SelectedItem = objNew
            PopulateListBoxWithLocateStatus(Me.cbLocateStatus, String.Empty)

            cbSubStatus.Items.Add(objNew)
            cbSubStatus.SelectedItem = objNew
            PopulateListBoxWithSubStatus(Me.cbSubStatus, String.Empty)

            cbLocateType.Items.Add(objNew)
            cbLocateType.SelectedItem = objNew
            PopulateListBoxWithLocateType(Me.cbLocateType, String.Empty)

            cbCallType.Items.Add(objNew)
            cbCallType.SelectedItem = objNew
            PopulateListBoxWithCallType(Me.cbCallType, String.Empty)

            cbSubRegion.Items.Add(objNew)
            cbSubRegion.SelectedItem = objNew
            PopulateListBoxWithLocateMuncicpality(Me.cbSubRegion, "")

            cbRegion.Items.Add(objNew)
            cbRegion.SelectedItem = objNew
            PopulateListBoxWithLocateRegion(Me.cbRegion, "")

            ' The customer combo is filled and shown only when this setting equals 1. cmdAccept
            ' checks the same setting, so a hidden customer combo never adds a filter.
            If (Settings.ContainsKey(EnumSettings.e_CustomerName) AndAlso Settings.Item(EnumSettings.e_CustomerName) = 1) Then
                Me.cbCustomers.Items.Add(objNew)
                Me.cbCustomers.SelectedItem = objNew
                Me.lblCustomers.Visible = True
                Me.cbCustomers.Visible = True
                PopulateListBox(Me.cbCustomers, "tbAdmin_Excavators", "ExcavatorID", "ExcavatorName", "", "", False)
            End If

            cbUtility.Items.Add(objNew)
            cbUtility.SelectedItem = objNew
            PopulateListBoxWithUtility(Me.cbUtility, String.Empty)

            ' "Any" is added to both area combos in every case, but their real entries load only
            ' when the area setting equals 1. With the setting off they hold just "Any" and add no
            ' filter.
            cbArea.Items.Add(objNew)
            cbArea.SelectedItem = objNew

            cbManagerArea.Items.Add(objNew)
            cbManagerArea.SelectedItem = objNew

            If Settings.ContainsKey(EnumSettings.e_AreaVisibility) AndAlso Settings.Item(EnumSettings.e_AreaVisibility) = 1 Then
                cbArea.Visible = True
                cbAreaExclude.Visible = True
                lblArea.Visible = True
                PopulateListBox(Me.cbArea, "DispatchAreas", "AreaID", "AreaNameShort", "", "", False)

                cbManagerArea.Visible = True
                cbManagerAreaExclude.Visible = True
                lblManagerArea.Visible = True
                PopulateListBox(Me.cbManagerArea, "DispatchManagerAreas", "ManagerAreaID", "ManagerAreaName", "", "", False)
            End If

            ' Each call-date, excavation-date and completion-date picker is shown and then hidden,
            ' so it ends up hidden until its range radio button is checked.
            calEarlyCallDate.Visible = True
            calEarlyCallDate.Visible = False
            calLateCallDate.Visible = True
            calLateCallDate.Visible = False

            calEarlyExavDate.Visible = True
            calEarlyExavDate.Visible = False
            calLateExavDate.Visible = True
            calLateExavDate.Visible = False

            calEarlyCompDate.Visible = True
            calEarlyCompDate.Visible = False
            calLateCompDate.Visible = True
            calLateCompDate.Visible = False

            ' The region panel, which holds the fixed region radio buttons used in cmdAccept, is
            ' shown only when setting 46 equals 1.
            If (Settings.ContainsKey(46) AndAlso Settings.Item(46) = 1) Then
                Me.pnlRegion.Visible = True
            End If
            ' Setting 51 equal to 0 only hides the sub-status controls. The combo still sits on
            ' "Any", so its filter stays inactive.
            If (Settings.ContainsKey(51) AndAlso Settings.Item(51) = 0) Then
                Me.lblSubStatus.Visible = False
                Me.cbSubStatus.Visible = False
                Me.cbSubStatusExclude.Visible = False
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Errors are reported only in the reporting debug mode. In any other mode a failure
            ' partway through leaves some combos unfilled and the cursor still set to wait.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmFullSearchCriteria.SetupSearchForm: System was unable to complete the operation", "ERROR IN frmFullSearchCriteria.SetupSearchForm")
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so typed text stays inside its quoted literal. For
    ''' example, O'Neil becomes O''Neil and a\b becomes a\\b. Percent and underscore signs are left
    ''' as they are, so in the LIKE filters they still act as wildcards.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds the clause as a series of fragments that each end in " AND", then removes the last "
    ''' AND" and puts " WHERE " in front. The dialog closes only if every step succeeds.
    ''' </summary>
    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        Dim objItem As ComboItem
        Dim sqlDateQ1 As String
        Dim sqlDateQ2 As String
        Dim txtExclude As String
        Try
            ' Both strings are reset so a second press of Accept does not add to the clause left
            ' by the first.
            SearchClause = String.Empty
            txtExclude = String.Empty

            ' In this one text filter "NOT " goes before the column and wraps the whole
            ' comparison. For example, excluding A1 gives " NOT RequestNumber = 'A1' AND". The
            ' other text filters put NOT between the column and LIKE.
            If Trim(txtSearchRequestNum.Text) <> String.Empty Then
                If cbRequestNumberExclude.Checked = True Then
                    txtExclude = "NOT "
                Else
                    txtExclude = String.Empty
                End If
                SearchClause = SearchClause & " " & txtExclude & "RequestNumber = '" & SqlText(Trim(txtSearchRequestNum.Text)) & "' AND"
            End If
            ' Text is trimmed and wrapped in % on both sides, so it matches anywhere in the
            ' column. For example, entering 12 gives "SubRequestNumber like '%12%'".
            If Trim(txtSearchWAP.Text) <> String.Empty Then
                If cbWAPExclude.Checked = True Then
                    txtExclude = "NOT "
                Else
                    txtExclude = String.Empty
                End If
                SearchClause = SearchClause & " SubRequestNumber " & txtExclude & "like '%" & SqlText(Trim(txtSearchWAP.Text)) & "%'  AND"
            End If

            If Trim(txtLocateCrossStreet.Text) <> String.Empty Then
                If cbCrossStreetExclude.Checked = True Then
                    txtExclude = "NOT "
                Else
                    txtExclude = String.Empty
                End If
                SearchClause = SearchClause & " tbCompletions_Assignments.LocateCrossStreet " & txtExclude & "like '%" & SqlText(Trim(txtLocateCrossStreet.Text)) & "%'  AND"
            End If

            If Trim(txtSearchCivic.Text) <> String.Empty Then
                If cbCivicExclude.Checked = True Then
                    txtExclude = "NOT "
                Else
                    txtExclude = String.Empty
                End If
                SearchClause = SearchClause & " StartHouseNumber " & txtExclude & "like '%" & SqlText(Trim(txtSearchCivic.Text)) & "%'  AND"
            End If

            If Trim(txtSearchAddress.Text) <> String.Empty Then
                If cbStreetExclude.Checked = True Then
                    txtExclude = "NOT "
                Else
                    txtExclude = String.Empty
                End If
                SearchClause = SearchClause & " LocateAddress " & txtExclude & "like '%" & SqlText(Trim(txtSearchAddress.Text)) & "%'  AND"
            End If

            If Trim(txtSearchExcavator.Text) <> String.Empty Then
                If cbExcavatorExclude.Checked = True Then
                    txtExclude = "NOT "
                Else
                    txtExclude = String.Empty
                End If
                SearchClause = SearchClause & " ExcavatorName " & txtExclude & "like '%" & SqlText(Trim(txtSearchExcavator.Text)) & "%'  AND"
            End If

            If Trim(txtSearchSubDivision.Text) <> String.Empty Then
                If cbSubDivisionExclude.Checked = True Then
                    txtExclude = "NOT "
                Else
                    txtExclude = String.Empty
                End If
                SearchClause = SearchClause & " LocateSubDivision " & txtExclude & "like '%" & SqlText(Trim(txtSearchSubDivision.Text)) & "%'  AND"
            End If

            If Trim(txtSearchMapRef.Text) <> String.Empty Then
                If cbMapRefExclude.Checked = True Then
                    txtExclude = "NOT "
                Else
                    txtExclude = String.Empty
                End If
                SearchClause = SearchClause & " MapReference " & txtExclude & "like '%" & SqlText(Trim(txtSearchMapRef.Text)) & "%'  AND"
            End If

            If Trim(txtTypeofWork.Text) <> String.Empty Then
                If cbTypeOfWorkExclude.Checked = True Then
                    txtExclude = "NOT "
                Else
                    txtExclude = String.Empty
                End If
                SearchClause = SearchClause & " TypeOfWork " & txtExclude & "like '%" & SqlText(Trim(txtTypeofWork.Text)) & "%' AND"
            End If

            ' For each combo filter, a missing selection or the "Any" item (ID -1) adds nothing.
            ' Otherwise the Exclude box picks <> or = against the selected item's ID, which is
            ' concatenated unquoted.
            If Not cbLocators.SelectedItem Is Nothing Then
                objItem = CType(cbLocators.SelectedItem, ComboItem)
                If objItem.ID <> -1 Then
                    If (cbLocatorsExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (tbLogin_Users.UserID " & txtExclude & objItem.ID & ")  AND"
                End If
            End If

            If Not cbCompletedBy.SelectedItem Is Nothing Then
                objItem = CType(cbCompletedBy.SelectedItem, ComboItem)

                If objItem.ID <> -1 Then
                    If (cbCompletedByExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (tbCompletions_Primary.CompletingLocatorID " & txtExclude & objItem.ID & ")  AND"
                End If
            End If

            If Not cbLocateStatus.SelectedItem Is Nothing Then

                objItem = CType(cbLocateStatus.SelectedItem, ComboItem)
                If objItem.ID <> -1 Then
                    If (cbLocateStatusExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (tbCompletions_Assignments.LocateStatusID " & txtExclude & objItem.ID & ")  AND"
                End If
            End If

            If Not cbSubStatus.SelectedItem Is Nothing Then

                objItem = CType(cbSubStatus.SelectedItem, ComboItem)
                If objItem.ID <> -1 Then
                    If (cbSubStatusExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (tbCompletions_Assignments.SubStatusID " & txtExclude & objItem.ID & ")  AND"
                End If
            End If

            If Not cbLocateType.SelectedItem Is Nothing Then

                objItem = CType(cbLocateType.SelectedItem, ComboItem)
                If objItem.ID <> -1 Then
                    If (cbTransTypeExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (tbCompletions_Assignments.LocateTypeID " & txtExclude & objItem.ID & ")  AND"
                End If
            End If
            If Not cbCallType.SelectedItem Is Nothing Then

                objItem = CType(cbCallType.SelectedItem, ComboItem)
                If objItem.ID <> -1 Then
                    If (cbCallTypeExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (tbCompletions_Assignments.CallTypeID " & txtExclude & objItem.ID & ")  AND"
                End If
            End If
            ' Unlike the other combo filters, the utility ID is compared as a string and put in
            ' quotes in the clause.
            If Not cbUtility.SelectedItem Is Nothing Then

                objItem = CType(cbUtility.SelectedItem, ComboItem)
                If objItem.ID <> "-1" Then
                    If (cbUtilityExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (tbCompletions_AuxiliaryDetails.UtilityID " & txtExclude & " '" & objItem.ID & "')  AND"
                End If
            End If
            If Not cbSubRegion.SelectedItem Is Nothing Then

                objItem = CType(cbSubRegion.SelectedItem, ComboItem)
                If objItem.ID <> -1 Then
                    If (cbSubRegionExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (tbCompletions_Assignments.SubRegionID " & txtExclude & objItem.ID & ") AND"
                End If
            End If
            If Not cbRegion.SelectedItem Is Nothing Then

                objItem = CType(cbRegion.SelectedItem, ComboItem)
                If objItem.ID <> -1 Then
                    If (cbRegionExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (tbCompletions_Assignments.RegionID " & txtExclude & objItem.ID & ") AND"
                End If
            End If

            If Not cbArea.SelectedItem Is Nothing Then

                objItem = CType(cbArea.SelectedItem, ComboItem)
                If objItem.ID <> -1 Then
                    If (cbAreaExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (DispatchAreas.AreaID " & txtExclude & objItem.ID & ") AND"
                End If
            End If

            If Not cbManagerArea.SelectedItem Is Nothing Then

                objItem = CType(cbManagerArea.SelectedItem, ComboItem)
                If objItem.ID <> -1 Then
                    If (cbManagerAreaExclude.Checked) Then
                        txtExclude = "<>"
                    Else
                        txtExclude = "="
                    End If
                    SearchClause = SearchClause & " (DispatchManagerAreas.ManagerAreaID " & txtExclude & objItem.ID & ") AND"
                End If
            End If

            ' The customer filter has no exclude option and is used only under the same setting
            ' that made its combo visible.
            If (Settings.ContainsKey(EnumSettings.e_CustomerName) AndAlso Settings.Item(EnumSettings.e_CustomerName) = 1) Then
                If Not Me.cbCustomers.SelectedItem Is Nothing Then
                    objItem = CType(Me.cbCustomers.SelectedItem, ComboItem)
                    If objItem.ID <> -1 Then
                        SearchClause = SearchClause & " (CustomerID=" & objItem.ID & ") AND"
                    End If
                End If
            End If

            ' At most one region radio button applies, and each maps to a fixed list of RegionID
            ' values. If none of the three is checked, no region fragment is added.
            If (Settings.ContainsKey(46) AndAlso Settings.Item(46) = 1) Then
                If (Me.rbNiagara.Checked) Then
                    SearchClause = SearchClause & " (tbCompletions_Assignments.RegionID in (13,17,20)) AND"
                ElseIf (Me.rbNotNiagara.Checked) Then
                    SearchClause = SearchClause & " (tbCompletions_Assignments.RegionID in (14,15,16,18,19)) AND"
                ElseIf (Me.rbToronto.Checked) Then
                    SearchClause = SearchClause & " (tbCompletions_Assignments.RegionID = 40 ) AND"
                End If
            End If

            ' The start bound is the date alone, which is read as midnight. The end bound gets
            ' 23:59:59, so the whole last day is included. Parts are not zero-padded: a picker on
            ' the fifth of March of year Y gives Y-3-5. Any time of day stored in the pickers is
            ' ignored.
            If (Me.rbCallDateRange.Checked) Then
                Dim dEnd As Date = Me.calLateCallDate.Value
                sqlDateQ1 = Me.calEarlyCallDate.Value.Year & "-" & Me.calEarlyCallDate.Value.Month & "-" & Me.calEarlyCallDate.Value.Day
                sqlDateQ2 = dEnd.Year & "-" & dEnd.Month & "-" & dEnd.Day & " 23:59:59"
                SearchClause = SearchClause & " ( CallDate >= '" & sqlDateQ1 & "' and CallDate <= '" & sqlDateQ2 & "') AND"
            End If

            If (Me.rbTransDateRange.Checked) Then
                Dim dEnd As Date = Me.calLateTransDate.Value
                sqlDateQ1 = Me.calEarlyTransDate.Value.Year & "-" & Me.calEarlyTransDate.Value.Month & "-" & Me.calEarlyTransDate.Value.Day
                sqlDateQ2 = dEnd.Year & "-" & dEnd.Month & "-" & dEnd.Day & " 23:59:59"
                SearchClause = SearchClause & " ( TransmitDate >= '" & sqlDateQ1 & "' and TransmitDate <= '" & sqlDateQ2 & "') AND"
            End If

            If (Me.rbEntryDateRange.Checked) Then
                Dim dEnd As Date = Me.calLateEntryDate.Value
                sqlDateQ1 = Me.calEarlyEntryDate.Value.Year & "-" & Me.calEarlyEntryDate.Value.Month & "-" & Me.calEarlyEntryDate.Value.Day
                sqlDateQ2 = dEnd.Year & "-" & dEnd.Month & "-" & dEnd.Day & " 23:59:59"
                SearchClause = SearchClause & " ( EntryDate >= '" & sqlDateQ1 & "' and EntryDate <= '" & sqlDateQ2 & "') AND"
            End If

            If (Me.rbOrgExavDateRange.Checked) Then
                Dim dEnd As Date = Me.calLateOrgExavDate.Value
                sqlDateQ1 = Me.calEarlyOrgExavDate.Value.Year & "-" & Me.calEarlyOrgExavDate.Value.Month & "-" & Me.calEarlyOrgExavDate.Value.Day
                sqlDateQ2 = dEnd.Year & "-" & dEnd.Month & "-" & dEnd.Day & " 23:59:59"
                SearchClause = SearchClause & " ( OriginalExcavationDate >= '" & sqlDateQ1 & "' and OriginalExcavationDate <= '" & sqlDateQ2 & "') AND"
            End If

            If (Me.rbExavDateRange.Checked) Then
                Dim dEnd As Date = Me.calLateExavDate.Value
                sqlDateQ1 = Me.calEarlyExavDate.Value.Year & "-" & Me.calEarlyExavDate.Value.Month & "-" & Me.calEarlyExavDate.Value.Day
                sqlDateQ2 = dEnd.Year & "-" & dEnd.Month & "-" & dEnd.Day & " 23:59:59"
                SearchClause = SearchClause & " ( ExcavationDate >= '" & sqlDateQ1 & "' and ExcavationDate <= '" & sqlDateQ2 & "') AND"
            End If

            If (Me.rbCompDateRange.Checked) Then
                Dim dEnd As Date = Me.calLateCompDate.Value
                sqlDateQ1 = Me.calEarlyCompDate.Value.Year & "-" & Me.calEarlyCompDate.Value.Month & "-" & Me.calEarlyCompDate.Value.Day
                sqlDateQ2 = dEnd.Year & "-" & dEnd.Month & "-" & dEnd.Day & " 23:59:59"
                SearchClause = SearchClause & " ( DateCompleted >= '" & sqlDateQ1 & "' and DateCompleted <= '" & sqlDateQ2 & "') AND"
            End If


            ' Outstanding means no completion date and a status and type outside the fixed ID
            ' lists. If Completed Tickets is also checked, the two null tests contradict each
            ' other and nothing matches.
            If cbOutstandingTickets.Checked = True Then
                SearchClause = SearchClause & " (tbCompletions_Assignments.LocateStatusID <> " & 18 _
                                & " and tbCompletions_Assignments.LocateStatusID <> " & 19 _
                                & " and tbCompletions_Assignments.LocateStatusID <> " & 25 _
                                & " and tbCompletions_Assignments.LocateStatusID <> " & 28 _
                                & " and tbCompletions_Assignments.LocateTypeID <> " & 15 _
                                & " and tbCompletions_Assignments.LocateStatusID <> " & 20 _
                                & ") AND (tbCompletions_Primary.DateCompleted is NULL) AND"

            End If


            ' This only tests that the primary row has a completion date, with no limit on status.
            If cbCompletedTickets.Checked = True Then
                SearchClause = SearchClause & " (tbCompletions_Primary.DateCompleted is not NULL) AND"
            End If

            ' Combines a status and type exclusion with a lateness test limited to three call
            ' types.
            If cbLate.Checked = True Then

                SearchClause = SearchClause & " (tbCompletions_Assignments.LocateStatusID <> " & 18 _
                                                & " and tbCompletions_Assignments.LocateStatusID <> " & 25 _
                                                & " and tbCompletions_Assignments.LocateTypeID <> " & 15 & ") AND"
                ' DATEDIFF(a, b) is a minus b in days. So a ticket counts as late if it is
                ' unfinished with today past its excavation date, or if it was completed on or
                ' after that date. For example, completed on the excavation day gives 0 > -1,
                ' which is late; completed the day before gives -1, which is not.
                SearchClause = SearchClause & _
                               " ( (tbCompletions_Assignments.CallTypeID = " & 7 & " or  tbCompletions_Assignments.CallTypeID = " & 10 & " or  tbCompletions_Assignments.CallTypeID = " & 8 & ")  " & _
                               "and ( (DATEDIFF(CURDATE(),tbCompletions_Assignments.ExcavationDate) > 0 and  tbCompletions_Primary.DateCompleted is null) or   DATEDIFF(tbCompletions_Primary.DateCompleted,tbCompletions_Assignments.ExcavationDate) > -1)) AND"

            End If

            ' Unlike the other filters, this runs a query right away and puts the resulting
            ' AssignmentIDs into the clause as literals. Assignments with more than one primary
            ' row are the ones kept. If none exist, no fragment is added and the check box has no
            ' effect.
            If Me.cbMultiplePrimary.Checked = True Then
                Dim AssignmentRS As DBResult = cnnServerConnection.SelectTable("SELECT tbCompletions_Assignments.AssignmentID FROM tbCompletions_Assignments Join tbCompletions_Primary Using(AssignmentID) GROUP BY tbCompletions_Assignments.AssignmentID HAVING Count(AssignmentID) > 1", True, False)
                Dim aDataTable As DataTable = CType(AssignmentRS.result, DataTable)
                If aDataTable.Rows.Count > 0 Then
                    Dim strAssignments As String = "("

                    For Each aDataRow As DataRow In aDataTable.Rows
                        strAssignments = strAssignments & aDataRow.Item("AssignmentID") & ","
                    Next
                    ' Drops the trailing comma left by the loop. For example, rows 4 and 9 build
                    ' "(4,9," and end as "(4,9)".
                    strAssignments = strAssignments.Remove(strAssignments.Length - 1, 1) & ")"
                    SearchClause = SearchClause & " AssignmentID IN " & strAssignments & " AND"
                End If
            End If

            ' Every fragment ends in " AND", so cutting the last four characters removes exactly
            ' that. For example, " RequestNumber = 'A1' AND" becomes " WHERE  RequestNumber =
            ' 'A1'". With no criteria the clause stays empty, meaning no filter.
            If SearchClause <> String.Empty Then
                SearchClause = " WHERE " & SearchClause.Substring(0, SearchClause.Length - 4)
            End If
            ' This is reached only after the whole clause is built, so a closed dialog with
            ' bCancelled False always carries a complete clause.
            bCancelled = False
            Me.Close()
        Catch ex As Exception
            ' On failure the dialog stays open, and SearchClause keeps whatever fragments were
            ' built before the error, without the WHERE prefix. The caller should not read it
            ' until Accept succeeds.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmFullSearchCriteria.cmdAccept_Click: System was unable to complete the operation", "ERROR IN frmFullSearchCriteria.cmdAccept_Click")
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Each date field has a pair of handlers. The "Any" radio hides both pickers, and the range
    ''' radio shows them. cmdAccept reads only the range radio, so hidden pickers never affect the
    ''' clause.
    ''' </summary>
    Private Sub rbAnyCallDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAnyCallDate.CheckedChanged
        calEarlyCallDate.Visible = False
        calLateCallDate.Visible = False

    End Sub

    Private Sub rbCallDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCallDateRange.CheckedChanged
        calEarlyCallDate.Visible = True
        calLateCallDate.Visible = True

    End Sub

    Private Sub rbAnyTransDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAnyTransDate.CheckedChanged
        calEarlyTransDate.Visible = False
        calLateTransDate.Visible = False

    End Sub

    Private Sub rbTransDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTransDateRange.CheckedChanged
        calEarlyTransDate.Visible = True
        calLateTransDate.Visible = True

    End Sub

    Private Sub rbAnyEntryDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAnyEntryDate.CheckedChanged
        calEarlyEntryDate.Visible = False
        calLateEntryDate.Visible = False

    End Sub

    Private Sub rbEntryDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEntryDateRange.CheckedChanged
        calEarlyEntryDate.Visible = True
        calLateEntryDate.Visible = True

    End Sub

    Private Sub rbAnyOrgExavDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAnyOrgExavDate.CheckedChanged
        calEarlyOrgExavDate.Visible = False
        calLateOrgExavDate.Visible = False
    End Sub

    Private Sub rbOrgExavDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbOrgExavDateRange.CheckedChanged
        calEarlyOrgExavDate.Visible = True
        calLateOrgExavDate.Visible = True
    End Sub

    Private Sub rbAnyExavDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAnyExavDate.CheckedChanged
        calEarlyExavDate.Visible = False
        calLateExavDate.Visible = False
    End Sub

    Private Sub rbExavDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbExavDateRange.CheckedChanged
        calEarlyExavDate.Visible = True
        calLateExavDate.Visible = True
    End Sub
    Private Sub rbAnyCompDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAnyCompDate.CheckedChanged
        calEarlyCompDate.Visible = False
        calLateCompDate.Visible = False
    End Sub

    Private Sub rbCompDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCompDateRange.CheckedChanged
        calEarlyCompDate.Visible = True
        calLateCompDate.Visible = True
    End Sub
    ''' <summary>
    ''' Resets only controls that are direct children of a top-level GroupBox or Panel. Controls
    ''' placed on the form itself, or nested more deeply, keep their values.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        For Each cntrl As System.Windows.Forms.Control In Me.Controls
            If TypeOf cntrl Is GroupBox OrElse TypeOf cntrl Is Panel Then
                For Each c As System.Windows.Forms.Control In cntrl.Controls
                    If TypeOf c Is TextBox Then
                        Dim txt As TextBox = CType(c, TextBox)
                        txt.Text = ""
                    ElseIf TypeOf c Is CheckBox Then
                        Dim ckb As CheckBox = CType(c, CheckBox)
                        ckb.Checked = False
                    ElseIf TypeOf c Is ComboBox Then
                        Dim cmb As ComboBox = CType(c, ComboBox)
                        ' Index 0 is the "Any" item placed there by SetupSearchForm. A combo that
                        ' was never filled is skipped.
                        If cmb.Items.Count > 0 Then
                            cmb.SelectedIndex = 0
                        End If
                    ElseIf TypeOf c Is RadioButton Then
                        Dim rb As RadioButton = CType(c, RadioButton)
                        ' Each date group is reset by checking the radio whose caption is exactly
                        ' "Any". That fires its CheckedChanged handler, which also hides the
                        ' pickers.
                        If rb.Text = "Any" Then
                            rb.Checked = True
                        End If
                    ElseIf TypeOf c Is DateTimePicker Then
                        Dim cal As DateTimePicker = CType(c, DateTimePicker)
                        ' Pickers go back to today and end hidden, the same as after
                        ' SetupSearchForm.
                        cal.Value = Now
                        cal.Visible = True
                        cal.Visible = False
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' The prefix in ai is static inside this one method, so it is shared by all the listed combos.
    ''' Letters typed in one combo carry over to the next until a miss resets the prefix. FindString
    ''' and SelectedIndex are called late-bound on sender.
    ''' </summary>
    Private Sub cb_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbLocators.KeyPress, cbLocateStatus.KeyPress, cbLocateType.KeyPress, cbCallType.KeyPress, cbCompletedBy.KeyPress, cbSubRegion.KeyPress, cbUtility.KeyPress, cbRegion.KeyPress, cbSubStatus.KeyPress, cbArea.KeyPress, cbCustomers.KeyPress
        'Some combo boxes items do not start with "Any" so they cannot be the end user cannot automatically select without being tested here
        Static ai As String
        ' Keystrokes build up a prefix across calls. For example, J then O searches for "JO", and
        ' a following X with no match restarts the search from "X". Keys such as Enter or Backspace
        ' type no character and leave the selection as it is.
        If Char.IsControl(e.KeyChar) Then Exit Sub
        ai = ai & e.KeyChar
        ' FindString does a case-insensitive prefix match and returns the first matching index, or
        ' -1.
        Dim nTest As Integer = CInt(sender.FindString(ai))
        ' On a miss the search restarts from the single new character. If that also fails,
        ' SelectedIndex becomes -1, the selection is cleared, and cmdAccept then skips that
        ' filter.
        If nTest = -1 Then
            ai = e.KeyChar
            sender.SelectedIndex = sender.FindString(ai)
        Else
            sender.SelectedIndex = nTest
        End If
    End Sub

    ''' <summary>
    ''' Handles the same KeyPress events as cb_KeyUp and marks every key handled, so the combo's own
    ''' typing does not replace the selection made by the prefix search.
    ''' </summary>
    Private Sub cb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbLocators.KeyPress, cbLocateStatus.KeyPress, cbLocateType.KeyPress, cbCallType.KeyPress, cbCompletedBy.KeyPress, cbSubRegion.KeyPress, cbUtility.KeyPress, cbRegion.KeyPress, cbSubStatus.KeyPress, cbArea.KeyPress, cbCustomers.KeyPress
        e.Handled = True
    End Sub

End Class
