Imports System.Windows.Forms
Imports System.Data
Imports VelviDex

Public Class frmGoodNightReports
    ''' <summary>
    ''' Suppresses the filter handlers while Shown sets the combo indexes, so the initial load does
    ''' not run a second query.
    ''' </summary>
    Dim loading As Boolean = False
    ''' <summary>
    ''' One-shot flag set by a header click. Sorting rebinds the grid and raises
    ''' DataBindingComplete, which would otherwise reload requests for the first row only and lose
    ''' the user's selection.
    ''' </summary>
    Dim dontRebind As Boolean = False

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub frmGoodNightReports_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            loading = True
            ' Must stay in step with case 0 of PopulateWithFilters, because the combos start on
            ' Yesterday and All StationCodes.
            Dim dt As DataTable = cnn.SelectTable("Select FileID, Filename, StationCode as 'Station', DateFromFile From tbGoodNightFile Where Date(DateFromFile) = Date(SUBDATE(NOW(),1))", True, False)
            dgvGoodNightFile.DataSource = dt
            dgvGoodNightFile.Columns.Item("FileID").Visible = False
            dgvGoodNightFile.Columns.Item("Filename").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill


            ' Item 0 is the all-stations entry. PopulateWithFilters tests SelectedIndex 0, not the
            ' -1 ID.
            Dim cT As New ComboItem
            cT.name = "All StationCodes"
            cT.ID = CType(-1, String)
            cbFilterStation.Items.Add(cT)
            cbFilterStation.SelectedIndex = 0
            cbFilterDate.SelectedIndex = 0

            dt = cnn.SelectTable("Select ID, PolygonCode From tbAdmin_UtilityPolygons group by PolygonCode", True, False)
            For Each dr As DataRow In dt.Rows
                cT = New ComboItem
                cT.name = dr.Item("PolygonCode")
                cT.ID = dr.Item("ID")
                cbFilterStation.Items.Add(cT)
            Next
            loading = False
        Catch ex As Exception
            ' The error is reported only in debug mode. Otherwise the form just closes.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                Call CodeConstructionTools.ReportError(ex, "frmGoodNightReports.frmGoodNightReports_Shown: System was unable to complete the operation", "ERROR IN frmGoodNightReports.frmGoodNightReports_Shown")
            End If
            Me.Close()
        End Try
    End Sub

    Private Sub dgvGoodNightFile_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvGoodNightFile.DataBindingComplete
        If dontRebind Then
            dontRebind = False
            Exit Sub
        End If
        ' After any rebind, the request grid shows only the first file row. An empty file grid
        ' leaves it empty.
        dgvGoodNightRequest.Rows.Clear()

        If dgvGoodNightFile.Rows.Count > 0 Then
            Cursor = Cursors.WaitCursor

            Dim dt As DataTable = cnn.SelectTable("Select SeqNo, RequestID, FileID, RequestNumber, StationCode, FileReceived, FileProcessed From tbGoodNightRequest Join tbGoodNightFile Using (FileID) Where FileID = " & dgvGoodNightFile.Rows.Item(0).Cells("FileID").Value, True, False)
            For Each dr As DataRow In dt.Rows
                dgvGoodNightRequest.Rows.Add()
                For Each dc As DataColumn In dt.Columns
                    ' Every query column must exist as a grid column of the same name.
                    dgvGoodNightRequest.Rows.Item(dgvGoodNightRequest.Rows.Count - 1).Cells(dc.ColumnName).Value = dr.Item(dc.ColumnName)
                Next

                ' Received is checked first, so a request not received is MistyRose whatever its
                ' processed flag says. LightYellow means received but not processed.
                If dr.Item("FileReceived") = 0 Then
                    dgvGoodNightRequest.Rows.Item(dgvGoodNightRequest.Rows.Count - 1).DefaultCellStyle.BackColor = System.Drawing.Color.MistyRose
                ElseIf dr.Item("FileProcessed") = 0 Then
                    dgvGoodNightRequest.Rows.Item(dgvGoodNightRequest.Rows.Count - 1).DefaultCellStyle.BackColor = System.Drawing.Color.LightYellow
                End If
            Next
            Cursor = Cursors.Default
        End If
    End Sub

    Public Sub PopulateWithFilters()
        Dim filter As String = ""
        Select Case cbFilterDate.SelectedIndex
            Case 0 'Yesterday
                filter = "And Date(DateFromFile) = Date(SUBDATE(NOW(),1))"
            Case 1 'This Week
                ' The ISO year-week test keeps the whole current week, even when it crosses the
                ' calendar year boundary.
                filter = "And YearWeek(DateFromFile, 3) = YearWeek(Now(), 3)"
            Case 2 'This Month
                filter = "And Year(DateFromFile) = Year(Now()) And Month(DateFromFile) = Month(Now())"
            Case 3 'All GoodNights
        End Select

        If cbFilterStation.SelectedIndex <> 0 Then
            Dim cT As ComboItem = cbFilterStation.SelectedItem
            ' Doubling backslashes and single quotes keeps the station name inside the SQL
            ' literal.
            filter = filter + " And StationCode = '" + Replace(Replace(cT.name, "\", "\\"), "'", "''") + "'"
        End If

        ' "Where 1" lets every filter start with "And". Case 3 adds nothing, so all files are
        ' listed.
        Dim dt As DataTable = cnn.SelectTable("Select FileID, Filename, StationCode as 'Station', DateFromFile From tbGoodNightFile Where 1 " + filter, True, False)
        dgvGoodNightFile.DataSource = dt
        dgvGoodNightFile.Columns.Item("FileID").Visible = False
        dgvGoodNightFile.Columns.Item("Filename").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Dim temporarySelectedFileIDs As New List(Of Long)
    Private Sub dgvGoodNightFile_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvGoodNightFile.CellMouseClick
        ' A row index of -1 is a header click. The selected FileIDs are saved so the Sorted
        ' handler can select them again.
        If e.RowIndex = -1 Then
            Dim dgv = sender
            temporarySelectedFileIDs = New List(Of Long)
            For Each ssr As DataGridViewRow In dgv.SelectedRows
                temporarySelectedFileIDs.Add(ssr.Cells("FileID").Value)
            Next
            dontRebind = True
        End If
    End Sub

    Private Sub dgvGoodNightFile_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvGoodNightFile.CellMouseUp
        ' Requests for every selected file are listed in selection order.
        If e.RowIndex = -1 Then Exit Sub
        dgvGoodNightRequest.Rows.Clear()

        Cursor = Cursors.WaitCursor
        For Each ssr As DataGridViewRow In dgvGoodNightFile.SelectedRows
            Dim dt As DataTable = cnn.SelectTable("Select SeqNo, RequestID, FileID, RequestNumber, StationCode, FileReceived, FileProcessed From tbGoodNightRequest Join tbGoodNightFile Using (FileID) Where FileID = " & dgvGoodNightFile.Rows.Item(ssr.Index).Cells("FileID").Value, True, False)
            For Each dr As DataRow In dt.Rows
                dgvGoodNightRequest.Rows.Add()
                For Each dc As DataColumn In dt.Columns
                    dgvGoodNightRequest.Rows.Item(dgvGoodNightRequest.Rows.Count - 1).Cells(dc.ColumnName).Value = dr.Item(dc.ColumnName)
                Next
                If dr.Item("FileReceived") = 0 Then
                    dgvGoodNightRequest.Rows.Item(dgvGoodNightRequest.Rows.Count - 1).DefaultCellStyle.BackColor = System.Drawing.Color.MistyRose
                ElseIf dr.Item("FileProcessed") = 0 Then
                    dgvGoodNightRequest.Rows.Item(dgvGoodNightRequest.Rows.Count - 1).DefaultCellStyle.BackColor = System.Drawing.Color.LightYellow
                End If
            Next
        Next
        Cursor = Cursors.Default
    End Sub

    Private Sub cbFilterDate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFilterDate.SelectedIndexChanged
        If loading Then Exit Sub
        PopulateWithFilters()
    End Sub

    Private Sub cbFilterStation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFilterStation.SelectedIndexChanged
        If loading Then Exit Sub
        PopulateWithFilters()
    End Sub

    Private Sub RestoreRowsAfterSorting(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvGoodNightFile.Sorted
        If temporarySelectedFileIDs.Count > 0 Then
            Dim dgv = sender
            dgv.ClearSelection()
            For Each ssr As DataGridViewRow In dgv.Rows
                If temporarySelectedFileIDs.Contains(ssr.Cells("FileID").Value) Then
                    ssr.Selected = True
                End If
            Next
            temporarySelectedFileIDs = Nothing
        End If
    End Sub

End Class
