' Handles three workflow actions on the completions form: marking the current ticket ready for
' dispatch, switching to another ticket from the navigation grid, and marking the locate
' completed, which produces Crystal Reports PDFs for it. Each action works on the form's current
' Assignment and Primary records. These are saved through UpdateAssignment, changed, and then
' rebuilt with LoadAssignment, LoadListViewWithRequestNumbers(0) and UpdateDisplay so the grid and
' controls match the stored data. Completion PDFs and copied drawings go to
' StartupPath\Documents\<AssignmentID>\, and numbered keys in the Settings dictionary switch
' individual steps on or off.
Imports System.IO.File
Imports UDraw
Imports VelviDex
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Math
Imports System
Imports System.IO

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

#Region "Document Generation Code"

    ''' <summary>
    ''' Saves pending edits first, then writes the new status straight to the database, so the
    ''' in-memory Assignment is stale until LoadAssignment runs at the end.
    ''' </summary>
    Private Sub cmdMarkAsReadyForDispatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMarkAsReadyForDispatch.Click
        UpdateAssignment()
        ' The status value 15 is written by SQL rather than through Assignment.SetFieldValue, so a
        ' later UpdateAssignment on the old object would not carry it; that is why the record is
        ' reloaded below.
        Dim strSQL = "update tbCompletions_Assignments set locateStatusID=" & 15 & " where assignmentID = " & CLng(Assignment.GetFieldValue("AssignmentID"))
        cnnServerConnection.ExecuteNonQuery(strSQL)
        ' Both IDs are read into locals before LoadAssignment replaces the Assignment and Primary
        ' objects.
        Dim AssignmentID As String = Assignment.GetFieldValue("AssignmentID")
        Dim PrimaryID As String = Primary.GetFieldValue("PrimaryID")
        frmDispatchOverview.RefreshFormData(False, True, False, "Unused")
        LoadAssignment(AssignmentID, PrimaryID)
        LoadListViewWithRequestNumbers(0)
        UpdateDisplay()
    End Sub

    ''' <summary>
    ''' Switches the form to the ticket in the clicked row, saving the current ticket first where
    ''' the user may edit it.
    ''' </summary>
    Private Sub dgvNavigationSideBar_Click(ByVal Sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvNavigationSideBar.CellClick
        Try
            ' An empty grid has no row to read, and .SelectedRows(0) would fail.
            If dgvNavigationSideBar.RowCount = 0 Then Exit Sub
            Cursor = Cursors.WaitCursor
            With dgvNavigationSideBar
                ' Column 0 must hold the assignment ID and column 2 the primary ID. Mono raises CellClick before
                ' it moves the selection, so the clicked row is read; MultiView passes Nothing for the selected row.
                Dim clicked As DataGridViewRow = If(e Is Nothing OrElse e.RowIndex < 0, .SelectedRows(0), .Rows(e.RowIndex))
                Dim assignmentID As Long = clicked.Cells(0).Value
                Dim PrimaryID As Integer = clicked.Cells(2).Value
                ' The current ticket is saved only when one is loaded, and only for locators or
                ' users who own the ticket; other users switch without writing anything back.
                If Not (Assignment Is Nothing) And Not (Primary Is Nothing) Then
                    Dim updateRequired As Boolean = True
                    If UserCategoryID <> EnumUserCategoryID.Locator AndAlso TicketOwnership = False Then
                        updateRequired = False
                    End If
                    If updateRequired Then UpdateAssignment()
                End If
                If (Not Assignment Is Nothing) AndAlso (Not Primary Is Nothing) Then
                    ' Clicking the row already shown exits without reloading; the Finally block
                    ' still restores the cursor.
                    If CDbl(Assignment.GetFieldValue("AssignmentID")) = assignmentID AndAlso _
                            CDbl(Primary.GetFieldValue("PrimaryID")) = PrimaryID Then Exit Sub
                End If
                LoadAssignment(assignmentID, PrimaryID)
                ' Only the active tab's grid is refreshed here. The autolog and supplemental
                ' document grids on other tabs keep their previous data.
                If tabControl_Completions.SelectedTab.Name = "tpAutologNew" Then
                    dgvAutolog.DataSource = PopulateAutologGrid(dgvAutolog, CInt(Assignment.GetFieldValue("AssignmentID")))
                ElseIf tabControl_Completions.SelectedTab.Name = "tpSupplementalDocuments" Then
                    Assignment.LoadDocs(Assignment.GetFieldValue("AssignmentID"), Assignment.GetFieldValue("UpdateOf"))
                    dgvDocuments.DataSource = PopulateSupplementalDocGrid(dgvDocuments)
                End If
                UpdateDisplay()
            End With
        Catch ex As Exception
            ' Outside reportError debug mode the exception is dropped silently and the form keeps
            ' whatever state it reached.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.fgNavigationSideBar_Click: System was unable to complete the operation", "ERROR IN frmCompletions.fgNavigationSideBar_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Exports crReport as a PDF named docName into the assignment's document folder and returns
    ''' False after showing a message if the export fails. The report is always closed and disposed
    ''' in Finally, so callers must not use it after this call.
    ''' </summary>
    Private Function ExportPDFUsingCrystalReports(ByVal crReport As ReportDocument, ByVal docName As String, ByVal oldStatus As Integer) As Boolean
        Dim success As Boolean = True
        Try
            crReport.ExportToDisk(ExportFormatType.PortableDocFormat, System.Windows.Forms.Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & docName)
            ' A missing file after the export is handled as a failure: the bare exception sends
            ' control to the general Catch and its report generation message.
            If Not File.Exists(System.Windows.Forms.Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & docName) Then
                Throw New Exception
            End If
        Catch ex As System.IO.IOException
            MsgBox("Unable to complete the report - The PDF is likely open already" & vbNewLine & _
                   "Please close the PDF and try again", MsgBoxStyle.Critical, "ERROR: UNABLE TO COMPLETE TICKET")
            success = False
        Catch
            MsgBox("Due to a report generation error the system is unable to complete " & vbNewLine & _
                   "this ticket. Please contact your support personnel for " & vbNewLine & _
                   "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
            success = False
        Finally
            crReport.Close()
            crReport.Dispose()
        End Try
        Return success
    End Function

    ''' <summary>
    ''' Completes the current ticket. Steps run in this order: choose the sewer lateral form, save,
    ''' check preconditions, build the primary and auxiliary PDFs, copy internal drawings, set
    ''' status and completing locator, save, reload, and optionally print. Any exit before the
    ''' status change leaves the ticket's stored status unchanged.
    ''' </summary>
    Private Sub cmdMarkAsLocateCompleted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMarkAsLocateCompleted.Click
        Dim drawingTypeForAux As DrawingType
        Dim oldStatus As Integer
        Dim PrimaryDrawingType As DrawingType
        ' Defaults to no substatus; this value is written to the assignment only for sewer lateral
        ' tickets.
        Dim substatusID As Object = modGV.SubStatusType.NoSubstatus
        Dim LateralTicket As Boolean = False
        If Assignment.GetFieldValue("CallTypeID") = CallTypes.SewerLateral Then
            LateralTicket = True
            Dim sewerLateralForm As New SewerLateral
            sewerLateralForm.ShowDialog()
            ' A selection of 0 means the dialog was dismissed, and the handler exits before
            ' anything is saved.
            If sewerLateralForm.PrimaryFormSelected = 0 Then Exit Sub
            If sewerLateralForm.PrimaryFormSelected = DrawingType.ProceedPrimarySewer Then
                PrimaryDrawingType = DrawingType.ProceedPrimarySewer
            Else
                PrimaryDrawingType = DrawingType.StopPrimarySewer
                ' A stop choice also escalates the substatus, and for lateral tickets the
                ' auxiliary report always uses the sewer template.
                substatusID = modGV.SubStatusType.SSIEscalation
            End If
            drawingTypeForAux = DrawingType.AuxSewer
            sewerLateralForm.Close()
        End If
        Try
            UpdateAssignment()
            ' Any exception while getting or configuring the shared drawing form is ignored, and
            ' completion continues.
            Try
                Dim drawing As UDraw.frmDrawing = frmDrawing.GetInstance()
                drawing.FormType = DrawFormType
                If Settings.ContainsKey(1) AndAlso Settings(1) = 1 Then drawing.NorthArrowPrompt = True
                If Settings.ContainsKey(13) AndAlso Settings(13) = 1 Then drawing.Colour = True
                If Settings.ContainsKey(SettingListType.RequireLocatingFor) AndAlso Settings(SettingListType.RequireLocatingFor) = 1 Then drawing.LocatingFor = True
                ' Completion is refused while the drawing window is open.
                If drawing.Visible Then
                    MsgBox("Please close your drawing form.  You cannot complete a ticket with an open drawing window.")
                    Exit Sub
                End If
            Catch ex As Exception
            End Try

            ' Captured after the first save so the outer Catch can put the status back if a later
            ' step throws.
            oldStatus = Assignment.GetFieldValue("LocateStatusID")
            ' The late-ticket warning is skipped when setting 73 equals 1.
            If Not Settings.ContainsKey(73) OrElse Settings(73) <> 1 Then
                If Not (IsDBNull(Assignment.GetFieldValue("ExcavationDate")) Or Assignment.GetFieldValue("ExcavationDate") = String.Empty) Then
                    Dim excavationDate As Date = Assignment.GetFieldValue("ExcavationDate")
                    Dim todayDate As Date = Now
                    ' An excavation date at or before now counts as late. The same-day test also
                    ' catches a later time today: for an excavation date of today 17:00 checked at
                    ' 09:00, the first comparison is False and the second is True, so the warning
                    ' appears.
                    If (excavationDate <= todayDate Or (excavationDate.Month = todayDate.Month And excavationDate.Year = Now.Year And excavationDate.Day = todayDate.Day)) Then
                        If MsgBox("You have chosen to mark this ticket as Complete, but the Excavation Date indicates that this ticket is late.  " & vbNewLine & _
                                  "You may want to change the excavation date if approved by the Contractor." & vbNewLine & _
                                  " Press Ok to continue, or Cancel to abort", MsgBoxStyle.OkCancel, "Urgent - This Ticket is Late.") = MsgBoxResult.Cancel Then
                            ' Cancelling here leaves the edits saved by the earlier
                            ' UpdateAssignment but does not change the status.
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Either verification failing ends the handler with the ticket still open.
            If VerifyLocateIsCompleted(True) = False Then Exit Sub
            If Not VerifyDrawingsAreCompleted() Then Exit Sub
            If Settings.ContainsKey(SettingType.PromptExpiration) AndAlso Settings(SettingType.PromptExpiration) = 1 Then ExpirationPrompt()
            If Settings.ContainsKey(SettingType.PromptFortEriteHydro) AndAlso Settings(SettingType.PromptFortEriteHydro) = 1 Then HydroPrompt()
            Cursor = Cursors.WaitCursor
            'Build the report and put it in the database
            If (Not Assignment Is Nothing) AndAlso (Not Primary Is Nothing) Then
                Dim supplementalDocument As DataTable
                ' Counts auxiliary-style drawings in the listed categories. If a category 3
                ' basemap exists but none of these drawings do, completion stops at the unused
                ' basemap check.
                Dim zAssignmentDrawingsForPrimaryAux As DataTable = cnn.SelectTable(" Select DrawingID, DrawingName, To1, To2, From1, From2, LocateArea " & _
                        " FROM tbCompletions_AssignmentDetailDrawings where " & _
                        " primaryID =" & CLng(Primary.GetFieldValue("PrimaryID")) & " And " & _
                        " AssignmentDrawingCategoryID In (2, 6, 11, 14, 15, 16, 17, 22)", True, False)
                Dim zPrimaryBaseMaps As Integer = cnn.SelectScalar(" Select Count(*) " & _
                        " FROM tbCompletions_AssignmentDetailDrawings where " & _
                        " primaryID =" & CLng(Primary.GetFieldValue("PrimaryID")) & " And " & _
                        " AssignmentDrawingCategoryID = 3", True, False)
                If zPrimaryBaseMaps > 0 AndAlso zAssignmentDrawingsForPrimaryAux.Rows.Count = 0 Then
                    MsgBox("There appears To be a basemap attached To this ticket With no corresponding Auxiliary drawings" & vbNewLine & _
                           "Please review the drawings, And either add Auxiliary drawings Or remove the unused basemap", MsgBoxStyle.OkOnly, "Unused Basemap Found")
                    Exit Sub
                End If
                'This code makes sure that all the data we just entered is in a good state, before filling the report
                If Not (UpdateAssignment()) Then
                    MsgBox("Due To an update Error the system Is unable To complete " & vbNewLine & _
                           "this ticket. Please contact your support personnel For " & vbNewLine & _
                           "assistance.  The ticket will Not be marked As completed.", MsgBoxStyle.Critical, "Error UNABLE TO UPDATE TICKET")
                    Exit Sub
                End If
                ' These string IDs are used for the document paths below and for the final
                ' LoadAssignment.
                Dim AssignmentID As String = Assignment.GetFieldValue("AssignmentID")
                Dim PrimaryID As String = Primary.GetFieldValue("PrimaryID")
                ' Creates the folder so the PDF exports and drawing copies below have a target.
                If Not Directory.Exists(System.Windows.Forms.Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\") Then
                    Directory.CreateDirectory(System.Windows.Forms.Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\")
                End If
                Dim ReportData As New DataTable
                Dim AuxReportData As New DataTable
                ' The auxiliary PDF name is "<AssignmentID>_<PrimaryID>" plus this suffix.
                ' Assignment 500 with primary 7 gives 500_7_aux.pdf, or 500_7.pdf when setting 57
                ' equals 1.
                Dim DocName As String = "_aux.pdf"

                Dim useNewDrawingSystem = False
                ' Setting 57 selects the new drawing system: no primary PDF is produced, and the
                ' auxiliary PDF becomes the only completion document.
                If Settings.ContainsKey(57) AndAlso Settings(57) = 1 Then
                    DocName = ".pdf"
                    useNewDrawingSystem = True
                End If

                'Primary document creation
                'If it has from to to to area, create primary document based on from-to-to-area data
                zAssignmentDrawingsForPrimaryAux = cnn.SelectTable(" SELECT DrawingID, DrawingName, To1, To2, From1, From2, LocateArea " & _
                        " FROM tbCompletions_AssignmentDetailDrawings where " & _
                        " primaryID =" & CLng(Primary.GetFieldValue("PrimaryID")) & " And " & _
                        " (AssignmentDrawingCategoryID = 2 Or AssignmentDrawingCategoryID = 14)", True, False)

                ' A single timestamp string is stamped into both reports so they show the same
                ' completion time.
                Dim completionTime As String = Now()

                Dim locateType As String = "LOCATE COMPLETED"
                ' Project locates show PROJECT FINISHED in the report Status field instead of
                ' LOCATE COMPLETED.
                If Assignment.GetFieldValue("LocateTypeID") = LocateCompletionModeTypes.Project Then locateType = "PROJECT FINISHED"
                If Not useNewDrawingSystem Then

                    If Not LateralTicket Then
                        ' For non-lateral tickets with no category 2 or 14 drawings, report types
                        ' other than 9, 8 and 21 fall back to PrimaryWithDisclaimer, and type 9
                        ' falls back to PrivateWithDisclaimer. Otherwise, for example type 8 with
                        ' no drawings, the stored PrimaryReportTypeID is used as is.
                        If zAssignmentDrawingsForPrimaryAux.Rows.Count = 0 And Not Assignment.GetFieldValue("PrimaryReportTypeID") = 9 And Not Assignment.GetFieldValue("PrimaryReportTypeID") = 8 And Not Assignment.GetFieldValue("PrimaryReportTypeID") = 21 Then
                            PrimaryDrawingType = DrawingType.PrimaryWithDisclaimer
                        ElseIf zAssignmentDrawingsForPrimaryAux.Rows.Count = 0 And Assignment.GetFieldValue("PrimaryReportTypeID") = 9 Then
                            PrimaryDrawingType = DrawingType.PrivateWithDisclaimer
                        Else
                            PrimaryDrawingType = Assignment.GetFieldValue("PrimaryReportTypeID")
                        End If
                    End If

                    Dim PrimaryReport As New ReportDocument()
                    ' Loads the template file that GetDrawingFileName maps to this drawing type,
                    ' from StartupPath\Reports.
                    PrimaryReport.Load(System.Windows.Forms.Application.StartupPath & "\Reports\" & GetDrawingFileName(PrimaryDrawingType))
                    ReportData = PreparePrimaryDrawingsForViewingNew(PrimaryReport)
                    ' When no data can be prepared, the report is released and completion stops
                    ' before any PDF is written.
                    If IsNothing(ReportData) Then
                        MsgBox("Due to an report generation error the system Is unable to complete " & vbNewLine & _
                               "this ticket. Please contact your support personnel for " & vbNewLine & _
                               "assistance.  The ticket will Not be marked as completed.", MsgBoxStyle.Critical, "ERROR UNABLE TO UPDATE TICKET")
                        PrimaryReport.Close()
                        PrimaryReport.Dispose()
                        Exit Sub
                    End If
                    If Not IsNothing(ReportData) Then
                        Dim PrimaryDocName As String = Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & "_pri.pdf"
                        ' Only the first data row gets the status, time and employee stamp.
                        ReportData.Rows(0)("Status") = locateType
                        ReportData.Rows(0)("DateAndTime") = completionTime
                        ReportData.Rows(0)("IDNumber") = EmployeeID
                        PrimaryReport.SetDataSource(ReportData)
                        ' The primary PDF is exported and registered as a supplemental document
                        ' before the auxiliary report is tried. If the auxiliary step later exits,
                        ' this document stays recorded.
                        If Not ExportPDFUsingCrystalReports(PrimaryReport, PrimaryDocName, oldStatus) Then Exit Sub
                        AddSupplementalDocumentToLocalTable(Assignment.GetFieldValue("AssignmentID"), PrimaryDocName, "Completed Locate Document", True, DocumentGroupIDs.DrawingDocImage)
                    Else
                        Throw New ApplicationException
                    End If
                End If

                ' crReportDocument is a form-level field. It is released either in the early-exit
                ' branches or in the cleanup after the completion block.
                crReportDocument = New CrystalDecisions.CrystalReports.Engine.ReportDocument
                ' Lateral tickets keep the AuxSewer type chosen earlier, and other tickets use
                ' their stored auxiliary report type.
                If Not LateralTicket Then drawingTypeForAux = Assignment.GetFieldValue("AuxiliaryReportTypeID")

                crReportDocument.Load(System.Windows.Forms.Application.StartupPath & "\Reports\" & GetDrawingFileName(drawingTypeForAux))
                AuxReportData = PrepareAuxilaryDrawingsForViewing(crReportDocument, DrawingType.AuxilaryLocateReport, False)
                ' zAssignmentDrawingsForPrimaryAux now holds only category 2 and 14 drawings. A
                ' missing auxiliary report blocks completion only when such drawings exist.
                If IsNothing(AuxReportData) And Not zAssignmentDrawingsForPrimaryAux.Rows.Count = 0 Then
                    MsgBox("Due to an report generation error the system Is unable to complete " & vbNewLine & _
                               "this ticket. Please contact your support personnel for " & vbNewLine & _
                               "assistance.  The ticket will Not be marked as completed.", MsgBoxStyle.Critical, "ERROR UNABLE TO UPDATE TICKET")
                    crReportDocument.Close()
                    crReportDocument.Dispose()
                    crReportDocument = Nothing
                    Exit Sub
                End If

                If Not IsNothing(AuxReportData) Then
                    Dim AuxDocName As String = Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & DocName
                    ' Every row is stamped, but only in the columns that this report's table
                    ' actually contains.
                    For Each row As DataRow In AuxReportData.Rows
                        If row.Table.Columns.Contains("Status") Then
                            row("Status") = locateType
                        End If
                        If row.Table.Columns.Contains("DateAndTime") Then
                            row("DateAndTime") = completionTime
                        End If
                        If row.Table.Columns.Contains("IDNumber") Then
                            row("IDNumber") = EmployeeID
                        End If
                    Next
                    crReportDocument.SetDataSource(AuxReportData)
                    If Not ExportPDFUsingCrystalReports(crReportDocument, AuxDocName, oldStatus) Then Exit Sub
                    AddSupplementalDocumentToLocalTable(Assignment.GetFieldValue("AssignmentID"), AuxDocName, "Completed Locate Document", True, DocumentGroupIDs.DrawingDocImage)
                ElseIf Settings.ContainsKey(57) AndAlso Settings(57) = 1 Then
                    MsgBox("There must be at least one drawing to complete " & vbNewLine & _
                           "this ticket.  The ticket will Not be marked as completed.", MsgBoxStyle.Critical, "ERROR UNABLE TO UPDATE TICKET")
                    crReportDocument.Close()
                    crReportDocument.Dispose()
                    crReportDocument = Nothing
                    Exit Sub
                End If

                ' When setting 30 equals 1, each category 13 drawing is copied from
                ' StartupPath\Drawings\<id>.jpg into the assignment's document folder and
                ' registered as a document. Files already present are skipped, so repeating
                ' completion does not register duplicates.
                If Settings.ContainsKey(30) AndAlso Settings(30) = 1 Then
                    For Each row As AssignmentDrawings In Primary.assignmentDrawingCollection
                        If row.GetFieldValue("AssignmentDrawingCategoryID") = 13 Then
                            Try
                                If Not File.Exists(System.Windows.Forms.Application.StartupPath & "\Documents\" & AssignmentID & "\" & row.getID & ".jpg") Then
                                    Dim internalDrawingLocation As String = (System.Windows.Forms.Application.StartupPath & "\Drawings\" & row.getID & ".jpg")
                                    File.Copy(internalDrawingLocation, System.Windows.Forms.Application.StartupPath & "\Documents\" & AssignmentID & "\" & row.getID & ".jpg")
                                    AddSupplementalDocumentToLocalTable(AssignmentID, row.getID & ".jpg", "Internal Drawing", False, DocumentGroupIDs.LocatorSubmittedImage)
                                End If
                            Catch ex As Exception
                                ' A failed copy is shown to the user, and the loop moves on to the
                                ' next drawing without stopping completion.
                                VelviDex.CodeConstructionTools.DisplayError(ex, "Drawing Not Found")
                            End Try
                        End If
                    Next
                End If

                ' The new status is set only in memory here and is saved by the UpdateAssignment
                ' call below.
                If Assignment.GetFieldValue("LocateTypeID") = LocateCompletionModeTypes.Project Then
                    Assignment.SetFieldValue("LocateStatusID", LocateStatusType.ProjectFinished)
                Else
                    Assignment.SetFieldValue("LocateStatusID", LocateStatusType.LocateCompleted)
                End If

                'If Lateral, we want to know if the OCSC or the Primary told us to continue, and changed the substatus accordingly
                If LateralTicket Then Assignment.SetFieldValue("SubStatusID", substatusID)
                'Rewrite the autolog for the closing

                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutologType.ChangeStatus, LocateStatusDesc.Text & " to Locate Completed because user requested change ", Now, False)
                ' The completion date and completing locator are set before the save so they are
                ' stored along with the new status.
                DateCompleted.Text = Now()
                Primary.SetFieldValue("CompletingLocatorID", UserID)

                UpdateAssignment()

                ' Reloads from the database with the IDs captured earlier, so the form shows the
                ' saved completed state.
                LoadAssignment(AssignmentID, PrimaryID)
                LoadListViewWithRequestNumbers(0)
                UpdateDisplay()

                ' When setting 77 equals 1 and the ticket has neither an email address nor a fax
                ' number, the user is told and the print handler runs immediately.
                If Settings.ContainsKey(77) AndAlso Settings(77) = 1 Then
                    If Assignment.GetFieldValue("email") = "" AndAlso Assignment.GetFieldValue("FaxNumber") = "" Then
                        Dim msgForm As New CustomMessageBox(3, "This Locate doesn't have a fax number or an email address and must be printed and left on site." & vbCrLf & _
                                                       "UtiLocate will automatically start printing the locate after clicking OK.", _
                                                       "Ticket is about to be printed", My.Resources.print)
                        msgForm.ShowDialog()
                        cmdPrintReports_Click(Nothing, Nothing)
                    End If
                End If
            Else
                    ' Reached when no assignment or primary is loaded. Nothing is changed.
                    MsgBox("The change you requested can not be completed, since " & vbNewLine & _
                       "the ticket in not in state that allows a status change. " & vbNewLine & _
                       "Pleaes contact your support contact for assistance.")
            End If
            ' Releases the auxiliary report if the field still holds one after the completion
            ' block.
            If Not crReportDocument Is Nothing Then
                crReportDocument.Close()
                crReportDocument.Dispose()
                crReportDocument = Nothing
            End If
            ' Only locators get their overview form refreshed after completion.
            If UserCategoryID = EnumUserCategoryID.Locator Then frmLocatorOverview.RefreshFormData()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.cmdMarkAsLocateCompleted_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdMarkAsLocateCompleted_Click")
            End If
            ' The rollback resets only the in-memory fields. UpdateAssignment is not called here,
            ' so anything already saved or exported before the exception stays as it is.
            DateCompleted.Text = ""
            If Not Primary Is Nothing Then Primary.SetFieldValue("CompletingLocatorID", 0)
            Assignment.SetFieldValue("LocateStatusID", oldStatus)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
