Imports System.Windows.Forms
Imports VelviDex

Public Class frmAddNewPriorityDispatch
    Public ContractorTable As New DataTable
    Public LocatorTable As New DataTable

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' A non-numeric code is turned away before anything is inserted. The description goes as a
        ' parameter, so it is stored as typed.
        Dim code As Integer
        If Not Integer.TryParse(tbContractor.Text, code) Then
            Me.DialogResult = DialogResult.None
            MessageBox.Show("Contractor code must be a number.")
            Return
        End If
        cnn.ExecuteParameterizedNonQuery("INSERT INTO DispatchExcavator (ExcavatorCode, Description) VALUES (" & code & ", @Description)", New Dictionary(Of String, Object) From {{"@Description", tbDescription.Text}}, False)
        Close()
    End Sub
End Class
