Public Class frmSoldaliaOEBDate


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim oebreport As New frmSoldaliaOEBReport()
        ' A month typed into the box counts when it matches a list item.
        Dim monthIndex As Integer = If(cbMonth.SelectedIndex >= 0, cbMonth.SelectedIndex, cbMonth.FindStringExact(cbMonth.Text))
        ' A non-numeric year or no month does nothing and leaves this form open.
        If IsNumeric(txtYear.Text) AndAlso monthIndex >= 0 Then
            oebreport.Year = CInt(txtYear.Text)
            ' This is a zero-based index (January is 0). The report form adds 1 itself.
            oebreport.Month = monthIndex
            oebreport.StrMonth = cbMonth.Items(monthIndex)
            oebreport.ShowDialog()
            oebreport.Dispose()
            Me.Close()
        End If
    End Sub
End Class
