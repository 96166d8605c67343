' Lets the user edit the auxiliary details grid by clicking, reassign a locate to another person,
' and show the primary and auxiliary drawing sheets in Crystal Reports viewers when their tabs are
' chosen. All of it reads and changes the shared Assignment and Primary records. Switching to a
' drawing tab calls UpdateAssignment and then rebuilds that tab's report. Each rebuild disposes
' the previous ReportDocument, loads a report file chosen by drawing type and binds a DataTable to
' it. Reassignment runs in this order: ownership check, selection dialog, new status, autolog,
' optional LSP send, UpdateAssignment, direct SQL updates, then Assignment is cleared and the
' lists are reloaded.
Imports VelviDex.CodeConstructionTools

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

#Region "Declares"

#End Region

    ''' <summary>
    ''' Sets the clicked cell as current first, so every later check and edit works on that cell.
    ''' The handler then leaves early for dispatchers, locked statuses, a read-only grid, archived
    ''' cells, a cell already in edit mode, or a non-locator who does not own the ticket. Only after
    ''' all of these checks does a click change a value.
    ''' </summary>
    Private Sub dgvAuxiliaryDetails_CellMouseClick(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvAuxiliaryDetails.CellMouseClick
        Try
            dgvAuxiliaryDetails.CurrentCell = dgvAuxiliaryDetails.Rows(e.RowIndex).Cells(e.ColumnIndex)
            If UserCategoryID = EnumUserCategoryID.Dispatcher Then Exit Sub
            ' The status lock applies to every locator. It applies to GARTEVO users only when the
            ' intLocatorControlsLocateStatus setting exists and equals 1. Other categories skip
            ' these six status checks entirely.
            If UserCategoryID = EnumUserCategoryID.Locator OrElse (UserCategoryID = EnumUserCategoryID.GARTEVO AndAlso Settings.ContainsKey(Settings_Keys.intLocatorControlsLocateStatus) AndAlso Settings(Settings_Keys.intLocatorControlsLocateStatus) = 1) Then
                If Assignment.GetFieldValue("LocateStatusID") = LocateStatuses.Completed_Without_Pickup_Confirmation_Call Then Exit Sub
                If Assignment.GetFieldValue("LocateStatusID") = LocateStatuses.Locate_Completed Then Exit Sub
                If Assignment.GetFieldValue("LocateStatusID") = LocateStatuses.Ticket_Archived Then Exit Sub
                If Assignment.GetFieldValue("LocateStatusID") = LocateStatuses.Completed_Without_Waste_Documentation Then Exit Sub
                If Assignment.GetFieldValue("LocateStatusID") = LocateStatuses.Ticket_Cancelled Then Exit Sub
                If Assignment.GetFieldValue("LocateStatusID") = LocateStatuses.Maintenance_Only Then Exit Sub
            End If
            If dgvAuxiliaryDetails.ReadOnly Then Exit Sub
            ' A cell whose background is ArchivedColour is treated as locked and never changed by
            ' a click.
            If dgvAuxiliaryDetails.SelectedCells.Item(0).Style.BackColor = ArchivedColour Then Exit Sub

            If dgvAuxiliaryDetails.IsCurrentCellInEditMode Then Exit Sub
            ' Locators may edit without ticket ownership; every other category needs
            ' TicketOwnership to be True.
            If UserCategoryID <> EnumUserCategoryID.Locator Then
                If TicketOwnership = False Then Exit Sub
            End If


            'Reassign Ticket to Region of Mitator
            If dgvAuxiliaryDetails.CurrentCell.ColumnIndex = 6 And dgvAuxiliaryDetails.Rows(dgvAuxiliaryDetails.CurrentCell.RowIndex).Cells(5).Value = "Reassign" Then
                ' The prompt appears only while the Reassign checkbox is still unchecked. The
                ' toggle further down in this same click then checks it, so the justification is
                ' asked for when the box is checked but not when it is unchecked.
                If dgvAuxiliaryDetails.CurrentCell.Value = False Then
                    Using frmReasignJustification As frmInput = New frmInput("Please explain why this ticket is to be Reassigned to Mitator Region", "Reassign Ticket")
                    frmReasignJustification.ShowDialog()
                    ' The wording depends on column 4 of the row five above the clicked one, so
                    ' that row must exist; for example, a click on row 7 reads row 2. An empty
                    ' value, or one without "Waste", gives the water wording.
                    If IsNothing(dgvAuxiliaryDetails.Rows(dgvAuxiliaryDetails.CurrentCell.RowIndex - 5).Cells(4).Value) OrElse Not dgvAuxiliaryDetails.Rows(dgvAuxiliaryDetails.CurrentCell.RowIndex - 5).Cells(4).Value.contains("Waste") Then
                        CommentsToExcavator.Text = CommentsToExcavator.Text & " Water Locate Reassigned to the Region of Mitator. "
                    Else
                        CommentsToExcavator.Text = CommentsToExcavator.Text & " Waste Water Locate Reassigned to the Region of Mitator. "
                    End If
                    ' The text typed into the justification dialog becomes the reassignment
                    ' autolog entry for this assignment.
                    CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutologTypes.Reassignment, frmReasignJustification.GetResult(), Now, False)
                    End Using
                End If
            End If

            ' Column 6 holds the value for the label in column 5. Clicks on it adjust the value
            ' directly instead of opening an editor, and rows with an empty label are ignored.
            If dgvAuxiliaryDetails.CurrentCell.ColumnIndex = 6 And Not dgvAuxiliaryDetails.Rows(dgvAuxiliaryDetails.CurrentCell.RowIndex).Cells(5).Value = String.Empty Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    If dgvAuxiliaryDetails.CurrentCell.GetType = GetType(System.Windows.Forms.DataGridViewTextBoxCell) Then
                        ' The cell's display format sets the step size: "n0" cells move by 1 and
                        ' "n2" cells by 0.25. For example, an n2 value of 1.50 becomes 1.75 on a
                        ' left click and 1.25 on a right click. Left clicks on checkbox cells flip
                        ' the value.
                        If dgvAuxiliaryDetails.CurrentCell.Style.Format = "n0" Then
                            dgvAuxiliaryDetails.CurrentCell.Value = dgvAuxiliaryDetails.CurrentCell.Value + 1
                        ElseIf dgvAuxiliaryDetails.CurrentCell.Style.Format = "n2" Then
                            dgvAuxiliaryDetails.CurrentCell.Value = dgvAuxiliaryDetails.CurrentCell.Value + 0.25
                        End If
                    ElseIf dgvAuxiliaryDetails.CurrentCell.GetType = GetType(System.Windows.Forms.DataGridViewCheckBoxCell) Then
                        dgvAuxiliaryDetails.CurrentCell.Value = Not dgvAuxiliaryDetails.CurrentCell.Value
                    End If
                ElseIf e.Button = Windows.Forms.MouseButtons.Right AndAlso Not dgvAuxiliaryDetails.CurrentCell.Value = 0 Then
                    If dgvAuxiliaryDetails.CurrentCell.GetType = GetType(System.Windows.Forms.DataGridViewTextBoxCell) Then
                        If dgvAuxiliaryDetails.CurrentCell.Style.Format = "n0" Then
                            dgvAuxiliaryDetails.CurrentCell.Value = dgvAuxiliaryDetails.CurrentCell.Value - 1
                        ElseIf dgvAuxiliaryDetails.CurrentCell.Style.Format = "n2" Then
                            dgvAuxiliaryDetails.CurrentCell.Value = dgvAuxiliaryDetails.CurrentCell.Value - 0.25
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Exceptions are reported only when debug mode is reportError; otherwise they are
            ' swallowed and the click simply has no further effect. The other handlers in this
            ' form follow the same pattern.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletion.fgAuxilaryDetailData_Click System was unable to complete the operation", "ERROR IN frmCompletion.fgAuxilaryDetailData_Click")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Reassigns the current locate to a person picked in a dialog. The new status is set from that
    ''' person's category, the change is logged, the assignment is saved, and the locator and owner
    ''' are written to the database. The visible lists are then reloaded.
    ''' </summary>
    Private Sub cmdReassignLocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReassignLocate.Click
        Try
            ' Completed and archived tickets need a Yes to go on; answering No stops here. All
            ' other statuses continue without a prompt.
            Select Case CInt(Assignment.GetFieldValue("LocateStatusID"))
                Case LocateStatuses.Locate_Completed, LocateStatuses.Ticket_Archived
                    Dim rtVal As MsgBoxResult = MsgBox("This ticket currently has a status of completed. Such " + vbCrLf + _
                                        "such tickets cannot be downloaded again to a locator " + vbCrLf + _
                                        "since they have a completion date.  If you wish to resend " + vbCrLf + _
                                        "a ticket to a locator again, please create a new ongoing  " + vbCrLf + _
                                        "ticket. Do you wish to continue?", MsgBoxStyle.YesNo, "WARNING: tICKET IS COMPLETED")
                    If rtVal = MsgBoxResult.No Then Exit Sub
            End Select

            ' CheckTicketOwnership returns the user currently holding the ticket. Anyone other
            ' than the current user blocks the reassignment, and the holder's name is looked up
            ' and shown.
            Dim TempLocatorID As Long = CheckTicketOwnership(Assignment.GetFieldValue("AssignmentID"))
            If TempLocatorID <> UserID Then
                Dim TempLocatorName As String = cnn.SelectScalar("Select Concat(LastName, ', ', FirstName) From tbLogin_Users Where UserID = " & TempLocatorID, True, False)
                MsgBox("This ticket is currently being used by: " & TempLocatorName, MsgBoxStyle.OkOnly, "Protected Ticket")
                Exit Sub

            End If


            ' The selection dialog is seeded with the map reference and the assignment and primary
            ' IDs, so it can offer suitable people.
            Using frmSelectLocate As New frmSelectPersonToAssignTicketTo
            frmSelectLocate.NNX = Assignment.GetFieldValue("MapReference")
            frmSelectLocate.AssignmentID = Assignment.GetFieldValue("AssignmentID")
            frmSelectLocate.PrimaryID = Primary.GetFieldValue("PrimaryID")
            frmSelectLocate.ShowDialog()

            ' A cancelled dialog leaves the ticket unchanged.
            If frmSelectLocate.bCancelled = False Then
                Dim sqlText As String
                ' The status is captured before the Select below overwrites it, because the
                ' automatic LSP send depends on the status before reassignment.
                Dim OldStatus As String = Assignment.GetFieldValue("LocateStatusID")
                Dim StatusChangeText As String = String.Empty


                Select Case frmSelectLocate.SelectedUserCategory
                    Case UserCategories.Locator_Spotter
                        'user is a spotter
                        Assignment.SetFieldValue("LocateStatusID", LocateStatuses.RalsaRix_Assign_To_Locator_Spotter)
                    Case UserCategories.Locator
                        'user is not a spotter
                        Assignment.SetFieldValue("LocateStatusID", LocateStatuses.Ralsarix_Assign_To_Locator)
                    Case UserCategories.OperationsSupervisor
                        'supervisor
                        StatusChangeText = ", DateCompleted=Null "
                        Assignment.SetFieldValue("LocateStatusID", LocateStatuses.Ralsarix_Sent_To_Supervisor)
                        If Assignment.GetFieldValue("SubStatusID") = LocateSubStatuses.Telrelia_Ticket OrElse Assignment.GetFieldValue("SubStatusID") = LocateSubStatuses.Telrelia_NNX Then Assignment.SetFieldValue("SubStatusID", LocateSubStatuses.No_Substatus)
                    ' Data entry and dispatch leave an AssistanceNeeded status in place; any other
                    ' status becomes Sent_To_Data_Entry.
                    Case UserCategories.DataEntry, UserCategories.Dispatch
                        'data entry and dispatch should not set the number
                        If Assignment.GetFieldValue("LocateStatusID") <> LocateStatusType.AssistanceNeeded Then Assignment.SetFieldValue("LocateStatusID", LocateStatuses.RalsaRix_Sent_To_Data_Entry)
                    ' LSP selections are handed to btnSendToLSP_Click and the method returns. In
                    ' that case none of the autolog, save or SQL steps below run here.
                    Case UserCategories.LSP
                        btnSendToLSP_Click(Me, e)
                        Exit Sub
                End Select

                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutologTypes.Reassignment, "Dispatch Request to " & frmSelectLocate.SelectedUserName, Now, False)
                ' The auto-send runs only when the setting is 1, the user is not category 1, and
                ' the ticket was in Locate_Assigned_To_Ralsarix before this reassignment.
                If Settings.ContainsKey(Settings_Keys.SharpAutoLSPContractorForLocateAssignments) AndAlso Settings(Settings_Keys.SharpAutoLSPContractorForLocateAssignments) = 1 AndAlso UserCategoryID <> EnumUserCategoryID.Locator AndAlso OldStatus = LocateStatuses.Locate_Assigned_To_Ralsarix Then
                    ' With manual station codes enabled, the clear, send and cancel collections
                    ' are all computed. Otherwise empty clear and send collections are passed,
                    ' with only the cancel list filled.
                    If Settings.ContainsKey(Settings_Keys.SelsaTra_Create_Manual_Stationcodes) = True AndAlso Settings(Settings_Keys.SelsaTra_Create_Manual_Stationcodes) = 1 Then
                        SendToLSP(Assignment, FindStationCodestoClear(-1), FindStationCodestoSend(True), FindAllStationCodesToCancel(True))
                    Else
                        SendToLSP(Assignment, New Collection(), New Collection(), FindAllStationCodesToCancel(False))
                    End If

                End If
                ' Runs after the status edits above and before Assignment is set to Nothing below;
                ' after that point those edits can no longer be reached.
                UpdateAssignment()

                ' A Locator selection with user ID 0 goes to AutoDispatchTicket. Any other
                ' selection writes the chosen ID into both tables and sets Archived = 0 on the
                ' primary record.
                If frmSelectLocate.SelectedUserID = 0 AndAlso frmSelectLocate.SelectedUserCategory = UserCategories.Locator Then
                    Call AutoDispatchTicket(Assignment.GetFieldValue("AssignmentID"), Primary.GetFieldValue("PrimaryID"), Assignment.GetFieldValue("MapReference"))
                Else
                    sqlText = "Update tbCompletions_Assignments Set tbCompletions_Assignments.CurrentLocatorID =" & frmSelectLocate.SelectedUserID & " where tbCompletions_Assignments.AssignmentID = " & Assignment.GetFieldValue("AssignmentID")
                    ' A failed update throws with the SQL text as its message, which skips every
                    ' remaining step. If the second update fails, the first one has already run.
                    If Not cnnServerConnection.ExecuteNonQuery(sqlText) Then Throw New Exception(sqlText)
                    sqlText = "Update tbCompletions_Primary Set Archived = 0, tbCompletions_Primary.UserID =" & frmSelectLocate.SelectedUserID & StatusChangeText & " where tbCompletions_Primary.PrimaryID = " & Primary.GetFieldValue("PrimaryID")
                    If Not cnnServerConnection.ExecuteNonQuery(sqlText) Then Throw New Exception(sqlText)
                End If
                ' Clearing Assignment before reloading the request list makes
                ' DisplayAssignmentIfPossible start from no selection. The overview form that gets
                ' refreshed depends on the current user's category.
                Assignment = Nothing
                Call LoadListViewWithRequestNumbers(0)
                DisplayAssignmentIfPossible(False)
                If UserCategoryID = EnumUserCategoryID.Locator Then
                    frmLocatorOverview.RefreshFormData()
                ElseIf UserCategoryID = EnumUserCategoryID.Lead Then
                    frmLeadHand.RefreshFormData(False)
                Else
                    frmDispatchOverview.RefreshVisableGrid()
                End If

            End If

            End Using
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.cmdReassignLocate_Click : System was unable to complete the operation", "ERROR IN frmCompletions.cmdReassignLocate_Click")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while an assignment is loaded. The two drawing tabs save the assignment before
    ''' rebuilding their report; the documents tab only rebinds its grid.
    ''' </summary>
    Private Sub tabControl_Completions_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tabControl_Completions.SelectedIndexChanged
        Try
            If Not Assignment Is Nothing Then
                If tabControl_Completions.SelectedTab.Name = "tpAuxilaryDrawings" Then
                    Call UpdateAssignment()
                    Call RefreshAuxilarySheetTab()
                ElseIf tabControl_Completions.SelectedTab.Name = "tpPrimaryDrawings" Then
                    Call UpdateAssignment()
                    Call RefreshPrimarySheetTab()

                ElseIf tabControl_Completions.SelectedTab.Name = "tpSupplementalDocuments" Then

                    dgvDocuments.DataSource = PopulateSupplementalDocGrid(dgvDocuments)
                End If
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions: System was unable to complete the operation", "ERROR IN frmCompletions")
        Finally
        End Try


    End Sub

    ''' <summary>
    ''' Shows the primary sheet report for the current assignment. A PrimForm of 0 means sewer
    ''' laterals ask the user which primary form to use. The tab control is disabled while this runs
    ''' and is re-enabled in Finally on every exit.
    ''' </summary>
    Private Function RefreshPrimarySheetTab(Optional ByVal PrimForm As DrawingType = 0) As Boolean
        Try
            tabControl_Completions.Enabled = False
            Dim intPrimaryFormSetting As Integer
            UpdateAssignment()

            'If There is a form setting then use that form type else
            If Assignment.GetFieldValue("CallTypeID") = CallTypes.Sewer_Lateral Then
                ' If the sewer lateral dialog returns 0, Exit Function leaves with the default
                ' False and nothing is loaded.
                If PrimForm = 0 Then
                    Dim frmSewerLateral As New SewerLateral
                    frmSewerLateral.ShowDialog()
                    If frmSewerLateral.PrimaryFormSelected = 0 Then Exit Function
                    ' Any non-zero choice other than ProceedPrimarySewer maps to StopPrimarySewer.
                    intPrimaryFormSetting = If(frmSewerLateral.PrimaryFormSelected = DrawingType.ProceedPrimarySewer, DrawingType.ProceedPrimarySewer, DrawingType.StopPrimarySewer)
                    frmSewerLateral.Close()
                Else
                    intPrimaryFormSetting = PrimForm
                End If
            Else
                ' Other call types use the report type stored on the assignment.
                intPrimaryFormSetting = Assignment.GetFieldValue("PrimaryReportTypeID")
            End If


            Dim dtPrimaryDrawings As DataTable = New DataTable

            ' The viewer is detached before the old document is closed and disposed, so it never
            ' points at a disposed report.
            If crReportDocumentPrimary IsNot Nothing Then
                PrimaryReportViewer.ReportSource = Nothing
                crReportDocumentPrimary.Close()
                crReportDocumentPrimary.Dispose()
            End If
            crReportDocumentPrimary = New CrystalDecisions.CrystalReports.Engine.ReportDocument
            ' The report file is taken from the Reports folder under the application's startup
            ' path, named by GetDrawingFileName for the chosen drawing type.
            crReportDocumentPrimary.Load(Application.StartupPath & "\Reports\" & GetDrawingFileName(intPrimaryFormSetting))
            dtPrimaryDrawings = PreparePrimaryDrawingsForViewingNew(crReportDocumentPrimary)
            ' A Nothing table hides the viewer and shows a message, yet the method still returns
            ' True.
            If Not IsNothing(dtPrimaryDrawings) Then
                PrimaryReportViewer.Visible = True
                ' Data is bound and the viewer shows the report only if the file actually loaded;
                ' print is hidden but the toolbar stays.
                If crReportDocumentPrimary.IsLoaded Then
                    crReportDocumentPrimary.SetDataSource(dtPrimaryDrawings)
                    PrimaryReportViewer.DisplayToolbar = True
                    PrimaryReportViewer.ShowPrintButton = False
                    PrimaryReportViewer.ReportSource = crReportDocumentPrimary
                End If
            Else
                MsgBox("The system was unable to find any primary drawings for this locate." & vbCrLf & _
                        "Either none exist yet or there is an error accessing the database. ", MsgBoxStyle.Exclamation, _
                       "UNABLE TO ACCESS PRIMARY SHEET")
                PrimaryReportViewer.Visible = False
            End If
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.RefreshPrimarySheetTab: System was unable to complete the operation", "ERROR IN frmCompletions.RefreshPrimarySheetTab")
            Return False
        Finally
            tabControl_Completions.Enabled = True
        End Try
    End Function
    ''' <summary>
    ''' Shows the auxiliary sheet report. isPreviewing decides whether an empty result shows a
    ''' message. The return value is False when no rows are found or an error occurs, and True once
    ''' data has been handed to the report.
    ''' </summary>
    Private Function RefreshAuxilarySheetTab(Optional ByVal isPreviewing As Boolean = True) As Boolean

        Try
            tabControl_Completions.Enabled = False

            Call UpdateAssignment()
            Dim intAuxilaryDrawingID As Integer


            ' Sewer laterals always use the AuxSewer drawing, whatever AuxiliaryReportTypeID
            ' holds.
            If Assignment.GetFieldValue("CallTypeID") = CallTypes.Sewer_Lateral Then
                intAuxilaryDrawingID = DrawingType.AuxSewer
            Else
                intAuxilaryDrawingID = Assignment.GetFieldValue("AuxiliaryReportTypeID")
            End If


            If crReportDocument IsNot Nothing Then
                CrystalReportViewer1.ReportSource = Nothing
                crReportDocument.Close()
                crReportDocument.Dispose()
            End If
            crReportDocument = New CrystalDecisions.CrystalReports.Engine.ReportDocument
            crReportDocument.Load(Application.StartupPath & "\Reports\" & GetDrawingFileName(intAuxilaryDrawingID))

            'Make sure the auxilary sheet type is appropriate for the call type

            Dim dtAuxilaryDrawings As New DataTable

            ' Sewer laterals pass AuxSewer explicitly and omit isPreviewing; other call types pass
            ' isPreviewing through.
            If Assignment.GetFieldValue("CallTypeID") = CallTypes.Sewer_Lateral Then
                dtAuxilaryDrawings = PrepareAuxilaryDrawingsForViewing(crReportDocument, DrawingType.AuxSewer)
                intAuxilaryDrawingID = DrawingType.AuxSewer 'A Sewer Lateral needs an auxilary sheet so we set it to the correct default here
            Else
                dtAuxilaryDrawings = PrepareAuxilaryDrawingsForViewing(crReportDocument, , isPreviewing)

            End If

            ' Nothing and zero rows are handled alike. When previewing, the viewer is hidden and a
            ' message is shown; otherwise the method returns False silently, leaving the new
            ' document loaded but unbound.
            If (dtAuxilaryDrawings Is Nothing OrElse dtAuxilaryDrawings.Rows.Count = 0) AndAlso isPreviewing = True Then
                CrystalReportViewer1.Visible = False
                MsgBox("The System was unable to display any auxiliary sheets. Either " & vbCrLf & _
                       "there are no auxiliary sheets yet for this locate or there " & vbCrLf & _
                       "has been report access error.", MsgBoxStyle.Exclamation, _
                       "ERROR: UNABLE TO DISPLAY PRIMARY SHEETS")
                Return False
            ElseIf (dtAuxilaryDrawings Is Nothing OrElse dtAuxilaryDrawings.Rows.Count = 0) AndAlso isPreviewing = False Then
                Return False
            End If

            If Not IsNothing(dtAuxilaryDrawings) Then
                CrystalReportViewer1.Visible = True
                ' Binding happens only if the report file loaded; page navigation and the toolbar
                ' are shown, and print is hidden.
                If crReportDocument.IsLoaded Then
                    crReportDocument.SetDataSource(dtAuxilaryDrawings)
                    CrystalReportViewer1.ShowPageNavigateButtons = True
                    CrystalReportViewer1.DisplayToolbar = True
                    CrystalReportViewer1.ShowPrintButton = False
                    CrystalReportViewer1.ReportSource = crReportDocument
                End If
            Else
                MsgBox("The system was unable to find any auxilary drawings for this locate." & vbCrLf & _
                       "Either none exist yet or there is an error accessing the database. ", MsgBoxStyle.Exclamation, _
                       "UNABLE TO ACCESS AUXILIARY SHEETS")
                CrystalReportViewer1.Visible = False
            End If
            Return True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.RefreshAuxilarySheetTab: System was unable to complete the operation", "ERROR IN frmCompletions.RefreshAuxilarySheetTab")
            Return False
        Finally
            ' Re-enabling here covers the early returns and the error path as well as the normal
            ' path.
            tabControl_Completions.Enabled = True
        End Try

    End Function

End Class
