' Handles the utility, time and appointment buttons of the completions form. Adding or removing a
' utility first moves grid edits into the in-memory primary record, then changes the auxiliary
' details and the assignment's polygon rows in the database. It also writes an autolog entry with
' a required explanation, then saves, reloads and redraws the assignment through UpdateAssignment,
' LoadAssignment and UpdateDisplay, in that order. The appointment buttons go through
' LaunchMeetSchedule or a cancel path; both write AppointmentDate and AppointmentArea back to the
' assignment and refresh the request list and, depending on the user category, an overview form.
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.OleDb.OleDbDataAdapter
Imports System.Data.OleDb.OleDbCommand
Imports System.Globalization
Imports System.Data
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports VelviDex

Partial Class frmCompletions
    Inherits System.Windows.Forms.Form

#Region "declaration"

#End Region
#Region "_click events"
#Region "cmdAddUtility_Click"
    ''' <summary>
    ''' Adds the utilities chosen in the shared frmAddUtilityToLocate instance to the current
    ''' primary. For each one it adds an auxiliary detail and links the utility's polygon code to
    ''' the assignment. It also adds a locating-for row for every drawing of the primary and logs
    ''' the addition with the user's explanation. The whole handler sits in one Try, so an exception
    ''' part-way leaves the utilities handled so far in the database and skips the reload.
    ''' </summary>
    Private Sub cmdAddUtility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddUtility.Click

        Try

            Dim ConfirmationMessage As String
            Dim PolygonCode As String
            Dim bIsNewUtilityAdded As Boolean
            Dim ExplanationInput As String
            Dim ExplanationInputForm As frmInput
            Dim selectedUtility As ComboItem
            Dim de As AssignmentDrawings

            'pump the reset of components in the primary detialsCollection back in the system
            'this step is needed to make sure that any changes that were made to existing utilities are safely pumped into the primary details collection
            'before this values is used to determine the detailID that needs to be updated with the rest of the data
            ConfirmationMessage = String.Empty
            ' When the primary details grid is hidden, the in-memory collection is used as it
            ' stands.
            If Me.dgvPrimaryDetails.Visible = True Then
                Me.Primary.TransferContentsFromGridToSubCollection(dgvPrimaryDetails, dgvDetailsColumn.ValueDescriptionType, dgvDetailsColumn.ValueDescription, Primary.primaryDetailsCollection)
            End If

            With frmAddUtilityToLocate.DefInstance
                .SetPrimaryID = Me.Primary.GetFieldValue("PrimaryID")
                bIsNewUtilityAdded = False
                bIsNewUtilityAdded = .UpdateUtilityChoices
                ' When UpdateUtilityChoices reports False, the dialog is never shown and the
                ' handler returns before the save, reload and redraw steps at the end.
                If bIsNewUtilityAdded = False Then
                    Exit Sub
                End If
                .ShowDialog()
                If .WasCancelled = False Then
                    'this means that the form was not canceled. Try to pull the data the user has updated
                    ExplanationInput = String.Empty
                    ExplanationInputForm = New frmInput("Please provide an explanation for why you are adding the new utility to the locate", "INPUT Explanation")
                    ExplanationInputForm.ShowDialog()
                    ' Cancelling the explanation clears the selection held by the shared form, so
                    ' the next opening starts empty. Nothing has been written to the database at
                    ' this point.
                    If ExplanationInputForm.Cancelled = True Then
                        'user wished to stop the operation
                        .SelectedUtilities.Clear()
                        Exit Sub
                    Else
                        ' Quotes are doubled once here and the same escaped text is reused for
                        ' every utility logged in the loop; for example, O'Neil becomes O''Neil.
                        ExplanationInput = ExplanationInputForm.GetResult.Replace("'", "''")
                    End If
                    For Each selectedUtility In .SelectedUtilities
                        Me.Primary.AddAuxilaryDetail(selectedUtility.ID)
                        Dim SqlCommand
                        ' One scalar polygon code is read per utility, so each added utility
                        ' contributes one row to tbCompletions_AssignmentPolygons, with its quotes
                        ' doubled inside the literal.
                        SqlCommand = "SELECT PolygonCode FROM tbAdmin_UtilityPolygons WHERE UtilityID=" & selectedUtility.ID
                        PolygonCode = cnn.SelectScalar(SqlCommand, True, False)
                        cnn.ExecuteNonQuery("INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID, PolygonCode) VALUES (" & Me.Primary.GetFieldValue("AssignmentID") & ",'" & Replace(PolygonCode, "'", "''") & "')")

                        ' Every drawing already on the primary gets a row for the new utility with
                        ' FieldValue 0; for example, 3 drawings and 2 added utilities give 6 rows.
                        For Each de In Primary.assignmentDrawingCollection
                            cnn.ExecuteNonQuery("Insert Into tbCompletions_AssignmentDetailDrawingsLocatingFor (DrawingID, UtilityCatID, FieldValue) Values (" & de.getID & ", " & selectedUtility.ID & ", 0)")
                        Next

                        ' The log entry goes against the assignment, not the primary, with text in
                        ' the form "utility name: explanation".
                        CreateNewAutolog(Me.Assignment.GetFieldValue("AssignmentID"), UserID, TypeOfLogEntry.UtilityAdded, selectedUtility.name & ": " & ExplanationInput, Now, False)
                    Next
                    ' The selection on the shared form is cleared after the loop so a later
                    ' opening does not replay these utilities.
                    .SelectedUtilities.Clear()
                End If
            End With
            ' Save, reload and redraw also run when the add dialog was cancelled, so the grid
            ' transfer above is carried through in that case too.
            UpdateAssignment()
            LoadAssignment(Me.Assignment.GetFieldValue("AssignmentID"), Me.Primary.GetFieldValue("PrimaryID"))
            UpdateDisplay()
            ' The early exits above skip this Close.
            frmAddUtilityToLocate.DefInstance.Close()
        Catch ex As Exception
            ' Errors are reported only in the reportError debug mode; otherwise the exception is
            ' dropped and the form stays as it was at the failure.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmCompletions.cmdAddUtility_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdAddUtility_Click")
            End If
        End Try
    End Sub
#End Region
#Region "cmdRemoveUtility_Click"
    ''' <summary>
    ''' Removes the utility or billing row selected in the auxiliary details grid, after collecting
    ''' an explanation. A row whose cells 4 and 5 are both blank counts as no selection. A row with
    ''' a name in cell 4 is deleted by utility ID; any other row is deleted by the billing ID in
    ''' cell 7.
    ''' </summary>
    Private Sub cmdRemoveUtility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveUtility.Click
        Dim bIsUtilityDeleted As Boolean
        Dim ExplanationInput As String
        Dim ExplanationInputFrom As frmInput
        Dim UtilityName As String
        Dim sourceID As Integer
        Dim BillingID As Integer

        Try
            'Make sure all the contents from the dgv are transfered into the memory
            UpdateAssignment()
            ' Every auxiliary detail, and then the primary, takes its values from the same
            ' auxiliary grid. This moves pending edits into memory before the selection is read
            ' and the delete runs.
            For Each ad As AuxiliaryDetail In Me.Primary.auxiliaryDetailsCollection
                ad.TransferContentsFromGridToSubCollection(Me.dgvAuxiliaryDetails, dgvDetailsColumn.ValueDescriptionType, dgvDetailsColumn.ValueDescription, ad.billingCollection)
            Next
            Me.Primary.TransferContentsFromGridToSubCollection(Me.dgvAuxiliaryDetails, dgvDetailsColumn.ValueDescriptionType, dgvDetailsColumn.ValueDescription, Me.Primary.primaryDetailsCollection)
            'Determine is the record that needs to be updated is the utility record or the unutility (billing) record
            'The first test (left argument - row in the data table representing utility, cell 4) checks to see if the user clicked
            If (dgvAuxiliaryDetails.SelectedCells.Count = 0) OrElse ((dgvAuxiliaryDetails.Rows(dgvAuxiliaryDetails.SelectedCells(0).RowIndex).Cells(4).Value = "") And (dgvAuxiliaryDetails.Rows(dgvAuxiliaryDetails.SelectedCells(0).RowIndex).Cells(5).Value = "")) Then
                MsgBox("A delete utility operation cannot be performed, since there is no utility selected.  " & _
                "Please select the utility you wish to delete by clicking on it is the data table, and try again.", MsgBoxStyle.Information, "CANNOT COMPLETE OPERATION")
            Else
                'user must provide an explanation for why delete is happening
                ExplanationInput = String.Empty
                ExplanationInputFrom = New frmInput("Please provide an explanation for why you are deleting this utility from the locate", "INPUT Explanation")
                ExplanationInputFrom.ShowDialog()
                If ExplanationInputFrom.Cancelled = True Then
                    'user wished to stop the operation
                    MsgBox("Delete operation cancelled.  Utility has been preserved", MsgBoxStyle.Information, "OPERATION CANCELLED")
                    Exit Sub
                Else
                    ExplanationInput = ExplanationInputFrom.GetResult.Replace("'", "''")
                End If

                ' Cell 4 picks the path: a non-empty name means a utility row, and an empty name
                ' means a billing row identified by cell 7.
                UtilityName = dgvAuxiliaryDetails.Rows(dgvAuxiliaryDetails.SelectedCells(0).RowIndex).Cells(4).Value
                If UtilityName <> "" Then
                    ' The name is mapped back to a UtilityID with its quotes doubled. The delete
                    ' also receives the assignment's CallTypeID and RequestNumber.
                    sourceID = cnn.SelectScalar("Select UtilityID From tbAdmin_Utilities Where UtilityName = '" & UtilityName.Replace("'", "''") & "'", True, False)
                    bIsUtilityDeleted = Me.Primary.DeleteUtilityFromLocateWithID(sourceID, Me.Assignment.GetFieldValue("CallTypeID"), Me.Assignment.GetFieldValue("RequestNumber"))
                Else
                    BillingID = Me.dgvAuxiliaryDetails.Rows(dgvAuxiliaryDetails.SelectedCells(0).RowIndex).Cells(7).Value
                    bIsUtilityDeleted = Me.Primary.DeleteUtilityFromLocate(BillingID)
                    ' The utility name for the log is looked up after the delete call, by joining
                    ' from the billing row through its auxiliary detail to the utility.
                    UtilityName = cnn.SelectScalar("Select UtilityName From tbCompletions_AuxiliaryDetails join tbCompletions_Billing Using (AuxiliaryDetailID) Join tbAdmin_Utilities Using (UtilityID) Where BillingID = " & BillingID, True, False)
                End If
                ' Polygon cleanup and the autolog happen only when the delete reports success.
                ' Either way, the form is saved, reloaded and redrawn afterwards.
                If bIsUtilityDeleted = True Then
                    RemoveOutdatedPolygonEntries(CLng(PrimaryID.Text), Me.Assignment.GetFieldValue("AssignmentID"))
                    MsgBox("Delete operation completed.  Utility has been erased.", MsgBoxStyle.Information, "DELETION COMPLETE")
                    CreateNewAutolog(Me.Assignment.GetFieldValue("AssignmentID"), UserID, TypeOfLogEntry.UtilityDeleted, UtilityName & ": " & ExplanationInput, Now, False)
                Else
                    MsgBox("Delete operation aborted.  Utility has been preserved", MsgBoxStyle.Information, "OPERATION CANCELLED")
                End If

            End If
            UpdateAssignment()
            LoadAssignment(Me.Assignment.GetFieldValue("AssignmentID"), Me.Primary.GetFieldValue("PrimaryID"))
            UpdateDisplay()


        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmCompletions.cmdRemoveUtility_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdRemoveUtility_Click")
            End If
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Keeps tbCompletions_AssignmentPolygons in step with the utilities still attached to the
    ''' assignment. It reads the assignment's polygon rows and the polygon codes reachable from its
    ''' primaries' auxiliary details, then deletes each polygon row whose code has no match.
    ''' Example: stored codes A, B and C, with remaining utilities mapping to A and C, deletes only
    ''' B.
    ''' </summary>
    Private Sub RemoveOutdatedPolygonEntries(ByVal PrimaryID As Long, ByVal AssignmentID As Long)
        Try
            Dim PolygonsForAssignments As DataTable = cnnServerConnection.SelectTable("SELECT * FROM tbCompletions_AssignmentPolygons where AssignmentID=" & AssignmentID, True, False).result
            Dim CurrentAuxillaryDetails As DataTable = cnnServerConnection.SelectTable("SELECT distinct * FROM tbCompletions_Assignments inner join tbCompletions_Primary using(AssignmentID) inner join tbCompletions_AuxiliaryDetails using(PrimaryID) inner join tbAdmin_UtilityPolygons using (UtilityID) where AssignmentID=" & AssignmentID, True, False).result
            Dim bIsFound As Boolean
            For Each drPolygonsForAssignments As DataRow In PolygonsForAssignments.Rows
                bIsFound = False
                ' A single match anywhere in the remaining details keeps the row; the inner scan
                ' does not stop at the first match.
                For Each drCurrentAuxillaryDetails As DataRow In CurrentAuxillaryDetails.Rows
                    If drCurrentAuxillaryDetails("PolygonCode") = drPolygonsForAssignments("PolygonCode") Then
                        bIsFound = True
                    End If
                Next
                If bIsFound = False Then
                    ' The delete is scoped to this assignment and the one code, with its quotes
                    ' doubled inside the literal.
                    cnn.ExecuteNonQuery("delete from tbCompletions_AssignmentPolygons where AssignmentID=" & AssignmentID & " and PolygonCode='" & Replace(CStr(drPolygonsForAssignments("PolygonCode")), "'", "''") & "'")
                End If
            Next


        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmCompletions.RemoveOutdatedPolygonEntries: System was unable to complete the operation", "ERROR IN frmCompletions.RemoveOutdatedPolygonEntries")
            End If
        End Try
    End Sub

#Region "cmdExit_Click"
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Releases the report document and both report viewers, saves the assignment if one is loaded,
    ''' shows the main form and disposes this one. It then stops the update thread and, for users
    ''' who are not locators, deletes their ProtectedTickets rows.
    ''' </summary>
    Private Sub ExitCompletions()
        Try
            If Not IsNothing(crReportDocument) Then
                crReportDocument.Close()
                crReportDocument.Dispose()
            End If
            CrystalReportViewer1.Dispose()
            PrimaryReportViewer.Dispose()

            If Not IsNothing(crReportDocument) Then
                crReportDocument.Close()
                crReportDocument.Dispose()
            End If
            CrystalReportViewer1.Dispose()
            PrimaryReportViewer.Dispose()


            ' Both branches show the main form and dispose this form; only a loaded assignment is
            ' saved first.
            If Not Me.Assignment Is Nothing Then
                UpdateAssignment()
                frmMain.DefInstance.Show()
                Me.Dispose()
            Else
                frmMain.DefInstance.Show()
                Me.Dispose()
            End If
            ' The update thread is stopped, and Multiview disposed, only when a thread exists.
            If Not ThisUpdateThread Is Nothing Then
                ThisUpdateThread.Terminate()
                Me.Multiview.Dispose()
            End If
            '5/11/11
            If UserCategoryID <> EnumUserCategoryID.Locator Then
                Try
                    cnn.ExecuteNonQuery("Delete From ProtectedTickets Where UserID = " & UserID)
                Catch
                End Try
            End If
            '/5/11/11

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmCompletions.cmdExit_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdExit_Click")
            End If
        End Try
    End Sub
#End Region
#Region "cmdRecordTime_Click"
    Private Sub cmdRecordTimeIn_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecordTimeIn.Click
        ' Assigning Now to Text formats the date and time in the current culture.
        TimeIn.Text = Now
    End Sub
    Private Sub cmdRecordTimeOut_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecordTimeOut.Click
        ' Sign-out only requires the sign-in box to be non-empty; its contents are not parsed or
        ' compared with the sign-out time.
        If TimeIn.Text = "" Then
            MsgBox("You must record a valid sign in time before you can sign out.  Please enter a sign in and try again", MsgBoxStyle.Information, "INVALID SIGN IN TIME")
            Exit Sub
        End If
        TimeOut.Text = Now
    End Sub
#End Region
#Region "cmdroutetoAppointment"
    Private Sub cmdAddAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAppointment.Click
        LaunchMeetSchedule()
    End Sub

    ''' <summary>
    ''' Opens frmMeetScheduler with the current appointment, applies its result to the appointment
    ''' controls and saves AppointmentDate and AppointmentArea on the assignment. It returns True
    ''' after the save and refresh, and False when an exception was caught. After a cancelled dialog
    ''' the save still runs and writes back the unchanged text fields.
    ''' </summary>
    Private Function LaunchMeetSchedule() As Boolean
        Try
            With New frmMeetScheduler
                If AppointmentDate.Text = "" Then
                    .AppointmentDate = Nothing
                Else
                    ' Date.Parse uses the current culture, the same one CStr uses when the chosen
                    ' date is written back below.
                    .AppointmentDate = Date.Parse(AppointmentDate.Text)
                End If
                ' Locators always get their own UserID as the area. Other users keep the area
                ' already shown, or get DetermineAutoDispatchUser from the assignment, primary and
                ' map reference when the box is empty.
                If UserCategoryID <> EnumUserCategoryID.Locator Then
                    If AppointmentArea.Text <> String.Empty Then
                        .AppointmentArea = CInt(AppointmentArea.Text)
                    Else
                        .AppointmentArea = DetermineAutoDispatchUser(Me.Assignment.GetFieldValue("AssignmentID"), Me.Primary.GetFieldValue("PrimaryID"), Me.Assignment.GetFieldValue("MapReference"))
                    End If
                Else
                    .AppointmentArea = UserID
                End If
                .ShowDialog()
                ' On cancel only the calendar is set back to the stored date; the text fields keep
                ' their values.
                If .Cancelled = True Then
                    If AppointmentDate.Text <> "" Then
                        calAppointmentDate.SelectedDate = Date.Parse(AppointmentDate.Text)
                    End If
                Else
                    ' A returned Nothing is Date.MinValue here and means the appointment was
                    ' cleared, so the controls are reset to the no-appointment state.
                    If .AppointmentDate <> Nothing Then
                        ' The warning compares against the assignment's stored ExcavationDate; the
                        ' ExcavationDate box is only checked for being non-empty. The warning is
                        ' advisory and the chosen date is kept.
                        If ExcavationDate.Text <> String.Empty AndAlso .AppointmentDate > CDate(Me.Assignment.GetFieldValue("ExcavationDate")) Then
                            MsgBox("You have selected an appointment date later than the excavation date, you should consider revising the excavation date")
                        End If
                        AppointmentDate.Text = CStr(.AppointmentDate)
                        calAppointmentDate.Visible = True
                        calAppointmentDate.SelectedDate = .AppointmentDate
                        cmdCancelAppointment.Visible = True
                        cmdChangeAppointment.Visible = True
                        cmdAddAppointment.Visible = False
                        AppointmentArea.Text = .AppointmentArea
                        AppointmentAreaDesc.Text = .AppointmentAreaDesc
                        ' AppointmentSet is logged only when a date comes back, whether new or
                        ' changed. Clearing through the scheduler writes no log entry.
                        CreateNewAutolog(Me.Assignment.GetFieldValue("AssignmentID"), UserID, TypeOfLogEntry.AppointmentSet, "", Now, False)
                    Else
                        calAppointmentDate.Visible = False
                        AppointmentDate.Text = ""
                        cmdCancelAppointment.Visible = False
                        cmdChangeAppointment.Visible = False
                        cmdAddAppointment.Visible = True
                        AppointmentArea.Text = ""
                        AppointmentAreaDesc.Text = ""
                    End If
                End If
                ' The scheduler can be disposed here because its values have already been copied
                ' into the text boxes that feed the save.
                .Dispose()
                Me.Assignment.SetFieldValue("AppointmentDate", AppointmentDate.Text)
                Me.Assignment.SetFieldValue("AppointmentArea", AppointmentArea.Text)
                Me.Assignment.Update()
                ' The refresh target depends on the user category: the locator overview, the
                ' lead-hand form, or otherwise the dispatch overview grid.
                LoadListViewWithRequestNumbers(0)
                If UserCategoryID = EnumUserCategoryID.Locator Then
                    Me.frmLocatorOverview.RefreshFormData()
                ElseIf UserCategoryID = EnumUserCategoryID.Lead Then
                    Me.frmLeadHand.RefreshFormData(False)
                Else
                    frmDispatchOverview.RefreshVisableGrid()
                End If
                Return True
            End With
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, " : System was unable to complete the operation", "ERROR IN ")
            End If
            Return False
        End Try
    End Function
    Private Sub UpdateAssignedUserInformation()
        Try
            Dim sql As Object
            ' CONCAT joins first and last name with one space. A non-numeric CurrentLocatorID
            ' makes CLng throw, and this Catch reports it in every debug mode.
            sql = "SELECT CONCAT(FirstName,' ',LastName) as Name from tbLogin_Users WHERE tbLogin_Users.UserID=" & CLng(CurrentLocatorID.Text)
            txtAssignedUserInformation.Text = cnn.SelectScalar(sql, True, False)
        Catch ex As Exception
            CodeConstructionTools.ReportError(ex, "UpdateAssignedUserInformation: Unable to update the assignment user information on the form.System was unable to complete the operation", "ERROR IN UpdateAssignedUserInformation")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the descriptions of the utilities whose polygons are linked to the assignment, one
    ''' per CRLF-ended line. It does this by joining utilities to their polygons and to the
    ''' assignment's polygon rows.
    ''' </summary>
    Private Sub UpdateLocatingForList()
        Try
            Dim sql As String
            Dim dtb As DataTable
            Dim row As DataRow
            sql = " SELECT tbCompletions_Assignments.AssignmentID as AssignmentID" & _
                ", tbAdmin_Utilities.UtilityDesc as UtilityDesc" & _
                " FROM tbAdmin_Utilities INNER JOIN tbAdmin_UtilityPolygons ON tbAdmin_Utilities.UtilityID = tbAdmin_UtilityPolygons.UtilityID" & _
                " INNER JOIN tbCompletions_AssignmentPolygons ON tbCompletions_AssignmentPolygons.PolygonCode = tbAdmin_UtilityPolygons.PolygonCode" & _
                " INNER JOIN tbCompletions_Assignments ON tbCompletions_Assignments.AssignmentID =tbCompletions_AssignmentPolygons.AssignmentID" & _
                " WHERE tbCompletions_Assignments.AssignmentID= " & Me.Assignment.GetFieldValue("AssignmentID")
            dtb = cnn.SelectTable(sql, True, False)
            Dim result As String = String.Empty
            For Each row In dtb.Rows
                result = result & row.Item("UtilityDesc") & vbCrLf
            Next
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmCompletions.UpdateLocatingForList : System was unable to complete the operation", "ERROR IN frmCompletions.UpdateLocatingForList")
            End If
        End Try
    End Sub
#End Region
#Region "cmdChangeAppointment_Click"
    Private Sub cmdChangeAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeAppointment.Click
        LaunchMeetSchedule()
    End Sub
#End Region
#Region "cmdCancelAppointment_Click"
    ''' <summary>
    ''' After a Yes answer it logs AppointmentCanceled first, clears the appointment and meet
    ''' fields, resets the buttons to the add state and then shows whether a meet seems requested. A
    ''' No answer changes nothing.
    ''' </summary>
    Private Sub cmdCancelAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelAppointment.Click
        Try
            Dim Response As Integer
            Response = MsgBox("Please confirm you wish to cancel this appointment", MsgBoxStyle.YesNo, "CONFIRM APPOINTMENT CANCELLATION")
            If Response = MsgBoxResult.Yes Then
                CreateNewAutolog(Me.Assignment.GetFieldValue("AssignmentID"), UserID, TypeOfLogEntry.AppointmentCanceled, "", Now, False)
                AppointmentDate.Text = ""
                AppointmentArea.Text = ""
                AppointmentAreaDesc.Text = ""
                MeetLocation.Text = ""
                calAppointmentDate.Visible = False
                cmdChangeAppointment.Visible = False
                cmdCancelAppointment.Visible = False
                cmdAddAppointment.Visible = True
                ' And-level operators bind tighter than Or, so the test is (ExtentOfWork non-empty
                ' and containing "meet", ignoring case) or bSiteMeetRequired. For example, "Site
                ' MEET at gate" matches, while an empty ExtentOfWork relies on the flag alone.
                If Me.Assignment.GetFieldValue("ExtentOfWork") <> "" AndAlso InStr(Me.Assignment.GetFieldValue("ExtentOfWork"), "meet", CompareMethod.Text) > 0 Or Me.Assignment.GetFieldValue("bSiteMeetRequired") = True Then
                    lbMeetIsRequested.Text = "It appears a meet has been requested"
                    lbMeetIsRequested.ForeColor = Color.DarkGreen
                    lbMeetIsRequested.Visible = True
                ElseIf UserCategoryID = EnumUserCategoryID.Locator Then
                    lbMeetIsRequested.Text = "There is no meet"
                    lbMeetIsRequested.ForeColor = Color.DarkRed
                Else
                    lbMeetIsRequested.Visible = False
                End If
                ' Both fields are emptied before UpdateAssignment, so the save stores the
                ' cancellation.
                Me.Assignment.SetFieldValue("AppointmentDate", String.Empty)
                Me.Assignment.SetFieldValue("AppointmentArea", String.Empty)
                UpdateAssignment()
                LoadListViewWithRequestNumbers(0)
                ' Only locator, GarteVoLite and GARTEVO users get an overview refresh here; other
                ' categories get only the request list reload.
                If UserCategoryID = EnumUserCategoryID.Locator Then
                    Me.frmLocatorOverview.RefreshFormData()
                ElseIf UserCategoryID = EnumUserCategoryID.GarteVoLite Or UserCategoryID = EnumUserCategoryID.GARTEVO Then
                    frmDispatchOverview.RefreshFormData(True, True, False, "Unused")
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmCompletions.cmdCancelAppointment_Click : System was unable to complete the operation", "ERROR IN frmCompletions.cmdCancelAppointment_Click")
            End If
        End Try
    End Sub

#End Region

#End Region
End Class
