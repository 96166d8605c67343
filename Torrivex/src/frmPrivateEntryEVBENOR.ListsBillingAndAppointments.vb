Imports VelviDex.CodeConstructionTools

''' <summary>
''' The lists, polygon, billing and meet pieces of the office private entry, as the field and "Go
''' Metro" entries have them.
''' </summary>
Partial Friend Class frmPrivateEntryEVBENOR
    Inherits System.Windows.Forms.Form
    Implements iPrivateForm

    ''' <summary>The locator (UserID) the meet scheduler gave; saved as AppointmentArea.</summary>
    Private MeetAreaID As Integer = 0

    ''' <summary>Refills both customer lists, only manually entered customers when that option is checked.</summary>
    Public Function UpdateCustomerSelectionList() As Boolean Implements iPrivateForm.UpdateCustomerSelectionList
        Try
            cbExcavatorID.Items.Clear()
            cbCustomerID.Items.Clear()
            Dim strSQL As String = " SELECT *  FROM tbAdmin_Excavators order by ExcavatorName"
            If radbtnManEtryCustomers.Checked Then strSQL = " SELECT *  FROM tbAdmin_Excavators where isManuallyEntered = 1 order by ExcavatorName"
            Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)
            For Each row As DataRow In dt.Rows
                Dim NItem As New ComboItem()
                NItem.ID = row("ExcavatorID")
                NItem.name = row("ExcavatorName")
                cbCustomerID.Items.Add(NItem)
                cbExcavatorID.Items.Add(NItem)
            Next
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "UpdateSelectionList: System was unable to complete the operation", "ERROR IN UpdateSelectionList")
            Return False
        End Try
    End Function

    ''' <summary>Refills the regions and selects the first, which fills its municipalities.</summary>
    ''' <summary>Refills the regions and selects the first, which fills its municipalities.</summary>
    Public Sub PopulateRegion() Implements iPrivateForm.PopulateRegion
        FillList(cbRegion, " SELECT RegionID, RegionDesc, RegionID FROM tbAdmin_RegionList order by RegionDesc", -1)
    End Sub

    Private Sub PopulateSubRegion(ByVal RegionID As Integer)
        cbSubRegion.Text = ""
        FillList(cbSubRegion, " SELECT SubRegionID, SubRegionDesc, RegionID FROM tbAdmin_SubRegionsList order by SubRegionDesc", RegionID)
    End Sub

    ''' <summary>
    ''' Items from the first (ID) and second (name) columns of the rows whose third column is RegionID
    ''' (every row for -1); the first item is selected.
    ''' </summary>
    Private Sub FillList(ByVal cb As ComboBox, ByVal SQL As String, ByVal RegionID As Integer)
        Try
            cb.Items.Clear()
            Dim dt As DataTable = cnn.SelectTable(SQL, True, False)
            For Each row As DataRow In dt.Rows
                If RegionID <> -1 AndAlso CInt(row(2)) <> RegionID Then Continue For
                Dim NItem As New ComboItem()
                NItem.ID = row(0)
                NItem.name = row(1).ToString().Trim()
                cb.Items.Add(NItem)
            Next
            If cb.Items.Count <> 0 Then cb.SelectedIndex = 0
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmPrivateEntry.FillList: System was unable to complete the operation", "ERROR IN frmPrivateEntry.FillList")
        End Try
    End Sub

    ''' <summary>Clears the text boxes and check boxes of a group box and of the group boxes inside it.</summary>
    Private Function ClearAllTextboxesAndCheckboxes(ByVal gb As GroupBox) As Boolean
        For Each ctrl As Control In gb.Controls
            If TypeOf ctrl Is GroupBox Then
                ClearAllTextboxesAndCheckboxes(ctrl)
            ElseIf ctrl.GetType() Is GetType(TextBox) Then
                ctrl.Text = ""
            ElseIf ctrl.GetType() Is GetType(CheckBox) Then
                CType(ctrl, CheckBox).Checked = False
            End If
        Next
        Return True
    End Function

    Private Sub UpdatePolygon(ByVal AssignmentID As Integer, ByVal PolygonCode As String)
        Dim Values As New Dictionary(Of String, Object) From {{"@AssignmentID", AssignmentID}, {"@PolygonCode", PolygonCode}}
        cnnServerConnection.ExecuteParameterizedNonQuery("INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID,PolygonCode) VALUES (@AssignmentID,@PolygonCode)", Values, False)
    End Sub

    ''' <summary>
    ''' Sets the prepaid (category 10), flat (8) and amount (9) billing rows of the new locate's
    ''' auxiliary detail.
    ''' </summary>
    Private Sub SaveBilling(ByVal AssignmentID As Long)
        Dim BillingAmount As Double
        If chkPrePaid.Checked Then SetBilling(AssignmentID, 10, 1)
        If radBillingFlat.Checked Then SetBilling(AssignmentID, 8, 1)
        If Double.TryParse(txtBillingAmount.Text, BillingAmount) Then SetBilling(AssignmentID, 9, BillingAmount)
    End Sub

    Private Sub SetBilling(ByVal AssignmentID As Long, ByVal UtilityBillingCatID As Integer, ByVal FieldValue As Double)
        Dim Values As New Dictionary(Of String, Object) From {{"@AssignmentID", AssignmentID}, {"@Cat", UtilityBillingCatID}, {"@Value", FieldValue}}
        cnnServerConnection.ExecuteParameterizedNonQuery("Update tbCompletions_Billing set FieldValue=@Value where UtilityBillingCatID=@Cat and AuxiliaryDetailID in (Select AuxiliaryDetailID from tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID where AssignmentID=@AssignmentID)", Values, False)
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        If MsgBox("Are you sure you want to exit without saving?" & vbCrLf & "This will cancel the entry.", MsgBoxStyle.OkCancel, "PLEASE CONFIRM CANCELLATION") = MsgBoxResult.Ok Then Close()
    End Sub

    ''' <summary>Picks the meet's time and locator on the meet scheduler.</summary>
    Private Sub cmdAddAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAppointment.Click, cmdChangeAppointment.Click
        Dim frmMeet As frmMeetScheduler = Nothing
        Try
            frmMeet = New frmMeetScheduler
            frmMeet.AppointmentDate = If(AppointmentDate.Text = "", New DateTime(), DateTime.Parse(AppointmentDate.Text))
            frmMeet.AppointmentArea = MeetAreaID
            frmMeet.ShowDialog()
            If Not frmMeet.Cancelled Then
                If frmMeet.AppointmentArea <> 0 Then
                    MeetAreaID = frmMeet.AppointmentArea
                    MeetLocation.Text = frmMeet.AppointmentAreaDesc
                End If
                AppointmentDate.Text = If(frmMeet.AppointmentDate = Nothing, "", CStr(frmMeet.AppointmentDate))
                calAppointmentDate.SelectedDate = frmMeet.AppointmentDate
                ShowAppointment(frmMeet.AppointmentDate <> Nothing)
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmPrivateEntry.cmdAddAppointment_Click: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cmdAddAppointment_Click")
        Finally
            If frmMeet IsNot Nothing Then frmMeet.Dispose()
        End Try
    End Sub

    ''' <summary>Clears the meet on the form only.</summary>
    Private Sub cmdCancelAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelAppointment.Click
        AppointmentDate.Text = ""
        ShowAppointment(False)
    End Sub

    Private Sub ShowAppointment(ByVal HasAppointment As Boolean)
        calAppointmentDate.Visible = HasAppointment
        cmdCancelAppointment.Visible = HasAppointment
        cmdChangeAppointment.Visible = HasAppointment
        cmdAddAppointment.Visible = Not HasAppointment
    End Sub
End Class
