' A DataGridView that paints double-buffered and handles DataError itself, so a bad cell value
' throws no exception.
Imports System.Windows.Forms

Public Class CustomDataGridView
    Inherits DataGridView

    Public Sub New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Me.DataError
        e.ThrowException = False
    End Sub
End Class
