Imports VelviDex
Imports VelviDex.CodeConstructionTools

''' <summary>
''' Windows form that captures one private locate request: it fills excavator, invoice, region and
''' sub-region lists from admin tables, can pre-fill the fields from an Assignment, and on save
''' writes the request through several SQL statements before closing.
''' </summary>
Friend Class frmPrivateEntryDordeZo
    Implements iPrivateForm
    ''' <summary>
    ''' True only while the Load handler runs, so cbExcavatorID_SelectedIndexChanged can tell list
    ''' set-up apart from a user's choice and leave WorkDoneFor alone during set-up.
    ''' </summary>
    Dim formIsLoading As Boolean
    ''' <summary>
    ''' Filled by prepInputs just before the INSERT is built, from the second phone box and its
    ''' extension; SaveNewAssignment reads it, not the text boxes directly.
    ''' </summary>
    Private AlternateNumber As String
    ''' <summary>The locator (UserID) the meet scheduler gave; saved as AppointmentArea.</summary>
    Private MeetAreaID As Integer = 0

    ''' <summary>
    ''' Read only in the Load handler, so it must be assigned before the form is shown; when it is
    ''' Nothing the form opens blank with default dates.
    ''' </summary>
    Public Assignment As Assignment

    ''' <summary>
    ''' The order matters here: lists are filled first, and each fill selects index 0, which fires
    ''' the change handlers. Assignment values are applied last so they override whatever those
    ''' handlers wrote.
    ''' </summary>
    Private Sub frmPrivateEntryDordeZo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        formIsLoading = True

        ' Blanks every text box and check box inside gbEntryContents, including nested group
        ' boxes, before any defaults are applied.
        ClearAllTextboxesAndCheckboxes(gbEntryContents)

        calCallDate.SelectedDate = Now

        ' Default excavation date is seven days from today, e.g. a form opened on the 3rd shows
        ' the 10th; the text box is set explicitly so it matches the calendar from the start.
        calExcavationDate.SelectedDate = DateAdd(DateInterval.Day, 7, Now)
        ExcavationDate.Text = calExcavationDate.SelectedDate
        calAppointmentDate.SelectedDate = Now
        calAppointmentDate.Visible = False

        CallDate.Text = Now()

        cmdCancelAppointment.Visible = False
        cmdChangeAppointment.Visible = False
        cmdAddAppointment.Visible = True
        ' Fills both excavator and invoice lists and selects the first entry. That selection fires
        ' cbExcavatorID_SelectedIndexChanged, which loads that excavator's contact details while
        ' formIsLoading is still True.
        UpdateCustomerSelectionList()

        'Checks to see if the invoice to combobox should be enabled in this version of the program
        If Settings.ContainsKey(82) Then
            ' The invoice combo and its label are shown only when setting 82 exists and equals 1.
            If Settings.Item(82) = 1 Then

                cbCustomerID.Visible = True
                lblPrivateEntry_InvoiceTo.Visible = True

            End If
        End If

        lblMileage.Visible = True
        txtMileage.Visible = True
        lblMetro.Visible = True
        MetrolinksNum.Visible = True


        ' Selecting the first region fires cbRegion_SelectedIndexChanged, which fills the
        ' sub-region list for it.
        PopulateRegion()

        cmdCustomerManager.Visible = True

        'Check variables here
        If Not IsNothing(Assignment) Then

            ' Each loop below walks a combo's items with a counter and selects the first item
            ' whose ID matches the stored value. If nothing matches, the selection stays at index
            ' 0 as set by the populate calls.
            Dim tmpComboItem As New ComboItem
            tmpComboItem.ID = Assignment.GetFieldValue("ExcavatorID")
            tmpComboItem.name = Assignment.GetFieldValue("ExcavatorName")
            Dim Counter As Long = 0
            For Each combo As ComboItem In cbExcavatorID.Items
                If tmpComboItem.ID = combo.ID Then
                    cbExcavatorID.SelectedIndex = Counter
                    Exit For
                End If
                Counter = Counter + 1
            Next

            ' The region must be selected before the sub-region search. Its change handler
            ' rebuilds cbSubRegion, so the sub-region loop then searches the list for the right
            ' region.
            Dim RegionIDToTest As Integer = Assignment.GetFieldValue("RegionID")
            Dim RegionCounter As Int64 = 0
            For Each combo As ComboItem In cbRegion.Items
                If RegionIDToTest = combo.ID Then
                    cbRegion.SelectedIndex = RegionCounter
                    Exit For
                End If
                RegionCounter = RegionCounter + 1
            Next

            Dim tmpSubComboItem As New ComboItem
            tmpSubComboItem.ID = Assignment.GetFieldValue("SubRegionID")
            tmpSubComboItem.name = Assignment.GetFieldValue("LocateSubRegionName")
            Dim SubCounter As Int64 = 0
            For Each combo As ComboItem In cbSubRegion.Items
                If tmpSubComboItem.ID = combo.ID Then
                    cbSubRegion.SelectedIndex = SubCounter
                    Exit For
                End If
                SubCounter = SubCounter + 1
            Next
            ' Setting the calendar raises SelectedDateChanged, which copies the date into
            ' ExcavationDate.Text; the text box is not written here.
            calExcavationDate.SelectedDate = CDate(Assignment.GetFieldValue("ExcavationDate"))
            StreetName.Text = Assignment.GetFieldValue("LocateAddress")
            LocateAddress.Text = Assignment.GetFieldValue("StartHouseNumber")
            Typeofwork.Text = Assignment.GetFieldValue("TypeOfWork")
            ExtentOfWork.Text = Assignment.GetFieldValue("ExtentOfWork")
            WorkDoneFor.Text = Assignment.GetFieldValue("WorkDoneFor")
            Remarks.Text = Assignment.GetFieldValue("Remarks")
            CallerName.Text = Assignment.GetFieldValue("CallerName")

            ' These contact fields come after the excavator selection above, so stored values
            ' replace the ones the excavator change handler loaded from tbAdmin_Excavators.
            PhoneNumber.Text = Assignment.GetFieldValue("PhoneNumber")
            FaxNumber.Text = Assignment.GetFieldValue("FaxNumber")
            Email.Text = Assignment.GetFieldValue("email")
            PhoneExtension.Text = Assignment.GetFieldValue("PhoneExtension")
            AlternateContact.Text = Assignment.GetFieldValue("AlternateContact")
            PhoneNumber2.Text = Assignment.GetFieldValue("AlternativeNumber")

            LocateSubDivision.Text = Assignment.GetFieldValue("LocateSubDivision")
            FaxNumber.Text = Assignment.GetFieldValue("FaxNumber")

        End If
        ' From here on, changing the excavator also overwrites WorkDoneFor with the excavator's
        ' name.
        formIsLoading = False

    End Sub
    ''' <summary>
    ''' Returns the box's Checked state as-is.
    ''' </summary>
    Public Function ConvertCheckBoxToTF(ByVal checkBox As CheckBox) As Boolean

        If checkBox.Checked = True Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns an empty string when every check passes. Otherwise it returns one message per
    ''' failing field, each ending in CRLF, ready to show in a message box. The four combos must
    ''' have a selection because SaveNewAssignment reads their SelectedItem without checks.
    ''' </summary>
    Private Function ValidatePrivateLocateForm() As String

        Dim badInputs As New Text.StringBuilder

        If IsNothing(cbExcavatorID.SelectedItem) Then badInputs.Append("Invalid Customer Details" & vbCrLf)
        If IsNothing(cbRegion.SelectedItem) Then badInputs.Append("Invalid Region Details" & vbCrLf)
        If IsNothing(cbSubRegion.SelectedItem) Then badInputs.Append("Invalid Locate Municipality Details" & vbCrLf)
        If IsNothing(cbCustomerID.SelectedItem) Then badInputs.Append("Invalid Invoice Details" & vbCrLf)
        If String.IsNullOrEmpty(CallDate.Text.Trim) Then badInputs.Append("Invalid Call Date" & vbCrLf)

        ' Phone-type fields may be left empty. When filled, they must be numeric once spaces are
        ' removed: "905 555 1234" becomes "9055551234" and passes.
        If Not String.IsNullOrEmpty(PhoneNumber.Text.Trim) And Not IsNumeric(PhoneNumber.Text.Replace(" ", "")) Then badInputs.Append("Invalid Phone Number" & vbCrLf)
        If Not String.IsNullOrEmpty(PhoneExtension.Text.Trim) And Not IsNumeric(PhoneExtension.Text.Replace(" ", "")) Then badInputs.Append("Invalid Phone Extention" & vbCrLf)
        If Not String.IsNullOrEmpty(PhoneNumber2.Text.Trim) And Not IsNumeric(PhoneNumber2.Text.Replace(" ", "")) Then badInputs.Append("Invalid Field Number" & vbCrLf)
        If Not String.IsNullOrEmpty(Phone2Extension.Text.Trim) And Not IsNumeric(Phone2Extension.Text.Replace(" ", "")) Then badInputs.Append("Invalid Field Number Extention" & vbCrLf)
        If Not String.IsNullOrEmpty(FaxNumber.Text.Trim) And Not IsNumeric(FaxNumber.Text.Replace(" ", "")) Then badInputs.Append("Invalid Fax Number" & vbCrLf)

        ' The caller treats any non-empty result as a validation failure.
        Return badInputs.ToString


    End Function

    ''' <summary>
    ''' Builds AlternateNumber from PhoneNumber2 and Phone2Extension with spaces removed. The four
    ''' conditions are mutually exclusive, so exactly one assignment runs. Example: "905 555 1234"
    ''' with extension "12" gives "9055551234x12".
    ''' </summary>
    Private Sub prepInputs()

        'Make sure you get the alternative number together
        If Not String.IsNullOrEmpty(PhoneNumber2.Text.Replace(" ", "")) And Not String.IsNullOrEmpty(Phone2Extension.Text.Replace(" ", "")) Then AlternateNumber = PhoneNumber2.Text.Replace(" ", "") & "x" & Phone2Extension.Text.Replace(" ", "")

        ' Number without an extension is stored alone; an extension without a number is stored
        ' alone; both empty gives an empty string.
        If Not String.IsNullOrEmpty(PhoneNumber2.Text.Replace(" ", "")) And String.IsNullOrEmpty(Phone2Extension.Text.Replace(" ", "")) Then AlternateNumber = PhoneNumber2.Text.Replace(" ", "")
        If String.IsNullOrEmpty(PhoneNumber2.Text.Replace(" ", "")) And Not String.IsNullOrEmpty(Phone2Extension.Text.Replace(" ", "")) Then AlternateNumber = Phone2Extension.Text.Replace(" ", "")
        If String.IsNullOrEmpty(PhoneNumber2.Text.Replace(" ", "")) And String.IsNullOrEmpty(Phone2Extension.Text.Replace(" ", "")) Then AlternateNumber = String.Empty

    End Sub

    ''' <summary>
    ''' Inserts the assignment row, sets its request numbers from the new key, adds the polygon row,
    ''' runs ProcessNewAssignments and writes an autolog entry, in that order. It returns True only
    ''' if every step runs; any exception is reported when debug mode allows, and the method returns
    ''' False.
    ''' </summary>
    Private Function SaveNewAssignment() As Boolean
        Dim newRequestID As Integer
        Dim customerID As String
        Dim appointmentDateString As String = Nothing
        Dim CreateDateString As String
        Dim excavationDateString As String = Nothing
        Dim CallDateString As String
        Dim cnnExecString As String
        Try

            customerID = String.Empty
            Dim cust As ComboItem
            ' These SelectedItem reads rely on ValidatePrivateLocateForm having rejected empty
            ' selections. If one is Nothing, the property access throws and the method returns
            ' False.
            cust = cbCustomerID.SelectedItem
            customerID = cust.ID


            Dim excavator As ComboItem
            Dim excavatorID As String = String.Empty
            excavator = cbExcavatorID.SelectedItem
            excavatorID = excavator.ID

            'Region
            Dim regionID As String = String.Empty
            Dim regionName As String = String.Empty
            Dim region As ComboItem
            region = cbRegion.SelectedItem
            regionID = region.ID
            regionName = region.Name

            'SubRegion
            Dim subRegionID As String = String.Empty
            Dim subRegionName As String = String.Empty
            Dim sregion As ComboItem
            sregion = cbSubRegion.SelectedItem
            subRegionID = sregion.ID
            subRegionName = sregion.Name


            ' Report type IDs 21 and 22 and the polygon code are fixed for every request saved by
            ' this form.
            Dim primaryReportTypeID As Integer = 21
            Dim auxiliaryReportTypeID As Integer = 22

            Dim privateCallType As CallType = CallType.PrivateCall
            Dim PolygonCode As String = "DORDEZO"

            ' Empty appointment or excavation dates leave their strings as Nothing, which later
            ' becomes an SQL Null. Call date has no such guard: it is formatted unconditionally.
            If Not String.IsNullOrEmpty(AppointmentDate.Text.Trim) Then appointmentDateString = Format(CDate(AppointmentDate.Text), "yyyy-MM-dd HH:mm:ss")
            If Not String.IsNullOrEmpty(ExcavationDate.Text.Trim) Then excavationDateString = Format(CDate(ExcavationDate.Text), "yyyy-MM-dd")
            CreateDateString = Format(Now, "yyyy-MM-dd HH:mm:ss")
            CallDateString = Format(CDate(CallDate.Text), "yyyy-MM-dd")

            ' Must run before the VALUES text is built because AlternateNumber is concatenated
            ' into it.
            prepInputs()


            ' The column list and the values appended below are matched by position only. Adding
            ' or moving a column needs the same change in the value concatenation. RequestNumber
            ' and CurrentLocatorID start as '0'; RequestNumber is overwritten after the insert.
            cnnExecString = "INSERT INTO tbCompletions_Assignments " &
                     "(AssignmentType, RequestNumber, CurrentLocatorID, CallTypeID,LocateTypeID, LocateStatusID,RequesterTypeID, RegionID, SubRegionID, " &
                     "LocateSubRegionName, LocateSubDivision, StartHouseNumber, ProjectNum, PONum, Cyvivo, Mileage, LocateAddress,LocateCrossStreet, " &
                     " TypeOfWork,WorkDoneFor,ExtentOfWork,CustomerID, ExcavatorID, CallerName, AlternateContact," &
                      "bPremarked, bWorkPlanSubmitted, b3rdPartyLocates, bGoTransitOther, bSiteMeetRequired," &
                     "PhoneNumber, PhoneExtension, AlternativeNumber,FaxNumber,email, MeetLocation, AppointmentArea,Remarks,EntryDate,OriginalExcavationDate, ExcavationDate, " &
                     "AppointmentDate, CallDate,EndExcavationDate,PrimaryReportTypeID,AuxiliaryReportTypeID) VALUES  " &
                     "('" & AssignmentType.Request & "','0','" & 0 & "','" & privateCallType & "','" & LocateType.Private & "','" & LocateStatus.NoJp & "',"

            ' Free-text fields pass through CleanString so quotes and backslashes are escaped.
            ' Check boxes become 1 or 0 through Convert.ToByte, and MeetAreaID is 0 when no meet
            ' area was picked.
            cnnExecString = cnnExecString & "'" & RequesterType.LocalUs & "','" & regionID & "','" & subRegionID & "','" & CleanString(subRegionName) & "','" & CleanString(LocateSubDivision.Text) & "'," _
                & Chr(39) & CleanString(LocateAddress.Text) & "','" & CleanString(ProjectNum.Text) & "','" & CleanString(PONum.Text) & _
                "','" & CleanString(MetrolinksNum.Text) & "'," & Chr(39) & CleanString(txtMileage.Text) & "'," & Chr(39) & CleanString(StreetName.Text) & "'," & Chr(39) & CleanString(txtCrossRoad.Text) & "'," _
                & Chr(39) & CleanString(Typeofwork.Text) & "','" & CleanString(WorkDoneFor.Text) & "','" & CleanString(ExtentOfWork.Text) & "'," _
                & Chr(39) & customerID & "','" & excavatorID & "','" & CleanString(CallerName.Text) & "'," & Chr(39) & CleanString(AlternateContact.Text) & "','" & Convert.ToByte(chkPremarked.Checked) & "','" & Convert.ToByte(chkWorkPlanSubmitted.Checked) & "'," _
                & Chr(39) & Convert.ToByte(chk3rdPartyLocates.Checked) & "','" & Convert.ToByte(chkGoTransitOther.Checked) & "'," _
                & Chr(39) & Convert.ToByte(bSiteMeetRequired.Checked) & "','" & PhoneNumber.Text.Replace(" ", "") & "'," _
                & Chr(39) & PhoneExtension.Text.Replace(" ", "") & "','" & AlternateNumber & "'," _
                & Chr(39) & FaxNumber.Text & "','" & CleanString(Email.Text) & "', '" & CleanString(MeetLocation.Text) & "','" & MeetAreaID & "'," _
                & Chr(39) & CleanString(Remarks.Text) & "','" & CreateDateString & "',"
            ' The same excavation date fills both OriginalExcavationDate and ExcavationDate,
            ' matching the two consecutive columns in the list.
            cnnExecString = cnnExecString & IIf(IsNothing(excavationDateString), "Null", "'" & excavationDateString & "'") & ","
            cnnExecString = cnnExecString & IIf(IsNothing(excavationDateString), "Null", "'" & excavationDateString & "'") & ","
            cnnExecString = cnnExecString & IIf(IsNothing(appointmentDateString), "Null", "'" & appointmentDateString & "'") & ","
            ' The end excavation date is formatted by cnnServerConnection.ConvertDateAndTime. The
            ' two report type IDs are appended unquoted as numbers, closing the VALUES list.
            cnnExecString = cnnExecString & "'" & CallDateString & "','" & cnnServerConnection.ConvertDateAndTime(dpEndExcavationDate.Value) & "'," & primaryReportTypeID & "," & auxiliaryReportTypeID & ")"

            ' InsertWithNewKey returns the key of the inserted row, and every later statement in
            ' this method uses it as the AssignmentID.
            newRequestID = cnn.InsertWithNewKey(cnnExecString)
            ' RequestNumber is the text "3" followed by the new key, e.g. key 125 gives
            ' RequestNumber 3125 and SubRequestNumber 125.
            cnnExecString = "update tbCompletions_Assignments set RequestNumber=3" & newRequestID & ",SubRequestNumber=" & newRequestID & " WHERE tbCompletions_Assignments.AssignmentID=" & newRequestID
            cnnServerConnection.ExecuteNonQuery(cnnExecString)

            ' Links the new assignment to the fixed polygon code before further processing runs on
            ' it.
            UpdatePolygon(newRequestID, PolygonCode)
            ProcessNewAssignments(newRequestID)

            CreateNewAutolog(newRequestID, UserID, AutologTypes.PrivateCreated, "Private Created", Now, False)

            Return True
        Catch ex As Exception
            ' The exception is not rethrown: cmdSave_Click only sees the False result and shows
            ' its own message.
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "frmPrivateEntry.SaveNewAssignment: System was unable to complete the operation", "ERROR IN frmPrivateEntry.SaveNewAssignment")
            Return False
        Finally
        End Try

    End Function
    ''' <summary>
    ''' Adds one row to tbCompletions_AssignmentPolygons pairing the assignment ID with the given
    ''' code.
    ''' </summary>
    Private Sub UpdatePolygon(ByVal assignID As Integer, ByVal PolygonCode As String)

        Dim PolygonUpdate As String = "INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID,PolygonCode) " & _
                                       "VALUES(" & assignID & ",'" & PolygonCode & "') "
        cnn.ExecuteNonQuery(PolygonUpdate)
    End Sub
    ''' <summary>
    ''' Returns the largest AssignmentID in tbCompletions_Assignments. If the query throws, the
    ''' error is reported and the function returns its default value of 0.
    ''' </summary>
    Private Function GetAssignmentID() As Integer
        Try

            Dim selectSQL As String = "SELECT MAX(AssignmentID) FROM tbCompletions_Assignments"
            GetAssignmentID = cnn.SelectScalar(selectSQL, True, False)

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "frmPrivateEntry.GetAssignmentID: The system was unable to access the local database" + vbCrLf + _
                            "and is unable to start up. Please contact your " + vbCrLf + _
                            "support administrator for assistance", "ERROR IN UpdateSelectionList")
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Clears and refills both the excavator and invoice combos from the same query, ordered by
    ''' name, and selects the first item in each when rows exist.
    ''' </summary>
    Public Function UpdateCustomerSelectionList() As Boolean Implements iPrivateForm.UpdateCustomerSelectionList
        Try
            cbExcavatorID.Items.Clear()
            cbCustomerID.Items.Clear()
            Dim selectSQL As String = " SELECT *  FROM tbAdmin_Excavators order by ExcavatorName"

            Dim dt As DataTable = cnn.SelectTable(selectSQL, True, False)

            ' The same ComboItem instance goes into both lists, so both combos hold the same IDs
            ' in the same order; cbExcavatorID_SelectedIndexChanged relies on this when matching.
            For Each dr As DataRow In dt.Rows
                Dim selectedItem As New ComboItem()
                selectedItem.ID = dr.Item("ExcavatorID")
                selectedItem.name = dr.Item("ExcavatorName")
                cbCustomerID.Items.Add(selectedItem)
                cbExcavatorID.Items.Add(selectedItem)
            Next
            ' With no excavator rows, neither combo gets a selection, and validation later rejects
            ' the save.
            If dt.Rows.Count <> 0 Then
                cbExcavatorID.SelectedIndex = 0
                cbCustomerID.SelectedIndex = 0
            End If
            Return False
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "UpdateSelectionList: The system was unable to access the local database" + vbCrLf + _
                            "and is unable to start up. Please contact your " + vbCrLf + _
                            "support administrator for assistance", "ERROR IN UpdateSelectionList")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the controls inside a group box and recurses into nested group boxes. It returns
    ''' False if any control throws along the way.
    ''' </summary>
    Private Function ClearAllTextboxesAndCheckboxes(ByVal gb As GroupBox) As Boolean

        Try
            For Each ctrl As Control In gb.Controls
                ' Matching is on the exact type name, so controls of derived types and text boxes
                ' inside panels or other containers are left unchanged.
                If ctrl.GetType().FullName = "System.Windows.Forms.TextBox" Then
                    ctrl.Text = ""
                ElseIf ctrl.GetType().FullName = "System.Windows.Forms.CheckBox" Then
                    Dim box As CheckBox = ctrl
                    box.Checked = False
                ElseIf ctrl.GetType.FullName = "System.Windows.Forms.GroupBox" Then
                    Call ClearAllTextboxesAndCheckboxes(ctrl)
                End If
            Next
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                Call ReportError(ex, "frmPrivateEntry.ClearAllTextboxesAndCheckboxes: System was unable to complete the operation", "ERROR IN frmPrivateEntry.ClearAllTextboxesAndCheckboxes")
            End If
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Closes only after the user confirms with OK; nothing is written to the database on this
    ''' path.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        Try
            Dim answer As MsgBoxResult
            answer = MsgBox("Are you sure you want to exit without saving?" & vbCrLf & "This will cancel the entry.", MsgBoxStyle.OkCancel, "PLEASE CONFIRM CANCELLATION")
            If answer = MsgBoxResult.Ok Then
                Me.Close()
            Else
                Exit Sub
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                Call ReportError(ex, "frmPrivateEntry.cmdExit_Click: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cmdExit_Click")
            End If
        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Reloads cbRegion from tbAdmin_RegionList ordered by description, trimming the names.
    ''' Selecting index 0 then triggers the sub-region reload through cbRegion_SelectedIndexChanged.
    ''' </summary>
    Public Sub PopulateRegion() Implements iPrivateForm.PopulateRegion
        Try
            cbRegion.Items.Clear()
            Dim selectSQL As String = " SELECT *  FROM tbAdmin_RegionList order by RegionDesc"
            Dim dt As DataTable = cnn.SelectTable(selectSQL, True, False)
            Dim dr As DataRow
            For Each dr In dt.Rows
                Dim selectedItem As New ComboItem()
                selectedItem.ID = dr.Item("RegionID")
                selectedItem.name = dr.Item("RegionDesc").ToString.Trim
                cbRegion.Items.Add(selectedItem)
            Next
            If dt.Rows.Count <> 0 Then
                cbRegion.SelectedIndex = 0
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "frmPrivateEntry.PopulateRegion: The system was unable to access the local database" + vbCrLf + _
                            "and is unable to start up. Please contact your " + vbCrLf + _
                            "support administrator for assistance", "ERROR IN UpdateSelectionList")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the sub-region list with the rows for one region and selects the first. With no
    ''' matching rows, the list stays empty and validation will reject the save.
    ''' </summary>
    Private Sub PopulateSubRegion(ByVal RegionID As Integer)
        Try
            ' The text is cleared as well as the items, so the previous region's sub-region name
            ' does not stay visible when the new list is empty.
            cbSubRegion.Text = ""
            cbSubRegion.Items.Clear()
            Dim selectSQL As String = " SELECT *  FROM tbAdmin_SubRegionsList WHERE RegionID = " & RegionID & " order by SubRegionDesc"
            Dim dt As DataTable = cnn.SelectTable(selectSQL, True, False)
            Dim dr As DataRow
            For Each dr In dt.Rows
                Dim selectedItem As New ComboItem()
                selectedItem.ID = dr.Item("SubRegionID")
                selectedItem.name = dr.Item("SubRegionDesc").ToString.Trim
                cbSubRegion.Items.Add(selectedItem)
            Next
            If dt.Rows.Count <> 0 Then
                cbSubRegion.SelectedIndex = 0
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "PopulateSubRegion: The system was unable to access the local database" + vbCrLf + _
                            "and is unable to start up. Please contact your " + vbCrLf + _
                            "support administrator for assistance", "ERROR IN UpdateSelectionList")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Opens the meet scheduler modally, seeded with the current appointment date or Date.MinValue
    ''' when there is none, and applies its result. Returns False only if an exception is caught.
    ''' </summary>
    Private Function LaunchMeetSchedule() As Boolean

        Dim frm As frmMeetScheduler = Nothing
        Try

            frm = New frmMeetScheduler


            ' An empty text box is passed as Date.MinValue, which the result handling below also
            ' treats as "no appointment".
            If AppointmentDate.Text = "" Then
                frm.AppointmentDate = Date.MinValue
            Else
                frm.AppointmentDate = Date.Parse(AppointmentDate.Text)
            End If


            frm.ShowDialog()
            ' On cancel, only the calendar is re-synced to the text box; the appointment date,
            ' meet location and meet area are left as they were.
            If frm.Cancelled = True Then
                If AppointmentDate.Text <> "" Then
                    calAppointmentDate.SelectedDate = Date.Parse(AppointmentDate.Text)
                End If
            Else
                ' An area of 0 leaves the previous MeetLocation and MeetAreaID in place, so a
                ' rescheduled date can keep the earlier area.
                If frm.AppointmentArea <> 0 Then
                    MeetLocation.Text = frm.AppointmentAreaDesc
                    MeetAreaID = frm.AppointmentArea
                End If
                ' Buttons follow one rule: with an appointment, only Change and Cancel show;
                ' without one, only Add shows.
                If frm.AppointmentDate <> Date.MinValue Then
                    AppointmentDate.Text = frm.AppointmentDate
                    calAppointmentDate.Visible = True
                    calAppointmentDate.SelectedDate = frm.AppointmentDate
                    cmdCancelAppointment.Visible = True
                    cmdChangeAppointment.Visible = True
                    cmdAddAppointment.Visible = False

                Else

                    ' A MinValue result clears the appointment, and SaveNewAssignment will then
                    ' write Null for AppointmentDate.
                    calAppointmentDate.Visible = False
                    AppointmentDate.Text = ""

                    cmdCancelAppointment.Visible = False
                    cmdChangeAppointment.Visible = False
                    cmdAddAppointment.Visible = True

                End If
            End If


            frm.Dispose()

            Return True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, " : System was unable to complete the operation", "ERROR IN ")
            Return False
        Finally
            If frm IsNot Nothing Then frm.Dispose()
        End Try


    End Function

    ''' <summary>
    ''' Adding and changing an appointment both go through the same scheduler dialog.
    ''' </summary>
    Private Sub cmdAddAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAppointment.Click
        LaunchMeetSchedule()

    End Sub

    Private Sub cmdChangeAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeAppointment.Click
        LaunchMeetSchedule()
    End Sub

    ''' <summary>
    ''' Only the date and buttons are reset here; MeetLocation text and MeetAreaID keep their values
    ''' and are still saved.
    ''' </summary>
    Private Sub cmdCancelAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelAppointment.Click
        AppointmentDate.Text = ""
        calAppointmentDate.Visible = False

        cmdChangeAppointment.Visible = False
        cmdCancelAppointment.Visible = False
        cmdAddAppointment.Visible = True

    End Sub

    ''' <summary>
    ''' Validates first and stops with the list of problems when there are any; otherwise it saves
    ''' and closes the form only when SaveNewAssignment returns True.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Try
            Dim SaveOK As Boolean

            Dim privateLocateValidationString As String = ValidatePrivateLocateForm()

            ' Any validation message blocks the save entirely, so SaveNewAssignment never runs
            ' with an empty combo selection.
            If Not String.IsNullOrEmpty(privateLocateValidationString) Then
                MsgBox("Please correct the following error(s) " & vbCrLf & vbCrLf & privateLocateValidationString, MsgBoxStyle.Critical)
                Exit Sub
            End If

            SaveOK = False

            SaveOK = SaveNewAssignment()

            If SaveOK = True Then
                Me.Close()
            Else
                MsgBox("There was an unexpected error in saving the new entry.  Please " & vbCrLf & _
                       "try again, or contact your support personel for assistance.", MsgBoxStyle.Exclamation, "ERROR IN SAVING ENTRY")
                Exit Sub
            End If


        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                Call ReportError(ex, "frmPrivateEntry.cmdSave_Click: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cmdSave_Click")
            End If
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Copies the chosen excavator's phone, fax, email and contact name from tbAdmin_Excavators
    ''' into the form. It also moves the invoice combo to the item with the same ID.
    ''' </summary>
    Private Sub cbExcavatorID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbExcavatorID.SelectedIndexChanged

        Try
            Dim Excavator As ComboItem
            Excavator = cbExcavatorID.SelectedItem
            Dim Counter As Long = 0


            ' Both combos share items in the same order, so a matching ID normally moves the
            ' invoice selection to the same position as the excavator selection.
            For Each combo As ComboItem In cbCustomerID.Items
                If Excavator.ID = combo.ID Then
                    cbCustomerID.SelectedIndex = Counter
                    Counter = Counter + 1
                End If
                Counter = Counter + 1
            Next

            Dim ExcavatorID As String = Excavator.ID
            Dim selectCustomer As String = "SELECT tbAdmin_Excavators.ExcavatorName, tbAdmin_Excavators.ExcavatorAddress, tbAdmin_Excavators.ExcavatorCity, tbAdmin_Excavators.ExcavatorPostalCode, tbAdmin_Excavators.Province, tbAdmin_Excavators.PhoneNumber, tbAdmin_Excavators.PhoneExtension, tbAdmin_Excavators.PhoneNumber2, tbAdmin_Excavators.Phone2Extension, tbAdmin_Excavators.FaxNumber, tbAdmin_Excavators.Email, tbAdmin_Excavators.WebSite, tbAdmin_Excavators.ContactName FROM tbAdmin_Excavators WHERE tbAdmin_Excavators.ExcavatorID=" & ExcavatorID


            Dim dt As DataTable = cnn.SelectTable(selectCustomer, True, False)
            ' DBNull columns become empty text. AlternateContact is always cleared because the
            ' excavator row has no value for it.
            If dt.Rows.Count <> 0 Then
                If IsDBNull(dt.Rows(0).Item("PhoneNumber")) Then
                    PhoneNumber.Text = String.Empty
                Else
                    PhoneNumber.Text = CStr(dt.Rows(0).Item("PhoneNumber"))
                End If
                If IsDBNull(dt.Rows(0).Item("PhoneExtension")) Then
                    PhoneExtension.Text = String.Empty
                Else
                    PhoneExtension.Text = CStr(dt.Rows(0).Item("PhoneExtension"))
                End If
                If IsDBNull(dt.Rows(0).Item("PhoneNumber2")) Then
                    PhoneNumber2.Text = String.Empty
                Else
                    PhoneNumber2.Text = CStr(dt.Rows(0).Item("PhoneNumber2"))
                End If
                If IsDBNull(dt.Rows(0).Item("Phone2Extension")) Then
                    Phone2Extension.Text = String.Empty
                Else
                    Phone2Extension.Text = CStr(dt.Rows(0).Item("Phone2Extension"))
                End If
                If IsDBNull(dt.Rows(0).Item("FaxNumber")) Then
                    FaxNumber.Text = String.Empty
                Else
                    FaxNumber.Text = CStr(dt.Rows(0).Item("FaxNumber"))
                End If
                If IsDBNull(dt.Rows(0).Item("Email")) Then
                    Email.Text = String.Empty
                Else
                    Email.Text = CStr(dt.Rows(0).Item("Email"))
                End If
                If IsDBNull(dt.Rows(0).Item("ContactName")) Then
                    CallerName.Text = String.Empty
                Else
                    CallerName.Text = CStr(dt.Rows(0).Item("ContactName"))
                End If
                AlternateContact.Text = String.Empty
            Else
                ' A missing excavator row is raised as an exception so it reaches the shared error
                ' reporting below, and the contact fields keep their previous values.
                Throw New System.IO.IOException
            End If

            ' Skipped during Load, so a loaded Assignment keeps its own WorkDoneFor value.
            If Not formIsLoading Then
                WorkDoneFor.Text = Excavator.name
            End If


        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                Call ReportError(ex, "frmPrivateEntry.cbExcavatorID_SelectedIndexChanged: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cbExcavatorID_SelectedIndexChanged")
            End If
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Opens the customer manager modally and passes this form as its PrivateLocate, then disposes
    ''' the dialog when it closes.
    ''' </summary>
    Private Sub cmdCustomerManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomerManager.Click
        Try
            Dim frm As frmCustomers = Nothing
            If frm Is Nothing Then
                frm = New frmCustomers
                frm.PrivateLocate = Me
            End If
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                Call ReportError(ex, "frmPrivateEntry.cmdCustomerManager_Click: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cmdCustomerManager_Click")
            End If
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the sub-region list whenever the region changes. The string ID is converted to the
    ''' Integer parameter of PopulateSubRegion.
    ''' </summary>
    Private Sub cbRegion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbRegion.SelectedIndexChanged
        Try
            Dim regionCombo As ComboItem

            regionCombo = cbRegion.SelectedItem

            Dim regionID As String = regionCombo.ID

            PopulateSubRegion(regionID)

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                Call ReportError(ex, "frmPrivateEntry.LocateRegionName_SelectedIndexChanged: System was unable to complete the operation", "ERROR IN frmPrivateEntry.LocateRegionName_SelectedIndexChanged")
            End If
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Opens the region manager modally with this form as its PrivateLocate.
    ''' </summary>
    Private Sub cmdRegionManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegionManager.Click
        Try
            Dim frm As frmLocateRegionManager = Nothing
            If frm Is Nothing Then
                frm = New frmLocateRegionManager

                frm.PrivateLocate = Me
            End If
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                Call ReportError(ex, "frmPrivateEntry.cmdRegionManager_Click: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cmdCustomerManager_Click")
            End If
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Control.Refresh only repaints the combo; it does not re-query tbAdmin_RegionList.
    ''' </summary>
    Public Sub RefreshLocateRegionList() Implements iPrivateForm.RefreshLocateRegionList
        cbRegion.Refresh()
    End Sub

    ''' <summary>
    ''' Repaints both customer combos without reloading their items.
    ''' </summary>
    Public Sub RefreshCustomerList() Implements iPrivateForm.RefreshCustomerList

        cbExcavatorID.Refresh()
        cbCustomerID.Refresh()

    End Sub

    ''' <summary>
    ''' Escapes text for embedding inside quoted SQL literals. It returns the input unchanged if any
    ''' step throws.
    ''' </summary>
    Private Function CleanString(ByVal input As String) As String
        Dim Out As String
        Try
            Out = String.Empty
            Out = input

            ' Backslashes are doubled first, so the escapes added by the later replacements are
            ' not doubled again. For example a\b'c becomes a\\b\'c.
            Out = Out.Replace("\", "\\")
            Out = Out.Replace("'", "\'")
            ' Characters 145 and 146 are written as the same escaped apostrophe as a plain single
            ' quote.
            Out = Out.Replace(Chr(145), "\'")
            Out = Out.Replace(Chr(146), "\'")
            Out = Out.Replace(Chr(34), "\" & Chr(34))

            Return Out

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                Call ReportError(ex, "frmPrivateEntry.CleanString: System was unable to complete the operation", "ERROR IN frmPrivateEntry.CleanString")
            End If
            Return input
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Same update as calCallDate_SelectedDateChanged, but this method carries no Handles clause.
    ''' </summary>
    Private Sub calCallDate_DateChanged(sender As Object, e As DateRangeEventArgs)
        CallDate.Text = calCallDate.SelectedDate
    End Sub

    Private Sub calExcavationDate_DateChanged(sender As Object, e As DateRangeEventArgs)
        ExcavationDate.Text = calExcavationDate.SelectedDate
    End Sub

    ''' <summary>
    ''' Keeps the excavation text box in step with the calendar, which is the value
    ''' SaveNewAssignment parses.
    ''' </summary>
    Private Sub calExcavationDate_SelectedDateChanged() Handles calExcavationDate.SelectedDateChanged
        ExcavationDate.Text = calExcavationDate.SelectedDate
    End Sub

    Private Sub calCallDate_SelectedDateChanged() Handles calCallDate.SelectedDateChanged
        CallDate.Text = calCallDate.SelectedDate
    End Sub

    ''' <summary>
    ''' When the box is empty, a click puts the caret at position 0 with nothing selected.
    ''' </summary>
    Private Sub PhoneNumber_MouseClick(sender As Object, e As EventArgs) Handles PhoneNumber.MouseClick
        If PhoneNumber.Text = String.Empty Then
            PhoneNumber.Select(0, 0)
        End If
    End Sub

    Private Sub PhoneNumber2_MouseClick(sender As Object, e As MouseEventArgs) Handles PhoneNumber2.MouseClick
        If PhoneNumber2.Text = String.Empty Then
            PhoneNumber2.Select(0, 0)
        End If
    End Sub

    Private Sub FaxNumber_MouseClick(sender As Object, e As MouseEventArgs) Handles FaxNumber.MouseClick
        If FaxNumber.Text = String.Empty Then
            FaxNumber.Select(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Selects the excavator whose display name equals the given text. The loop does not stop at a
    ''' match, so with duplicate names the last one wins, and each selection fires the excavator
    ''' change handler.
    ''' </summary>
    Private Sub SelectNewCustomer(ByVal NewCustomer As String) Implements iPrivateForm.SelectNewCustomer

        Dim combo As ComboItem
        For Each combo In cbExcavatorID.Items
            If combo.name = NewCustomer Then
                cbExcavatorID.SelectedItem = combo
            End If
        Next

    End Sub


End Class
