' Lets the user mark each incentive map reference as rural or not, then save the changes. On load,
' the form adds one checkbox and one label per row of IncentiveMapReferences. Each checkbox keeps
' its MapReferenceID in Tag and adds itself to ChangedCheckBoxes every time it is toggled. Saving
' writes the current checked state of each collected checkbox back to the table, then closes the
' form.
Imports MySql.Data.MySqlClient

Public Class frmRuralvsUrban
    ''' <summary>
    ''' A box toggled twice is added twice, so its row is updated twice with the final state. A box
    ''' toggled back to its starting state is still written.
    ''' </summary>
    Dim ChangedCheckBoxes As New Collection

    Private Sub frmRuralvsUrban_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim tb As DataTable
            Dim rec As DBResult
            Dim sql As String = "Select * from IncentiveMapReferences order by MapReference"
            rec = cnnServerConnection.SelectTable(sql, True, False)

            ' An errorCode of 1 ends loading quietly and leaves the panel empty; any other failure
            ' is raised and reported below.
            If rec.success = False Then
                If rec.errorCode = 1 Then
                    Exit Sub
                Else
                    Throw New Exception(rec.errorMessage)
                End If
            End If
            tb = rec.result


            Dim curY, OneStep As Integer
            curY = 0
            ' Each checkbox and label pair takes a 30-pixel row. The third row sits at Y 60, and
            ' its label starts at X 125 with a width of 120.
            OneStep = 120
            For i = 1 To tb.Rows.Count
                Dim row As DataRow = tb.Rows.Item(i - 1)

                Dim chk As New CheckBox
                chk.Location = New Point(5, curY)
                chk.Tag = row.Item("MapReferenceID")
                chk.Text = "Rural"
                chk.Checked = CType(row.Item("isRural"), Boolean)
                AddHandler chk.CheckedChanged, AddressOf CheckedChanged

                Dim lbl As New Label
                lbl.Text = row.Item("MapReference")
                lbl.Width = OneStep
                lbl.BorderStyle = BorderStyle.FixedSingle
                lbl.Location = New Point(OneStep + 5, curY)

                ' The green colour reflects only the state at load time and does not change on
                ' later toggles.
                If chk.Checked Then
                    lbl.BackColor = Color.LightGreen
                End If

                curY = curY + 30
                autopanel.Controls.Add(chk)
                autopanel.Controls.Add(lbl)
            Next

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " frmAutoDispatch_Load: System was unable to complete the operation", "ERROR IN frmAutoDispatch_Load")
        End Try
    End Sub
    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ChangedCheckBoxes.Add(sender)
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim conn As New MySqlConnection(GetConnectionString(ConnectionType.Server))

        Try

            conn.Open()

            ' Each update runs on its own, so an error partway through leaves the earlier rows
            ' saved and the form still open.
            For Each chk As CheckBox In ChangedCheckBoxes

                Dim sql As String = "Update IncentiveMapReferences set isRural=@isRural where MapReferenceID=@MapReferenceID"
                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, conn)
                cmd.Parameters.AddWithValue("@isRural", chk.Checked)
                cmd.Parameters.AddWithValue("@MapReferenceID", chk.Tag)
                cmd.ExecuteNonQuery()
            Next

            Me.Close()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, " btnSave_Click: System was unable to complete the operation", "ERROR IN btnSave_Click")
        Finally
            ' The connection is closed whether the save succeeds or fails.
            conn.Close()
        End Try

    End Sub
End Class
