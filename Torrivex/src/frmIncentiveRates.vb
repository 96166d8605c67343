Imports VelviDex
Imports VelviDex.CodeConstructionTools
Public Class frmIncentiveRates

    ''' <summary>
    ''' Closing the window by its title bar brings the main form back, so leaving without saving
    ''' still returns the user there.
    ''' </summary>
    Private Sub frmIncentiveRates_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        frmMain.DefInstance.Show()

    End Sub

    ''' <summary>
    ''' The grid is filled once when the form opens, so edits made here only reach the database
    ''' through the accept button.
    ''' </summary>
    Private Sub frmIncentiveRates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateIncentiveRates()
    End Sub

    ''' <summary>
    ''' Leaves without writing anything; whatever was typed in the grid is lost when the form is
    ''' disposed.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        frmMain.DefInstance.Show()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Returns True once the grid is bound to the joined rates and utilities table, and False after
    ''' any exception, which is reported only when debug mode is set to report errors.
    ''' </summary>
    Private Function PopulateIncentiveRates() As Boolean
        Try

            ' The connection is opened before cnnServerConnection is used below.
            modStartup_ConnectToServerDatabase()

            Dim strsql As String
            Dim result As DBResult
            Dim dt As DataTable

            ' The aliases given here become the grid's column names, and UpdateIncentiveRates
            ' looks up cells by those exact names, so renaming an alias means changing the
            ' matching Cells lookup too.
            strsql = "Select tbBilling_IncentiveRates.UtilityID, UtilityName as 'Utility', OneRate as 'One', TwoRate as 'Two', ThreeRate as 'Three', FourRate as 'Four',FiveRate as 'Five', OfficeClear as 'Office Clear', OneRateRural as 'Rural One', TwoRateRural as 'Rural Two', ThreeRateRural as 'Rural Three', FourRateRural as 'Rural Four',FiveRateRural as 'Rural Five', OfficeClearRural as 'Rural Office Clear',OneRateProject as 'Project One',TwoRateProject as 'Project Two', ThreeRateProject as 'Project Three', FourRateProject as 'Project Four', FiveRateProject as 'Project Five', Description  from tbBilling_IncentiveRates inner join tbAdmin_Utilities on tbBilling_IncentiveRates.UtilityID = tbAdmin_Utilities.UtilityID order by UtilityName"
            result = cnnServerConnection.SelectTable(strsql, True, False)
            dt = result.result

            ' Binding the table raises DataBindingComplete, which hides the UtilityID column.
            dgvBillingRateGrid.DataSource = dt

            Return True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, _
                           "PopulateIncentiveRates: System was unable to complete the operation", "ERROR IN PopulateIncentiveRates")
            End If
            Return False
        Finally

        End Try

    End Function
    ''' <summary>
    ''' Writes every grid row back with one UPDATE per row, then shows a confirmation. If an
    ''' exception is thrown, the Catch block ends without a Return, so Visual Basic gives the
    ''' default False.
    ''' </summary>
    Private Function UpdateIncentiveRates() As Boolean
        Try
            modStartup_ConnectToServerDatabase()

            ' Rows already written stay written if a later row throws, because each update runs on
            ' its own.
            For iDetail As Integer = 0 To dgvBillingRateGrid.Rows.Count - 1
                ' Rows whose UtilityID is empty or not a number are skipped, such as a blank entry
                ' row.
                If IsNumeric(dgvBillingRateGrid.Rows.Item(iDetail).Cells("UtilityID").Value) Then
                    Dim strsql As String

                    strsql = "update tbBilling_IncentiveRates set "
                    ' Each rate cell's value is joined into the SQL as it stands, with no quotes,
                    ' so the statement treats it as a number.
                    strsql = strsql & "OneRate=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("One").Value & ","
                    strsql = strsql & "TwoRate=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Two").Value & ","
                    strsql = strsql & "ThreeRate=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Three").Value & ","
                    strsql = strsql & "FourRate=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Four").Value & ","
                    strsql = strsql & "FiveRate=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Five").Value & ","
                    strsql = strsql & "OfficeClear=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Office Clear").Value & ","

                    strsql = strsql & "OneRateRural=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Rural One").Value & ","
                    strsql = strsql & "TwoRateRural=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Rural Two").Value & ","
                    strsql = strsql & "ThreeRateRural=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Rural Three").Value & ","
                    strsql = strsql & "FourRateRural=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Rural Four").Value & ","
                    strsql = strsql & "FiveRateRural=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Rural Five").Value & ","
                    strsql = strsql & "OfficeClearRural=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Rural Office Clear").Value & ","
                    strsql = strsql & "OneRateProject=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Project One").Value & ","
                    strsql = strsql & "TwoRateProject=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Project Two").Value & ","
                    strsql = strsql & "ThreeRateProject=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Project Three").Value & ","
                    strsql = strsql & "FourRateProject=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Project Four").Value & ","
                    strsql = strsql & "FiveRateProject=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("Project Five").Value & ","


                    ' Convert.ToString turns a null cell into an empty string, and single quotes
                    ' are doubled, so O'Neil is sent as 'O''Neil'.
                    strsql = strsql & "Description='" & Replace(Convert.ToString(dgvBillingRateGrid.Rows.Item(iDetail).Cells("Description").Value), "'", "''") & "'"

                    ' UtilityID is still present in the hidden column, which is what lets each row
                    ' find its own database record here.
                    strsql = strsql & " where UtilityID=" & dgvBillingRateGrid.Rows.Item(iDetail).Cells("UtilityID").Value

                    cnnServerConnection.ExecuteNonQuery(strsql)
                End If
            Next
            ' This message appears only after every row has been written, and just before True is
            ' returned.
            MsgBox("Saved")


            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, _
                           "cmdAccept_Click: System was unable to complete the operation", "ERROR IN cmdAccept_Click")
            End If
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Only a successful save closes the form and returns to the main form; on failure the form
    ''' stays open with its edits intact.
    ''' </summary>
    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        Dim aOK As Boolean = UpdateIncentiveRates()

        If aOK = True Then
            frmMain.DefInstance.Show()
            Me.Dispose()
        Else
            MsgBox("The system was unable to update the rates for incentives", vbExclamation, "OPERATION FAILED")
        End If
    End Sub

    ''' <summary>
    ''' Hiding the column rather than removing it keeps UtilityID available to UpdateIncentiveRates.
    ''' </summary>
    Private Sub dgvBillingRateGrid_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvBillingRateGrid.DataBindingComplete
        If dgvBillingRateGrid.Columns.Contains("UtilityID") = True Then
            dgvBillingRateGrid.Columns("UtilityID").Visible = False
        End If

    End Sub

End Class
