' Completes ("clears") a locate ticket from the completions form, and also handles a few small
' form events. ClearTicket first chooses a billing category based on the user category and checks
' the ticket's utilities. It then runs optional prompts that rewrite paired common-detail entries
' and sets the status and completion fields in memory. Next it marks the matching billing rows
' through MarkUtilitiesClear, generates the PDF, and saves through UpdateAssignment, restoring the
' in-memory fields if that save fails. ExpirationPrompt and HydroPrompt share one pattern: find
' two paired entries by description, ask a yes/no question, set one entry to "1" and the other to
' "0", then remove both and re-append them.
Imports ComponentGo
Imports VelviDex.CodeConstructionTools


Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' BillingCatID has no declared type and defaults to 5. Whichever configured clear-billing ID
    ''' applies to the user's category replaces it whenever that setting holds a value.
    ''' </summary>
    Private Sub ClearTicket(Optional ByVal BillingCatID = 5)
        Dim OriginalLocateStatusID As Integer
        Dim OriginalAssignmentID As String
#Region "Checking for any utilities that Cannot be office cleared - exit sub"
        ' Non-locator users must pass two checks: every utility must support office clearing, and
        ' no billing may conflict. Either failure shows a message and leaves before anything is
        ' changed. Locators skip both checks and use the field-clear billing ID.
        If modGV.UserCategoryID <> EnumUserCategoryID.Locator Then
            If modGV.OfficeClearBillingID <> Nothing Then
                BillingCatID = modGV.OfficeClearBillingID
            End If
            If Not checkUtilitiesForOfficeClear(BillingCatID) Then
                Dim result As Microsoft.VisualBasic.MsgBoxResult
                result = MsgBox("One or more utilities in this ticket do not have the office clear field.", MsgBoxStyle.Information, "Cannot clear ticket")
                ' An Information-style MsgBox offers only an OK button, so this branch always
                ' exits the sub.
                Select Case result
                    Case MsgBoxResult.Ok
                        Exit Sub
                End Select
            End If
            If Not checkUtilitiesForExtraBilling(BillingCatID) Then
                Dim result As Microsoft.VisualBasic.MsgBoxResult
                result = MsgBox("One or more utilities in this ticket have conflicting billing information.", MsgBoxStyle.Information, "Cannot clear ticket")
                Select Case result
                    Case MsgBoxResult.Ok
                        Exit Sub
                End Select
            End If

        Else
            If modGV.FieldClearBillingID <> Nothing Then
                BillingCatID = modGV.FieldClearBillingID
            End If
        End If
#End Region

        Try
            ' The status is captured before any change so that both failure paths, the failed
            ' UpdateAssignment branch and the Catch block, can put it back.
            OriginalLocateStatusID = Assignment.GetFieldValue("LocateStatusID")
            Me.Cursor = Cursors.WaitCursor
            If Not Assignment Is Nothing And Not Primary Is Nothing Then
                ' The prompts run before the status change, so their edits to the common details
                ' are included when the primary is saved and when the PDF is generated.
                If modGV.Settings.ContainsKey(SettingType.PromptExpiration) Then
                    If modGV.Settings(SettingType.PromptExpiration) = 1 Then
                        ExpirationPrompt()
                    End If
                End If
                If modGV.Settings.ContainsKey(SettingType.PromptFortEriteHydro) Then
                    If modGV.Settings(SettingType.PromptFortEriteHydro) = 1 Then
                        HydroPrompt()
                    End If
                End If
                ' Project-type locates become ProjectFinished and all others become
                ' LocateCompleted. The project branch sets the status label, while the other
                ' branch sets the description field.
                If Assignment.GetFieldValue("LocateTypeID") = LocateCompletionModeTypes.Project Then 'Special Case
                    Assignment.SetFieldValue("LocateStatusID", LocateStatusType.ProjectFinished)
                    LocateStatusDesc.Text = "PROJECT FINISHED"
                Else
                    Assignment.SetFieldValue("LocateStatusID", LocateStatusType.LocateCompleted)
                    Assignment.SetFieldValue("LocateStatusDesc", "LOCATE COMPLETED")
                End If

                'Mark the ticket as archived
                cnn.ExecuteNonQuery("Update tbCompletions_Primary Set Archived = 1 where AssignmentID = " & CLng(Assignment.GetFieldValue("AssignmentID")))
                ' The autolog text starts with the status label as it currently reads. Both office
                ' categories log "Office Cleared"; every other category logs "Field Cleared".
                If UserCategoryID = EnumUserCategoryID.GarteVoLite Or UserCategoryID = EnumUserCategoryID.GARTEVO Then
                    CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutologType.ChangeStatus, LocateStatusDesc.Text & " to Completed (Office Cleared) ", Now, False)
                Else
                    CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutologType.ChangeStatus, LocateStatusDesc.Text & " to Completed (Field Cleared) ", Now, False)
                End If

                'Set Date Completed and the Completing Locator
                DateCompleted.Text = CStr(Now)
                ' The completion date is stored as the textbox's string form of Now, so its format
                ' follows the current culture.
                Primary.SetFieldValue("DateCompleted", DateCompleted.Text)
                Primary.SetFieldValue("CompletingLocatorID", UserID)

                ' Office users hand the ticket back to the unassigned user. They also archive the
                ' primary unless the DontArchiveTickets setting exists and is nonzero; for
                ' example, an absent setting or 0 archives, while 1 does not.
                If modGV.UserCategoryID <> EnumUserCategoryID.Locator Then
                    Assignment.SetFieldValue("CurrentLocatorID", UnassignedUserID)
                    Primary.SetFieldValue("UserID", UnassignedUserID)
                    If Not modGV.Settings.ContainsKey(SettingType.DontArchiveTickets) OrElse modGV.Settings(SettingType.DontArchiveTickets) = 0 Then
                        Primary.SetFieldValue("Archived", 1)
                    End If
                End If

                ' The IDs are kept here because Assignment may be set to Nothing later, and
                ' LoadAssignment needs them to reload the same ticket.
                OriginalAssignmentID = Assignment.GetFieldValue("AssignmentID")
                Dim OriginalPriID As String = Primary.GetFieldValue("PrimaryID")

                Dim auxClear As String = ""

                ' The sentence is built from the title of the billing item at index 1 of each
                ' auxiliary detail. For example, GAS and WATER give "GAS, WATER, "; dropping the
                ' last two characters yields "Based on the requester's description: GAS, WATER are
                ' clear." A single detail uses "is" instead. Exceptions here are swallowed, so
                ' clearing continues.
                If modGV.Settings.ContainsKey(SettingType.AddAuxClearMessageToTickets) AndAlso modGV.Settings(SettingType.AddAuxClearMessageToTickets) = 1 Then
                    Try
                        Dim temp As AuxiliaryDetail
                        For Each temp In Primary.auxiliaryDetailsCollection
                            Dim bill As IDisplayableOnDetailGrid = temp.billingCollection.Item(1)
                            auxClear = auxClear & bill.getSubCatTitle.ToUpper & ", "
                        Next

                        If Primary.auxiliaryDetailsCollection.Count > 0 Then
                            Dim auxClearPlural As String = " are "
                            If Primary.auxiliaryDetailsCollection.Count = 1 Then auxClearPlural = " is "
                            auxClear = "Based on the requester's description: " & auxClear.Remove(auxClear.Length - 2) & auxClearPlural & "clear."
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' Billing is marked before the PDF is built, so the document shows cleared
                ' utilities. A database failure throws into the Catch block below, which restores
                ' the status.
                MarkUtilitiesClear(OriginalPriID, BillingCatID)

                GeneratePDFWithClearMessage(OriginalLocateStatusID, auxClear)

                ' When the save fails, the in-memory changes are reverted: the current locator
                ' goes back to this user, the completing locator and date are cleared, and the
                ' original status is restored.
                If Not UpdateAssignment() Then
                    Assignment.SetFieldValue("CurrentLocatorID", UserID)
                    Primary.SetFieldValue("CompletingLocatorID", "")
                    Assignment.SetFieldValue("LocateStatusID", OriginalLocateStatusID)
                    DateCompleted.Text = ""
                    MsgBox("Due to an update error the system is unable to complete " & vbNewLine & "this ticket. Please contact your support personnel for " & vbNewLine & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                    Exit Sub
                End If
                ' Office users also queue the excavator documents. The two branches write
                ' different autolog types, 40 for office users and 20 otherwise.
                If UserCategoryID = EnumUserCategoryID.GarteVoLite Or UserCategoryID = EnumUserCategoryID.GARTEVO Then
                    QueueExcavatorDocumentSending()
                    CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, 40, "Office Cleared with Manual Lookup by " & UserID & " " & UserName, Now, False)
                Else
                    CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, 20, LocateStatusDesc.Text & " Field Cleared by " & UserID & " " & UserName, Now, False)
                End If
                ' Locators reload the same ticket so it shows as completed. Office users drop the
                ' assignment and refresh the dispatch overview instead.
                LoadListViewWithRequestNumbers(0)
                If modGV.UserCategoryID = EnumUserCategoryID.Locator Then
                    frmLocatorOverview.RefreshFormData()
                    LoadAssignment(OriginalAssignmentID, OriginalPriID)
                    UpdateDisplay()
                ElseIf UserCategoryID = EnumUserCategoryID.GarteVoLite Or UserCategoryID = EnumUserCategoryID.GARTEVO Then
                    Assignment = Nothing
                    DisplayAssignmentIfPossible(False)
                    frmDispatchOverview.RefreshFormData(False, True, False, "Unused")
                End If
            Else
                ' This message is reached only when Assignment or Primary is Nothing.
                MsgBox("The change you requested can not be completed, since " & vbNewLine & "the ticket in not in state that allows a status change. " & vbNewLine & "Pleaes contact your support contact for assistance.")
            End If

            Exit Sub
        Catch ex As Exception
            ' The error is reported only in reportError debug mode, but the status rollback below
            ' runs in every case. The Finally block restores the cursor on every exit, including
            ' each Exit Sub.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.ClearTicket: System was unable to complete the operation", "ERROR IN frmCompletions.ClearTicket")
            End If
            Primary.SetFieldValue("CompletingLocatorID", "")
            Assignment.SetFieldValue("LocateStatusID", OriginalLocateStatusID)
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets FieldValue to "1" on every in-memory billing item whose category matches. It then
    ''' applies the same change in the database for all auxiliary details of the given primary. A
    ''' false result from ExecuteNonQuery throws, and the caller relies on that to roll back.
    ''' </summary>
    Private Sub MarkUtilitiesClear(ByVal PrimaryID As Long, Optional ByVal BillingCatID As Integer = 5)
        For Each ad As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
            For Each b As Billing In ad.billingCollection
                If b.getBillingCategoryID() = BillingCatID Then
                    b.SetFieldValue("FieldValue", "1")
                End If
            Next
        Next
        Dim cmdText As String = "Update tbCompletions_Billing set FieldValue=1 where AuxiliaryDetailID in (Select AuxiliaryDetailID from tbCompletions_AuxiliaryDetails where PrimaryID=" & PrimaryID & ") and UtilityBillingCatID=" & BillingCatID
        If cnn.ExecuteNonQuery(cmdText) Then
        Else : Throw New Exception("Error updating Billing information")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Popup to Google and look up the address
        Dim Mapurl As String
        ' Builds a Google Maps query with the latitude and longitude, labelled by the request
        ' number and the address. Spaces are turned into plus signs so they survive in the query
        ' string.
        Mapurl = "http://maps.google.com/maps?fgeocode=&q=" & Assignment.GetFieldValue("Latitude") & "," & Assignment.GetFieldValue("Longitude") & "+(" & Assignment.GetFieldValue("RequestNumber") & ":+" & Assignment.GetFieldValue("LocateAddress").Replace(" ", "+") & ")"
        System.Diagnostics.Process.Start(Mapurl)
    End Sub

    ''' <summary>
    ''' Only the last word is checked, and the match is case-sensitive. For example, "12 OAK RD"
    ''' becomes "12 OAK ROAD", while "RD 12" is left unchanged.
    ''' </summary>
    Private Function ExpandStreetType(ByVal Address As String) As String
        Dim tempAddress As String = Address
        'Expand the following Street Types
        'RD to ROAD
        'CRT to COURT
        Dim words() As String = tempAddress.Split(" ")
        If words(words.Length - 1) = "CRT" Then
            words(words.Length - 1) = "COURT"
        ElseIf words(words.Length - 1) = "RD" Then
            words(words.Length - 1) = "ROAD"
        End If
        ' Words are rejoined with single spaces and trimmed. Empty words from repeated spaces are
        ' kept, so the original spacing survives.
        Address = ""
        Dim s As String
        For Each s In words
            Address = Address & s & " "
        Next
        Address = Address.Trim
        Return Address
    End Function

    ''' <summary>
    ''' Records the last maximized or normal state in TicketDetailsWindowState and never records
    ''' minimized, so RestoreWindowState can return to that state.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        If Me.WindowState = FormWindowState.Maximized Then TicketDetailsWindowState = FormWindowState.Maximized
        If Me.WindowState = FormWindowState.Normal Then TicketDetailsWindowState = FormWindowState.Normal
    End Sub

    Public Sub RestoreWindowState()
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = TicketDetailsWindowState
        End If
    End Sub

    ''' <summary>
    ''' Scans the common details with a one-based counter to find the "30 Days" and "60 Days"
    ''' entries and their positions. Any exception, including a missing entry, ends the sub without
    ''' further changes.
    ''' </summary>
    Private Sub ExpirationPrompt()
        Try
            Dim tmpCD As CommonDetail = Nothing
            Dim tmpCDIndex As Integer = 0
            Dim tmpCD2 As CommonDetail = Nothing
            Dim tmpCD2Index As Integer = 0
            Dim tempCt As Integer = 1
            For Each cd As CommonDetail In Primary.commonDetailsCollection
                If cd.getValueDesc = "30 Days" Then
                    tmpCD = cd
                    tmpCDIndex = tempCt
                ElseIf cd.getValueDesc = "60 Days" Then
                    tmpCD2 = cd
                    tmpCD2Index = tempCt
                End If
                tempCt += 1
            Next

            'exit subroutine if no options exist (previous version)
            If tmpCD.getValueDesc = "" Then Exit Sub

            'Exit Subroutine if Option Exists and is already selected
            If ((tmpCD.getValue = "" Or tmpCD.getValue = "0" Or tmpCD.getValue = "False") And (tmpCD2.getValue = "" Or tmpCD2.getValue = "0" Or tmpCD2.getValue = "False")) Or ((tmpCD.getValue = "1" Or tmpCD.getValue = "True") And (tmpCD2.getValue = "1" Or tmpCD2.getValue = "True")) Then
                ' The question is asked only when both entries are unset or both are set. "1" or
                ' "True" counts as set, and "", "0" or "False" counts as unset; if exactly one is
                ' set, it is kept as it is.
                Dim response As Object = MsgBox("Does this locate expire in 30 days?" & vbNewLine & vbNewLine & "(Yes for 30 days, No for 60 days)", MsgBoxStyle.YesNo, "Expiration Date")

                If response = MsgBoxResult.Yes Then
                    tmpCD.SetFieldValue("FieldValue", "1")
                    tmpCD2.SetFieldValue("FieldValue", "0")
                ElseIf response = MsgBoxResult.No Then
                    tmpCD.SetFieldValue("FieldValue", "0")
                    tmpCD2.SetFieldValue("FieldValue", "1")
                End If
                ' Removals use the positions found above. Removing the earlier entry shifts the
                ' later one down by one: for example, with entries at 2 and 5, removing 2 moves
                ' the second entry to 4. Both entries are then appended at the end.
                Primary.commonDetailsCollection.Remove(tmpCDIndex)

                If tmpCDIndex < tmpCD2Index Then tmpCD2Index -= 1
                Primary.commonDetailsCollection.Remove(tmpCD2Index)
                Primary.commonDetailsCollection.Add(tmpCD, Nothing, Nothing, Nothing)
                Primary.commonDetailsCollection.Add(tmpCD2, Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as ExpirationPrompt for the pair of hydro-related entries, except that only
    ''' "1", "0" and "" are recognised as values.
    ''' </summary>
    Private Sub HydroPrompt()
        Try
            Dim tmpCD As CommonDetail = Nothing
            Dim tmpCDIndex As Integer = 0
            Dim tmpCD2 As CommonDetail = Nothing
            Dim tmpCD2Index As Integer = 0
            Dim tempCt As Integer = 1
            For Each cd As CommonDetail In Primary.commonDetailsCollection
                If cd.getValueDesc = "Addtional Hydro Locate Required" Then
                    tmpCD = cd
                    tmpCDIndex = tempCt
                ElseIf cd.getValueDesc = "No Town-owned buried hydro" Then
                    tmpCD2 = cd
                    tmpCD2Index = tempCt
                End If
                tempCt += 1
            Next

            'exit subroutine if no options exist (previous version)
            If tmpCD.getValueDesc = "" Then Exit Sub

            ''Exit Subroutine if BOTH Options Exists and are already selected
            If ((tmpCD.getValue = "" Or tmpCD.getValue = "0") And (tmpCD2.getValue = "" Or tmpCD2.getValue = "0")) Or (tmpCD.getValue = "1" And tmpCD2.getValue = "1") Then
                Dim response As Object = MsgBox("Does this request require a Fort Erie Hydro Locate?", MsgBoxStyle.YesNo, "Fort Erie Hydro")

                If response = MsgBoxResult.Yes Then
                    tmpCD.SetFieldValue("FieldValue", "1")
                    tmpCD2.SetFieldValue("FieldValue", "0")
                ElseIf response = MsgBoxResult.No Then
                    tmpCD.SetFieldValue("FieldValue", "0")
                    tmpCD2.SetFieldValue("FieldValue", "1")
                End If
                Primary.commonDetailsCollection.Remove(tmpCDIndex)
                If tmpCDIndex < tmpCD2Index Then tmpCD2Index -= 1
                Primary.commonDetailsCollection.Remove(tmpCD2Index)
                Primary.commonDetailsCollection.Add(tmpCD, Nothing, Nothing, Nothing)
                Primary.commonDetailsCollection.Add(tmpCD2, Nothing, Nothing, Nothing)
            End If
            ' This check runs whether or not a prompt was shown. For non-locator users, a first
            ' entry of "1" queues a hazard email and records it with the Gathered status.
            If UserCategoryID <> EnumUserCategoryID.Locator Then
                If tmpCD.getValue = "1" Then 'If hazard value for this hazard was set, send email
                    Dim q As New FaxQueue
                    Dim EmailQueueNumber As Long
                    EmailQueueNumber = q.AddHazardEmail(Primary.GetFieldValue("PrimaryID"), Assignment.GetFieldValue("AssignmentID"), 0, 0)
                    q.AddStatus("Hazard", EmailQueueNumber, FaxQueue.FaxStatus.Gathered, "")
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets every Boolean column of the new row to False. Any error is ignored, and the row keeps
    ''' whatever values were already assigned.
    ''' </summary>
    Public Sub LoadDefaults(ByRef newrow As DataRow)
        Try
            Dim dt As DataColumn
            For Each dt In newrow.Table.Columns
                If dt.DataType.FullName = "System.Boolean" Then newrow.Item(dt) = False
            Next
        Catch ex As Exception
            'handles the database schmugness
        End Try
    End Sub

    Private Sub cmdAddInternal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddInternal.Click
        Me.AddDrawingToLocate(13, -1, "", Nothing, True)
    End Sub

    Private Sub dgvDocuments_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDocuments.CellContentClick
        If e.ColumnIndex = dgvDocuments.Columns("Send").Index Then
            Dim sendSet As Integer = 0
            ' EditedFormattedValue is read because, during CellContentClick, the checkbox's new
            ' state has not yet been committed to Value.
            If dgvDocuments.Rows(e.RowIndex).Cells(e.ColumnIndex).EditedFormattedValue = True Then
                sendSet = 1
            End If

            Dim documentID As Long = 0
            ' If the DocumentID cell cannot be parsed, documentID stays 0.
            Long.TryParse(Convert.ToString(dgvDocuments.Rows(e.RowIndex).Cells("DocumentID").Value), documentID)

            ' Locators write the flag through cnn, and all other users write it through
            ' cnnDocConnection.
            If UserCategoryID = EnumUserCategoryID.Locator Then
                cnn.ExecuteNonQuery("Update tbCompletions_Documents set isSendable=" & sendSet & " where DocumentID=" & documentID)
            Else
                cnnDocConnection.ExecuteNonQuery("Update tbCompletions_Documents set isSendable=" & sendSet & " where DocumentID=" & documentID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click on any column except Send opens the document through the view button's
    ''' handler.
    ''' </summary>
    Private Sub dgvDocuments_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDocuments.CellDoubleClick
        If e.ColumnIndex <> dgvDocuments.Columns("Send").Index Then
            cmdViewDoc.PerformClick()
        End If
    End Sub
End Class
