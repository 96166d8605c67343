' Runs the load and input checks for a private locate entry form. On load, `frmPrivateEntry_Load`
' sets which group boxes are visible from the form type and from numbered settings, clears the
' entry controls, and writes default dates and combo lists. When an `Assignment` exists, it copies
' that record's fields into the controls and selects combo items by matching ID.
' `ValidatePrivateLocateForm` gathers every problem into one message, where an empty result means
' the input passed, and `prepInputs` joins the alternate phone parts into `AlternateNumber`.
' `formIsLoading` stays True for the whole load.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text
Imports VelviDex
Imports System.Text.RegularExpressions
Partial Friend Class frmPrivateEntryEVBENOR
    Inherits System.Windows.Forms.Form
    Implements iPrivateForm

    ''' <summary>
    ''' The setter writes both the backing field and `txtUpdateOF`, but the getter reads only the
    ''' field, so text typed straight into the box is not returned here.
    ''' </summary>
    Public Property UpdateOf() As String
        Get
            Return _UpdateOf
        End Get
        Set(ByVal value As String)
            _UpdateOf = value
            txtUpdateOF.Text = value
        End Set
    End Property

    Private Sub frmPrivateEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        formIsLoading = True
        ' Case 1 keeps the designer's visibility, 2 shows the miscellaneous details and 3 shows
        ' the locate type box.
        Select Case PrivatesFormType
            Case 1
            Case 2
                gbMiscellaneousDetails.Visible = True
            Case 3
                gbLocateType.Visible = True
        End Select
        ' Clearing runs before any defaults or `Assignment` values are written, so it cannot wipe
        ' those later values.
        ClearAllTextboxesAndCheckboxes(gbEntryContents)
        calCallDate.SelectedDate = Now
        ' The excavation date defaults to seven days after the call date, so a call on the 3rd
        ' gives the 10th.
        calExcavationDate.SelectedDate = DateAdd(DateInterval.Day, 7, Now)
        ExcavationDate.Text = calExcavationDate.SelectedDate
        calAppointmentDate.SelectedDate = Now
        calAppointmentDate.Visible = False
        CallDate.Text = Now
        cmdCancelAppointment.Visible = False
        cmdChangeAppointment.Visible = False
        cmdAddAppointment.Visible = True
        UpdateCustomerSelectionList()
        If Settings.ContainsKey(82) AndAlso Settings.Item(82) = 1 Then
            cbCustomerID.Visible = True
            lblPrivateEntry_InvoiceTo.Visible = True
        End If
        ' This check runs after the Select Case, so it hides `gbLocateType` even when form type 3
        ' has just shown it.
        If Settings.ContainsKey(SettingsType.PrivateLocateJobTypeByButton) AndAlso Settings.Item(SettingsType.PrivateLocateJobTypeByButton) = 1 Then
            UtilityGroupBox.Visible = False
            gbServicesRequested.Visible = True
            gbOutputRequested.Visible = True
            gbBilling.Visible = False
            gbLocateType.Visible = False
        End If
        If Settings.ContainsKey(84) AndAlso Settings.Item(84) = 1 Then
            JobNum.Visible = True
            lblJob.Visible = True
            lblMileage.Visible = True
            txtMileage.Visible = True
            lblMetro.Visible = True
            IxnolixNum.Visible = True
            lblCostCode.Visible = True
            CostCodeNum.Visible = True
        End If

        ' The territory list only offers areas that have at least one row in `DispatchNNX`.
        If Settings.ContainsKey(SettingsType.PrivateMapReferenceSource) AndAlso Settings.Item(SettingsType.PrivateMapReferenceSource) = 1 Then
            gbTerritory.Visible = True
            PopulateListBox(cbTerritory, "DispatchAreas", _
                            "AreaID", "AreaNameShort", " AreaID in (Select AreaID from DispatchNNX)", "", True)
            If Assignment IsNot Nothing Then
                curNNX = Assignment.GetFieldValue("MapReference")
                Try
                    ' Single quotes in the map reference are doubled before it is joined into the
                    ' SQL text. If no row matches, `Rows(0)` throws and the Catch leaves the
                    ' territory unselected, which validation then reports.
                    Dim query As String = "SELECT * FROM DispatchNNX INNER JOIN DispatchAreas USING (AreaID) " & _
                        "WHERE NNX = '" & Replace(curNNX, "'", "''") & "'"
                    Dim dt As DataTable = CType(cnn.SelectTable(query, True, False), DataTable)
                    Dim Area As String = dt.Rows(0).Item("AreaNameShort")
                    'Select the area in the territory drop down menu
                    For Each item As ComboItem In cbTerritory.Items
                        ' The loop does not exit on a match, so if two items share a name the last
                        ' one stays selected.
                        If Area.Equals(item.name) Then
                            cbTerritory.SelectedItem = item
                        End If
                    Next
                Catch ex As Exception
                    ' Outside the `reportError` debug mode the exception is dropped silently.
                    If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                        CodeConstructionTools.ReportError(ex, "frmPrivateEntry.frmPrivateEntry_Load: System was unable to complete the operation", "ERROR IN frmPrivateEntry.frmPrivateEntry_Load")
                    End If
                End Try
            End If
        End If
        PopulateRegion()
        cmdCustomerManager.Visible = True
        If Not IsNothing(Assignment) Then
            Dim ExcavatorItem As New ComboItem
            ExcavatorItem.ID = Assignment.GetFieldValue("ExcavatorID")
            ExcavatorItem.name = Assignment.GetFieldValue("ExcavatorName")
            Dim index As Long = 0
            ' Items are matched by ID only, and the running index is what gets selected. If no ID
            ' matches, `SelectedIndex` keeps its current value.
            For Each ExcavatorItemFromID As ComboItem In cbExcavatorID.Items
                If ExcavatorItem.ID = ExcavatorItemFromID.ID Then
                    cbExcavatorID.SelectedIndex = index
                    Exit For
                End If
                index += 1
            Next
            Dim passedRegionID As Integer
            Dim Regions As Long = 0
            passedRegionID = Assignment.GetFieldValue("RegionID")
            ' The region and municipality lists use the same ID-to-index walk as the excavator
            ' list.
            For Each itm As ComboItem In cbRegion.Items
                If passedRegionID = itm.ID Then
                    cbRegion.SelectedIndex = Regions
                    Exit For
                End If
                Regions += 1
            Next
            Dim ilocate As New ComboItem
            ilocate.ID = Assignment.GetFieldValue("SubRegionID")
            ilocate.name = Assignment.GetFieldValue("LocateSubRegionName")
            Dim lndex As Long = 0
            For Each itmlocate As ComboItem In cbSubRegion.Items
                If ilocate.ID = itmlocate.ID Then
                    cbSubRegion.SelectedIndex = lndex
                    Exit For
                End If
                lndex += 1
            Next
            ' `CDate` is outside any Try, so an excavation date that cannot be converted ends the
            ' load with an exception.
            calExcavationDate.SelectedDate = CDate(Assignment.GetFieldValue("ExcavationDate"))
            ' The names cross here: the `StreetName` box gets the `LocateAddress` field, and the
            ' `LocateAddress` box gets `StartHouseNumber`.
            StreetName.Text = Assignment.GetFieldValue("LocateAddress")
            LocateAddress.Text = Assignment.GetFieldValue("StartHouseNumber")
            Typeofwork.Text = Assignment.GetFieldValue("TypeOfWork")
            ExtentOfWork.Text = Assignment.GetFieldValue("ExtentOfWork")
            WorkDoneFor.Text = Assignment.GetFieldValue("WorkDoneFor")
            Remarks.Text = Assignment.GetFieldValue("Remarks")
            ' Each stored flag goes through `CBool`, so it must convert to a Boolean or the load
            ' throws.
            bPublicProperty.Checked = CBool(Assignment.GetFieldValue("bPublicProperty"))
            bPrivateProperty.Checked = CBool(Assignment.GetFieldValue("bPrivateProperty"))
            bPreMarked.Checked = CBool(Assignment.GetFieldValue("bPreMarked"))
            bMachineDig.Checked = CBool(Assignment.GetFieldValue("bMachineDig"))
            bHandDig.Checked = CBool(Assignment.GetFieldValue("bHandDig"))
            bMarkandFax.Checked = CBool(Assignment.GetFieldValue("bMarkandFax"))
            bDirectionalDrilling.Checked = CBool(Assignment.GetFieldValue("bDirectionalDrilling"))
            bAreaNotMarked.Checked = CBool(Assignment.GetFieldValue("bAreaNotMarked"))
            CallerName.Text = Assignment.GetFieldValue("CallerName")
            PhoneNumber.Text = Assignment.GetFieldValue("PhoneNumber")
            FaxNumber.Text = Assignment.GetFieldValue("FaxNumber")
            Email.Text = Assignment.GetFieldValue("email")

            PhoneExtension.Text = Assignment.GetFieldValue("PhoneExtension")
            AlternateContact.Text = Assignment.GetFieldValue("AlternateContact")
            ' The stored alternative number goes into `PhoneNumber2` whole. It is not split on the
            ' "x" that `prepInputs` inserts.
            PhoneNumber2.Text = (Assignment.GetFieldValue("AlternativeNumber"))
            LocateSubDivision.Text = Assignment.GetFieldValue("LocateSubDivision")
            FaxNumber.Text = Assignment.GetFieldValue("FaxNumber")
        End If

        ' Only utilities with `Archived=0` are listed.
        Dim Query2 As String = " SELECT tbAdmin_Utilities.UtilityID, tbAdmin_Utilities.UtilityName" & _
            " FROM tbAdmin_Utilities where Archived=0"
        Dim dt2 As DataTable = CType(cnn.SelectTable(Query2, True, False), DataTable)
        UtilityComboBox.Items.Clear()
        ' `Sorted` is set before the adds, so each item is placed in order of its displayed text
        ' as it is inserted.
        UtilityComboBox.Sorted = True

        For Each myrow As DataRow In dt2.Rows
            Dim rCmbItem As New ComboItem
            rCmbItem.ID = myrow.Item("UtilityID")
            rCmbItem.name = myrow.Item("UtilityName")
            UtilityComboBox.Items.Add(rCmbItem)

        Next
        ' `FindStringExact` returns -1 when no item reads exactly "Private", which leaves nothing
        ' selected.
        UtilityComboBox.SelectedIndex = UtilityComboBox.FindStringExact("Private")

        formIsLoading = False
        formIsLoading = False
    End Sub
    ''' <summary>
    ''' Returns the box's `Checked` state unchanged.
    ''' </summary>
    Function ConvertCheckBoxToTF(ByVal checkBox As CheckBox) As Boolean
        If checkBox.Checked = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Every failed check is appended, so one call reports all problems at once. The caller treats
    ''' an empty string as valid input.
    ''' </summary>
    Private Function ValidatePrivateLocateForm() As String
        Dim strErr As New StringBuilder()

        ' A territory is required only when the map reference setting is 1, which matches when the
        ' territory box is shown.
        If Settings.ContainsKey(SettingsType.PrivateMapReferenceSource) AndAlso Settings.Item(SettingsType.PrivateMapReferenceSource) = 1 Then
            If IsNothing(cbTerritory.SelectedItem) Then
                strErr.Append("A Territory must be selected" & vbCrLf)
            End If
        End If

        If IsNothing(cbExcavatorID.SelectedItem) Then
            strErr.Append("Invalid Customer Details" & vbCrLf)
        End If
        If IsNothing(cbRegion.SelectedItem) Then
            strErr.Append("Invalid Region Details" & vbCrLf)
        End If
        If IsNothing(cbSubRegion.SelectedItem) Then
            strErr.Append("Invalid Locate Municipality Details" & vbCrLf)
        End If
        If IsNothing(cbCustomerID.SelectedItem) Then
            strErr.Append("Invalid Invoice Details" & vbCrLf)
        End If

        If String.IsNullOrEmpty(CallDate.Text.Trim()) Then
            strErr.Append("Invalid Call Date" & vbCrLf)
        End If

        ' A blank phone field passes. Otherwise spaces are stripped before `IsNumeric`, so "555
        ' 1234" passes while "555-1234" fails.
        If Not String.IsNullOrEmpty(PhoneNumber.Text.Trim()) And Not IsNumeric(PhoneNumber.Text.Replace(" ", "")) Then
            strErr.Append("Invalid Phone Number" & vbCrLf)
        End If
        If Not String.IsNullOrEmpty(PhoneExtension.Text.Trim()) And Not IsNumeric(PhoneExtension.Text.Replace(" ", "")) Then
            strErr.Append("Invalid Phone Extention" & vbCrLf)
        End If
        If Not String.IsNullOrEmpty(PhoneNumber2.Text.Trim()) And Not IsNumeric(PhoneNumber2.Text.Replace(" ", "")) Then
            strErr.Append("Invalid Field Number" & vbCrLf)
        End If
        If Not String.IsNullOrEmpty(Phone2Extension.Text.Trim()) And Not IsNumeric(Phone2Extension.Text.Replace(" ", "")) Then
            strErr.Append("Invalid Field Number Extention" & vbCrLf)
        End If

        If Not String.IsNullOrEmpty(FaxNumber.Text.Trim()) And Not IsNumeric(FaxNumber.Text.Replace(" ", "")) Then
            strErr.Append("Invalid Fax Number" & vbCrLf)
        End If


        'Check Billing Amount
        If txtBillingAmount.Text = String.Empty Then
            ' An empty amount is allowed only when the variable billing option is checked.
            If radBillingVar.Checked = False Then
                strErr.Append("Billing Amount must not be empty")
            End If
        Else
            If Not IsNumeric(txtBillingAmount.Text) Then
                strErr.Append("Billing Amount must be a number")
            Else
                ' A valid amount is written back in `CDbl` form, so "012.50" becomes "12.5".
                ' Validation therefore changes the textbox as a side effect.
                txtBillingAmount.Text = CDbl(txtBillingAmount.Text)
            End If
        End If

        ' Check legth of request number

        If Not Regex.IsMatch(ManualRequestNumber.Text, "^[0-9]+$") And ManualRequestNumber.Text <> "" Then
            ' An empty request number passes, and any other value must be digits only.
            strErr.Append("The request number must only include numbers" & vbCrLf)
        End If

        ' Length is checked separately from the digit test, so a 20-character value with letters
        ' gets both messages, and 19 digits gets only this one.
        If ManualRequestNumber.Text.Length > 18 Then
            strErr.Append("The request number must be 18 digits or less" & vbCrLf)
        End If

        Return strErr.ToString()
    End Function

    ''' <summary>
    ''' Spaces are removed from both parts first. Number "555 1234" with extension "22" gives
    ''' "5551234x22", a number alone is kept as is, an extension alone is stored by itself, and two
    ''' empty fields give an empty string.
    ''' </summary>
    Private Sub prepInputs()
        If (Not String.IsNullOrEmpty(PhoneNumber2.Text.Replace(" ", "")) And _
            Not String.IsNullOrEmpty(Phone2Extension.Text.Replace(" ", ""))) Then
            AlternateNumber = PhoneNumber2.Text.Replace(" ", "") + "x" + Phone2Extension.Text.Replace(" ", "")
        ElseIf (Not String.IsNullOrEmpty(PhoneNumber2.Text.Replace(" ", ""))) Then
            AlternateNumber = PhoneNumber2.Text.Replace(" ", "")
        ElseIf (Not String.IsNullOrEmpty(Phone2Extension.Text.Replace(" ", ""))) Then
            AlternateNumber = Phone2Extension.Text.Replace(" ", "")
        Else
            AlternateNumber = String.Empty
        End If

    End Sub

End Class
