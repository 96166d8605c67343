' Shows one row per DispatchLookup record in the panel. Each row has a combo box for picking an
' employee from user category 2 as that record's leadhand, and two labels giving its sub-region
' and sub-division. A row whose leadhand ID is zero gets light-blue labels. Each combo keeps its
' record ID in Tag, and every selection change queues the combo in ChangedCombos. Saving writes
' each queued combo back to its record over one connection, then closes the form.
Imports VelviDex
Public Class frmAutoDispatch
    ''' <summary>
    ''' Combos the user changed, in order; a combo changed twice appears twice, so its record is
    ''' updated twice on save with the same final value.
    ''' </summary>
    Private ChangedCombos As New Collection
    Private Sub frmAutoDispatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim UnAssignedSubRegionExists As Boolean = False
            Dim result As DBResult
            Dim sSQL As String
            sSQL = "Select * from DispatchLookup order by SubRegion,SubDivision"
            result = cnnServerConnection.SelectTable(sSQL, True, False)
            If Not result.success Then
                ' A user abort leaves the panel empty and reports nothing.
                If result.errorCode = DBErrorCode.UserAbort Then Exit Sub
                Throw New Exception(result.errorMessage)
            End If
            Dim RegionsTable As DataTable = result.result
            Dim PixTop As Integer = 0
            Dim PixWidth As Integer = 250
            For Each drRegion As DataRow In RegionsTable.Rows
                ' Flags only this row; the flag is reset at the end of each pass.
                If drRegion.Item("LeadhandID") = 0 Then UnAssignedSubRegionExists = True
                Dim combo As New ComboBox
                ' Rows sit 30 pixels apart; with width 250 the columns start at x = 5, 255 and
                ' 510.
                combo.Location = New Point(5, PixTop)
                combo.Items.Add("None")
                combo.Width = PixWidth
                combo.Tag = drRegion.Item("ID")
                PopulateListBoxWithEmployees(combo, " UserCategoryID=2", drRegion.Item("LeadhandID"))
                ' The handler is attached after the list is filled, so setting the current
                ' leadhand does not count as a change.
                AddHandler combo.SelectedValueChanged, AddressOf SelectionChanged
                Dim lblCol2 As New Label
                lblCol2.Text = drRegion.Item("SubRegion")
                lblCol2.Width = PixWidth
                lblCol2.BorderStyle = BorderStyle.FixedSingle
                lblCol2.Location = New Point(PixWidth + 5, PixTop)
                Dim lblCol3 As New Label

                lblCol3.Text = drRegion.Item("SubDivision")
                lblCol3.BorderStyle = BorderStyle.FixedSingle
                lblCol3.Location = New Point(PixWidth * 2 + 10, PixTop)
                lblCol3.Width = PixWidth
                If UnAssignedSubRegionExists Then
                    lblCol2.BackColor = Color.LightBlue
                    lblCol3.BackColor = Color.LightBlue
                End If
                PixTop += 30
                UnAssignedSubRegionExists = False

                autopanel.Controls.Add(combo)
                autopanel.Controls.Add(lblCol2)
                autopanel.Controls.Add(lblCol3)
            Next
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " frmAutoDispatch_Load: System was unable to complete the operation", "ERROR IN frmAutoDispatch_Load")
            End If
        End Try
    End Sub
    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        ChangedCombos.Add(sender)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim conn As New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString(ConnectionType.Server))
        Try
            conn.Open()
            For Each combo As ComboBox In ChangedCombos
                ' Zero is stored when "None" or any non-ComboItem entry is selected, which load
                ' then treats as unassigned.
                Dim leadhandID As Object = 0
                If TypeOf combo.SelectedItem Is ComboItem Then leadhandID = CType(combo.SelectedItem, ComboItem).ID
                Dim sql As String = "Update DispatchLookup set LeadhandID=@LeadhandID, IsNew=true where ID=@ID"
                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, conn)
                cmd.Parameters.AddWithValue("@LeadhandID", leadhandID)
                cmd.Parameters.AddWithValue("@ID", combo.Tag)
                cmd.ExecuteNonQuery()
            Next
            ' The form closes only after every update succeeds; if one throws, updates already run
            ' stay in the table and the form stays open.
            Me.Close()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " btnSave_Click: System was unable to complete the operation", "ERROR IN btnSave_Click")
            End If
        Finally
            ' Runs on both the success and error paths.
            conn.Close()
        End Try

    End Sub
End Class
