' Loads each utility's hourly incentive rate from the server database into a grid and writes the
' edited rates back one row at a time. Loading the form calls PopulateIncentiveRates, which binds
' the query result to the grid; DataBindingComplete then hides the key column and stretches the
' name column. Accept saves through UpdateIncentiveRates and returns to the main form only when
' the save succeeds. Exit and closing the window show the main form without saving. Both database
' methods connect first, return False on any exception, and report the error only in report-error
' debug mode.
Option Strict Off
Option Explicit On
Imports VelviDex
Imports VelviDex.CodeConstructionTools
Public Class frmIncentiveRatesHourly
    ''' <summary>
    ''' Closing through the window frame still brings the main form back, as the Exit and Accept
    ''' paths do.
    ''' </summary>
    Private Sub frmIncentiveRatesHourly_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.DefInstance.Show()
    End Sub

    Private Sub frmIncentiveRatesHourly_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateIncentiveRates()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        frmMain.DefInstance.Show()
        Me.Dispose()
    End Sub

    Private Function PopulateIncentiveRates() As Boolean
        Try
            Call modStartup_ConnectToServerDatabase()

            ' The aliases 'Utility' and 'Rate' become the grid's column names, and
            ' UpdateIncentiveRates and DataBindingComplete look columns up by those names, so
            ' renaming an alias breaks those lookups; because of the inner join, a rate row whose
            ' utility is missing from tbAdmin_Utilities is not listed.
            Dim strSQL As String = "Select tbBilling_HourlyIncentiveRates.UtilityID, UtilityName as 'Utility', tbBilling_HourlyIncentiveRates.HourlyRate as 'Rate' " & _
                "from tbBilling_HourlyIncentiveRates inner join tbAdmin_Utilities on tbBilling_HourlyIncentiveRates.UtilityID = tbAdmin_Utilities.UtilityID order by UtilityName"

            Dim dbrRetVal As DBResult = cnnServerConnection.SelectTable(strSQL, True, False)

            Dim dtbRate As DataTable = dbrRetVal.result

            ' Binding raises DataBindingComplete, which hides UtilityID and sizes the Utility
            ' column.
            dgvBillingRateGrid.DataSource = dtbRate

            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then : Call ReportError(ex, "PopulateIncentiveRates: System was unable to complete the operation", "ERROR IN PopulateIncentiveRates") : End If
            Return False
        Finally
        End Try
    End Function

    Private Function UpdateIncentiveRates() As Boolean
        Try
            Call modStartup_ConnectToServerDatabase()

            Dim i As Integer
            ' Rows whose UtilityID is not numeric, such as an empty row, are skipped by the check
            ' below.
            For i = 0 To dgvBillingRateGrid.Rows.Count - 1

                If IsNumeric(dgvBillingRateGrid.Rows(i).Cells("UtilityID").Value) = True Then
                    Dim strSql As String = "update tbBilling_HourlyIncentiveRates set "

                    strSql = strSql & "HourlyRate="
                    ' Invariant culture keeps a dot as the decimal separator in the SQL text, so
                    ' 12.5 is written as 12.5 whatever the machine's regional settings; an empty
                    ' Rate cell makes CDec throw, which ends the loop, and rows already updated
                    ' stay written.
                    strSql = strSql & CDec(dgvBillingRateGrid.Rows(i).Cells("Rate").Value).ToString(Globalization.CultureInfo.InvariantCulture)

                    strSql = strSql & " where UtilityID="
                    strSql = strSql & CLng(dgvBillingRateGrid.Rows(i).Cells("UtilityID").Value).ToString(Globalization.CultureInfo.InvariantCulture)

                    ' Each row is a separate statement, so there is no single transaction across
                    ' the grid.
                    cnnServerConnection.ExecuteNonQuery(strSql)
                End If
            Next

            MsgBox("Saved")
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then : Call ReportError(ex, "cmdAccept_Click: System was unable to complete the operation", "ERROR IN cmdAccept_Click") : End If
            Return False
        Finally
        End Try
    End Function

    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click

        ' The form closes only after a successful save, so a failed save leaves the edits on
        ' screen to retry.
        If UpdateIncentiveRates() Then
            frmMain.DefInstance.Show()
            Me.Dispose()
        Else
            MsgBox("The system was unable to update the rates for incentives", MsgBoxStyle.Exclamation, "OPERATION FAILED")
        End If

    End Sub

    ''' <summary>
    ''' UtilityID stays in the bound table because the save loop needs it, but it is hidden from the
    ''' user.
    ''' </summary>
    Private Sub dgvBillingRateGrid_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvBillingRateGrid.DataBindingComplete
        If dgvBillingRateGrid.Columns.Contains("UtilityID") = True Then
            dgvBillingRateGrid.Columns("UtilityID").Visible = False
        End If
        If dgvBillingRateGrid.Columns.Contains("Utility") = True Then
            dgvBillingRateGrid.Columns("Utility").AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        End If
    End Sub

End Class
