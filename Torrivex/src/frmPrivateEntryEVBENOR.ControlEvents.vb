' Handles the user events of a private entry window: saving a new assignment after validation,
' filling contact fields when an excavator is chosen, opening the customer and region managers as
' modal dialogs, and keeping the date and phone text boxes in step with their controls. The
' excavator combo drives the most work: a selection moves the customer combo, queries
' tbAdmin_Excavators for phone, fax, email and contact, and may set WorkDoneFor. The iPrivateForm
' members repaint the lists and pick a customer by name, and both manager dialogs are handed this
' form through PrivateLocate. The save, excavator, region and manager handlers catch every
' exception and report it only when the debug mode is reportError, so in other modes a failure
' leaves the form as it was without any message.
Partial Friend Class frmPrivateEntryEVBENOR
    Inherits System.Windows.Forms.Form
    Implements iPrivateForm

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try

            Dim ErrorMSG As String = ValidatePrivateLocateForm()
            ' Not binds looser than "=", so this reads as "the message is not empty"; any
            ' validation text blocks the save, and the form stays open for correction.
            If Not String.IsNullOrEmpty(ErrorMSG) = True Then
                Dim Response As MsgBoxResult
                Response = MsgBox("Please correct the following error(s) " & System.Environment.NewLine & System.Environment.NewLine & ErrorMSG, MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim IsSuccess As Boolean = False
            ' SaveNewAssignment reports success as a Boolean; on False the window stays open with
            ' its entries intact, so the user can retry.
            IsSuccess = SaveNewAssignment()
            If IsSuccess = True Then
                ' Closing ends the entry window (Dispose would leave a modal caller disabled under Mono),
                ' so this only happens once the save has reported success.
                Me.Close()
            Else
                MsgBox("There was an unexpected error in saving the new entry.  Please " & System.Environment.NewLine & "try again, or contact your support personel for assistance.", _
                       MsgBoxStyle.Exclamation, "ERROR IN SAVING ENTRY")
                Exit Sub
            End If

        Catch ex As Exception
            ' Exceptions from validation or saving are shown only in reportError mode; otherwise
            ' the click simply ends with the form unchanged.
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "frmPrivateEntry.cmdSave_Click: System was unable to complete the operation", _
                                                           "ERROR IN frmPrivateEntry.cmdSave_Click")
            End If
        Finally
        End Try
    End Sub

    Private Sub cbExcavatorID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbExcavatorID.SelectedIndexChanged
        Try
            Dim ExcavatorChoice As New ComboItem
            ExcavatorChoice = cbExcavatorID.SelectedItem
            Dim idx As Long = 0   'added this loop to increment the customer selection list based on selected contractor
            ' Walks the customer list looking for an entry whose ID equals the chosen excavator's
            ' ID, and on a match selects a customer by the running counter idx.
            For Each customerItem As ComboItem In cbCustomerID.Items
                If ExcavatorChoice.ID = customerItem.ID Then
                    cbCustomerID.SelectedIndex = idx
                    idx += 1
                End If
                idx += 1
            Next
            Dim TempID As String = ExcavatorChoice.ID
            'Retrieve the rest of the data for this record
            Dim SQL As String = "SELECT tbAdmin_Excavators.ExcavatorName, tbAdmin_Excavators.ExcavatorAddress, tbAdmin_Excavators.ExcavatorCity, tbAdmin_Excavators.ExcavatorPostalCode, tbAdmin_Excavators.Province, tbAdmin_Excavators.PhoneNumber, tbAdmin_Excavators.PhoneExtension, tbAdmin_Excavators.PhoneNumber2, tbAdmin_Excavators.Phone2Extension, tbAdmin_Excavators.FaxNumber, tbAdmin_Excavators.Email, tbAdmin_Excavators.WebSite, tbAdmin_Excavators.ContactName FROM tbAdmin_Excavators WHERE tbAdmin_Excavators.ExcavatorID=" & CLng(TempID).ToString()
            Dim dt As DataTable = CType(cnn.SelectTable(SQL, True, False), DataTable)
            ' Only the first returned row is used; each DBNull column becomes an empty text box,
            ' so fields from a previous excavator never linger.
            If dt.Rows.Count <> 0 Then
                If IsDBNull(dt.Rows(0)("PhoneNumber")) Then
                    PhoneNumber.Text = String.Empty
                Else
                    PhoneNumber.Text = CStr(dt.Rows(0)("PhoneNumber"))
                End If
                If IsDBNull(dt.Rows(0)("PhoneExtension")) Then
                    PhoneExtension.Text = String.Empty
                Else
                    PhoneExtension.Text = CStr(dt.Rows(0)("PhoneExtension"))
                End If
                If IsDBNull(dt.Rows(0)("PhoneNumber2")) Then
                    PhoneNumber2.Text = String.Empty
                Else
                    PhoneNumber2.Text = CStr(dt.Rows(0)("PhoneNumber2"))
                End If
                If IsDBNull(dt.Rows(0)("Phone2Extension")) Then
                    Phone2Extension.Text = String.Empty
                Else
                    Phone2Extension.Text = CStr(dt.Rows(0)("Phone2Extension"))
                End If
                If IsDBNull(dt.Rows(0)("FaxNumber")) Then
                    FaxNumber.Text = String.Empty
                Else
                    FaxNumber.Text = CStr(dt.Rows(0)("FaxNumber"))
                End If
                If IsDBNull(dt.Rows(0)("Email")) Then
                    Email.Text = String.Empty
                Else
                    Email.Text = CStr(dt.Rows(0)("Email"))
                End If
                If IsDBNull(dt.Rows(0)("ContactName")) Then
                    CallerName.Text = String.Empty
                Else
                    CallerName.Text = CStr(dt.Rows(0)("ContactName"))
                End If
                ' The alternate contact is always cleared on a new excavator, since it has no
                ' column in this query.
                AlternateContact.Text = String.Empty
            Else
                ' No matching excavator row is treated as an error: the exception skips the
                ' WorkDoneFor update below and is reported through the Catch block.
                Throw New System.IO.IOException
            End If

            ' While formIsLoading is set, WorkDoneFor keeps whatever it already holds; after
            ' loading, each selection overwrites it with the excavator's display name.
            If Not formIsLoading = True Then WorkDoneFor.Text = ExcavatorChoice.name

        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "frmPrivateEntry.cbExcavatorID_SelectedIndexChanged: System was unable to complete the operation", _
                                                           "ERROR IN frmPrivateEntry.cbExcavatorID_SelectedIndexChanged")
            End If
        Finally

        End Try
    End Sub

    Private Sub cmdCustomerManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomerManager.Click
        Try
            ' CM starts as Nothing, so the If block always runs and each click builds a fresh
            ' dialog.
            Dim CM As frmCustomers = Nothing
            If CM Is Nothing Then
                CM = New frmCustomers
                ' Hands this form to the dialog; it implements iPrivateForm, whose
                ' RefreshCustomerList and SelectNewCustomer members appear further down.
                CM.PrivateLocate = Me
            End If
            ' ShowDialog blocks until the manager closes, and a form shown modally is not disposed
            ' on close, hence the explicit Dispose afterwards.
            CM.ShowDialog()
            CM.Dispose()
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "frmPrivateEntry.cmdCustomerManager_Click: System was unable to complete the operation", _
                                                           "ERROR IN frmPrivateEntry.cmdCustomerManager_Click")
            End If
        Finally

        End Try
    End Sub

    Private Sub LocateRegionName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRegion.SelectedIndexChanged
        Try
            Dim SelectedRegion As New ComboItem
            SelectedRegion = cbRegion.SelectedItem
            Dim RegionID As String = SelectedRegion.ID
            ' CInt throws on a non-numeric region ID, which is reported like any other failure;
            ' otherwise the sub-region choices are rebuilt for the new region.
            PopulateSubRegion(CInt(RegionID))

        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "frmPrivateEntry.LocateRegionName_SelectedIndexChanged: System was unable to complete the operation", _
                                                           "ERROR IN frmPrivateEntry.LocateRegionName_SelectedIndexChanged")
            End If
        Finally
        End Try
    End Sub

    Private Sub cmdRegionManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegionManager.Click
        Try
            ' Same pattern as the customer manager: a new dialog each click, given this form,
            ' shown modally, then disposed.
            Dim LRM As frmLocateRegionManager = Nothing
            If LRM Is Nothing Then
                LRM = New frmLocateRegionManager
                LRM.PrivateLocate = Me
            End If
            LRM.ShowDialog()
            LRM.Dispose()
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "frmPrivateEntry.cmdRegionManager_Click: System was unable to complete the operation", _
                                                           "ERROR IN frmPrivateEntry.cmdCustomerManager_Click")
            End If
        Finally

        End Try
    End Sub

    Public Sub RefreshLocateRegionList() Implements iPrivateForm.RefreshLocateRegionList
        ' Control.Refresh only repaints the combo box; its Items collection is left as it is.
        Me.cbRegion.Refresh()
    End Sub

    Public Sub RefreshCustomerList() Implements iPrivateForm.RefreshCustomerList
        Me.cbExcavatorID.Refresh()
        Me.cbCustomerID.Refresh()
    End Sub

    Private Sub calCallDate_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
        CallDate.Text = calCallDate.SelectedDate
    End Sub

    Private Sub calExcavationDate_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
        ExcavationDate.Text = calExcavationDate.SelectedDate
    End Sub

    ''' <summary>
    ''' Copies the selected date into the text box on every selection change, converting the value
    ''' to text implicitly.
    ''' </summary>
    Private Sub calExcavationDate_SelectedDateChanged() Handles calExcavationDate.SelectedDateChanged
        ExcavationDate.Text = calExcavationDate.SelectedDate
    End Sub

    Private Sub calCallDate_SelectedDateChanged() Handles calCallDate.SelectedDateChanged
        CallDate.Text = calCallDate.SelectedDate
    End Sub

    Private Sub PhoneNumber_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhoneNumber.MouseClick
        If PhoneNumber.Text = String.Empty Then
            ' An empty field gets its caret moved to the very start, so typing begins at the first
            ' position rather than where the mouse landed.
            PhoneNumber.Select(0, 0)
        End If
    End Sub

    Private Sub PhoneNumber2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PhoneNumber2.MouseClick
        If PhoneNumber2.Text = String.Empty Then
            PhoneNumber2.Select(0, 0)
        End If
    End Sub

    Private Sub FaxNumber_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FaxNumber.MouseClick
        If FaxNumber.Text = String.Empty Then
            FaxNumber.Select(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Matches on the display name, not the ID; the loop does not stop at a hit, so when several
    ''' items share a name the last one stays selected, and when none match the selection is
    ''' unchanged.
    ''' </summary>
    Private Sub SelectNewCustomer(ByVal NewCustomer As String) Implements iPrivateForm.SelectNewCustomer
        For Each ci As ComboItem In cbExcavatorID.Items
            If ci.name = NewCustomer Then
                ' Setting SelectedItem raises cbExcavatorID_SelectedIndexChanged, which loads that
                ' customer's contact details into the form.
                cbExcavatorID.SelectedItem = ci
            End If
        Next
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when this button becomes checked and when it becomes unchecked, so
    ''' the list is rebuilt on either change.
    ''' </summary>
    Private Sub radbtnAllCustomers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radbtnAllCustomers.CheckedChanged
        Me.Cursor = Cursors.WaitCursor

        UpdateCustomerSelectionList()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub radbtnManEtryCustomers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radbtnManEtryCustomers.CheckedChanged
        Me.Cursor = Cursors.WaitCursor

        UpdateCustomerSelectionList()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnClearUpdateOf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearUpdateOf.Click
        ' Only the UpdateOf value is reset here; no other field on the form is touched.
        UpdateOf = String.Empty
    End Sub


End Class
