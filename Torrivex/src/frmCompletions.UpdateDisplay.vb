' Refreshes every part of the completions form from the current Assignment and Primary objects,
' the Settings dictionary and the user's category. The work runs in a fixed order: role-based
' panel and command switches first, then the date and meet controls inside their own Try so a bad
' date only reports an error, then group boxes filled through DisplayContentsToGroupBox and their
' date text reformatted. Primary-dependent grids, database lookups for area, customer and
' appointment names, and the sidebar selection follow. Ticket locking by status and ownership
' comes last, with the Dispatcher lock applied after it. SetNumberFont restyles the phone fields
' without disposing fonts shared with other controls.
Imports VelviDex

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every step finishes; any exception that reaches the outer Catch makes
    ''' it return False, and the error is shown only when the debug mode is reportError, so callers
    ''' may see nothing but the False.
    ''' </summary>
    Public Function UpdateDisplay() As Boolean
        'PURPOSE:       UPDATES THE GRAPHICAL DISPLAY OF THE FORM WITH DATA FROM THE ASSIGNMENT OBJECT
        Try
            If Settings.ContainsKey(EnumSettings.e_LspApiDetails) Then
                ' A missing e_LspApiDetails key behaves like a value other than 1, so the email panels are left
                ' as they were.
                If Settings(EnumSettings.e_LspApiDetails) = 1 AndAlso UserCategoryID <> EnumUserCategoryID.Locator Then
                    ' For non-locators with the setting at 1, the panel for the existing address
                    ' is shown, the old-address option is selected and the new fax/email box is
                    ' emptied, so text typed before this refresh is not kept.
                    Panel2.Visible = False
                    Panel1.Visible = True
                    rbOldEmail.Checked = True
                    tbNewFaxOrEmail.Text = ""
                End If
            End If

            If UserCategoryID = EnumUserCategoryID.Locator Then
                ' The sub-status value is converted to Integer so it can be looked up in
                ' OverrideLocatorUploadSubStatusIDs.
                Dim tempSubstatusID As Integer = Assignment.GetFieldValue("SubStatusID")
                ' A locator may change the sub-status unless the ticket's current sub-status is in
                ' the override list; for example, if the list holds 5 and the ticket's SubStatusID
                ' is 5, the SubStatus control is disabled.
                If OverrideLocatorUploadSubStatusIDs.Contains(tempSubstatusID) = False Then
                    SubStatus.Enabled = True
                Else : SubStatus.Enabled = False
                End If
            End If

            If Assignment IsNot Nothing Then
                ' Command functions are enabled only for GarteVoLite, Dispatcher and GARTEVO
                ' users, and only when the ticket's CurrentLocatorID equals the logged-in UserID;
                ' a Dispatcher viewing a ticket held by someone else gets DisableCommandFunctions.
                If (UserCategoryID = EnumUserCategoryID.GarteVoLite Or UserCategoryID = EnumUserCategoryID.Dispatcher Or UserCategoryID = EnumUserCategoryID.GARTEVO) And Assignment.GetFieldValue("CurrentLocatorID") = UserID Then EnableCommandFunctions() Else DisableCommandFunctions()
            End If

            ' Printing functions are switched on for Locator users only; every other category has
            ' them switched off.
            If UserCategoryID = EnumUserCategoryID.Locator Then EnablePrintingFunctions() Else DisenablePrintingFunctions()

            'Always update the pending completion
            calDateCompleted.SelectedDate = (Now())

            'DATES - they now use different components 
            'Dates Controls are on Sheet

            Try
                ' The nested Try keeps conversion errors from the stored dates inside this
                ' section: the error is reported, and the rest of the display is still filled.
                Dim dtEntryDate As Date
                dtEntryDate = Assignment.GetFieldValue("EntryDate")

                ' An empty ExcavationDate hides the calendar rather than converting an empty
                ' string to a Date, which would throw.
                If Assignment.GetFieldValue("ExcavationDate") = "" Then
                    calExcavationDate.Visible = False
                Else
                    Dim dtExcavationDate As Date = Assignment.GetFieldValue("ExcavationDate")
                    calExcavationDate.Visible = True
                    calExcavationDate.SelectedDate = Date.Parse(dtExcavationDate)
                End If

                ' Exactly one set of appointment buttons is visible: Add when no appointment is
                ' stored, Change and Cancel when one is.
                If Assignment.GetFieldValue("AppointmentDate") = "" Then
                    cmdAddAppointment.Visible = True
                    cmdChangeAppointment.Visible = False
                    cmdCancelAppointment.Visible = False
                    calAppointmentDate.Visible = False
                Else
                    Dim dtAppointmentDate As Date = Assignment.GetFieldValue("AppointmentDate")
                    calAppointmentDate.Visible = True
                    calAppointmentDate.SelectedDate = Date.Parse(dtAppointmentDate)
                    cmdAddAppointment.Visible = False
                    cmdChangeAppointment.Visible = True
                    cmdCancelAppointment.Visible = True
                End If

                'Check if a meet has been requested
                Dim doesExtentOfWorkIndicateMeet As Integer = 0
                If Assignment.GetFieldValue("ExtentOfWork") <> "" Then
                    ' InStr with vbTextCompare is a case-insensitive substring search, so "Meet on
                    ' site" or "MEETING" in ExtentOfWork both count as a request.
                    If InStr(Assignment.GetFieldValue("ExtentOfWork"), "meet", vbTextCompare) > 0 Then doesExtentOfWorkIndicateMeet = 1
                End If

                Dim isSiteMeetRequirementChecked As Integer = 0
                ' The field is converted with CBool, and both meet flags are kept as 0 or 1
                ' integers.
                If CBool(Assignment.GetFieldValue("bSiteMeetRequired")) Then isSiteMeetRequirementChecked = 1

                ' Or on the two integers is a bitwise Or; with values of 0 or 1 the result is
                ' nonzero when either flag is 1, which VB treats as True.
                If doesExtentOfWorkIndicateMeet Or isSiteMeetRequirementChecked Then
                    lbMeetIsRequested.Text = "It appears a meet has been requested"
                    lbMeetIsRequested.ForeColor = Color.DarkGreen
                    lbMeetIsRequested.Visible = True
                Else

                    ' In this branch a Locator gets the "no meet" text and colour, but Visible is
                    ' not set, so the label keeps the visibility it already had; other users have
                    ' the label hidden.
                    If UserCategoryID = EnumUserCategoryID.Locator Then
                        lbMeetIsRequested.Text = "There is no meet"
                        lbMeetIsRequested.ForeColor = Color.DarkRed
                    Else
                        lbMeetIsRequested.Visible = False
                    End If
                End If

            Catch ex As Exception
                ' The error is reported here and execution carries on with the documents count and
                ' group boxes below.
                CodeConstructionTools.ReportError(ex, "Error updating the display with the date information.  The database date values  may be corrupt or invalid.", "ERROR DISPLAYING DATES")
            End Try

            'SUPPLEMENTAL DOCUMENTS _____________________________________________________
            Dim count As Integer = CountDocuments(Assignment.GetFieldValue("AssignmentID"))
            ' The tab caption carries the document count, e.g. three documents give "Documentation
            ' (3)"; zero leaves the plain caption.
            If count > 0 Then tpSupplementalDocuments.Text = "Documentation (" & count & ")" Else tpSupplementalDocuments.Text = "Documentation"

            'Populate each group box with fields using routine in assignment class
            Assignment.DisplayContentsToGroupBox(gBoxAssignmentData)
            Assignment.DisplayContentsToGroupBox(gBoxHeaderData)

            ' With StartHouseNumber 120, EndHouseNumber 130 and LocateAddress "Main St" the box
            ' reads "120-130 Main St"; with no end number it reads "120 Main St".
            If Assignment.GetFieldValue("EndHouseNumber") = String.Empty Then
                txtFullAddress.Text = Assignment.GetFieldValue("StartHouseNumber") & " " & Assignment.GetFieldValue("LocateAddress")
            Else
                txtFullAddress.Text = Assignment.GetFieldValue("StartHouseNumber") & "-" & Assignment.GetFieldValue("EndHouseNumber") & " " & Assignment.GetFieldValue("LocateAddress")
            End If

            ' gBoxRequestNumberData is filled again from Primary further down whenever Primary
            ' exists.
            Assignment.DisplayContentsToGroupBox(gBoxRequestNumberData)
            PopulateSubStatus()

            ' A missing e_TDLocationEntry key is handled the same as a value other than 1.
            If Settings.ContainsKey(EnumSettings.e_TDLocationEntry) Then  'Special case
                ' A value of 1 sends the contents to lblTDLocateEntry_MiscellaneousDetails instead
                ' of gBoxPolygons.
                If Settings(EnumSettings.e_TDLocationEntry) = 1 Then
                    Assignment.DisplayContentsToGroupBox(lblTDLocateEntry_MiscellaneousDetails)
                Else
                    Assignment.DisplayContentsToGroupBox(gBoxPolygons)
                End If
            Else
                Assignment.DisplayContentsToGroupBox(gBoxPolygons)
            End If

            'Ensure the groupbox is refreshed 
            Assignment.DisplayContentsToGroupBox(gbMiscellaneousDetails)

            Assignment.DisplayContentsToGroupBox(gbReassignLocates)
            Assignment.DisplayContentsToGroupBox(gbAcceptance)
            Assignment.DisplayContentsToGroupBox(tpPrivate)

            ' These text boxes are rewritten after the group boxes above have been filled; any
            ' text IsDate accepts becomes "dd-MMM-yyyy h:mm tt" (day, three-letter month, year,
            ' 12-hour time with AM/PM), and text that is not a date is left as it is.
            If CallDate.Text <> String.Empty Then
                If IsDate(CallDate.Text) Then Dim dt As Date = CDate(CallDate.Text) : CallDate.Text = Format(dt, "dd-MMM-yyyy h:mm tt")
            End If

            If EntryDate.Text <> String.Empty Then
                If IsDate(EntryDate.Text) Then Dim dt As Date = CDate(EntryDate.Text) : EntryDate.Text = Format(dt, "dd-MMM-yyyy h:mm tt")
            End If

            If TransmitDate.Text <> String.Empty Then
                If IsDate(TransmitDate.Text) Then Dim dt As Date = CDate(TransmitDate.Text) : TransmitDate.Text = Format(dt, "dd-MMM-yyyy h:mm tt")
            End If

            If ExcavationDate.Text <> String.Empty Then
                ' Excavation dates drop the time part and use "dd-MMM-yyyy" only.
                If IsDate(ExcavationDate.Text) Then Dim dt As Date = CDate(ExcavationDate.Text) : ExcavationDate.Text = Format(dt, "dd-MMM-yyyy")
            End If

            If OriginalExcavationDate.Text <> String.Empty Then
                If IsDate(OriginalExcavationDate.Text) Then Dim dt As Date = CDate(OriginalExcavationDate.Text) : OriginalExcavationDate.Text = Format(dt, "dd-MMM-yyyy")
            End If

            If AppointmentDate.Text <> String.Empty Then
                If IsDate(AppointmentDate.Text) Then Dim dt As Date = CDate(AppointmentDate.Text) : AppointmentDate.Text = Format(dt, "dd-MMM-yyyy h:mm tt")
            End If

            'Populate each groupbox with fields using routine in primary class
            If Primary IsNot Nothing Then

                ' A DBNull or empty DateCompleted skips the assignment, so calDateCompleted keeps
                ' the current time set earlier in this method.
                If Not IsDBNull(Primary.GetFieldValue("DateCompleted")) Then
                    If Primary.GetFieldValue("DateCompleted") = String.Empty Then
                    Else
                        calDateCompleted.SelectedDate = Primary.GetFieldValue("DateCompleted")
                    End If
                End If

                ' When no completing locator is stored (DBNull, empty or 0), the combo preselects
                ' the logged-in user; otherwise it selects the entry whose ID equals the stored
                ' CompletingLocatorID, and if no entry matches the selection is left unchanged.
                If IsDBNull(Primary.GetFieldValue("CompletingLocatorID")) OrElse Primary.GetFieldValue("CompletingLocatorID") = "" OrElse Primary.GetFieldValue("CompletingLocatorID") = 0 Then
                    For Each item As ComboItem In cbLocators.Items
                        If item.ID = UserID Then
                            cbLocators.SelectedItem = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item As ComboItem In cbLocators.Items
                        If item.ID = Primary.GetFieldValue("CompletingLocatorID") Then
                            cbLocators.SelectedItem = item
                        End If
                    Next
                End If

                Primary.DisplayContentsToGroupBox(gBoxPrimary)
                Primary.DisplayContentsToGroupBox(gBoxRequestNumberData)
                Primary.DisplayContentsToGroupBox(gbAdditionalInformation)
                Primary.DisplayContentsToGroupBox(gbStartEndTimes)

                ' The populating flags are raised before each grid is set up and filled and
                ' lowered afterwards; the common-details flag stays raised while the
                ' primary-details grid is built and is lowered only after dgvCommonDetails is
                ' filled.
                isDgvCommonDetailsPopulating = True
                SetupDetailDataGrid(dgvCommonDetails, Primary.getCommonDetailsCatList, Primary.getCommonDetailsSubCatList)
                ' The primary-details grid is built only when AdditionalDetailsType is 2 or 3; for
                ' any other value it is left as it was.
                If AdditionalDetailsType = 2 OrElse AdditionalDetailsType = 3 Then
                    isDgvPrimaryDetailsPopulating = True
                    SetupDetailDataGrid(dgvPrimaryDetails, Primary.getPrimaryDetailsCatList, Primary.getPrimaryDetailsSubCatList)
                    PopulateDetailDataGrid(dgvPrimaryDetails, Primary.primaryDetailsCollection)
                    isDgvPrimaryDetailsPopulating = False
                End If

                PopulateDetailDataGrid(dgvCommonDetails, Primary.commonDetailsCollection)
                isDgvCommonDetailsPopulating = False

                If UserCategoryID = EnumUserCategoryID.Locator Then 'Drawings
                    ' The drawings grid is rebuilt for Locator users only, using the category
                    ' lists from AssignmentDrawings and the rows from Primary.
                    SetupDetailDataGrid(dgvDrawingDetails, AssignmentDrawings.getCatList, AssignmentDrawings.getSubCatList)
                    PopulateDetailDataGrid(dgvDrawingDetails, Primary.assignmentDrawingCollection)
                End If

                'AUXILARY INFORMATION
                isDgvAuxiliaryDetailsPopulating = True
                SetupDetailDataGrid(dgvAuxiliaryDetails, Primary.getBillingCatList, Primary.getBillingSubCatList)
                ' Each auxiliary detail's billing rows are added to the same grid in turn; details
                ' flagged isInvoiced are passed True as the extra argument.
                For Each detail As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
                    If detail.GetFieldValue("isInvoiced") Then
                        PopulateDetailDataGrid(dgvAuxiliaryDetails, detail.billingCollection, True)
                    Else : PopulateDetailDataGrid(dgvAuxiliaryDetails, detail.billingCollection)
                    End If
                Next
                isDgvAuxiliaryDetailsPopulating = False

                If UserCategoryID = EnumUserCategoryID.Locator Then RefreshDrawingFormColors()

                If Not UserCategoryID = EnumUserCategoryID.Locator Then
                    UpdateAssignedUserInformation()
                End If

                ' The area is found by matching MapReference against DispatchNNX.NNX, with single
                ' quotes doubled for the SQL literal, e.g. O'Neil becomes O''Neil.
                If Settings.ContainsKey(EnumSettings.e_AreaVisibility) AndAlso Settings(EnumSettings.e_AreaVisibility) = 1 AndAlso UserCategoryID <> EnumUserCategoryID.Locator Then
                    Dim tempsql = "SELECT AreaNameShort from DispatchAreas JOIN DispatchNNX USING(AreaID) WHERE NNX='" & MapReference.Text.Replace("'", "''") & "'"
                    txtAssignedArea.Text = cnn.SelectScalar(tempsql, True, False)
                End If

                'Populate Assigned Area Field with the value from DispatchAreas, that is indicated by AreaID from the the que ticket record 
                If Settings.ContainsKey(EnumSettings.e_ManagerArea) AndAlso Settings(EnumSettings.e_ManagerArea) = 1 AndAlso UserCategoryID <> EnumUserCategoryID.Locator Then

                    Dim tempAreaIDfromtheQuetable As Integer = Assignment.GetFieldValue("AreaID")
                    ' An AreaID of 0 clears both area boxes; a nonzero AreaID with no matching row
                    ' leaves them unchanged. When the area-visibility setting is also on, this
                    ' lookup overwrites txtAssignedArea.
                    If tempAreaIDfromtheQuetable <> 0 Then
                        Dim tempsqlToGetDispatchAreaInformation = "SELECT AreaNameShort,ManagerAreaName from DispatchAreas inner join DispatchManagerAreas using(ManagerAreaID) where AreaID=" & tempAreaIDfromtheQuetable
                        Dim temptableOfDispatchAreaInformation As DataTable = cnn.SelectTable(tempsqlToGetDispatchAreaInformation, True, False)
                        If temptableOfDispatchAreaInformation.Rows.Count > 0 Then
                            Dim temprowWithDispatchAreaDatafromDB As DataRow = temptableOfDispatchAreaInformation.Rows(0)
                            txtAssignedArea.Text = temprowWithDispatchAreaDatafromDB("AreaNameShort")
                            txtManagerArea.Text = temprowWithDispatchAreaDatafromDB("ManagerAreaName")
                        End If
                    Else      'no areaId present in que for this ticket
                        txtAssignedArea.Text = ""
                        txtManagerArea.Text = ""
                    End If

                End If

                ' UpdateOf shows a hand cursor only when it has text and the user is not a
                ' Locator.
                If UpdateOf.Text = "" OrElse UserCategoryID = EnumUserCategoryID.Locator Then
                    UpdateOf.Cursor = Cursors.IBeam
                Else
                    UpdateOf.Cursor = Cursors.Hand
                End If
                ' The three phone fields share one rule: for non-locators a non-empty number is
                ' styled as a link (hand cursor, bold underline, HotTrack colour); otherwise it is
                ' plain bold text with an I-beam cursor.
                If PhoneNumber.Text <> String.Empty AndAlso (UserCategoryID <> EnumUserCategoryID.Locator) Then
                    PhoneNumber.Cursor = Cursors.Hand
                    SetNumberFont(PhoneNumber, FontStyle.Underline Or FontStyle.Bold)
                    PhoneNumber.ForeColor = SystemColors.HotTrack
                Else
                    PhoneNumber.Cursor = Cursors.IBeam
                    SetNumberFont(PhoneNumber, FontStyle.Bold)
                    PhoneNumber.ForeColor = SystemColors.WindowText
                End If
                If AlternativeNumber.Text <> String.Empty AndAlso (UserCategoryID <> EnumUserCategoryID.Locator) Then
                    AlternativeNumber.Cursor = Cursors.Hand
                    SetNumberFont(AlternativeNumber, FontStyle.Underline Or FontStyle.Bold)
                    AlternativeNumber.ForeColor = SystemColors.HotTrack
                Else
                    AlternativeNumber.Cursor = Cursors.IBeam
                    SetNumberFont(AlternativeNumber, FontStyle.Bold)
                    AlternativeNumber.ForeColor = SystemColors.WindowText
                End If
                If CellNumber.Text <> String.Empty AndAlso (UserCategoryID <> EnumUserCategoryID.Locator) Then
                    CellNumber.Cursor = Cursors.Hand
                    SetNumberFont(CellNumber, FontStyle.Underline Or FontStyle.Bold)
                    CellNumber.ForeColor = SystemColors.HotTrack
                Else
                    CellNumber.Cursor = Cursors.IBeam
                    SetNumberFont(CellNumber, FontStyle.Bold)
                    CellNumber.ForeColor = SystemColors.WindowText
                End If
            End If

            ' Only the auxiliary and primary drawing tabs are redrawn here, and only when one of
            ' them is the selected tab.
            Dim selectedTab As String = tabControl_Completions.SelectedTab.Name
            If selectedTab = "tpAuxilaryDrawings" Then
                RefreshAuxilarySheetTab(True)
            ElseIf selectedTab = "tpPrimaryDrawings" Then
                'Primary drawing refresh
                RefreshPrimarySheetTab(DrawingType.Line)
            End If

            If Settings.ContainsKey(EnumSettings.e_CustomerName) AndAlso Settings(EnumSettings.e_CustomerName) = 1 Then

                Dim tempCustomeriDOnAssignment As String = Assignment.GetFieldValue("CustomerID")
                ' CustomerID is converted with CLng before being added to the query; a value CLng
                ' cannot convert throws to the outer Catch, and the method returns False.
                Dim tempSQLtoGetOperatorNameFromId As String = "Select ExcavatorName from tbAdmin_Excavators where ExcavatorID=" & CLng(tempCustomeriDOnAssignment)
                txtCustomer.Text = cnn.SelectScalar(tempSQLtoGetOperatorNameFromId, True, False)

            End If

            'now rewrite UStatMemo / QTR_LSD

            If Assignment.GetFieldValue("UStatMemo") <> String.Empty Then
                Dim fullList As String = Assignment.GetFieldValue("UStatMemo")

                ' The memo is split on both "~~" and "," with empty pieces dropped, so "A~~B,C" is
                ' shown as A, B and C on separate lines.
                Dim memoArray() As String = fullList.Split({"~~", ","}, StringSplitOptions.RemoveEmptyEntries)

                txtUStatMemo.Clear()
                For Each item As String In memoArray
                    If item = String.Empty Then Continue For

                    txtUStatMemo.Text &= item & vbCrLf
                Next
            Else : txtUStatMemo.Text = String.Empty
            End If

            ' The QTR box is emptied first so it stays blank when QTR_LSD is empty.
            If Settings.ContainsKey(EnumSettings.e_ShowQTR) AndAlso Settings(EnumSettings.e_ShowQTR) = 1 Then

                tbQTR.Text = ""
                If Assignment.GetFieldValue("QTR_LSD") <> String.Empty Then
                    tbQTR.Text = Assignment.GetFieldValue("QTR_LSD")
                End If

            End If

            ' Only the first sidebar row whose column 0 equals the AssignmentID and column 2
            ' equals the PrimaryID is selected; without a Primary nothing is selected.
            dgvNavigationSideBar.ClearSelection()
            If Primary IsNot Nothing Then
                For Each row As DataGridViewRow In dgvNavigationSideBar.Rows
                    If row.Cells(0).Value = Assignment.GetFieldValue("AssignmentID") AndAlso row.Cells(2).Value = Primary.GetFieldValue("PrimaryID") Then row.Selected = True : Exit For
                Next
            End If

            ' AppointmentArea holds a user ID; empty or "0" clears the description. SQLite
            ' connections build the name with || instead of CONCAT, giving "LastName FirstName".
            If AppointmentArea.Text <> String.Empty And AppointmentArea.Text <> "0" Then
                Dim concatenate As String = "CONCAT(tbLogin_Users.LastName, ' ', tbLogin_Users.FirstName)"
                If TypeOf cnn Is VelviDex.SQLiteDB Then concatenate = "tbLogin_Users.LastName || ' ' || tbLogin_Users.FirstName"
                AppointmentAreaDesc.Text = cnn.SelectScalar("Select " & concatenate & " from tbLogin_Users Where UserID =" & CLng(AppointmentArea.Text), True, False)
            Else
                AppointmentAreaDesc.Text = ""
            End If

            Dim statusID As Integer = Assignment.GetFieldValue("LocateStatusID")
            ' For these statuses the first lock level is always on; a ticket owner also gets the
            ' office-completion button enabled and the protected fields unlocked.
            Select Case statusID
                Case 18, 19, 20, 28 'Office Completion Ongoing, RTU Complete, Upload Rejected, Office Completion Rejected
                    'LOCK ASSIGNMENT TAB
                    LockTicket_L1(True)

                    If TicketOwnership Then
                        cmdOfficeCompletionOngoing.Enabled = True
                        LockTicket_L2_ProtectedTickets(False)
                    Else
                        LockTicket_L2_ProtectedTickets(True)
                    End If

                Case Else
                    ' For every other status the ticket is fully unlocked for its owner or for any
                    ' Locator, and fully locked for everyone else.
                    If TicketOwnership Or UserCategoryID = EnumUserCategoryID.Locator Then
                        LockTicket_L1(False)
                        LockTicket_L2_ProtectedTickets(False)

                    Else
                        LockTicket_L1(True)
                        LockTicket_L2_ProtectedTickets(True)
                    End If

            End Select

            'Preview Drawing
            pbPreview.Image = Nothing

            ' Completion fields become editable only when setting 36 is 1, the user is GarteVoLite
            ' or GARTEVO, and CallTypeID is 9; in every other case they are made read-only.
            If Settings.ContainsKey(36) AndAlso Settings(36) = 1 AndAlso (UserCategoryID = EnumUserCategoryID.GarteVoLite Or UserCategoryID = EnumUserCategoryID.GARTEVO) AndAlso Assignment.GetFieldValue("CallTypeID") = 9 Then
                'enable editing of completion page for Quality Assurance Completions
                EditableCompletionFields(True)
            Else : EditableCompletionFields(False)
            End If

            ' This runs after the status-based locking, so a Dispatcher always ends with both lock
            ' levels on, whatever the status or ownership.
            If UserCategoryID = EnumUserCategoryID.Dispatcher Then
                LockTicket_L1(True)
                LockTicket_L2_ProtectedTickets(True)
            End If

            Return True
        Catch ex As Exception
            ' REPORT ERROR
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "frmCompletions.UpdateDisplay: System was unable to complete the operation", "ERROR IN frmCompletions.UpdateDisplay")
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Replaces the control's font with the same family and size in the given style.
    ''' </summary>
    Private Sub SetNumberFont(ByVal ctl As Control, ByVal style As FontStyle)
        Dim oldFont As Font = ctl.Font
        ' Returning early when the style already matches avoids creating a new Font on every
        ' refresh.
        If oldFont.Style = style Then Return
        ctl.Font = New Font(oldFont.FontFamily, oldFont.Size, style)
        ' The old font is disposed only when it is neither Control.DefaultFont nor the parent's
        ' font, because a control with no font of its own returns those shared objects, and
        ' disposing them would affect other controls using them.
        If oldFont IsNot Control.DefaultFont AndAlso (ctl.Parent Is Nothing OrElse oldFont IsNot ctl.Parent.Font) Then oldFont.Dispose()
    End Sub

End Class
