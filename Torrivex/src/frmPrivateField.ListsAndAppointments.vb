' Fills the private locate entry form's combo boxes, writes billing and detail rows, manages the
' appointment, and handles customer selection and saving. Customer, region and subregion lists are
' read from admin tables through the shared cnn connection and stored as ComboItem objects that
' carry an ID and a display name. Choosing an excavator loads its contact fields and selects the
' matching customer. Choosing a region reloads the subregions. The appointment is set through a
' modal meet scheduler, and its result decides which calendar and buttons are shown. Every method
' catches its own exceptions and reports them only when the debug mode is reportError.
Imports VelviDex
Imports VelviDex.CodeConstructionTools
Imports System.Drawing.Drawing2D


Partial Friend Class frmPrivateField
    Inherits System.Windows.Forms.Form
    Implements iPrivateForm

    ''' <summary>
    ''' Inserts an auxiliary detail row for the primary record and utility, with bFieldAdded set to
    ''' 1. It then creates billing records for the new row's key. Last, it adds one primary-detail
    ''' row for each detail field of the utility's type. On any exception the error is reported in
    ''' debug mode and always shown in a critical message box.
    ''' </summary>
    Public Sub AddAuxilaryDetail(ByVal PrimaryID As Long, ByVal utilityID As Integer)
        Try

            Dim strSQL As String = String.Empty
            strSQL = "insert into tbCompletions_AuxiliaryDetails (PrimaryID,UtilityID,bFieldAdded) values (" & _
                PrimaryID & "," & utilityID & ",1)"

            ' The key returned for the new auxiliary row is what the billing records are attached
            ' to, so this insert has to come before the billing call.
            Dim RecordID As Long = cnn.InsertWithNewKey(strSQL)

            modUpload_AddNewAuxilaryBillingRecords(RecordID, utilityID, True)

            ' The joins map the utility to its UtilityType, the type to its detail categories, and
            ' each category to its fields. The result has one row per applicable field. For
            ' example, a type with two categories of three fields each gives six rows and six
            ' inserts.
            Dim strSelect As String = "SELECT tbAdmin_Utilities.UtilityID, tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID " & _
            " FROM tbAdmin_Utilities INNER JOIN tbAdmin_PrimaryDetailsCategories ON tbAdmin_Utilities.UtilityType = " & _
            "tbAdmin_PrimaryDetailsCategories.UtilityType INNER JOIN tbAdmin_PrimaryDetailFields ON " & _
            "tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID = tbAdmin_PrimaryDetailFields.PrimaryDetailCategoryID " & _
            "WHERE tbAdmin_Utilities.UtilityID= " & utilityID

            Dim dt As DataTable = cnn.SelectTable(strSelect, True, False)
            For Each row As DataRow In dt.Rows
                Dim insertSQL As String = String.Empty

                ' Locator users get FieldValue 0 and bFieldAdded 1. Other users omit FieldValue,
                ' which leaves it at the column's default, and get bFieldAdded 0.
                If UserCategoryID = EnumUserCategoryID.Locator Then
                    ' for utility manager additions default to billable.
                    insertSQL = "insert into tbCompletions_PrimaryDetails (PrimaryID,PrimaryDetailsFieldID,FieldValue,bFieldAdded) values (" & _
                                  PrimaryID & "," & row("PrimaryDetailsFieldID") & ",0,1)" ' PRIVATE LOCATE
                Else
                    insertSQL = "insert into tbCompletions_PrimaryDetails (PrimaryID,PrimaryDetailsFieldID,bFieldAdded) values (" & _
                                 PrimaryID & "," & row("PrimaryDetailsFieldID") & ",0)" ' PRIVATE LOCATE
                End If

                cnn.ExecuteNonQuery(insertSQL)
            Next

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.SetupDetailDataGrid: System was unable to complete the operation", "ERROR IN frmCompletions.SetupDetailDataGrid")
            End If

            MsgBox("Error adding a new locate drawing the locate. Addition is not successful" & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR ADDING DRAWING")
        End Try

    End Sub
    ''' <summary>
    ''' Follows AssignmentID to PrimaryID to AuxiliaryDetailID, then sets that detail's billing rows
    ''' by category. The category 10 row becomes 1 when chkPrePaid is checked. The category 8 row
    ''' becomes 1 when radBillingFlat is checked. The category 9 row receives the parsed amount.
    ''' Nothing is ever set back to 0, so an unchecked box leaves the stored value as it was.
    ''' </summary>
    Private Sub SaveBilling(ByVal AssignmentID As Long)
        ' The assignment must already have a primary record and an auxiliary detail, because each
        ' lookup feeds the next query.
        Dim PrimaryID As Long = CType(cnn.SelectScalar("Select PrimaryID from tbCompletions_Primary where AssignmentID=" & AssignmentID, True, False), Long)
        Dim AuxiliaryDetailID As Long = CType(cnn.SelectScalar("Select AuxiliaryDetailID from tbCompletions_AuxiliaryDetails where PrimaryID=" & PrimaryID, True, False), Long)

        If chkPrePaid.Checked Then cnn.ExecuteNonQuery("Update tbCompletions_Billing set FieldValue=1 where AuxiliaryDetailID=" & AuxiliaryDetailID & " and UtilityBillingCatID=10")

        If radBillingFlat.Checked Then cnn.ExecuteNonQuery("Update tbCompletions_Billing set FieldValue=1 where AuxiliaryDetailID=" & AuxiliaryDetailID & " and UtilityBillingCatID=8")

        If txtBillingAmount.Text <> String.Empty Then
            Dim BillingAmount As Double
            ' The value is parsed with the current culture but written with the invariant culture,
            ' so the SQL always uses a dot. For example, "12,5" typed under a comma-decimal
            ' culture is written as 12.5. Text that does not parse is skipped without a message.
            If Double.TryParse(txtBillingAmount.Text, BillingAmount) Then cnn.ExecuteNonQuery("Update tbCompletions_Billing set FieldValue=" & BillingAmount.ToString(Globalization.CultureInfo.InvariantCulture) & " where AuxiliaryDetailID=" & AuxiliaryDetailID & " and UtilityBillingCatID=9")
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds both customer combo boxes from the excavator table. The same ComboItem instances
    ''' are added to both lists, so their order and IDs line up.
    ''' </summary>
    Public Function UpdateCustomerSelectionList() As Boolean Implements iPrivateForm.UpdateCustomerSelectionList
        Try
            Me.cbExcavatorID.Items.Clear()
            Me.cbCustomerID.Items.Clear()


            Dim strSQL As String = " SELECT *  FROM tbAdmin_Excavators order by ExcavatorName"
            ' With the manual-entry radio button checked, only excavators with isManuallyEntered =
            ' 1 are listed; otherwise all of them are. Either way they are sorted by name.
            If Me.radbtnManEtryCustomers.Checked = True Then
                strSQL = " SELECT *  FROM tbAdmin_Excavators where isManuallyEntered = 1 order by ExcavatorName"
            End If


            Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)

            For Each row As DataRow In dt.Rows
                Dim NItem As ComboItem = New ComboItem()
                NItem.ID = (row("ExcavatorID"))
                ' The display text is "ExcavatorName - ContactName".
                ' iPrivateForm_SelectNewCustomer matches on this combined text, not on the name
                ' alone.
                NItem.name = row("ExcavatorName") & " - " & row("ContactName")

                Me.cbCustomerID.Items.Add(NItem)
                Me.cbExcavatorID.Items.Add(NItem)

            Next

            Return False
        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "UpdateSelectionList: The system was unable to access the local database" & vbCrLf & _
                "and is unable to start up. Please contact your " & vbCrLf & _
                "support administrator for assistance", "ERROR IN UpdateSelectionList")
            End If

            Return False
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Clears the text of every TextBox and unchecks every CheckBox in the group box, and calls
    ''' itself for each nested GroupBox. Matching is on the exact type name, so subclasses of these
    ''' controls, and controls inside other containers such as Panels, are not touched. Returns
    ''' True, or False when an exception is caught.
    ''' </summary>
    Private Function ClearAllTextboxesAndCheckboxes(ByVal gb As GroupBox) As Boolean
        '*************************************************************************
        'DESCRIPTION:   Recusive function to clear all the form's text fields
        '
        '************************************************************************

        Try

            'Define intial control Type
            Dim thisControl As Control
            Dim thisTextControl As TextBox
            Dim thischeckBoxControl As CheckBox

            'Run through every control on this form

            For Each thisControl In gb.Controls
            Dim strControlType As String = thisControl.GetType.FullName

            'If it is a textbox Clear it.
            Select Case strControlType
                Case "System.Windows.Forms.TextBox"
                thisTextControl = thisControl
                thisTextControl.Text = ""
                Case "System.Windows.Forms.CheckBox"
                thischeckBoxControl = thisControl
                thischeckBoxControl.Checked = False
                Case "System.Windows.Forms.GroupBox"
                ClearAllTextboxesAndCheckboxes(thisControl)
            End Select

        Next
        Return True
        Catch ex As Exception

        If GetDebugMode() = DebugModeTypes.reportError Then
            ReportError(ex, "frmPrivateEntry.ClearAllTextboxesAndCheckboxes: System was unable to complete the operation", "ERROR IN frmPrivateEntry.ClearAllTextboxesAndCheckboxes")
        End If

        Return False
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Asks for confirmation and disposes the form only on OK. Cancel leaves the entry open and
    ''' unchanged.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Try
            Dim userResponse As MsgBoxResult = MsgBox("Are you sure you want to exit without saving?" & vbCrLf _
                 & "This will cancel the entry.", MsgBoxStyle.OkCancel, "PLEASE CONFIRM CANCELLATION")

            If userResponse = MsgBoxResult.Ok Then
                Dispose()
            End If
        Catch ex As Exception

        If GetDebugMode() = DebugModeTypes.reportError Then
            ReportError(ex, "frmPrivateEntry.cmdExit_Click: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cmdExit_Click")
        End If

        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Reloads cbSubRegion with the given region's subregions, ordered by description. The combo
    ''' text is blanked first, so a region with no subregions leaves an empty, unselected combo.
    ''' </summary>
    Private Sub PopulateSubRegion(ByVal RegionID As Integer)
        ' first search the drop down list for the sub regions that match the menus.. please note here that the region or street
        ' number or name was passed into this sub from the predefined / predefined selection list

        Try
            'Try to clear the LocateRegion text field
            Me.cbSubRegion.Text = ""

            'Try to clear the items in the region selection ComboBox
            'if any are defined.
            Me.cbSubRegion.Items.Clear()

            'Define the Region ComboBox SQL Check String
            Dim strCheckForExistingRecordSQL As String = " SELECT *  FROM tbAdmin_SubRegionsList WHERE RegionID = " & RegionID & " order by SubRegionDesc;"

            Dim dt As DataTable = cnn.SelectTable(strCheckForExistingRecordSQL, True, False)

            For Each row As DataRow In dt.Rows
                Dim NItem As ComboItem = New ComboItem()
                NItem.ID = (row("SubRegionID"))
                NItem.name = row("SubRegionDesc").ToString().Trim()
                Me.cbSubRegion.Items.Add(NItem)
            Next

            ' Setting SelectedIndex raises cbSubRegion's SelectedIndexChanged event, so any
            ' handler attached to it runs at this point.
            If dt.Rows.Count <> 0 Then Me.cbSubRegion.SelectedIndex = 0

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateRegion: The system was unable to access the local database" & vbCrLf & _
                "and is unable to start up. Please contact your " & vbCrLf & _
                "support administrator for assistance", "ERROR IN UpdateSelectionList")
            End If

            Exit Sub
        End Try
    End Sub

    ''' <summary>The locator (UserID) the meet scheduler gave; saved as AppointmentArea.</summary>
    Private MeetAreaID As Integer = 0

    ''' <summary>
    ''' Opens the meet scheduler modally. It is seeded with the current appointment date, or
    ''' DateTime's default when the text box is empty, and with UserID as the area. On cancel, only
    ''' the calendar is set back from the text box. Otherwise the meet location, MeetAreaID and the
    ''' date are copied back, and the controls switch to the appointment or no-appointment layout.
    ''' Returns False only when an exception is caught.
    ''' </summary>
    Private Function LaunchMeetSchedule() As Boolean
        Dim frmMeet As frmMeetScheduler = Nothing
        Try
            frmMeet = New frmMeetScheduler

            ' DateTime.Parse reads the text with the current culture. Text it cannot read throws,
            ' goes to the catch, and the method returns False.
            frmMeet.AppointmentDate = If(Me.AppointmentDate.Text = "", New DateTime(), DateTime.Parse(Me.AppointmentDate.Text))

            frmMeet.AppointmentArea = UserID

            frmMeet.ShowDialog()

            If frmMeet.Cancelled = True Then
                If Me.AppointmentDate.Text <> "" Then Me.calAppointmentDate.SelectedDate = DateTime.Parse(Me.AppointmentDate.Text)
            Else
                ' Comparing with Nothing in VB compares with the type's default value, so for a
                ' numeric area a value of 0 leaves MeetLocation unchanged. MeetAreaID is still
                ' assigned on the next line.
                If frmMeet.AppointmentArea <> Nothing Then Me.MeetLocation.Text = frmMeet.AppointmentAreaDesc
                MeetAreaID = frmMeet.AppointmentArea

                ' A date equal to DateTime's default counts as no appointment. The calendar and
                ' the Change and Cancel buttons are hidden, and only Add is shown.
                If frmMeet.AppointmentDate <> Nothing Then
                    Me.AppointmentDate.Text = frmMeet.AppointmentDate

                    Me.calAppointmentDate.Visible = True
                    Me.calAppointmentDate.SelectedDate = frmMeet.AppointmentDate
                    Me.cmdCancelAppointment.Visible = True
                    Me.cmdChangeAppointment.Visible = True
                    Me.cmdAddAppointment.Visible = False
                Else
                    Me.calAppointmentDate.Visible = False
                    Me.AppointmentDate.Text = ""
                    Me.cmdCancelAppointment.Visible = False
                    Me.cmdChangeAppointment.Visible = False
                    Me.cmdAddAppointment.Visible = True
                End If
            End If


            frmMeet.Dispose()

            Return True
        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " : System was unable to complete the operation", "ERROR IN ")
            End If

            Return False
        Finally
            ' Runs on every path, including after an exception, so the scheduler form is always
            ' disposed.
            If frmMeet IsNot Nothing Then frmMeet.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Add and Change both open the same scheduler. Which buttons are shown afterwards depends on
    ''' the scheduler's result, not on which button was clicked.
    ''' </summary>
    Private Sub cmdAddAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAppointment.Click
        LaunchMeetSchedule()
    End Sub
    Private Sub cmdChangeAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeAppointment.Click
        LaunchMeetSchedule()
    End Sub
    ''' <summary>
    ''' Clears the appointment without opening the scheduler and restores the no-appointment layout
    ''' used in LaunchMeetSchedule. MeetAreaID and MeetLocation keep their values.
    ''' </summary>
    Private Sub cmdCancelAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelAppointment.Click
        Me.AppointmentDate.Text = ""
        Me.calAppointmentDate.Visible = False

        Me.cmdChangeAppointment.Visible = False
        Me.cmdCancelAppointment.Visible = False
        Me.cmdAddAppointment.Visible = True

    End Sub
    ''' <summary>
    ''' Validation runs first. Any error text is listed to the user, and the method returns before
    ''' anything is saved. A successful SaveNewAssignment disposes the form; a failed one keeps it
    ''' open so the user can retry.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            'set up the variables to store the input values from the text boxes on the form and valididate them
            Dim ValidationErrors As String = ValidatePrivateLocateForm()

            If Not String.IsNullOrEmpty(ValidationErrors) Then
                Dim userResponse As MsgBoxResult = MsgBox("Please correct the following error(s) " & vbCrLf & vbCrLf & ValidationErrors, MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim IsValidSave As Boolean = False

            ' Attempt to save the new assignment, store the results of the validator
            IsValidSave = SaveNewAssignment()

            If IsValidSave = True Then     'if save is successful then
                Dispose()
            Else
                MsgBox("There was an unexpected error in saving the new entry.  Please " & vbCrLf & _
                       "try again, or contact your support personel for assistance.", MsgBoxStyle.Exclamation, "ERROR IN SAVING ENTRY")
            End If

            ' Runs whether or not the save succeeded, and after the form has already been disposed
            ' on success. It touches only _LocatorOverviewForm.
            If UserCategoryID = EnumUserCategoryID.Locator Then _LocatorOverviewForm.RefreshAfterNewPrivate()
        Catch ex As Exception

        If GetDebugMode() = DebugModeTypes.reportError Then
            ReportError(ex, "frmPrivateEntry.cmdSave_Click: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cmdSave_Click")
        End If

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Selects the customer that matches the chosen excavator and loads the excavator's phone, fax,
    ''' email and contact into the fields. It also clears AlternateContact and, unless the form is
    ''' loading, copies the display name into WorkDoneFor. A missing excavator row throws an
    ''' IOException into the catch, so every field keeps its earlier value.
    ''' </summary>
    Private Sub cbExcavatorID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbExcavatorID.SelectedIndexChanged
        ' sets the value of the customer info to the top panel
        ' and more importantly sets the value of the combo box on the right which chooses the customer for the record
        Try
            Dim selectedCoRecord As New ComboItem()
            selectedCoRecord = CType(cbExcavatorID.SelectedItem, ComboItem)

            ' we have created the combobox itself ; the new comboitem in the dataoled in the selected box such that we can 
            ' make the box pull up the corresponding customer ID/ companyname based upon the value added here
            Dim IterationSearcher As Long = 0

            ' Scans cbCustomerID for the item with the same ID and selects it by position. At the
            ' moment of the match, the counter holds the position of the item being examined.
            For Each row As ComboItem In cbCustomerID.Items
                If selectedCoRecord.ID = row.ID Then
                    cbCustomerID.SelectedIndex = IterationSearcher
                    IterationSearcher = IterationSearcher + 1
                End If
                IterationSearcher = IterationSearcher + 1
            Next


            Dim ExcavatorID As String = selectedCoRecord.ID

            Dim strCheckForExistingRecordSQL As String = "SELECT tbAdmin_Excavators.ExcavatorName, tbAdmin_Excavators.ExcavatorAddress, " & _
              "tbAdmin_Excavators.ExcavatorCity, tbAdmin_Excavators.ExcavatorPostalCode, tbAdmin_Excavators.Province, " & _
              "tbAdmin_Excavators.PhoneNumber, tbAdmin_Excavators.PhoneExtension, tbAdmin_Excavators.PhoneNumber2, " & _
              "tbAdmin_Excavators.Phone2Extension, tbAdmin_Excavators.FaxNumber, tbAdmin_Excavators.Email, tbAdmin_Excavators.WebSite, " & _
              "tbAdmin_Excavators.ContactName " & _
          "FROM tbAdmin_Excavators " & _
          "WHERE tbAdmin_Excavators.ExcavatorID=" & ExcavatorID

            Dim dt As DataTable = cnn.SelectTable(strCheckForExistingRecordSQL, True, False)

            If dt.Rows.Count <> 0 Then
                ' Each nullable column is mapped to an empty string, so DBNull never reaches a
                ' Text property.
                If IsDBNull(dt.Rows(0)("PhoneNumber")) Then Me.PhoneNumber.Text = String.Empty Else Me.PhoneNumber.Text = dt.Rows(0)("PhoneNumber")
                If IsDBNull(dt.Rows(0)("PhoneExtension")) Then Me.PhoneExtension.Text = String.Empty Else Me.PhoneExtension.Text = dt.Rows(0)("PhoneExtension")
                If IsDBNull(dt.Rows(0)("PhoneNumber2")) Then Me.PhoneNumber2.Text = String.Empty Else Me.PhoneNumber2.Text = dt.Rows(0)("PhoneNumber2")
                If IsDBNull(dt.Rows(0)("Phone2Extension")) Then Me.Phone2Extension.Text = String.Empty Else Me.Phone2Extension.Text = dt.Rows(0)("Phone2Extension")
                If IsDBNull(dt.Rows(0)("FaxNumber")) Then Me.FaxNumber.Text = String.Empty Else Me.FaxNumber.Text = dt.Rows(0)("FaxNumber")
                If IsDBNull(dt.Rows(0)("Email")) Then Me.Email.Text = String.Empty Else Me.Email.Text = CType(dt.Rows(0)("Email"), String)
                If IsDBNull(dt.Rows(0)("ContactName")) Then Me.CallerName.Text = String.Empty Else Me.CallerName.Text = dt.Rows(0)("ContactName")
                Me.AlternateContact.Text = String.Empty
            Else
                Throw New System.IO.IOException
            End If

            ' While formIsLoading is true, WorkDoneFor keeps whatever value it already holds.
            If formIsLoading = False Then Me.WorkDoneFor.Text = selectedCoRecord.name

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmPrivateEntry.cbExcavatorID_SelectedIndexChanged: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cbExcavatorID_SelectedIndexChanged")
            End If

        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Opens the customer manager modally, with this form passed as its PrivateLocate, and disposes
    ''' it once it closes.
    ''' </summary>
    Private Sub cmdCustomerManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomerManager.Click
        Try

            Dim frmCustomers As frmCustomers = Nothing
            If frmCustomers Is Nothing Then
                frmCustomers = New frmCustomers
                frmCustomers.PrivateLocate = Me
            End If

            frmCustomers.ShowDialog()
            frmCustomers.Dispose()

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmPrivateEntry.cmdCustomerManager_Click: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cmdCustomerManager_Click")
            End If

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Reloads the subregions whenever the region changes. The item's ID goes through CInt, so a
    ''' non-numeric ID throws and is reported.
    ''' </summary>
    Private Sub LocateRegionName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRegion.SelectedIndexChanged
        Try
            Dim selectedItem As New ComboItem()
            selectedItem = CType(Me.cbRegion.SelectedItem, ComboItem)
            Dim RegionID As String = selectedItem.ID

            PopulateSubRegion(CInt(RegionID))
        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmPrivateEntry.LocateRegionName_SelectedIndexChanged: System was unable to complete the operation", "ERROR IN frmPrivateEntry.LocateRegionName_SelectedIndexChanged")
            End If

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is attached to an event elsewhere. Apart from
    ''' that, it mirrors cmdCustomerManager_Click with the region manager.
    ''' </summary>
    Private Sub cmdRegionManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim frmRegionManager As frmLocateRegionManager = Nothing
            If frmRegionManager Is Nothing Then
                frmRegionManager = New frmLocateRegionManager
                frmRegionManager.PrivateLocate = Me
            End If

            frmRegionManager.ShowDialog()
            frmRegionManager.Dispose()

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmPrivateEntry.cmdRegionManager_Click: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cmdCustomerManager_Click")
            End If

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Only repaints cbSubRegion. Its items are reloaded by PopulateRegion and PopulateSubRegion,
    ''' not here.
    ''' </summary>
    Public Sub RefreshLocateRegionList() Implements iPrivateForm.RefreshLocateRegionList
        Me.cbSubRegion.Refresh()
    End Sub
    ''' <summary>
    ''' Only repaints the two customer combos. UpdateCustomerSelectionList is what reloads their
    ''' items.
    ''' </summary>
    Public Sub RefreshCustomerList() Implements iPrivateForm.RefreshCustomerList
        Me.cbExcavatorID.Refresh()
        Me.cbCustomerID.Refresh()
    End Sub
    ''' <summary>
    ''' Doubles single quotes for SQL string literals, so it's becomes it''s, and turns a double
    ''' quote into backslash-quote, so a"b becomes a\"b. On an exception, such as a Nothing input,
    ''' it returns the input unchanged.
    ''' </summary>
    Private Function CleanString(ByVal input As String) As String

        Try

            Dim CleanedString As String = String.Empty
            CleanedString = input

            CleanedString = CleanedString.Replace("'", "''")
            CleanedString = CleanedString.Replace("""", "\""")
            Return CleanedString
        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmPrivateEntry.CleanString: System was unable to complete the operation", "ERROR IN frmPrivateEntry.CleanString")
            End If

            Return input

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Has no Handles clause. The SelectedDateChanged handlers below do the same copy of the
    ''' calendar date into the text box.
    ''' </summary>
    Private Sub calCallDate_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
        Me.CallDate.Text = Me.calCallDate.SelectedDate
    End Sub
    Private Sub calExcavationDate_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
        Me.ExcavationDate.Text = Me.calExcavationDate.SelectedDate
    End Sub
    ''' <summary>
    ''' Takes no parameters, which VB allows for an event handler. The date is turned into text with
    ''' the current culture.
    ''' </summary>
    Private Sub calExcavationDate_SelectedDateChanged() Handles calExcavationDate.SelectedDateChanged
        Me.ExcavationDate.Text = Me.calExcavationDate.SelectedDate
    End Sub
    Private Sub calCallDate_SelectedDateChanged() Handles calCallDate.SelectedDateChanged
        Me.CallDate.Text = Me.calCallDate.SelectedDate
    End Sub
    ''' <summary>
    ''' Fills cbRegion sorted by description and selects the first entry. That selection raises
    ''' SelectedIndexChanged, which makes LocateRegionName_SelectedIndexChanged load the subregions
    ''' of that first region.
    ''' </summary>
    Public Sub PopulateRegion() Implements iPrivateForm.PopulateRegion
        Try

            'Try to clear the items in the region selection ComboBox
            'if any are defined.
            Me.cbRegion.Items.Clear()

            'Define the Region ComboBox SQL Check String
            Dim strCheckForExistingRecordSQL As String = " SELECT *  FROM tbAdmin_RegionList order by RegionDesc"

            Dim dt As DataTable = cnn.SelectTable(strCheckForExistingRecordSQL, True, False)

            For Each row As DataRow In dt.Rows
                Dim NItem As ComboItem = New ComboItem()
                NItem.ID = (row("RegionID"))
                NItem.name = row("RegionDesc").ToString().Trim()
                Me.cbRegion.Items.Add(NItem)
            Next

            If dt.Rows.Count <> 0 Then Me.cbRegion.SelectedIndex = 0


        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmPrivateEntry.PopulateRegion: The system was unable to access the local database" & vbCrLf & _
                "and is unable to start up. Please contact your " & vbCrLf & _
                "support administrator for assistance", "ERROR IN UpdateSelectionList")
            End If

            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' When the box is empty, a click puts the caret at position 0, so typing starts there rather
    ''' than where the mouse landed.
    ''' </summary>
    Private Sub PhoneNumber_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhoneNumber.MouseClick
        If Me.PhoneNumber.Text = String.Empty Then Me.PhoneNumber.Select(0, 0)
    End Sub
    Private Sub PhoneNumber2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PhoneNumber2.MouseClick
        If Me.PhoneNumber2.Text = String.Empty Then Me.PhoneNumber2.Select(0, 0)
    End Sub
    Private Sub FaxNumber_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FaxNumber.MouseClick
        If Me.FaxNumber.Text = String.Empty Then Me.FaxNumber.Select(0, 0)
    End Sub
    ''' <summary>
    ''' Selects the excavator whose display text exactly equals NewCustomer, so the caller must pass
    ''' "name - contact". If several items match, the last one stays selected; if none match, the
    ''' selection is unchanged.
    ''' </summary>
    Private Sub iPrivateForm_SelectNewCustomer(ByVal NewCustomer As String) Implements iPrivateForm.SelectNewCustomer
        For Each iCompany As ComboItem In cbExcavatorID.Items
            If iCompany.name = NewCustomer Then
                Me.cbExcavatorID.SelectedItem = iCompany
            End If
        Next
    End Sub


    ''' <summary>
    ''' Shows a wait cursor while the list reloads. UpdateCustomerSelectionList reads
    ''' radbtnManEtryCustomers itself to choose the filter.
    ''' </summary>
    Private Sub radbtnAllCustomers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radbtnAllCustomers.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        UpdateCustomerSelectionList()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub radbtnManEtryCustomers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radbtnManEtryCustomers.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        UpdateCustomerSelectionList()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnClearUpdateOf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearUpdateOf.Click
        UpdateOf = String.Empty


    End Sub
End Class
