' Handles loading, showing, hiding and closing of the completions form. Load sets control
' visibility from Settings flags and the user category, opens the overview window for that role,
' fills the sidebar list and then loads an assignment, either the start-up IDs or the first
' sidebar row. LoadCompletionsForm reveals the ticket panels. UnloadCompletionsForm hides them,
' deletes the user's ProtectedTickets row and clears Assignment and Primary. FormClosing saves
' through UpdateAssignment first, then either cancels the close and hides the form or lets it
' close, depending on which overview window exists and whether it is exiting.
Imports Torrivex.modGV
Imports Torrivex.modGF
Imports Torrivex.modGVControls
Imports Torrivex.modDeclares
Imports VelviDex.modStringFunctions
Imports VelviDex.modErrorHandling
Imports VelviDex.CodeConstructionTools


Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the SubStatus combo from tbAdmin_SubStatus and preselects the entry whose ID equals
    ''' the loaded assignment's SubStatusID. An assignment must already be loaded. The current ID is
    ''' read before the list is cleared, so a failure at that step leaves the previous items in
    ''' place.
    ''' </summary>
    Private Sub PopulateSubStatus()
        Try
            Dim SubStatusItems As DataTable
            Dim c As ComboItem
            Dim currentSubStatus As Integer = Assignment.GetFieldValue("SubStatusID")
            SubStatusItems = cnn.SelectTable("Select * From tbAdmin_SubStatus", True, False)
            SubStatus.Items.Clear()
            For Each r As DataRow In SubStatusItems.Rows
                c = New ComboItem
                c.ID = r("SubStatusID")
                c.name = r("SubStatusDesc")
                SubStatus.Items.Add(c)
                ' Example: with a current ID of 3 and rows 1, 2 and 3, the third item is selected.
                ' If no row matches, nothing is selected, because Items.Clear has already reset
                ' the selection.
                If c.ID = currentSubStatus Then
                    SubStatus.SelectedItem = c
                End If
            Next
        Catch ex As Exception
            ' Errors are reported only in reportError debug mode; otherwise they are swallowed and
            ' the combo keeps whatever was added before the failure.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.PopulateSubStatus: System was unable to complete the operation", "ERROR IN frmCompletions.PopulateSubStatus")
        End Try
    End Sub

    ''' <summary>
    ''' Passing True makes the text boxes writable and False makes them read-only. Only the direct
    ''' children of the three containers are visited, not nested controls. Masked text boxes are
    ''' handled only in the excavator details box.
    ''' </summary>
    Private Sub EditableCompletionFields(ByVal Editable As Boolean)
        'This allows parties to edit certain pieces of information even after the request is completed
        For Each ctl As Control In frmCompletions_ExcavatorDetails.Controls
            ' The empty Then branch skips these four controls, so their ReadOnly state is never
            ' changed here.
            If ctl.Name = "ExcavatorName" Or ctl.Name = "RequesterTypeDesc" Or ctl.Name = "ExcavatorAddress" Or ctl.Name = "ExcavatorCity" Then
            Else
                Try
                    If TypeOf ctl Is TextBox Then
                        ' The conversion from Control is implicit. The per-control Try keeps one
                        ' failing control from stopping the rest of the loop.
                        Dim tb As TextBox = ctl
                        tb.ReadOnly = Not Editable
                    ElseIf TypeOf ctl Is MaskedTextBox Then
                        Dim mtb As MaskedTextBox = ctl
                        mtb.ReadOnly = Not Editable
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        For Each ctl As Control In frmCompletions_WorkDetails.Controls
            ' DispatcherRemarks is skipped so that the role-based read-only setting made in Load
            ' survives this toggle.
            If ctl.Name = "DispatcherRemarks" Then
            Else
                Try
                    If TypeOf ctl Is TextBox Then
                        Dim tb As TextBox = ctl
                        tb.ReadOnly = Not Editable
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        For Each ctl As Control In gBoxHeaderData.Controls
            ' SubRegionDesc is left out, so it keeps its current ReadOnly state whatever Editable
            ' is.
            If ctl.Name = "SubRegionDesc" Then
            Else
                Try
                    If TypeOf ctl Is TextBox Then
                        Dim tb As TextBox = ctl
                        tb.ReadOnly = Not Editable
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

    End Sub
    ''' <summary>
    ''' Counts an assignment's documents, leaving out FaxSent rows whose FileName does not match
    ''' '%.jpg'. Example: a FaxSent "a.pdf" is not counted, a FaxSent "a.jpg" is counted, and any
    ''' other type is counted whatever its file name. Returns 0 on error, which looks the same as
    ''' having no documents.
    ''' </summary>
    Private Function CountDocuments(ByVal AssignmentID As Long) As Integer
        Dim CommandString As String
        Try

            ' Under SQL three-valued logic, a FaxSent row with a NULL FileName makes the NOT(...)
            ' unknown, so that row is not counted either.
            CommandString = "Select count(DocumentID) from tbCompletions_Documents where not (DocumentTypeID = " & EnumDocumentType.FaxSent & " AND FileName NOT LIKE '%.jpg') AND AssignmentID=" & AssignmentID
            ' Locators read the count through cnn, while all other categories read it through
            ' cnnDocConnection.
            If UserCategoryID = EnumUserCategoryID.Locator Then
                Return CType(cnn.SelectScalar(CommandString, True, False), Integer)
            Else
                Return CType(cnnDocConnection.SelectScalar(CommandString, True, False), Integer)
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.CountDocuments: System was unable to complete the operation", "ERROR IN frmCompletions.CountDocuments")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' UpdateAssignment runs first, while Assignment and Primary are still set, because every
    ''' unload path below clears them. The overview forms are checked in a fixed order: dispatch,
    ''' then locator, then lead hand. Only the first one that exists is handled.
    ''' </summary>
    Private Sub frmCompletions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        UpdateAssignment()
        If Not frmDispatchOverview Is Nothing Then
            If frmDispatchOverview.exitingCompletions = False Then
                ' When this is the last completions form, whichever way the Assignment/Primary
                ' test goes, the close is cancelled and the form is hidden so it can be reused.
                ' When more than one is open, this form unregisters itself and the close goes
                ' ahead.
                If frmDispatchOverview.CountCompletionsForm <= 1 Then
                    If Not Assignment Is Nothing AndAlso Not Primary Is Nothing Then
                        e.Cancel = True
                        UnloadCompletionsForm()
                        Hide()
                    Else
                        e.Cancel = True
                        UnloadCompletionsForm()
                        Hide()
                    End If
                Else
                    UnloadCompletionsForm()
                    frmDispatchOverview.RemoveCompletionsForm(Me)
                End If
            End If
            ' This runs even after the unload calls above. On the second call Assignment is
            ' already Nothing, so the ProtectedTickets delete is skipped and only the panels are
            ' hidden again.
            UnloadCompletionsForm()

            ''''' adjust for closing frmLocate

        ElseIf Not frmLocatorOverview Is Nothing Then
            ' For locators the close is turned into a hide unless the locator overview is itself
            ' exiting.
            If frmLocatorOverview.exitingCompletions = False Then
                e.Cancel = True
                Hide()
            End If

            ''''' Adjust for closing frmLeadHand

        ElseIf Not frmLeadHand Is Nothing Then
            ' Closing the completions form also closes the lead-hand window, unless that window is
            ' already exiting.
            If frmLeadHand.exitingCompletions = False Then
                frmLeadHand.Close()
            End If
        End If

        ' This cleanup runs even when e.Cancel was set above and the form is only being hidden.
        If Not ThisUpdateThread Is Nothing Then
            ThisUpdateThread.Terminate()
            Multiview.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Items are cleared first so repeated calls don't add duplicates. LoadCompletionsForm later
    ''' relies on the item count to decide whether the completion-method group is shown.
    ''' </summary>
    Private Sub LoadClearOptions()
        Me.cbCompletionMethod.Items.Clear()
        For Each co As ClearOptions In MyClearOptions
            Me.cbCompletionMethod.Items.Add(co)
        Next
    End Sub

    ''' <summary>
    ''' Drawing is suspended for the whole setup. First Settings flags toggle controls, then the
    ''' role block adjusts them, then the sidebar and an assignment are loaded. An exception skips
    ''' every later step, but the Finally still ends the suspension.
    ''' </summary>
    Private Sub frmCompletions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SuspendUpdate.Suspend(Me)
        Try
            Me.WindowState = FormWindowState.Normal
            ' If e_TDEnabled is absent or has any value other than 0 or 1, the designer captions
            ' stay as they are.
            If Settings.ContainsKey(EnumSettings.e_TDEnabled) AndAlso Settings(EnumSettings.e_TDEnabled) = 1 Then
                tpBillingAndDrawing.Text = "Tracking and Drawing"
                Billing.catTitle = "Tracking"

            ElseIf Settings.ContainsKey(EnumSettings.e_TDEnabled) AndAlso Settings(EnumSettings.e_TDEnabled) = 0 Then
                tpBillingAndDrawing.Text = "Billing and Drawing"
                Billing.catTitle = "Billing"
            End If

            If Settings.ContainsKey(EnumSettings.e_CustomerName) AndAlso Settings(EnumSettings.e_CustomerName) = 1 Then
                RequesterTypeDesc.Visible = False
                lblCompletions_RequesterType.Visible = False
                txtCustomer.Visible = True
                lblCustomer.Visible = True
            End If

            LoadClearOptions()

            ' Most flags below act only when present and equal to 1, so an absent key leaves the
            ' designer defaults unchanged.
            If Settings.ContainsKey(EnumSettings.e_LspAPI) AndAlso Settings(EnumSettings.e_LspAPI) = 1 Then
                If Not UserCategoryID = EnumUserCategoryID.Locator Then btnSendToLSP.Visible = True
            End If

            If Settings.ContainsKey(EnumSettings.e_LspApiDetails) AndAlso Settings(EnumSettings.e_LspApiDetails) = 1 Then
                If Not UserCategoryID = EnumUserCategoryID.Locator Then Panel1.Visible = True
            End If

            If Settings.ContainsKey(EnumSettings.e_Kml) AndAlso Settings(EnumSettings.e_Kml) = 1 Then
                btnKMLMap.Visible = True
            End If

            If Settings.ContainsKey(EnumSettings.e_MGRS) AndAlso Settings(EnumSettings.e_MGRS) = 1 Then
                btnMGRS.Visible = True
            End If

            If Settings.ContainsKey(EnumSettings.e_RequesterEmailFAX) AndAlso Settings(EnumSettings.e_RequesterEmailFAX) = 1 Then
                email.ReadOnly = False
                FaxNumber.ReadOnly = False
            End If

            ' WorkerReportsProgress is set before RunWorkerAsync because it has to be enabled
            ' before the worker starts if the worker is to report progress.
            If Settings.ContainsKey(EnumSettings.e_ShowPrimaryDrawing) AndAlso Settings(EnumSettings.e_ShowPrimaryDrawing) = 1 Then
                Multiview.WorkerReportsProgress = True
                Multiview.RunWorkerAsync()
            End If


            If Settings.ContainsKey(EnumSettings.e_AcceptedBy) AndAlso Settings(EnumSettings.e_AcceptedBy) = 1 Then
                lblAcceptedBy.Visible = True
                AcceptedBy.Visible = True
            End If

            ' e_AreaVisibility takes precedence. When it is 1, e_ManagerArea is not read and
            ' txtManagerArea keeps its designer visibility.
            If Settings.ContainsKey(EnumSettings.e_AreaVisibility) AndAlso Settings(EnumSettings.e_AreaVisibility) = 1 Then
                txtAssignedArea.Visible = True

            ElseIf Settings.ContainsKey(EnumSettings.e_ManagerArea) AndAlso Settings(EnumSettings.e_ManagerArea) = 1 Then
                txtAssignedArea.Visible = True
                txtManagerArea.Visible = True

            Else    'Ex: hide_manager_area_field, hide_area_field
                txtManagerArea.Visible = False
                txtAssignedArea.Visible = False
            End If

            If Settings.ContainsKey(EnumSettings.e_VerifyUtilities) AndAlso Settings(EnumSettings.e_VerifyUtilities) = 1 Then
                cmdVerify.Visible = True
                cmdAddUtility.Visible = True
                cmdRemoveUtility.Visible = True
            End If

            ' Unlike most flags, this one hides the box only when the key is present and equals 0,
            ' so a missing key leaves the sub-status box visible.
            If Settings.ContainsKey(EnumSettings.e_SubStatusVisibility) AndAlso Settings(EnumSettings.e_SubStatusVisibility) = 0 Then
                gbSubStatus.Visible = False
            End If

            If Settings.ContainsKey(EnumSettings.e_TDLocationEntry) AndAlso Settings(EnumSettings.e_TDLocationEntry) = 1 Then
                gBoxPolygons.Visible = False
                lblTDLocateEntry_MiscellaneousDetails.Visible = True
                gbOutputRequested.Visible = True
            End If

            ' A missing key counts as off here, so the private tab is removed unless the flag is
            ' present and nonzero.
            If Not Settings.ContainsKey(EnumSettings.e_ShowPrivateTicket) OrElse Settings(EnumSettings.e_ShowPrivateTicket) = 0 Then
                Me.tcUSTAT.TabPages.Remove(Me.tpPrivate)
            End If

            If Not Settings.ContainsKey(EnumSettings.e_ShowQTR) OrElse Settings(EnumSettings.e_ShowQTR) = 0 Then
                Me.tcUSTAT.TabPages.Remove(Me.tpQTR)
            Else
                Try
                    ' When QTR is shown, controls tagged "1" are hidden and controls tagged "2"
                    ' are shown. Controls with any other tag are left alone.
                    For Each ctl As Control In gbMiscellaneousDetails.Controls
                        Select Case ctl.Tag
                            Case "1"
                                ctl.Visible = False
                            Case "2"
                                ctl.Visible = True
                        End Select
                    Next
                Catch

                End Try

            End If

            gbAutologFilters.Visible = True


            ' This sets drawing-related visibility for locators and other roles. The Select Case
            ' below can still override it; for example, dispatchers hide the drawing buttons
            ' again.
            If UserCategoryID = EnumUserCategoryID.Locator Then
                If Settings.ContainsKey(EnumSettings.e_ExcavationDate) AndAlso Settings(EnumSettings.e_ExcavationDate) = 1 Then calExcavationDate.Enabled = False

                btnPrintPDFs.Visible = False
                dgvDrawingDetails.Visible = True
                btnTakePicture.Visible = True
                If Settings.ContainsKey(EnumSettings.e_AddInternalDrawing) AndAlso Settings(EnumSettings.e_AddInternalDrawing) = 1 Then
                    Me.cmdAddInternal.Visible = True
                End If

                cmdAddAuxiliaryDrawing.Visible = True
                cmdAddBaseMap.Visible = True

                If Settings.ContainsKey(EnumSettings.e_HidePrimaryDrawing) AndAlso Settings(EnumSettings.e_HidePrimaryDrawing) = 1 Then
                    cmdAddAuxiliaryDrawing.Visible = False
                    cmdAddPrimaryDrawing.Text = "Add Drawing"
                    tabControl_Completions.TabPages.Remove(tpPrimaryDrawings)
                    tpAuxilaryDrawings.Text = "Drawing Preview"
                End If

                cmdPrintReports.Visible = True
                lblCompletions_DrawingDetails_LocateDrawings.Visible = True
                cmdRemoveDrawing.Visible = True
                gbox_TempCompletions.Visible = False
            Else
                dgvDrawingDetails.Visible = False
                cmdAddPrimaryDrawing.Visible = False
                cmdAddInternal.Visible = False
                cmdAddAuxiliaryDrawing.Visible = False
                cmdAddBaseMap.Visible = False
                cmdPrintReports.Visible = False
                lblCompletions_DrawingDetails_LocateDrawings.Visible = False
                cmdRemoveDrawing.Visible = False

                DisenablePrintingFunctions()
                gbox_TempCompletions.Visible = True

                PopulateListBoxWithEmployees(cbLocators, " UserCategoryID in (1, 4, 6) and Archived = 0 and UserID <> 0")
            End If

            ' This block runs after the Settings-driven block, so its visibility and ReadOnly
            ' choices win where both touch a control. Category 5 changes nothing.
            Select Case UserCategoryID

                Case EnumUserCategoryID.Locator  'Locator Accessibility

                    btnAddDrawingFromDocument.Visible = True
                    btnAddInternal.Visible = True
                    DispatcherRemarks.ReadOnly = True
                    CommentsToDispatch.ReadOnly = False
                    MeetLocation.ReadOnly = False

                    cmdReassignLocate.Visible = False
                    gbReassignLocates.Visible = False
                    gBox_LocatorCommands.Visible = True
                    btnSearchDrawings.Visible = True

                    ' Each load creates a new locator overview linked back to this form.
                    ' FormClosing later reads its exitingCompletions flag.
                    frmLocatorOverview = New frmLocatorOverview
                    frmLocatorOverview.SetCompletionsForm = Me
                    frmLocatorOverview.Show()

                Case EnumUserCategoryID.Lead  'Lead-hand Accessibility
                    btnAddDrawingFromDocument.Visible = False
                    btnAddInternal.Visible = False
                    DispatcherRemarks.ReadOnly = True
                    CommentsToDispatch.ReadOnly = False
                    MeetLocation.ReadOnly = True
                    cmdReassignLocate.Visible = False
                    gbReassignLocates.Visible = False
                    btnSearchDrawings.Visible = False

                    gBox_LocatorCommands.Visible = False

                    tabControl_Completions.TabPages.Remove(tpAuxilaryDrawings)
                    tabControl_Completions.TabPages.Remove(tpPrimaryDrawings)

                    frmLeadHand = New frmLeadHand
                    frmLeadHand.SetCompletionsForm = Me
                    frmLeadHand.Show()

                Case EnumUserCategoryID.Dispatcher  'Dispatcher Accessibility
                    DispatcherRemarks.ReadOnly = False
                    CommentsToDispatch.ReadOnly = False

                    ' Dispatchers register with the existing dispatch overview rather than
                    ' creating one. Its CountCompletionsForm count later decides whether closing
                    ' hides the form or really closes it.
                    frmDispatchOverview.AddCompletionsForm = Me
                    frmDispatchOverview.Show()

                    cmdReassignLocate.Visible = True
                    If Settings.ContainsKey(EnumSettings.e_UpdateCallType) AndAlso Settings(EnumSettings.e_UpdateCallType) = 1 Then
                        cmdChangeCallType.Visible = True
                    End If
                    MeetLocation.ReadOnly = False
                    gBox_LocatorCommands.Visible = False
                    tabControl_Completions.TabPages.Remove(tpAuxilaryDrawings)
                    tabControl_Completions.TabPages.Remove(tpPrimaryDrawings)
                    dgvDrawingDetails.Visible = False
                    cmdAddPrimaryDrawing.Visible = False
                    cmdAddAuxiliaryDrawing.Visible = False
                    cmdPrintReports.Visible = False
                    lblCompletions_DrawingDetails_LocateDrawings.Visible = False
                    cmdRemoveDrawing.Visible = False
                    btnSearchDrawings.Visible = False
                    btnAddDrawingFromDocument.Visible = False
                    btnAddInternal.Visible = False

                    LockTicket_L1(True)
                    LockTicket_L2_ProtectedTickets(True)

                Case EnumUserCategoryID.GarteVoLite, EnumUserCategoryID.GARTEVO   'GarteVo-Lite and GarteVo
                    DispatcherRemarks.ReadOnly = False
                    CommentsToDispatch.ReadOnly = True

                    If Settings.ContainsKey(EnumSettings.e_UpdateCallType) AndAlso Settings(EnumSettings.e_UpdateCallType) = 1 Then
                        cmdChangeCallType.Visible = True
                    End If

                    cmdReassignLocate.Visible = True
                    MeetLocation.ReadOnly = False
                    gBox_LocatorCommands.Visible = False
                    tabControl_Completions.TabPages.Remove(tpAuxilaryDrawings)
                    tabControl_Completions.TabPages.Remove(tpPrimaryDrawings)
                    dgvDrawingDetails.Visible = False
                    cmdAddPrimaryDrawing.Visible = False
                    cmdAddAuxiliaryDrawing.Visible = False
                    cmdPrintReports.Visible = False
                    lblCompletions_DrawingDetails_LocateDrawings.Visible = False
                    cmdRemoveDrawing.Visible = False
                    btnSearchDrawings.Visible = False
                    btnAddDrawingFromDocument.Visible = False
                    btnAddInternal.Visible = False

                    ' This single-line If/Else always sets btnDuplicate explicitly, so for these
                    ' roles the flag decides its visibility in both directions.
                    If Settings.ContainsKey(EnumSettings.e_AllowDuplicate) AndAlso Settings(EnumSettings.e_AllowDuplicate) = 1 Then btnDuplicate.Visible = True Else btnDuplicate.Visible = False

                Case 5  'ClearU Accessibility

            End Select

            ' The sidebar is filled before the assignment choice below, because
            ' DisplayAssignmentIfPossible picks its first row.
            LoadListViewWithRequestNumbers(0)

            'Ability to load directly to a specific ticket
            If Not StartLoadedAssignmentID = 0 And Not StartLoadedPrimaryID = 0 Then
                LoadAssignment(StartLoadedAssignmentID, StartLoadedPrimaryID)
                LoadCompletionsForm()
                UpdateDisplay()
            Else
                DisplayAssignmentIfPossible()
            End If


            calExcavationDate.BackColor = Color.Gainsboro
            calAppointmentDate.BackColor = Color.Gainsboro
            calDateCompleted.BackColor = Color.Gainsboro

            calExcavationDate.ForeColor = Color.FromArgb(0, 101, 179)

            Dim c As ComboItem

            ' The three send-to choices are added in a fixed order, and index 0, "Excavator and
            ' GIS", is the default. Nothing clears the list first, so it relies on Load running
            ' once per form instance.
            c = New ComboItem
            c.ID = EnumSentTo.ExcavatorGIS
            c.name = "Excavator and GIS"
            cbDocumentType.Items.Add(c)

            c = New ComboItem
            c.ID = EnumSentTo.GISOnly
            c.name = "GIS Only"
            cbDocumentType.Items.Add(c)

            c = New ComboItem
            c.ID = EnumSentTo.NoOne
            c.name = "No one"
            cbDocumentType.Items.Add(c)

            cbDocumentType.SelectedIndex = 0

            ' The two document buttons swap places. The first location is saved before it is
            ' overwritten.
            If Settings.ContainsKey(EnumSettings.e_SwapAddDocumentButtons) AndAlso Settings(EnumSettings.e_SwapAddDocumentButtons) = 1 Then
                Dim originalAddNonfaxDocLoc As Point = Me.btnAddNonFaxDocument.Location
                Me.btnAddNonFaxDocument.Location = cmdAddDoc.Location
                cmdAddDoc.Location = originalAddNonfaxDocLoc
            End If

            ' btnClear is hidden for everyone under e_LimitDeleteDrawing, or for locators only
            ' under e_LimitedClear. LoadCompletionsForm may also hide it when a completion method
            ' is configured.
            If ((Settings.ContainsKey(EnumSettings.e_LimitDeleteDrawing) AndAlso Settings(EnumSettings.e_LimitDeleteDrawing) = 1) Or (Settings.ContainsKey(EnumSettings.e_LimitedClear) AndAlso Settings(EnumSettings.e_LimitedClear) = 1 AndAlso UserCategoryID = EnumUserCategoryID.Locator)) Then btnClear.Visible = False
            ' Leads are excluded here, and LoadCompletionsForm hides btnNewPrivate for leads again
            ' in any case.
            If (Settings.ContainsKey(EnumSettings.e_PrivateTicketOptions) AndAlso Settings(EnumSettings.e_PrivateTicketOptions) = 1) And UserCategoryID <> EnumUserCategoryID.Lead Then btnNewPrivate.Visible = True


        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions_Load: System was unable to complete the operation", "ERROR IN frmCompletions_Load")
        Finally
            SuspendUpdate.EndSuspend(Me)
        End Try
    End Sub
    ''' <summary>
    ''' Shows a ticket when the sidebar has rows or displayNonListTicket is True, loading the first
    ''' sidebar row if no assignment is set. Otherwise non-lead, non-locator users get the form
    ''' unloaded and then hidden or closed. Returns False only when an exception is caught.
    ''' </summary>
    Public Function DisplayAssignmentIfPossible(Optional ByVal displayNonListTicket As Boolean = False) As Boolean
        Try
            If dgvNavigationSideBar.Rows.Count > 0 Or displayNonListTicket Then
                ' With displayNonListTicket True and an empty sidebar, no assignment is loaded,
                ' but the panels are still shown below.
                If Assignment Is Nothing And dgvNavigationSideBar.Rows.Count > 0 Then
                    With dgvNavigationSideBar
                        ' Cell 0 supplies the assignment ID and cell 2 the primary ID, in the same
                        ' argument order used for the start-up IDs in Load.
                        LoadAssignment(CLng(.Rows(0).Cells(0).Value), CLng(.Rows(0).Cells(2).Value))
                        UpdateDisplay()
                        dgvNavigationSideBar.Rows(0).Selected = True
                    End With
                End If

                LoadCompletionsForm()
                Me.Opacity = 100
            Else

                ' Leads and locators keep the form open and unchanged when the sidebar is empty.
                If Not UserCategoryID = EnumUserCategoryID.Lead AndAlso Not UserCategoryID = EnumUserCategoryID.Locator Then
                    If frmDispatchOverview.CountCompletionsForm <= 1 Then
                        If Not Assignment Is Nothing AndAlso Not Primary Is Nothing Then
                            UnloadCompletionsForm()
                            Me.Hide()
                        Else
                            UnloadCompletionsForm()
                            Me.Hide()
                        End If
                    Else
                        UnloadCompletionsForm()
                        frmDispatchOverview.RemoveCompletionsForm(Me)
                        ' Close raises FormClosing, which calls UpdateAssignment and
                        ' UnloadCompletionsForm again after Assignment has already been cleared
                        ' here.
                        Me.Close()
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.DisplayAssignmentIfPossible: System was unable to complete the operation", "ERROR IN frmCompletions.DisplayAssignmentIfPossible")
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reveals the ticket panels and resets to the first tab each time a ticket is shown, then
    ''' applies role-specific adjustments on top.
    ''' </summary>
    Public Sub LoadCompletionsForm()

        tabControl_Completions.Enabled = True
        tabControl_Completions.SelectedTab = tabControl_Completions.TabPages(0)
        tabControl_Completions.Visible = True
        dgvNavigationSideBar.Enabled = True
        dgvNavigationSideBar.Visible = True
        gBoxRequestNumberData.Visible = True
        gBoxHeaderData.Visible = True
        gbStartEndTimes.Visible = True
        cmdRecordTimeIn.Visible = True
        cmdRecordTimeOut.Visible = True

        If UserCategoryID = EnumUserCategoryID.Lead Then
            gbStartEndTimes.Enabled = False
            cmdMarkAsReadyForDispatch.Visible = False
            btnNewPrivate.Visible = False
        End If

        If UserCategoryID = EnumUserCategoryID.Dispatcher OrElse UserCategoryID = EnumUserCategoryID.GarteVoLite OrElse UserCategoryID = EnumUserCategoryID.GARTEVO Then
            gbReassignLocates.Visible = True
            gBox_LocatorCommands.Visible = False
            cmdRecordTimeIn.Visible = False
            cmdRecordTimeOut.Visible = False
            If Not UserCategoryID = EnumUserCategoryID.Locator Then
                ' The start/end times box moves into gBoxPrimary and takes the spot of the hidden
                ' locator command box. Adding it to a new Controls collection takes it out of its
                ' previous parent.
                gBoxPrimary.Controls.Add(gbStartEndTimes)
                gbStartEndTimes.Location = New Point(gBox_LocatorCommands.Location.X, gBox_LocatorCommands.Location.Y)

            End If
        End If

        ' When e_ClearMethod is set, the completion-method combo replaces btnClear only if
        ' LoadClearOptions found options. With no options the group is hidden and btnClear is left
        ' as it was.
        If Settings.ContainsKey(EnumSettings.e_ClearMethod) AndAlso Settings(EnumSettings.e_ClearMethod) = 1 Then
            If cbCompletionMethod.Items.Count > 0 Then
                gbCompletionMethod.Visible = True
                cbCompletionMethod.SelectedIndex = 0
                btnClear.Visible = False
            Else
                gbCompletionMethod.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Reverses LoadCompletionsForm and clears the ticket state. The delete must run before
    ''' Assignment is set to Nothing because it reads AssignmentID. Calling this again is harmless,
    ''' because later calls skip the delete.
    ''' </summary>
    Public Sub UnloadCompletionsForm()

        ' Removes this user's ProtectedTickets row for the assignment, but only for non-locators,
        ' the same users whose load path calls the LockTicket methods.
        If Not Assignment Is Nothing AndAlso UserCategoryID <> EnumUserCategoryID.Locator Then cnn.ExecuteNonQuery("Delete from ProtectedTickets where UserID=" & UserID & " and AssignmentID=" & Assignment.GetFieldValue("AssignmentID"))

        tabControl_Completions.Visible = False
        dgvNavigationSideBar.Visible = False
        gBoxRequestNumberData.Visible = False
        gBoxHeaderData.Visible = False
        gbReassignLocates.Visible = False
        gbStartEndTimes.Visible = False
        gbCompletionMethod.Visible = False

        Assignment = Nothing
        Primary = Nothing
        BlankTicket = True
    End Sub

End Class
