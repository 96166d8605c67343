''' <summary>
''' Acts as a delete target for dragged time logs: a drop carrying data in the "TimeLog" format
''' calls Delete on that TimeLog, and any other data is ignored. Entering turns the label firebrick
''' and offers a move, and leaving restores light coral.
''' </summary>
Public Class Trash

    Private Sub Label1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Label1.DragDrop
        Try

            If e.Data.GetDataPresent("TimeLog") Then
                Dim droppedLog As TimeLog = CType(e.Data.GetData("TimeLog"), TimeLog)      'Pass the reference over to the control 
                droppedLog.Delete()
            End If

        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Private Sub Label1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Label1.DragEnter
        Label1.BackColor = Color.Firebrick
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub Label1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.DragLeave
        Label1.BackColor = Color.LightCoral
    End Sub

End Class
