Public Class SewerLateral

    Public PrimaryFormSelected As Integer

    ''' <summary>
    ''' A dialog closed after ShowDialog stays alive, so the caller can read PrimaryFormSelected afterward.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Me.PrimaryFormSelected = DrawingType.StopPrimarySewer
        Me.Close()
    End Sub

    Private Sub btnProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProceed.Click
        Me.PrimaryFormSelected = DrawingType.ProceedPrimarySewer
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing sets the Integer to 0.
        Me.PrimaryFormSelected = Nothing
        Me.Close()
    End Sub
End Class
