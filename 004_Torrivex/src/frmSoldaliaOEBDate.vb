Public Class frmSoldaliaOEBDate


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim oebreport As New frmSoldaliaOEBReport()
        ' A non-numeric year does nothing and leaves this form open.
        If IsNumeric(txtYear.Text) Then
            oebreport.Year = CInt(txtYear.Text)
            ' This is a zero-based index (January is 0). The report form adds 1 itself.
            oebreport.Month = cbMonth.SelectedIndex
            oebreport.StrMonth = cbMonth.SelectedItem
            oebreport.ShowDialog()
            Me.Close()
        End If
    End Sub
End Class
