''' <summary>
''' Lets the user add and delete holidays in a grid bound to the holiday table, while queuing the
''' matching database changes in memory until save. Additions become quoted value tuples in one
''' list, and deletions of stored rows become IDs in another. A row that is added and then deleted
''' in the same session is simply dropped from the insert queue. Saving runs one multi-row insert
''' and one delete by ID list, then closes; cancelling closes without writing.
''' </summary>
Public Class frmHolidayTracker


    Private listOfSQLToAdd As New List(Of String)
    Private listOfSQLToRemove As New List(Of Integer)
    Private data As DataTable

    Private Sub frmHolidayTracker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        calHolidays.SelectedDate = Today ' Control starts with the first date selected that looks ugly
        data = modGV.cnn.SelectTable("Select Name, HolidayDate, HolidayId From tbAdmin_Holidays", True, False)
        dgvHolidays.DataSource = data
        dgvHolidays.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvHolidays.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvHolidays.Columns(2).Visible = False 'ID needs to be hidden
        dgvHolidays.ClearSelection()
        dgvHolidays.Sort(dgvHolidays.Columns("HolidayDate"), ComponentModel.ListSortDirection.Ascending)
    End Sub

    Private Sub btnAddHoliday_Click(sender As Object, e As EventArgs) Handles btnAddHoliday.Click
        If tbAddHoliday.Text <> String.Empty Then
            Dim row As DataRow = data.NewRow
            row.Item(0) = tbAddHoliday.Text
            row.Item(1) = calHolidays.SelectedDate
            ' -1 marks a row that exists only in memory; the delete handler uses it to tell queued
            ' inserts apart from stored rows.
            row.Item(2) = -1
            data.Rows.Add(row)
            dgvHolidays.ClearSelection()
            ' The grid is sorted by date, so the added row is found by its data row.
            Dim added As DataGridViewRow = dgvHolidays.Rows.Cast(Of DataGridViewRow).First(Function(r) r.DataBoundItem.Row Is row)
            dgvHolidays.FirstDisplayedScrollingRowIndex = added.Index
            added.Selected = True

            ' This tuple text must match the one the delete handler rebuilds, since it is removed
            ' from the queue by exact string comparison.
            listOfSQLToAdd.Add("(" & QuoteText(tbAddHoliday.Text) & ", """ & (cnnServerConnection.ConvertDateOnly(calHolidays.SelectedDate)) & """)")
            tbAddHoliday.Text = String.Empty
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim rowsToRemove As New List(Of DataGridViewRow)

        For Each row As DataGridViewRow In dgvHolidays.SelectedRows
            If row.Cells(2).Value = -1 Then
                ' remove from SQL list
                Dim value As String = "(" & QuoteText(CStr(row.Cells(0).Value)) & ", """ & cnnServerConnection.ConvertDateOnly(row.Cells(1).Value) & """)"
                ' List.Remove drops only the first equal string, so deleting one of two identical
                ' unsaved holidays cancels just one queued insert.
                listOfSQLToAdd.Remove(value)
            Else
                ' add to ID list
                listOfSQLToRemove.Add(row.Cells(2).Value)
            End If
            rowsToRemove.Add(row)
        Next

        ' Rows are collected first and removed afterwards, so SelectedRows is not changed while it
        ' is being enumerated.
        For i As Integer = 0 To rowsToRemove.Count - 1
            ' Mono's Rows.Remove leaves the bound row in the table, and the grid then shows another.
            data.Rows.Remove(rowsToRemove(i).DataBoundItem.Row)
        Next
        rowsToRemove.Clear()
    End Sub

    Private Shared Function QuoteText(ByVal text As String) As String
        ' Backslashes are doubled and double quotes repeated, so a\b"c becomes "a\\b""c".
        Return """" & text.Replace("\", "\\").Replace("""", """""") & """"
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSaveAndExit_Click(sender As Object, e As EventArgs) Handles btnSaveAndExit.Click
        If listOfSQLToAdd.Count > 0 Then
            Dim SQL As String = "Insert into tbAdmin_Holidays (Name, HolidayDate) " & "Values "

            For Each statment In listOfSQLToAdd
                SQL += statment & ","
            Next

            ' Drops the trailing comma, e.g. Values (x, y),(z, w), becomes Values (x, y),(z, w).
            SQL = SQL.Remove(SQL.Length() - 1)
            cnnServerConnection.ExecuteNonQuery(SQL)
        End If


        If listOfSQLToRemove.Count > 0 Then
            Dim sql As String = "Delete from tbAdmin_Holidays " & "Where HolidayID In ("

            For Each number In listOfSQLToRemove
                sql += number & ","
            Next
            ' For IDs 3 and 7 the text In (3,7, becomes In (3,7) once the comma is removed and the
            ' bracket closed.
            sql = sql.Remove(sql.Length() - 1)
            sql &= ")"
            cnnServerConnection.ExecuteNonQuery(sql)
        End If

        Me.Close()
    End Sub
End Class
