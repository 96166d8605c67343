Option Explicit On
Imports Microsoft.VisualBasic
Imports VelviDex
Imports System.Text


Partial Friend Class frmPrivateField
    Inherits System.Windows.Forms.Form
    Implements iPrivateForm
    Public Property UpdateOf() As String
        Get
            Return _UpdateOf
        End Get
        Set(value As String)
            _UpdateOf = value
            txtUpdateOF.Text = value
        End Set
    End Property
    Public Property LocatorOverviewForm() As frmLocatorOverview
        Get
            Return _LocatorOverviewForm
        End Get
        Set(value As frmLocatorOverview)
            _LocatorOverviewForm=value
        End Set
    End Property

	Private Sub frmPrivateEntry_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
		Dim utilityList as ComboItem
        Dim dt as DataTable


		Me.formIsLoading = true
		Select Case PrivatesFormType
		Case 1
		Case 2
			gbMiscellaneousDetails.Visible = True
		Case 3
			gbLocateType.Visible=True
		End Select
		ClearAllTextboxesAndCheckboxes(Me.gbEntryContents)
		calCallDate.SelectedDate = Now
		calExcavationDate.SelectedDate = DateAdd(DateInterval.Day, 7, Now)
		ExcavationDate.Text = CStr(calExcavationDate.SelectedDate)
		calAppointmentDate.SelectedDate = Now
		calAppointmentDate.Visible = False
		CallDate.Text = CStr(Now)
		cmdCancelAppointment.Visible = False
		cmdChangeAppointment.Visible = False
		cmdAddAppointment.Visible = True
		Call UpdateCustomerSelectionList()
		Call PopulateRegion()
        If Not IsNothing(Me.Assignment) Then
            Dim excavator As New ComboItem
            Dim offset As Long = 0
            excavator.ID = Me.Assignment.GetFieldValue("ExcavatorID")
            excavator.name = Me.Assignment.GetFieldValue("ExcavatorName")
            For Each item As ComboItem In cbExcavatorID.Items
                If excavator.id = item.id Then
                    cbExcavatorID.SelectedIndex = offset
                    Exit For
                End If
                offset = offset + 1
            Next
            Dim RegionID As Integer = Me.Assignment.GetFieldValue("RegionID")
            offset = 0
            For Each item As ComboItem In cbRegion.Items
                If RegionID = CDbl(item.id) Then
                    cbRegion.SelectedIndex = offset
                    Exit For
                End If
                offset = offset + 1
            Next
            Dim SubRegion As New ComboItem
            SubRegion.ID = Me.Assignment.GetFieldValue("SubRegionID")
            SubRegion.name = Me.Assignment.GetFieldValue("LocateSubRegionName")
            offset = 0
            For Each item As ComboItem In cbSubRegion.Items
                If SubRegion.id = item.id Then
                    cbSubRegion.SelectedIndex = offset
                    Exit For
                End If
                offset = offset + 1
            Next
            calExcavationDate.SelectedDate = CDate(Me.Assignment.GetFieldValue("ExcavationDate"))
            LocateAddress.Text = Me.Assignment.GetFieldValue("StartHouseNumber")
            StreetName.Text = Me.Assignment.GetFieldValue("LocateAddress")
            ProjectNum.Text = Me.Assignment.GetFieldValue("ProjectNum")
            PONum.Text = Me.Assignment.GetFieldValue("PONum")
            TypeOfWork.Text = Me.Assignment.GetFieldValue("TypeOfWork")
            ExtentOfWork.Text = Me.Assignment.GetFieldValue("ExtentOfWork")
            WorkDoneFor.Text = Me.Assignment.GetFieldValue("WorkDoneFor")
            Remarks.Text = Me.Assignment.GetFieldValue("Remarks")
            bPublicProperty.Checked = CBool(Me.Assignment.GetFieldValue("bPublicProperty"))
            bPrivateProperty.Checked = CBool(Me.Assignment.GetFieldValue("bPrivateProperty"))
			bPreMarked.Checked = CBool(Me.Assignment.GetFieldValue("bPreMarked"))
			bMachineDig.Checked = CBool(Me.Assignment.GetFieldValue("bMachineDig"))
			bHandDig.Checked = CBool(Me.Assignment.GetFieldValue("bHandDig"))
            bMarkandFax.Checked = CBool(Me.Assignment.GetFieldValue("bMarkandFax"))
            bDirectionalDrilling.Checked = CBool(Me.Assignment.GetFieldValue("bDirectionalDrilling"))
            bAreaNotMarked.Checked = CBool(Me.Assignment.GetFieldValue("bAreaNotMarked"))
            CallerName.Text = Me.Assignment.GetFieldValue("CallerName")
            PhoneNumber.Text = Me.Assignment.GetFieldValue("PhoneNumber")
            FaxNumber.Text = Me.Assignment.GetFieldValue("FaxNumber")
            Email.Text = Me.Assignment.GetFieldValue("email")
            PhoneExtension.Text = Me.Assignment.GetFieldValue("PhoneExtension")
            AlternateContact.Text = Me.Assignment.GetFieldValue("AlternateContact")
            PhoneNumber2.Text = Me.Assignment.GetFieldValue("AlternativeNumber")
            LocateSubDivision.Text = Me.Assignment.GetFieldValue("LocateSubDivision")
            FaxNumber.Text =Me.Assignment.GetFieldValue("FaxNumber")
        End If 
'End of Field Details Setup
        Dim strCommand As String = " SELECT tbAdmin_Utilities.UtilityID, tbAdmin_Utilities.UtilityName FROM tbAdmin_Utilities"
        dt = cnn.SelectTable(strCommand, True, False)
        Me.UtilityComboBox.Items.Clear()
        Me.UtilityComboBox.Sorted = True
        For Each dr As DataRow In dt.Rows
            utilityList = New ComboItem
            utilityList.ID = dr.Item("UtilityID")
            utilityList.Name = dr.Item("UtilityName")
            Me.UtilityComboBox.Items.Add(utilityList)
        Next
        Me.UtilityComboBox.SelectedIndex = Me.UtilityComboBox.FindStringExact("Private")
        Me.UtilityGroupBox.visible = True
        Me.UtilityComboBox.visible = True
        Me.FormIsLoading = False
    End Sub
    Public Function ConvertCheckBoxToTF(ByVal checkBox As CheckBox) As Boolean
        If checkBox.Checked Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Function ValidatePrivateLocateForm() as String
        Dim strBuilder as New StringBuilder
        If IsNothing(cbExcavatorID.SelectedItem) Then
            strBuilder.Append("Invalid Customer Details" & vbNewLine)
        End If
        If IsNothing(cbRegion.SelectedItem) Then
            strBuilder.Append("Invalid Region Details" & vbNewLine)
        End If
        If IsNothing(cbSubRegion.SelectedItem) Then
            strBuilder.Append("Invalid Locate Municipality Details" & vbNewLine)
        End If
        If IsNothing(cbCustomerID.SelectedItem) Then
            strBuilder.Append("Invalid Invoice Details" & vbNewLine)
        End If
        If String.IsNullOrEmpty(CallDate.Text.Trim) Then
            strBuilder.Append("Invalid Call Date" & vbNewLine)
        End If
        If Not String.IsNullOrEmpty(PhoneNumber.Text.Trim) And Not IsNumeric(PhoneNumber.Text.Replace(" ", "")) Then
            strBuilder.Append("Invalid Phone Number" & vbNewLine)
        End If
        If Not String.IsNullOrEmpty(PhoneExtension.Text.Trim) And Not IsNumeric(PhoneExtension.Text.Replace(" ", "")) Then
            strBuilder.Append("Invalid Phone Extention" & vbNewLine)
        End If
        If Not String.IsNullOrEmpty(PhoneNumber2.Text.Trim) And Not IsNumeric(PhoneNumber2.Text.Replace(" ", "")) Then
            strBuilder.Append("Invalid Field Number" & vbNewLine)
        End If
        If Not String.IsNullOrEmpty(Phone2Extension.Text.Trim) And Not IsNumeric(Phone2Extension.Text.Replace(" ", "")) Then
            strBuilder.Append("Invalid Field Number Extention" & vbNewLine)
        End If
        If Not String.IsNullOrEmpty(FaxNumber.Text.Trim) And Not IsNumeric(FaxNumber.Text.Replace(" ", "")) Then
            strBuilder.Append("Invalid Fax Number" & vbNewLine)
        End If
        If txtBillingAmount.Text = String.Empty Then
            If Not radBillingVar.Checked Then
                strBuilder.Append("Billing Amount must not be empty")
            End If
        ElseIf Not IsNumeric(txtBillingAmount.Text) Then
            strBuilder.Append("Billing Amount must be a number")
        Else
            txtBillingAmount.Text = CStr(CDbl(txtBillingAmount.Text))
        End If
        Return strBuilder.ToString
    End Function
	Private Sub prepInputs()
		If Not String.IsNullOrEmpty(PhoneNumber2.Text.Replace(" ", "")) And Not String.IsNullOrEmpty(phone2Extension.Text.Replace(" ", "")) Then
			AlternateNumber = PhoneNumber2.Text.Replace(" ", "") & "x" & phone2Extension.Text.Replace(" ", "")
		ElseIf Not String.IsNullOrEmpty(PhoneNumber2.Text.Replace(" ", "")) Then
			AlternateNumber = PhoneNumber2.Text.Replace(" ", "")
		ElseIf Not String.IsNullOrEmpty(phone2Extension.Text.Replace(" ", "")) Then
			AlternateNumber = phone2Extension.Text.Replace(" ", "")
		Else
			AlternateNumber = String.Empty
		End If
		
	End Sub
	Private Function SaveNewAssignment() as Boolean
        Try
            Dim MeetDate As String
            Dim ExcavateDate As String
            Dim CallDateTime As String
            Dim EntryDateTime As String
            Dim NewAssignment As Long
            Dim opt As ComboItem
            Dim CustomerID As String = String.Empty
            Dim UserItem As New ComboItem
            UserItem = CType(cbCustomerID.SelectedItem, ComboItem)
            CustomerID = UserItem.ID
            Dim ExcavatorID As String = String.Empty
            Dim excavator As New ComboItem
            excavator = CType(cbExcavatorID.SelectedItem, ComboItem)
            ExcavatorID = excavator.Id
            Dim RegionID As String = String.Empty
            Dim Region As String = String.Empty
            Dim reg As New ComboItem
            reg = CType(cbRegion.SelectedItem, ComboItem)
            RegionID = reg.ID
            Region = reg.Name
            Dim Municipality As String = String.Empty
            Dim SubRegion As String = String.Empty
            Dim sub1 As New ComboItem
            sub1 = CType(cbSubRegion.SelectedItem, ComboItem)
            SubRegion = sub1.ID
            Municipality = sub1.Name
            Dim PrimaryReportType As Integer
            Dim AuxiliaryReportType As Integer
            Dim CallType As modGV.CallType
            If rbEVBENORLocate.Checked Then
                CallType = modGV.CallType.PrivateCall
                PrimaryReportType = 9
                AuxiliaryReportType = 14
            ElseIf rbBellSurvey.Checked Then
                CallType = modGV.CallType.SewerLateral
                PrimaryReportType = 8
                AuxiliaryReportType = 15
            End If

            FaxNumber.TextMaskFormat = Windows.Forms.MaskFormat.ExcludePromptAndLiterals

            MeetDate = Nothing
            If Not String.IsNullOrEmpty(AppointmentDate.Text.Trim) Then
                MeetDate = cnn.ConvertDateAndTime(CDate(AppointmentDate.Text))
            End If
            ExcavateDate = Nothing
            If Not String.IsNullOrEmpty(ExcavationDate.Text.Trim) Then
                ExcavateDate = cnn.ConvertDateAndTime(CDate(ExcavationDate.Text))
            End If
            EntryDateTime = cnn.ConvertDateAndTime(Now)
            CallDateTime = cnn.ConvertDateAndTime(CDate(CallDate.Text))
            Call prepInputs()
            NewAssignment = CLng(cnn.SelectScalar("Select AssignmentID from tbCompletions_Assignments where ExcavatorID=0 order by AssignmentID ASC limit 0,1", True, False))
            Dim strcommand as String = string.Empty
            if not updateof = string.empty then
strcommand = "Update tbCompletions_Assignments set " & _
 "AssignmentType=2," & _
 "CallTypeID=" & CallType & "," & _
 "LocateTypeID=" & 12 & "," & _
 "LocateStatusID=" & 22 & "," & _
 "RequesterTypeID=" & 4 & "," & _
 "RegionID=" & RegionID & "," & _
 "SubRegionID=" & SubRegion & "," & _
 "LocateSubRegionName='" & CleanString(Municipality) & "'" & "," & _
 "LocateSubDivision='" & CleanString(LocateSubDivision.Text) & "', " & _
 "StartHouseNumber='" & CleanString(LocateAddress.Text) & "'," & _
 "LocateAddress='" & CleanString(StreetName.Text) & "'," & _
 "ProjectNum='" & CleanString(ProjectNum.Text) & "'" & "," & _
 "PONum='" & CleanString(PONum.Text) & "'," & _
 "TypeOfWork='" & CleanString(TypeOfWork.Text) & "'," & _
 "WorkDoneFor='" & CleanString(WorkDoneFor.Text) & "'" & "," & _
 "ExtentOfWork='" & CleanString(ExtentOfWork.Text) & "'," & _
 "CustomerID=" & CustomerID & "," & _
 "ExcavatorID=" & ExcavatorID & "," & _
 "CallerName='" & CleanString(CallerName.Text) & "'" & "," & _
 "AlternateContact='" & CleanString(AlternateContact.Text) & "'," & _
 "bPublicProperty=" & Convert.ToByte(bPublicProperty.Checked) & "," & _
 "bPrivateProperty=" & Convert.ToByte(bPrivateProperty.Checked) & "," & _
 "bAreaNotMarked=" & Convert.ToByte(bAreaNotMarked.Checked) & "," & _
 "bMarkandFax=" & Convert.ToByte(bMarkandFax.Checked) & "," & _
 "bSiteMeetRequired=" & Convert.ToByte(bSiteMeetRequired.Checked) & "," & _
 "bDirectionalDrilling=" & Convert.ToByte(bDirectionalDrilling.Checked) & "," & _
 "bPremarked=" & Convert.ToByte(bPreMarked.Checked) & "," & _
 "bMachineDig=" & Convert.ToByte(bMachineDig.Checked) & "," & _
 "bHandDig=" & Convert.ToByte(bHandDig.Checked) & "," & _
 "PhoneNumber='" & CleanString(PhoneNumber.Text) & "'," & _
 "PhoneExtension='" & CleanString(PhoneExtension.Text) & "'" & "," & _
 "AlternativeNumber='" & CleanString(AlternateNumber) & "'," & _
 "FaxNumber='" & CleanString(FaxNumber.Text) & "'," & _
 "email='" & CleanString(Email.Text) & "'," & _
 "MeetLocation='" & CleanString(MeetLocation.Text) & "'" & "," & _
 "AppointmentArea=" & MeetAreaID & "," & _
 "Remarks='" & CleanString(Remarks.Text) & "'," & _
 "EntryDate='" & EntryDateTime & "'" & "," & _
 "OriginalExcavationDate=" & IIf(IsNothing(excavateDate), "Null", "'" & excavateDate & "'") & _
 "," & "ExcavationDate=" & IIf(IsNothing(ExcavateDate), "Null", "'" & excavateDate & "'") & _
 "," & "AppointmentDate=" & IIf(IsNothing(MeetDate), "Null", "'" & MeetDate & "'") & _
 ",TransmitDate=" & "'" & CallDateTime & "'" & _
 ",CallDate=" & "'" & CallDateTime & "'" & _
 ",PrimaryReportTypeID=" & PrimaryReportType & _
 ",AuxiliaryReportTypeID=" & AuxiliaryReportType & _
 ",UpdateOf=" & CLng(UpdateOf) & _
 " Where AssignmentID=" & NewAssignment
else
'Bypass Updateof criteria
strcommand = "Update tbCompletions_Assignments set " & _
 "AssignmentType=2," & _
 "CallTypeID=" & CallType & "," & _
 "LocateTypeID=" & 12 & "," & _
 "LocateStatusID=" & 22 & "," & _
 "RequesterTypeID=" & 4 & "," & _
 "RegionID=" & RegionID & "," & _
 "SubRegionID=" & SubRegion & "," & _
 "LocateSubRegionName='" & CleanString(Municipality) & "'" & "," & _
 "LocateSubDivision='" & CleanString(LocateSubDivision.Text) & "', " & _
 "StartHouseNumber='" & CleanString(LocateAddress.Text) & "'," & _
 "LocateAddress='" & CleanString(StreetName.Text) & "'," & _
 "ProjectNum='" & CleanString(ProjectNum.Text) & "'" & "," & _
 "PONum='" & CleanString(PONum.Text) & "'," & _
 "TypeOfWork='" & CleanString(TypeOfWork.Text) & "'," & _
 "WorkDoneFor='" & CleanString(WorkDoneFor.Text) & "'" & "," & _
 "ExtentOfWork='" & CleanString(ExtentOfWork.Text) & "'," & _
 "CustomerID=" & CustomerID & "," & _
 "ExcavatorID=" & ExcavatorID & "," & _
 "CallerName='" & CleanString(CallerName.Text) & "'" & "," & _
 "AlternateContact='" & CleanString(AlternateContact.Text) & "'," & _
 "bPublicProperty=" & Convert.ToByte(bPublicProperty.Checked) & "," & _
 "bPrivateProperty=" & Convert.ToByte(bPrivateProperty.Checked) & "," & _
 "bAreaNotMarked=" & Convert.ToByte(bAreaNotMarked.Checked) & "," & _
 "bMarkandFax=" & Convert.ToByte(bMarkandFax.Checked) & "," & _
 "bSiteMeetRequired=" & Convert.ToByte(bSiteMeetRequired.Checked) & "," & _
 "bDirectionalDrilling=" & Convert.ToByte(bDirectionalDrilling.Checked) & "," & _
 "bPremarked=" & Convert.ToByte(bPreMarked.Checked) & "," & _
 "bMachineDig=" & Convert.ToByte(bMachineDig.Checked) & "," & _
 "bHandDig=" & Convert.ToByte(bHandDig.Checked) & "," & _
 "PhoneNumber='" & CleanString(PhoneNumber.Text) & "'," & _
 "PhoneExtension='" & CleanString(PhoneExtension.Text) & "'" & "," & _
 "AlternativeNumber='" & CleanString(AlternateNumber) & "'," & _
 "FaxNumber='" & CleanString(FaxNumber.Text) & "'," & _
 "email='" & CleanString(Email.Text) & "'," & _
 "MeetLocation='" & CleanString(MeetLocation.Text) & "'" & "," & _
 "AppointmentArea=" & MeetAreaID & "," & _
 "Remarks='" & CleanString(Remarks.Text) & "'," & _
 "EntryDate='" & EntryDateTime & "'" & "," & _
 "OriginalExcavationDate=" & IIf(IsNothing(excavateDate), "Null", "'" & excavateDate & "'") & _
 "," & "ExcavationDate=" & IIf(IsNothing(ExcavateDate), "Null", "'" & excavateDate & "'") & _
 "," & "AppointmentDate=" & IIf(IsNothing(MeetDate), "Null", "'" & MeetDate & "'") & _
 ",TransmitDate=" & "'" & CallDateTime & "'" & _
 ",CallDate=" & "'" & CallDateTime & "'" & _
 ",PrimaryReportTypeID=" & PrimaryReportType & _
 ",AuxiliaryReportTypeID=" & AuxiliaryReportType & _
 " Where AssignmentID=" & NewAssignment

end if

            Call cnn.ExecuteNonQuery(strcommand)
            Dim PrimaryID As Long
            Primaryid = CLng(cnn.SelectScalar("Select PrimaryID from tbCompletions_Primary where AssignmentID=" & NewAssignment, True, False))
            Dim UtilityID As Integer
            UtilityID = CInt(cnn.SelectScalar("Select UtilityID from tbCompletions_AuxiliaryDetails where PrimaryID=" & PrimaryID, True, False))
            opt = CType(UtilityComboBox.SelectedItem, ComboItem)
            If UtilityID <> CDbl(opt.id) Then
				Call cnn.ExecuteNonQuery("Update tbCompletions_AuxiliaryDetails set bFieldRemoved=1 where PrimaryID=" & PrimaryID)
                AddAuxilaryDetail(PrimaryID, CInt(opt.ID))
            End If
'Billing
            If PrivatesFormType = PrivateForms.BillingLog Then
                SaveBilling(NewAssignment)
            End If
            CreateNewAutolog(CInt(NewAssignment), UserID, AutologTypes.PrivateCreated, "Private Created", Now, False)
            Return true
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmPrivateEntry.SaveNewAssignment: System was unable to complete the operation", "ERROR IN frmPrivateEntry.SaveNewAssignment")
            End If
            Return False
        Finally
            
        End Try
    End Function
End Class
