' Handlers on the dispatch overview form that work the fax/email queue grid (dgvFax) and the
' damage report grid (dgvDamages), and that open other forms. For the queue, each selected row's
' AssignmentID, SubNum, RequestNum and queue id are read from the grid, used for lookups through
' cnn, handed to PriorityFax, PriorityEmail or FaxQueue, and recorded with CreateNewAutolog.
' RefreshFormData then runs once after the loop. For damages, a double-click blanks the detail
' controls and reloads them from tbCompletions_DamageReports. Leaving the dispatcher remarks box
' writes that text back, and marking complete updates the status and reloads the grid through
' PopulateDamages.
Imports VelviDex
Imports Torrivex.modGlobalFunctions
Imports Torrivex.modGV
Imports Torrivex.ErrorHandlingModule
Imports Torrivex.GlobalVariables
Imports Torrivex.DatabaseModuleUpdate
Imports Torrivex.LocatorModule
Imports Torrivex.PrintOutModule
Imports Torrivex.ReportingModule
Imports Torrivex.frmCustomers
Imports Torrivex.ExcelSubModule
Imports Torrivex.ReportingSubModule


Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The FaxGridType cell of each selected row picks the route. Type 0 opens PriorityFax with the
    ''' queued and assignment fax numbers. Types 1 and 3 open PriorityEmail with the queued and
    ''' assignment addresses, tagged "ExcavatorEmail" and "OOC". Type 2 re-flags the hazard email as
    ''' emergency through FaxQueue with no dialog. A row gets an autolog entry only if response ends
    ''' up nonzero.
    ''' </summary>
    Private Sub btnFaxNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFaxNow.Click
        Try
            ' With nothing selected, a warning is shown and the handler returns before any
            ' database call.
            If (dgvFax.SelectedRows.Count = 0) Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & _
                        "grid.  You must choose one or more tickets before you " & vbCrLf & _
                        "can assign them.  Please select the desired tickets  " & vbCrLf & _
                        "and try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            Dim AssignmentID As String = String.Empty
            Dim SubNum As String = String.Empty
            Dim RequestNum As String = String.Empty
            Dim response As Long = 0

            Dim Status As Integer = 0
            Dim email As String = String.Empty
            Dim FaxId As String = String.Empty
            Dim tempgridType As Integer = 0 ' 0 Fax  1 Email
            ' One FaxQueue serves every row in the loop, and only the type 2 branch uses it.
            Dim fq As New FaxQueue
            Dim addResponse As String = String.Empty
            ' logStatus and addResponse are not reset per row. They are read only when response is
            ' nonzero, and every branch that makes response nonzero sets both first.
            Dim logStatus As Integer = 0

            For Each row As DataGridViewRow In dgvFax.SelectedRows
                AssignmentID = row.Cells("AssignmentID").Value
                SubNum = row.Cells("SubNum").Value
                RequestNum = row.Cells("RequestNum").Value
                ' These per-row resets keep an earlier row's dialog result or address from causing
                ' or filling this row's log entry.
                Status = 0
                response = 0
                email = String.Empty

                FaxId = row.Cells("FaxID").Value
                tempgridType = row.Cells("FaxGridType").Value
                ' A grid type outside 0 to 3 matches no Case, so response stays 0 and the row is
                ' skipped without a log entry.
                Select Case tempgridType
                    Case 0
                        Dim queuedFaxNumber As String = cnn.SelectScalar("Select FaxNumber from FaxQueue where FaxID=" & FaxId, True, False)
                        Dim assignmentFaxNumber As String = cnn.SelectScalar("Select FaxNumber from tbCompletions_Assignments where AssignmentID=" & AssignmentID, True, False)

                        ' response briefly holds the queued fax number. CLng throws on a
                        ' non-numeric or empty value, which sends control to the Catch, skips the
                        ' remaining rows, and skips the refresh.
                        response = CLng(queuedFaxNumber)

                        Dim PriFax As New PriorityFax(RequestNum, CLng(FaxId), CLng(SubNum), response, CLng(assignmentFaxNumber))
                        ' Whatever PriFax.ShowDialog returns replaces the fax number in response.
                        ' A zero result logs nothing for this row, and any other value is written
                        ' into the log text.
                        response = PriFax.ShowDialog
                        If response <> 0 Then
                            logStatus = AutoLogStatus.FaxCompleted
                            addResponse = " Tried Fax to Number:" & response
                        End If
                    Case 1

                        email = cnn.SelectScalar("Select EmailAddress from EmailQueue where EmailID=" & FaxId, True, False)
                        Dim assignmentEmail As String = cnn.SelectScalar("Select email from tbCompletions_Assignments where AssignmentID=" & AssignmentID, True, False)
                        Dim PriEmail As New PriorityEmail(RequestNum, CLng(FaxId), CLng(SubNum), email, "ExcavatorEmail", assignmentEmail)

                        ' The dialog's return value is kept as a string in email and appears in
                        ' the log text.
                        email = PriEmail.ShowDialog
                        ' response takes the grid type (1), so this branch logs the row whatever
                        ' the dialog returned.
                        response = tempgridType
                        logStatus = AutoLogStatus.EmailCompleted
                        addResponse = " Tried email address:" & email
                    Case 2
                        ' Here the FaxID cell is used as the hazard email id. email is still empty
                        ' from the per-row reset, so the log text ends right after its label.
                        fq.EditHazardEmailforPriority(CLng(FaxId), MainMapHazardEmail.Emergency)
                        response = tempgridType
                        logStatus = AutoLogStatus.EmailCompleted
                        addResponse = " Tried email address:" & email
                    Case 3
                        email = cnn.SelectScalar("Select EmailAddress from EmailQueue where EmailID=" & FaxId, True, False)
                        Dim assignmentEmail As String = cnn.SelectScalar("Select email from tbCompletions_Assignments where AssignmentID=" & AssignmentID, True, False)
                        Dim PriEmail As New PriorityEmail(RequestNum, CLng(FaxId), CLng(SubNum), email, "OOC", assignmentEmail)

                        email = PriEmail.ShowDialog
                        logStatus = AutoLogStatus.EmailCompleted
                        addResponse = " Tried email address:" & email
                        ' response was reset to zero at the top of the row and is not changed in
                        ' this branch, so it becomes 3 and the row is logged.
                        If response = 0 Then
                            response = tempgridType
                        End If
                End Select


                If response <> 0 Then
                    ' The entry is recorded against the assignment, the current UserID and the
                    ' current time. The text depends on the branch: the dialog result for faxes,
                    ' the returned address for emails.
                    CreateNewAutolog(CInt(AssignmentID), UserID, logStatus, addResponse, Now, False)
                End If

            Next
            ' The refresh runs once after every selected row is processed, not after each row.
            Call RefreshFormData(True, False, True, "Unused")

        Catch ex As Exception

            ' Exceptions are reported only when debug mode is reportError. Otherwise the handler
            ' ends quietly.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnFaxNow_Click: System was unable to complete the operation", "ERROR IN btnFaxNow_Click")
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Sends third-party emails for the selected queue rows. The address comes from the assignment
    ''' record, the email id comes from GetEmailID on the SubNum, and every row is logged whatever
    ''' the dialog returns.
    ''' </summary>
    Private Sub btnEmailNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If (dgvFax.SelectedRows.Count = 0) Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & _
                        "grid.  You must choose one or more tickets before you " & vbCrLf & _
                        "can assign them.  Please select the desired tickets  " & vbCrLf & _
                        "and try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            Dim AssignmentID As String = String.Empty
            Dim SubNum As String = String.Empty
            Dim RequestNum As String = String.Empty
            Dim email As String = String.Empty


            For Each row As DataGridViewRow In dgvFax.SelectedRows
                AssignmentID = row.Cells("AssignmentID").Value
                SubNum = row.Cells("SubNum").Value
                RequestNum = row.Cells("RequestNum").Value
                ' email first holds the assignment's address for the dialog, then is overwritten
                ' by the dialog's return value for the log text.
                email = cnn.SelectScalar("Select email from tbCompletions_Assignments where AssignmentID=" & AssignmentID, True, False)


                ' Unlike the FaxNow email branches, the tag here is "3rdParty" and the sixth
                ' argument is empty.
                Dim PriEmail As New PriorityEmail(RequestNum, GetEmailID(CLng(SubNum)), CLng(SubNum), email, "3rdParty", "")
                email = PriEmail.ShowDialog
                CreateNewAutolog(CInt(AssignmentID), UserID, AutoLogStatus.EmailCompleted, " Tried email address:" & email, Now, False)
            Next

            Call RefreshFormData(True, False, True, "Unused")

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnEmailNow_Click: System was unable to complete the operation", "ERROR IN btnEmailNow_Click")
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Each click creates a new frmReports and shows it modelessly, so several report windows can
    ''' be open at once.
    ''' </summary>
    Private Sub cmdViewStandardReport_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewStandardReport.Click
        Try
            Dim newReport As New frmReports
            newReport.Show()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmMain.cmdViewReports_Click(ByVal: System was unable to complete the operation", "ERROR IN frmMain.cmdViewReports_Click(ByVal")
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Loads the damage report for the given AssignmentID into the detail controls, reading only
    ''' the first row returned. If SelectTable fails with errorCode 1, the method returns False. Any
    ''' other failure, and an empty result (where Rows(0) throws), goes to the Catch and leaves the
    ''' controls as they were.
    ''' </summary>
    Private Function PopulateDamageDetails(ID As Integer) As Boolean

        Try
            Dim SQL As String = "select * from tbCompletions_DamageReports " & _
                " where  tbCompletions_DamageReports.AssignmentID = " & ID
            ' open record set
            Dim DBR As DBResult = cnnServerConnection.SelectTable(SQL, True, False)
            If DBR.success = False Then
                ' errorCode 1 is handled without reporting. Any other failure is rethrown with
                ' DBR's message so the Catch below can report it.
                If DBR.errorCode = 1 Then
                    Return False
                Else
                    Throw New Exception(DBR.errorMessage)
                End If
            End If
            Dim dt As DataTable = DBR.result

            ' A NULL column skips its assignment and leaves the control's current text. That is
            ' why the double-click handler blanks the controls before loading.
            If IsDBNull(dt.Rows(0)("CallDate")) = False Then
                CallDate.Text = CStr(dt.Rows(0)("CallDate"))
            End If

            If IsDBNull(dt.Rows(0)("TransmitDate")) = False Then
                TransmitDate.Text = CStr(dt.Rows(0)("TransmitDate"))
            End If

            If IsDBNull(dt.Rows(0)("EntryDate")) = False Then
                EntryDate.Text = CStr(dt.Rows(0)("EntryDate"))
            End If

            If IsDBNull(dt.Rows(0)("Typeofwork")) = False Then
                Typeofwork.Text = CStr(dt.Rows(0)("Typeofwork"))
            End If

            If IsDBNull(dt.Rows(0)("WorkDoneFor")) = False Then
                WorkDoneFor.Text = CStr(dt.Rows(0)("WorkDoneFor"))
            End If

            If IsDBNull(dt.Rows(0)("WorkDoneFor")) = False Then
                WorkDoneFor.Text = CStr(dt.Rows(0)("WorkDoneFor"))
            End If

            If IsDBNull(dt.Rows(0)("ExtentOfWork")) = False Then
                ExtentOfWork.Text = CStr(dt.Rows(0)("ExtentOfWork"))
            End If

            If IsDBNull(dt.Rows(0)("Remarks")) = False Then
                Remarks.Text = CStr(dt.Rows(0)("Remarks"))
            End If
            ' Unlike the fields above, DispatcherRemarks is cleared on NULL. That stops a previous
            ' report's remarks from staying visible and then being saved against this one when the
            ' box is left.
            If IsDBNull(dt.Rows(0)("DispatcherRemarks")) = False Then
                DispatcherRemarks.Text = CStr(dt.Rows(0)("DispatcherRemarks"))
            Else
                DispatcherRemarks.Text = String.Empty
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " PopulateDamageDetails: System was unable to complete the operation", "ERROR IN ")
            End If
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Only the first selected row is used. Blanking before loading keeps fields that are NULL in
    ''' this report from showing the previous report's values.
    ''' </summary>
    Private Sub dgvDamages_CellDoubleClick(ByVal Sender As Object, ByVal e As EventArgs) Handles dgvDamages.CellDoubleClick
        Try
            If (dgvDamages.SelectedRows.Count = 0) Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & _
                        "grid.  You must choose one or more tickets before you " & vbCrLf & _
                        "can view the details.  Please select the desired ticket  " & vbCrLf & _
                        "and try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            Call BlankDamageDetails()
            ' The cell value is converted implicitly to the Integer parameter. A non-numeric value
            ' throws here and is reported by the Catch.
            Call PopulateDamageDetails(dgvDamages.SelectedRows(0).Cells("AssignmentID").Value)

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "fgDamages_Click: System was unable to complete the operation", "ERROR IN fgDamages_Click")
            End If
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Clears every damage detail control. DepthofWork is cleared here but never filled by
    ''' PopulateDamageDetails, so it stays empty after a reload.
    ''' </summary>
    Private Function BlankDamageDetails() As Boolean
        Try
            CallDate.Text = String.Empty
            TransmitDate.Text = String.Empty
            EntryDate.Text = String.Empty
            Typeofwork.Text = String.Empty
            WorkDoneFor.Text = String.Empty
            ExtentOfWork.Text = String.Empty
            Remarks.Text = String.Empty
            DepthofWork.Text = String.Empty
            DispatcherRemarks.Text = String.Empty

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " BlankDamageDetails: System was unable to complete the operation", "ERROR IN BlankDamageDetails")
            End If
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Sets the first selected damage report's LocateStatusID to DBDamageAgreementStatus.Completed,
    ''' then calls PopulateDamages so the grid shows the new status. With no selection, it does
    ''' nothing and shows no message.
    ''' </summary>
    Private Sub cmdMarkDamageAsComplete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            If dgvDamages.SelectedRows.Count > 0 Then

                Dim SQL As String =
                    " update tbCompletions_DamageReports  " & _
                    " set tbCompletions_DamageReports.LocateStatusID = " & DBDamageAgreementStatus.Completed & _
                    " where  tbCompletions_DamageReports.AssignmentID = " & dgvDamages.SelectedRows(0).Cells("AssignmentID").Value
                cnnServerConnection.ExecuteNonQuery(SQL)

                Call PopulateDamages()
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " cmdMarkDamageAsComplete_Click: System was unable to complete the operation", "ERROR IN ")
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Writes the remarks box back to the first selected damage row. With no selection, nothing is
    ''' saved.
    ''' </summary>
    Private Sub SaveDamageDispatcherRemarks()

        Try
            If dgvDamages.SelectedRows.Count <> 0 Then

                Dim SQL As String =
                    " update tbCompletions_DamageReports  " & _
                    " set tbCompletions_DamageReports.DispatcherRemarks = '" & Replace(DispatcherRemarks.Text, "'", "''") & "'" & _
                    " where  tbCompletions_DamageReports.AssignmentID = " & dgvDamages.SelectedRows(0).Cells("AssignmentID").Value
                cnnServerConnection.ExecuteNonQuery(SQL)
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " SaveDamageDispatcherRemarks: System was unable to complete the operation", "ERROR IN SaveDamageDispatcherRemarks")
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Saving happens when focus leaves the box. The text is written against whichever damage row
    ''' is selected at that moment.
    ''' </summary>
    Private Sub DispatcherRemarks_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DispatcherRemarks.Leave
        Call SaveDamageDispatcherRemarks()
    End Sub
    ''' <summary>
    ''' Shared by Button16 and btnAutoDispatchLookup. A new frmAutoDispatchNNX opens modelessly, and
    ''' the overview is not refreshed afterward.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click, btnAutoDispatchLookup.Click
        Dim frm As frmAutoDispatchNNX
        frm = New frmAutoDispatchNNX
        frm.Show()
    End Sub

    ''' <summary>
    ''' Shared by Button17 and btnNewLocateLookup. The private entry form is modal, so the refresh
    ''' runs only after it closes and can show anything entered there.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click, btnNewLocateLookup.Click
        Try
            Dim privateLocate As New frmPrivateEntryEVBENOR
            privateLocate.ShowDialog()
            Call RefreshFormData(True, False, True, "Unused")

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " Button17_Click: System was unable to complete the operation", "ERROR IN Opening private locate screen")
            End If
        Finally
        End Try
    End Sub
    Private Sub btnCustomerManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomerManager.Click, btnCustomerManagerLookup.Click
        Try
            ' The variable is local and starts as Nothing, so every click builds a new
            ' frmCustomers and shows it modally.
            Dim frmCustomerManager As frmCustomers = Nothing

            If frmCustomerManager Is Nothing Then
                frmCustomerManager = New frmCustomers
            End If

            frmCustomerManager.ShowDialog()

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "cmdCustomerManager_Click: System was unable to complete the operation", "ERROR IN cmdCustomerManager_Click")
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Marks the hazard email of each selected queue row as abandoned. The record is found through
    ''' GetHazardEmailID on the row's SubNum, and an autolog entry is written per row. One FaxQueue
    ''' is reused for all rows, and the grid refreshes once at the end.
    ''' </summary>
    Private Sub btnHazardAbandon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            If (dgvFax.SelectedRows.Count = 0) Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & _
                        "grid.  You must choose one or more tickets before you " & vbCrLf & _
                        "can assign them.  Please select the desired tickets  " & vbCrLf & _
                        "and try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            Dim AssignmentID As String = String.Empty
            Dim SubNum As String = String.Empty

            Dim fq As New FaxQueue

            For Each row As DataGridViewRow In dgvFax.SelectedRows
                AssignmentID = row.Cells("AssignmentID").Value
                SubNum = row.Cells("SubNum").Value

                ' The status goes to the "Hazard" queue entry identified by SubNum, not by the
                ' row's FaxID cell. A non-numeric SubNum makes CLng throw and ends the loop.
                fq.AddStatus("Hazard", GetHazardEmailID(CLng(SubNum)), FaxQueue.FaxStatus.Adandoned, "")
                CreateNewAutolog(CInt(AssignmentID), UserID, AutoLogStatus.AutoCallCenterDepartment, " User unable to email, adandoned  ", Now, False)
            Next

            Call RefreshFormData(True, False, True, "Unused")

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnHazardAbandon_Click: System was unable to complete the operation", "ERROR IN btnHazardAbandon_Click")
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Marks each selected row's hazard email as manually sent and logs it with
    ''' AutoLogStatus.OutOfTownNotified. The lookup and single refresh match the abandon handler,
    ''' but a new FaxQueue is created for each row.
    ''' </summary>
    Private Sub btnHazardManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            If (dgvFax.SelectedRows.Count = 0) Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & _
                        "grid.  You must choose one or more tickets before you " & vbCrLf & _
                        "can assign them.  Please select the desired tickets  " & vbCrLf & _
                        "and try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            Dim AssignmentID As String = String.Empty
            Dim SubNum As String = String.Empty


            For Each row As DataGridViewRow In dgvFax.SelectedRows
                AssignmentID = row.Cells("AssignmentID").Value
                SubNum = row.Cells("SubNum").Value
                Dim fq As New FaxQueue
                fq.AddStatus("Hazard", GetHazardEmailID(CLng(SubNum)), FaxQueue.FaxStatus.ManuallySent, "")
                CreateNewAutolog(CInt(AssignmentID), UserID, AutoLogStatus.OutOfTownNotified, " Emailed Manually by User  ", Now, False)


            Next

            Call RefreshFormData(True, False, True, "Unused")

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnHazardManual_Click: System was unable to complete the operation", "ERROR IN btnHazardManual_Click")
            End If
        Finally
        End Try
    End Sub

End Class
