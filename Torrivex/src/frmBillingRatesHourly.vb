' Lets the user pick a utility, shows its hourly billing rate in a one-row grid, and writes an
' edited rate back to tbBilling_HourlyRates. Choosing a utility in the combo box runs
' PopulateBillingRates, which reads the stored rate into the grid. The Accept button reads the
' grid's first row and updates the rate for whichever utility is selected at that moment. Both
' paths rely on the grid's first row and on its columns named UtilityID and Rate. Closing or
' exiting the form brings the main form back.
Imports VelviDex
Imports VelviDex.CodeConstructionTools

Public Class frmBillingRatesHourly
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This runs however the form closes, so the main form always reappears.
    ''' </summary>
    Private Sub frmBillingRatesHourly_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.DefInstance.Show()
    End Sub

    Private Sub frmBillingRatesHourly_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Fills the combo from tbAdmin_Utilities, using utilityID as each item's ID and
        ' UtilityName as its text; the handlers below read these back as ComboItem objects.
        Call PopulateListBox(cbUtility, "tbAdmin_Utilities", "utilityID", "UtilityName", "", "", True)
        ' "NONE" stands until a utility is chosen; the selection handler then replaces it with
        ' that utility's name.
        txtCurrentUtility.Text = "NONE"

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        frmMain.DefInstance.Show()
        Dispose()

    End Sub

    Private Sub cbUtility_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUtility.SelectedIndexChanged
        Dim i As ComboItem
        Dim utilityID As Integer = -1

        i = cbUtility.SelectedItem

        ' SelectedItem can be Nothing when no item is selected, so the handler stops before
        ' reading i.ID.
        If i Is Nothing Then
            MsgBox("You must select a specific utility from the list to" & vbCrLf & "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
            Exit Sub
        End If
        utilityID = i.ID

        Call PopulateBillingRates(utilityID)
        txtCurrentUtility.Text = i.name
    End Sub

    Private Function PopulateBillingRates(ByVal utilityID As Integer) As Boolean

        Try
            Dim strSQL As String
            Dim rsData As DataTable
            Dim res As DBResult

            ' The ID is an Integer, so the concatenation yields a bare numeric literal, for
            ' example "where utilityID =7".
            strSQL = "Select UtilityID, HourlyRate from tbBilling_HourlyRates where utilityID =" & utilityID

            res = cnnServerCOnnection.SelectTable(strSQL, True, False)

            ' A user abort returns False without any report; any other failure is rethrown so that
            ' the Catch block below handles it.
            If Not res.success Then
                If res.errorCode = DBErrorCode.UserAbort Then
                    Return False
                Else
                    Throw New Exception(res.errorMessage)
                End If
            End If
            rsData = res.result

            ' The grid always ends up with exactly one row, even when no rate is found, so that
            ' UpdateBillingRates can read Rows(0). If there is no match, that row's cells stay
            ' empty.
            dgvBillingRateGrid.Rows.Clear()
            dgvBillingRateGrid.Rows.Add()

            ' Only the first matching row is shown; any further rows for the same utility are
            ' ignored.
            If rsData.Rows.Count > 0 Then
                dgvBillingRateGrid.Rows(0).Cells("UtilityID").Value = rsData.Rows(0).Item("UtilityID")
                dgvBillingRateGrid.Rows(0).Cells("Rate").Value = rsData.Rows(0).Item("HourlyRate")
            End If

            Return True

        Catch excp As Exception
            ' Errors are shown only in reportError mode; otherwise the caller sees nothing but the
            ' False result.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(excp, "PopulateBillingRates: System was unable to complete the operation", "ERROR IN PopulateBillingRates")
            End If
            Return False
        Finally
            ' Do not use connection to acess DB here.
        End Try
    End Function
    Private Function UpdateBillingRates(ByVal utilityID As Integer) As Boolean

        Try
            Dim strSQL As String

            strSQL = "update tbBilling_HourlyRates set "
            ' InvariantCulture always writes a point as the decimal separator, so 12.5 goes into
            ' the SQL as "12.5" and not "12,5" under a comma-decimal culture.
            strSQL = strSQL & "HourlyRate=" & CDec(dgvBillingRateGrid.Rows(0).Cells("Rate").Value).ToString(System.Globalization.CultureInfo.InvariantCulture)
            strSQL = strSQL & " where utilityID =" & utilityID

            ' The statement is an UPDATE, so it changes an existing rate row and never creates one
            ' for a utility that has none.
            cnnServerCOnnection.ExecuteNonQuery(strSQL)
            Return True

        Catch excp As Exception
            ' This Catch has no Return, so the function falls through and returns its default
            ' value, False.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(excp, "cmdAccept_Click: System was unable to complete the operation", "ERROR IN cmdAccept_Click")
            End If
        Finally
            ' Do not use connection to acess DB here.
        End Try

    End Function

    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        Dim success As Boolean
        Dim i As ComboItem
        Dim utilityID As Integer = -1

        i = cbUtility.SelectedItem

        If i Is Nothing Then
            MsgBox("You must select a specific utility from the list to" & vbCrLf & "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
            Exit Sub
        End If
        utilityID = i.ID

        ' The utility is read from the combo at click time, so the rate in the grid is saved under
        ' whatever utility is selected now.
        success = UpdateBillingRates(utilityID)

        If success Then
            MsgBox("Billing Rates have been updated for " & i.name, MsgBoxStyle.Information, "OPERATION SUCCESSFUL")
        Else
            MsgBox("The system was unable to update the rates for " & i.name, MsgBoxStyle.Exclamation, "OPERATION FAILED")

        End If
    End Sub


End Class
