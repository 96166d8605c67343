Imports System.Windows.Forms
Imports VelviDex

Public Class frmAddNewPriorityDispatch
    Public ContractorTable As New DataTable
    Public LocatorTable As New DataTable

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' CInt throws on a non-numeric code, so nothing is inserted. Doubled quotes keep the
        ' description inside its double-quoted literal.
        cnn.ExecuteNonQuery("INSERT INTO DispatchExcavator (ExcavatorCode, Description) VALUES (" & CInt(tbContractor.Text) & ", """ & tbDescription.Text.Replace("""", """""") & """)")
        Close()
    End Sub
End Class
