' Lets a user pick a utility, view its billing rates in a four-row grid and save edits back to
' tbBilling_Rates. BillingTypeDict links each rate type to a fixed grid row; loading uses it to
' place database rows and saving uses it to write each grid row back. Choosing a utility in the
' combo box loads the grid, and the Accept button saves to the utility that is currently selected.
' Closing or exiting shows the main form again.
Imports VelviDex
Public Class frmBillingRates


    ''' <summary>
    ''' Maps each rate type to its grid row index, 0 to 3; loading and saving both depend on this
    ''' order staying fixed.
    ''' </summary>
    Private BillingTypeDict As New Dictionary(Of String, Integer) From {
     {"AE", 0},
     {"E", 1},
     {"STANDARD", 2},
     {"PRIORITY", 3}
    }

    Private Sub frmBillingRates_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.DefInstance.Show()
    End Sub


    Private Sub frmBillingRates_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        PopulateListBox(cbUtility, "tbAdmin_Utilities", "utilityID", "UtilityName", "", "", True)
        ' Shows NONE until a utility is chosen in the combo box.
        Me.txtCurrentUtility.Text = "NONE"
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        frmMain.DefInstance.Show()
        Me.Dispose()
    End Sub

    Private Sub cbUtility_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbUtility.SelectedIndexChanged
        Dim temp As ComboItem
        Dim myutilityID As Integer = -1
        temp = DirectCast(Me.cbUtility.SelectedItem, ComboItem)
        If temp Is Nothing Then
            MsgBox("You must select a specific utility from the list to" & ControlChars.CrLf &
                   "continue with the current operation.  Current no one is selected. ",
                   MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
            Exit Sub
        Else
            ' The item ID is converted to an integer and used directly in the SQL filter when
            ' loading.
            myutilityID = CInt(temp.ID)
        End If

        ' The Boolean result is ignored, so a failed load leaves the utility name updated while
        ' the grid keeps whatever it held.
        PopulateBillingRates(myutilityID)
        Me.txtCurrentUtility.Text = temp.name


    End Sub
    Private Function PopulateBillingRates(ByVal utilityID As Integer) As Boolean
        Try
            Dim billingRatesResult As DBResult
            Dim sSQL As String  'master working SQL 
            Dim dtBillingRates As DataTable
            sSQL =
                "Select UtilityID, Type as 'RateType', OneRate, TwoRate, ThreeRate, FourRate, FiveRate,SixRate, OneOtherRate,CurbStopORBox,ProjectOneRate,ProjectTwoRate,ProjectThreeRate,ProjectFourRate,ProjectFiveRate,ProjectSixRate from tbBilling_Rates where utilityID =" & utilityID
            ' A user abort leaves the grid untouched and the function returns False, because the
            ' success flag is only set at the end of the Try.
            billingRatesResult = cnnServerConnection.SelectTable(sSQL, True, False)
            If billingRatesResult.success = False Then
                If billingRatesResult.errorCode = DBErrorCode.UserAbort Then
                    Exit Try
                Else
                    Throw New Exception(billingRatesResult.errorMessage)
                End If
            End If
            dtBillingRates = billingRatesResult.result
            dgvBillingRateGrid.Rows.Clear()
            ' Adds blank rows indexed 0 to 3, matching BillingTypeDict, so every known type has a
            ' row even when the database has none for it.
            dgvBillingRateGrid.Rows.Add(4) ' four billling types AE, E, Std, Priority
            For Each column As DataGridViewColumn In dgvBillingRateGrid.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            'Rates are set two loops, the outer loop cycles through the datatable obtained
            'from the dB. Then the inner loop cycles through the columns of the result table
            For Each row As DataRow In dtBillingRates.Rows
                For Each column As DataColumn In dtBillingRates.Columns
                    ' Each DataRow goes to the grid row chosen by its RateType, so a STANDARD row
                    ' fills grid row 2. Grid columns must be named like the SQL aliases. An
                    ' unknown type raises a KeyNotFoundException, which is caught, and the
                    ' function returns False.
                    dgvBillingRateGrid.Rows(BillingTypeDict(row("RateType"))).Cells(column.ColumnName).Value = row(column.ColumnName)
                Next
            Next
            'Rates have been set
            PopulateBillingRates = True

        Catch exception As System.Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(exception, "PopulateBillingRates: System was unable to complete the operation", "ERROR IN PopulateBillingRates")
            Return False
        End Try
    End Function

    Private Function UpdateBillingRates(ByVal utilityID As Integer) As Boolean
        'There are four billing rates per utility as of now though, they will eventually be able to be added thus requiring the update to occur both times
        Dim sSQL As String
        Try
            For Each newRow As KeyValuePair(Of String, Integer) In BillingTypeDict
                ' Skips grid rows with an empty RateType cell, which are the types that had no row
                ' loaded from the database.
                If dgvBillingRateGrid.Rows(newRow.Value).Cells("RateType").Value = "" Then Continue For
                sSQL = "update tbBilling_Rates set "
                'Check for empy values, if soo replace with 0
                For Each column As DataGridViewColumn In dgvBillingRateGrid.Columns
                    If column.Name = "UtilityID" Then Continue For
                    If column.Name = "RateType" Then Continue For

                    Dim rateValue As Decimal = 0
                    ' If parsing fails, rateValue is 0, so blank or non-numeric cells are written
                    ' as 0. Invariant culture means "12.5" parses, but "12,5" is rejected and
                    ' becomes 0.
                    Decimal.TryParse(Convert.ToString(dgvBillingRateGrid.Rows(newRow.Value).Cells(column.Name).Value, Globalization.CultureInfo.InvariantCulture), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, rateValue)
                    sSQL &= column.Name & "=" & rateValue.ToString(Globalization.CultureInfo.InvariantCulture) & ","
                Next
                ' Drops the trailing comma, giving for example "update tbBilling_Rates set
                ' OneRate=1.5,TwoRate=0 where Type ='E' and utilityID =7".
                sSQL = sSQL.TrimEnd(","c) & " where Type ='" & newRow.Key & "' and utilityID =" & utilityID
                cnnServerConnection.ExecuteNonQuery(sSQL)
            Next
            Return True
        Catch exception As System.Exception
            ' After an error, execution falls through to End Function, which returns False by
            ' default, so the caller shows the failure message.
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(exception, "cmdAccept_Click: System was unable to complete the operation", "ERROR IN cmdAccept_Click")
        End Try
    End Function

    Private Sub cmdAccept_Click(sender As Object, e As EventArgs) Handles cmdAccept.Click
        Dim newresult As Boolean
        Dim temp As ComboItem
        Dim myutilityID As Integer = -1
        temp = DirectCast(Me.cbUtility.SelectedItem, ComboItem)

        If temp Is Nothing Then
            MsgBox("You must select a specific utility from the list to" & ControlChars.CrLf &
                   "continue with the current operation.  Current no one is selected. ",
                   MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
            Exit Sub
        Else
            myutilityID = CInt(temp.ID)
        End If
        ' Saves the current grid contents under the selected utility's ID.
        newresult = UpdateBillingRates(myutilityID)
        If newresult = True Then
            MsgBox("Billing Rates have been updated for " & temp.name, MsgBoxStyle.Information, "OPERATION SUCCESSFUL")
        Else
            MsgBox("The system was unable to update the rates for " & temp.name, MsgBoxStyle.Exclamation, "OPERATION FAILED")
        End If
    End Sub

End Class
