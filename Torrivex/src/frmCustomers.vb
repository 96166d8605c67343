Imports System.Text
Imports System.IO
Imports VelviDex.CodeConstructionTools

Public Class frmCustomers
    ''' <summary>
    ''' Optional caller to notify after a save. btnSave_Click calls its three refresh methods and
    ''' then sets it to Nothing in its Finally block, so the caller is notified at most once each
    ''' time this field is set.
    ''' </summary>
    Public PrivateLocate As iPrivateForm
    ''' <summary>
    ''' Column names of tbAdmin_Excavators. Index i here and in the three arrays below always refers
    ''' to the same column.
    ''' </summary>
    Private excavatorFields() As String

    ''' <summary>
    ''' Textbox names built as "txt" plus the column name. They are looked up by name in
    ''' Me.Controls, so a column with no matching textbox is skipped wherever the lookup is checked.
    ''' </summary>
    Private controlTxtFields() As String
    ''' <summary>
    ''' Current trimmed, quote-stripped textbox text captured by PrepInputs(). These values go into
    ''' the INSERT and UPDATE statements.
    ''' </summary>
    Private controlTxtFieldValues() As String
    ''' <summary>
    ''' Snapshot taken by PrepInputs(True) when Edit is pressed. hasUnsavedChanges compares it
    ''' against controlTxtFieldValues.
    ''' </summary>
    Private controlTxtFieldSaveCheckValues() As String

    ''' <summary>
    ''' Holds the last argument passed to formEditable. ExitForm uses it to decide whether to ask
    ''' before closing.
    ''' </summary>
    Private isFrmEditable As Boolean = False

    ''' <summary>
    ''' While True, cbSelectionChanged does not query the database, so selecting the "[Adding New
    ''' Customer]" placeholder leaves the blank form alone.
    ''' </summary>
    Private isAddingCustomer As Boolean = False
    Private isEditingCustomer As Boolean = False
    ''' <summary>
    ''' Chooses the query in UpdateSelectionList. The two radio buttons set it.
    ''' </summary>
    Private isLoadingAllCustomers As Boolean = True

    ''' <summary>
    ''' The arrays must be built before UpdateSelectionList runs, because any later selection change
    ''' reads them.
    ''' </summary>
    Private Sub frmCustomers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        excavatorFields = New String() {"ExcavatorName", "ExcavatorAddress", "ExcavatorCity", "Province", "ExcavatorPostalCode", "PhoneNumber", "PhoneExtension", "PhoneNumber2", "Phone2Extension", "FaxNumber", "Email", "WebSite", "ContactName"}

        ' ReDim takes the upper bound, so Length - 1 gives exactly one slot per column (13 here).
        ReDim controlTxtFields(excavatorFields.Length - 1)
        ReDim controlTxtFieldValues(excavatorFields.Length - 1)
        ReDim controlTxtFieldSaveCheckValues(excavatorFields.Length - 1)
        For i As Integer = 0 To excavatorFields.Length() - 1
            ' For example, "ExcavatorCity" becomes "txtExcavatorCity".
            controlTxtFields(i) = "txt" & excavatorFields(i)
            controlTxtFieldValues(i) = ""
            controlTxtFieldSaveCheckValues(i) = ""
        Next

        Call UpdateSelectionList()
    End Sub

    ''' <summary>
    ''' Clears and refills cbCustomers with one ComboItem per row, ordered by name. The item ID is
    ''' the row's ExcavatorID and the item text is "name - contact". Errors are reported only in
    ''' reportError debug mode, and the Finally block always restores the cursor.
    ''' </summary>
    Private Sub UpdateSelectionList()
        Try
            Cursor = Cursors.WaitCursor

            Dim sSQL As String = "SELECT * FROM tbAdmin_Excavators order by ExcavatorName"
            If (Not isLoadingAllCustomers) Then
                ' Manually-entered filter: only rows with isManuallyEntered = 1 are listed.
                sSQL = "SELECT * FROM tbAdmin_Excavators where isManuallyEntered = 1 order by ExcavatorName"
            End If

            Dim cbiTemp As ComboItem
            Dim dataRow As DataRow
            Dim mySelectionList As DataTable

            ' Clearing first also drops any "[Adding New Customer]" placeholder.
            cbCustomers.Items.Clear()

            mySelectionList = cnn.SelectTable(sSQL, True, False)
            ' A Nothing table or a table with zero rows leaves the list empty.
            If mySelectionList IsNot Nothing Then
                If (mySelectionList.Rows.Count > 0) Then
                    For Each dataRow In mySelectionList.Rows
                        cbiTemp = New ComboItem
                        cbiTemp.ID = dataRow("ExcavatorID")
                        ' Only the name is trimmed. A row with name "A " and contact "B" shows as
                        ' "A - B".
                        cbiTemp.name = dataRow("ExcavatorName").ToString.Trim & " - " & dataRow("ContactName")
                        cbCustomers.Items.Add(cbiTemp)
                    Next
                End If
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "UpdateSelectionList: The system was unable to access the database" & vbCrLf & _
                                                            "and is unable to start up. Please contact your " & vbCrLf & _
                                                            "support administrator for assistance", "ERROR IN UpdateSelectionList")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cbCustomers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCustomers.SelectedIndexChanged
        cbSelectionChanged()
    End Sub

    ''' <summary>
    ''' Loads the selected customer's columns and notification method into the form. It is skipped
    ''' entirely in add mode.
    ''' </summary>
    Private Sub cbSelectionChanged()
        Try
            If (Not isAddingCustomer) Then
                Dim cbItem As ComboItem = CType(cbCustomers.SelectedItem, ComboItem)
                Dim ID As String = cbItem.ID

                ' Builds "SELECT tbAdmin_Excavators.ExcavatorName, ..., NotificationMethod FROM
                ' ... WHERE ExcavatorID=<id>". The ", " left after the last loop column is
                ' followed by NotificationMethod.
                Dim sSQL As String = "SELECT "
                For i As Integer = 0 To excavatorFields.Length - 1
                    sSQL += "tbAdmin_Excavators." & excavatorFields(i) & ", "
                Next
                sSQL += " NotificationMethod FROM tbAdmin_Excavators WHERE tbAdmin_Excavators.ExcavatorID=" & ID

                Dim myData As DataTable = cnn.SelectTable(sSQL, True, False)

                If (myData IsNot Nothing AndAlso myData.Rows.Count <> 0) Then
                    Dim dr As DataRow = myData.Rows(0)
                    ' Clearing all three boxes first stops the previous customer's choices from
                    ' carrying over.
                    chkFax.Checked = False
                    chkEmail.Checked = False
                    chkNone.Checked = False
                    For i As Integer = 0 To excavatorFields.Length - 1
                        Dim sField As String = excavatorFields(i)
                        Dim sTxt As String = controlTxtFields(i)

                        ' DBNull columns are shown as empty text.
                        If Not IsDBNull(dr(sField)) And Not Me.Controls(sTxt) Is Nothing _
                        Then
                            Me.Controls(sTxt).Text = dr(sField)
                        Else
                            Me.Controls(sTxt).Text = String.Empty
                        End If
                    Next
                    'Notification
                    Select Case dr("NotificationMethod")
                        ' Same encoding that UpdateCustomer and AddCustomer write: 0 = fax and
                        ' email, 1 = fax, 2 = email, 3 = none. Any other value leaves all three
                        ' boxes unchecked.
                        Case 0
                            chkFax.Checked = True
                            chkEmail.Checked = True
                        Case 1
                            chkFax.Checked = True
                        Case 2
                            chkEmail.Checked = True
                        Case 3
                            chkNone.Checked = True
                    End Select
                Else
                    ' A missing row is sent to the Catch block below and reported like any other
                    ' failure.
                    Throw New IOException()
                End If
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "frmCustomers.cbCustomers_SelectedIndexChanged: System was unable to complete the operation", "ERROR IN frmCustomers.cbCustomers_SelectedIndexChanged")
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Returns an empty string when the form passes, otherwise one vbCrLf-terminated line per
    ''' problem. Spaces are removed before the numeric checks, so "555 1234" passes but "555-1234"
    ''' fails. An email only needs to contain "@". At least one notification box must be checked.
    ''' </summary>
    Private Function ValidateCustomerForm() As String
        Dim errString As StringBuilder = New StringBuilder

        If String.IsNullOrEmpty(txtExcavatorName.Text.Trim) Then errString.Append("Require customer name" & vbCrLf)
        If Not String.IsNullOrEmpty(txtPhoneNumber.Text.Trim) And Not IsNumeric(txtPhoneNumber.Text.Replace(" ", "")) Then errString.Append("Invalid phone number" & vbCrLf)
        If Not String.IsNullOrEmpty(txtPhoneExtension.Text.Trim) And Not IsNumeric(txtPhoneExtension.Text.Replace(" ", "")) Then errString.Append("Invalid phone extention" & vbCrLf)
        If Not String.IsNullOrEmpty(txtPhoneNumber2.Text.Trim) And Not IsNumeric(txtPhoneNumber2.Text.Replace(" ", "")) Then errString.Append("Invalid alternate phone number" & vbCrLf)
        If Not String.IsNullOrEmpty(txtPhone2Extension.Text.Trim) And Not IsNumeric(txtPhone2Extension.Text.Replace(" ", "")) Then errString.Append("Invalid alternate phone extention" & vbCrLf)
        If Not String.IsNullOrEmpty(txtFaxNumber.Text.Trim) And Not IsNumeric(txtFaxNumber.Text.Replace(" ", "")) Then errString.Append("Invalid Fax number" & vbCrLf)
        If Not String.IsNullOrEmpty(txtEmail.Text.Trim) And Not txtEmail.Text.Contains("@") Then errString.Append("Invalid email address" & vbCrLf)
        If Not chkFax.Checked And Not chkEmail.Checked And Not chkNone.Checked Then errString.Append("Please select a notification method" & vbCrLf)

        Return errString.ToString
    End Function

    ''' <summary>
    ''' Validates the form, captures the inputs, then updates or inserts depending on the mode
    ''' flags. It then reloads the list, returns the form to view mode and notifies PrivateLocate.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Cursor = Cursors.WaitCursor

        Try
            Dim isSaveOK As Boolean = True

            Dim errString As String = ValidateCustomerForm()
            If Not String.IsNullOrEmpty(errString) Then
                MsgBox("Please correct the following error(s) " & vbCrLf & vbCrLf & errString, MsgBoxStyle.Critical)
                isSaveOK = False
            End If

            If isSaveOK Then
                'need to prep these inputs because the user might enter single quotes characters and they must be removed before adding to the DB
                'with prep NULL values for non-entered text boxes will be changed to empty strings
                PrepInputs()

                ' Edit mode is checked before add mode. If neither flag is set, nothing is
                ' written, but the list is still reloaded and the form locked.
                If isEditingCustomer Then
                    'UPDATE EXISTING
                    Dim sExcavatorID As Integer = 0
                    ' With no selection the ID stays 0, so the update is skipped without a
                    ' message.
                    If (Not IsNothing(cbCustomers.SelectedItem)) Then
                        sExcavatorID = cbCustomers.SelectedItem.ID
                    End If

                    If sExcavatorID > 0 Then
                        Dim updateSuccess = UpdateCustomer(sExcavatorID)
                        If Not updateSuccess Then
                            MsgBox("Failed to update Customer", MsgBoxStyle.Exclamation, "OPERATION FAILED")
                        End If
                    End If
                ElseIf isAddingCustomer Then
                    'INSERT NEW
                    Dim wasAddSuccess = AddCustomer()
                    If Not wasAddSuccess Then
                        MsgBox("Failed to Add Customer", MsgBoxStyle.Exclamation, "OPERATION FAILED")
                    End If
                End If

                ' Runs whether or not the write succeeded. Reloading removes the placeholder item.
                Call UpdateSelectionList()
                formEditable(False)
                isEditingCustomer = False
                isAddingCustomer = False
                If Not IsNothing(PrivateLocate) Then
                    PrivateLocate.UpdateCustomerSelectionList()
                    PrivateLocate.RefreshCustomerList()
                    ' Index 0 is ExcavatorName as captured by PrepInputs, so it already has quotes
                    ' removed.
                    PrivateLocate.SelectNewCustomer(controlTxtFieldValues(0))
                End If
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "frmCustomers.cmdSave_Click: System was unable to complete the operation", "ERROR IN frmCustomers.cmdSave_Click")
        Finally
            Cursor = Cursors.Default
            ' Runs on every exit, including failed validation.
            PrivateLocate = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sets every column to its captured, quoted value, then sets NotificationMethod plus either
    ''' the Locator stamp or a new UpdateNum. Returns True only when the statement runs without
    ''' throwing.
    ''' </summary>
    Private Function UpdateCustomer(ByVal sCustID As Integer) As Boolean
        Dim updateSuccess As Boolean = False

        Try
            Dim sSQL As String = String.Empty

            ' Defaults to 3, so chkNone alone, or no box checked, gives 3. Email only gives 2.
            Dim notifyChoice As Integer = 3
            If chkFax.Checked And chkEmail.Checked Then 'Both
                notifyChoice = 0
            ElseIf chkFax.Checked And Not chkEmail.Checked Then 'Fax
                notifyChoice = 1
            ElseIf Not chkFax.Checked And chkEmail.Checked Then 'email
                notifyChoice = 2
            End If

            sSQL = "UPDATE tbAdmin_Excavators SET "
            For i As Integer = 0 To controlTxtFields.Length - 1
                ' Produces "ExcavatorName='x',...,ContactName='y'," and the trailing comma is
                ' followed by NotificationMethod.
                sSQL &= excavatorFields(i) & "='" & controlTxtFieldValues(i) & "',"
            Next

            ' The next UpdateNum is the table maximum plus one, for example 41 gives 42. It is
            ' read even for Locator users, who do not use it.
            Dim newUpdateID As Long = cnn.SelectScalar("Select Max(UpdateNum) from tbAdmin_Excavators", True, False) + 1

            'USER Category must be able to edit (if TRUE it changes to non-editable)
            If UserCategoryID = UserCategoryType.Locator Then
                ' Locator users stamp LastChanged and bfieldEdited = 1 instead of taking a new
                ' UpdateNum.
                sSQL &= "NotificationMethod=" & notifyChoice & ",LastChanged='" & cnn.ConvertDateAndTime(Now) & "', bfieldEdited = 1"
            Else
                sSQL &= "NotificationMethod=" & notifyChoice & ", UpdateNum = " & newUpdateID
            End If

            ' Only the row with the selected ExcavatorID is changed.
            sSQL &= " WHERE tbAdmin_Excavators.ExcavatorID=" & sCustID

            cnn.ExecuteNonQuery(sSQL)

            updateSuccess = True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "frmCustomers.UpdateCustomer: System was unable to complete the operation", "ERROR IN frmCustomers.cmdSave_Click")
        Finally

        End Try

        Return updateSuccess
    End Function

    ''' <summary>
    ''' Inserts a row marked isManuallyEntered = 1. Returns True only when the statement runs
    ''' without throwing.
    ''' </summary>
    Private Function AddCustomer() As Boolean
        Dim addSuccess As Boolean = False

        Try
            Dim sSQL As String = String.Empty
            Dim notifyChoice As Integer = 3
            If chkFax.Checked And chkEmail.Checked Then 'Both
                notifyChoice = 0
            ElseIf chkFax.Checked And Not chkEmail.Checked Then 'Fax
                notifyChoice = 1
            ElseIf Not chkFax.Checked And chkEmail.Checked Then 'email
                notifyChoice = 2
            End If

            Dim bfieldEditedValue As Integer = 0
            If UserCategoryID = UserCategoryType.Locator Then
                bfieldEditedValue = 1
            End If

            ' The maximum is read without the +1, which is added in the VALUES clause. A maximum
            ' of 41 still gives the new row 42.
            Dim newUpdateID As Long = cnn.SelectScalar("Select Max(UpdateNum) from tbAdmin_Excavators", True, False)

            Dim txtFieldNames As String = String.Empty
            Dim txtFieldValues As String = String.Empty

            ' Builds matching "Col1,...,Col13," and "'v1',...,'v13'," lists. Both trailing commas
            ' are followed by NotificationMethod.
            For i As Integer = 0 To controlTxtFields.Length - 1
                txtFieldNames &= excavatorFields(i) & ","
                txtFieldValues &= "'" & controlTxtFieldValues(i) & "',"
            Next

            'USER Category must be able to edit (if TRUE it changes to non-editable)
            If UserCategoryID = UserCategoryType.Locator Then
                ' Locator users supply ExcavatorID themselves as the current maximum plus one (120
                ' gives 121), set bFieldAdded = 1 and stamp LastChanged.
                Dim newMaxExcavatorID As Long = cnn.SelectScalar("Select Max(ExcavatorID) from tbAdmin_Excavators", True, False)
                sSQL = "INSERT INTO tbAdmin_Excavators (ExcavatorID," & txtFieldNames & "NotificationMethod,bFieldAdded,LastChanged,UpdateNum,isManuallyEntered) VALUES(" & (newMaxExcavatorID + 1) & "," & txtFieldValues & " " & notifyChoice & ",1,'" & cnn.ConvertDateAndTime(Now) & "'," & (newUpdateID + 1) & ",1);"
            Else
                ' For other users, ExcavatorID and LastChanged are left out of the column list and
                ' bFieldAdded is 0.
                sSQL = "INSERT INTO tbAdmin_Excavators (" & txtFieldNames & "NotificationMethod,bFieldAdded,UpdateNum,isManuallyEntered) VALUES(" & txtFieldValues & " " & notifyChoice & ",0," & (newUpdateID + 1) & ",1);"
            End If

            cnn.ExecuteNonQuery(sSQL)

            addSuccess = True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "frmCustomers.AddCustomer: System was unable to complete the operation", "ERROR IN frmCustomers.cmdSave_Click")
        Finally

        End Try

        Return addSuccess
    End Function

    ''' <summary>
    ''' Switches between view and edit mode. Editing enables the textboxes and checkboxes and shows
    ''' Save and Cancel. It hides Exit and Edit and disables Add and the combo, so the selection
    ''' cannot change in the middle of an edit.
    ''' </summary>
    Private Sub formEditable(ByVal isEditable As Boolean)
        For Each sTxt As String In controlTxtFields
            If Not Me.Controls(sTxt) Is Nothing Then
                Me.Controls(sTxt).Enabled = isEditable
            End If
        Next

        chkEmail.Enabled = isEditable
        chkFax.Enabled = isEditable
        chkNone.Enabled = isEditable

        isFrmEditable = isEditable

        btnSave.Visible = isEditable
        btnCancel.Visible = isEditable

        btnExit.Visible = Not isEditable
        btnEdit.Visible = Not isEditable

        btnAddCustomer.Enabled = Not isEditable
        cbCustomers.Enabled = Not isEditable
    End Sub

    ''' <summary>
    ''' Ends with PrepInputs so controlTxtFieldValues become all empty, matching the blank form.
    ''' </summary>
    Private Sub BlankFields()
        For Each sTxt As String In controlTxtFields
            If Not Me.Controls(sTxt) Is Nothing Then
                Me.Controls(sTxt).Text = String.Empty
            End If
        Next
        chkEmail.Checked = False
        chkFax.Checked = False
        chkNone.Checked = False

        PrepInputs()
    End Sub

    ''' <summary>
    ''' Copies each textbox's text, trimmed and with every single quote removed, into the values
    ''' array by default or into the save-check array when True. For example, " O'Neil " becomes
    ''' "ONeil".
    ''' </summary>
    Private Sub PrepInputs(Optional ByVal isLoadingSaveCheck As Boolean = False)
        For i As Integer = 0 To controlTxtFields.Length - 1
            Dim sTxt As String = controlTxtFields(i)

            If Not Me.Controls(sTxt) Is Nothing Then
                If isLoadingSaveCheck Then
                    controlTxtFieldSaveCheckValues(i) = Me.Controls(sTxt).Text.Trim.Replace("'", "")
                Else
                    controlTxtFieldValues(i) = Me.Controls(sTxt).Text.Trim.Replace("'", "")
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns True if any textbox value differs from the snapshot. The notification checkboxes are
    ''' not compared.
    ''' </summary>
    Private Function hasUnsavedChanges() As Boolean
        Dim unsavedChange As Boolean = False

        For i As Integer = 0 To controlTxtFields.Length - 1
            If controlTxtFieldValues(i) <> controlTxtFieldSaveCheckValues(i) Then
                unsavedChange = True
            End If
        Next

        Return unsavedChange
    End Function

    Private Sub txtPhoneNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhoneNumber.Click
        ' Puts the caret at position 0 in an empty box.
        If txtPhoneNumber.Text = String.Empty Then txtPhoneNumber.Select(0, 0)
    End Sub

    Private Sub txtPhoneNumber2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhoneNumber2.Click
        If txtPhoneNumber2.Text = String.Empty Then txtPhoneNumber2.Select(0, 0)
    End Sub

    Private Sub txtFaxNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFaxNumber.Click
        If txtFaxNumber.Text = String.Empty Then txtFaxNumber.Select(0, 0)
    End Sub

    ''' <summary>
    ''' The flag is set before the placeholder is selected. The SelectedIndexChanged that this
    ''' selection raises then reaches cbSelectionChanged with add mode on, so the database is not
    ''' queried.
    ''' </summary>
    Private Sub btnAddCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCustomer.Click
        formEditable(True)
        isAddingCustomer = True
        BlankFields()

        Dim cbiTemp As ComboItem = New ComboItem
        ' ID 0 marks the placeholder. btnCancel_Click finds it by its text, not by this ID.
        cbiTemp.ID = 0
        cbiTemp.name = "[Adding New Customer]"
        cbCustomers.Items.Add(cbiTemp)
        cbCustomers.SelectedItem = cbiTemp
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        formEditable(True)
        isEditingCustomer = True
        ' The snapshot is taken here so Cancel can tell whether anything was typed.
        PrepInputs(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Save Changes?
        Dim cancelAction As Object = True

        ' Fresh values must be captured before comparing, otherwise stale values from the last
        ' save would be compared.
        PrepInputs()
        'If we have unsaved changes then prompt the user
        If hasUnsavedChanges() Then
            Dim myResult = MsgBox("Are you sure you would like to cancel with unsaved changes?", MsgBoxStyle.YesNo, "Confirm Cancel Operation")
            ' Answering No keeps the form in edit mode with the typed text intact.
            If myResult = MsgBoxResult.No Then cancelAction = False
        End If

        If cancelAction Then
            formEditable(False)
            If (isAddingCustomer) Then
                Dim cbRemoved As ComboItem
                ' Walking backwards lets RemoveAt shift only the indices that have already been
                ' visited.
                For i As Integer = cbCustomers.Items.Count - 1 To 0 Step -1
                    cbRemoved = cbCustomers.Items(i)
                    If cbRemoved.name = "[Adding New Customer]" Then
                        cbCustomers.Items.RemoveAt(i)
                    End If
                Next

                BlankFields()
            ElseIf cbCustomers.SelectedItem IsNot Nothing Then
                ' Reloads the customer from the database, discarding the typed changes.
                cbSelectionChanged()
            End If
            isAddingCustomer = False
            isEditingCustomer = False
        End If

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' The return value is not needed here because ExitForm closes the form itself.
        ExitForm()
    End Sub

    Private Sub frmCustomers_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing is cancelled whenever ExitForm declines to close.
        e.Cancel = Not ExitForm()
    End Sub

    ''' <summary>
    ''' Returns True when the form should close. Only edit mode prompts, and choosing Cancel keeps
    ''' the form open.
    ''' </summary>
    Private Function ExitForm() As Boolean
        Dim closeAction As Boolean = True

        'If the form is being edited then prompt the user
        If (isFrmEditable) Then
            Dim myResult = MsgBox("Are you sure you would like to cancel your current edit?", MsgBoxStyle.OkCancel, "Confirm Cancel Operation")
            If myResult = MsgBoxResult.Cancel Then closeAction = False
        End If

        ' Close ends the dialog (Dispose would leave the caller disabled under Mono).
        If closeAction Then
            Close()
        End If
        Return closeAction
    End Function

    Private Sub rbAllCustomers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAllCustomers.CheckedChanged
        ' Switching radio buttons raises CheckedChanged on both. Only the newly checked one
        ' reloads the list.
        If rbAllCustomers.Checked Then
            isLoadingAllCustomers = True
            UpdateSelectionList()
        End If
    End Sub

    Private Sub rbManEnterCustomers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbManEnterCustomers.CheckedChanged
        ' Shows only rows with isManuallyEntered = 1, the flag that AddCustomer sets.
        If rbManEnterCustomers.Checked Then
            isLoadingAllCustomers = False
            UpdateSelectionList()
        End If
    End Sub
End Class
