Imports System.Data
Imports VelviDex.CodeConstructionTools

Public Class frmAnnouncements

    Private Sub frmAnnouncements_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Binding raises DataBindingComplete, which hides ID and stretches Message; if Populate
        ' fails it returns Nothing and the grid shows no rows.
        dgvAnnouncements.DataSource = Populate(dgvAnnouncements)


    End Sub

    Private Function Populate(ByVal grid As DataGridView) As DataTable
        Try
            Dim strSQL As String
            ' The left outer join keeps announcements with no matching category row, and a
            ' UserCategoryID of 0 is shown as Everyone instead of a joined title; the newest IDs
            ' come first.
            strSQL = "Select tbAdmin_Announcements.ID, tbAdmin_Announcements.StartDate, tbAdmin_Announcements.EndDate, if(UserCategoryID = 0, 'Everyone', tbLogin_UserCategories.title) as 'Category', tbAdmin_Announcements.Message" &
                " FROM tbAdmin_Announcements left outer JOIN tbLogin_UserCategories AS tbLogin_UserCategories ON tbAdmin_Announcements.UserCategoryID = tbLogin_UserCategories.UserCategoyID Order By ID DESC"

            ' Only the result table of the returned DBResult is handed back to the caller.
            Dim result As VelviDex.DBResult = cnnServerConnection.SelectTable(strSQL, True, False)
            Return result.result
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "Populate: System was unable to complete the operation", "ERROR IN Populate")
            Return Nothing
        Finally
        End Try
    End Function
    Private Function SaveAnnouncement(ByVal frm As frmAnnouncementEntry, Optional ByVal ID As Int64 = 0) As Boolean
        Try


            Dim strSQL As String
            ' An ID of 0, which is also the default, means a new row; any other value rewrites the
            ' row with that ID.
            If ID = 0 Then
                ' Dates pass through ConvertDateOnly and the message through EscapeSqlText before
                ' being quoted into the statement; the recipient value is placed exactly as the
                ' form returns it.
                strSQL = "Insert into tbAdmin_Announcements (StartDate,EndDate,Message,UserCategoryID) values ('" & _
                            cnnServerConnection.ConvertDateOnly(frm.SetStartDate) & "','" & _
                            cnnServerConnection.ConvertDateOnly(frm.setEndDate) & "','" & _
                            EscapeSqlText(frm.setMessage) & "','" & _
                            frm.setRecipient & "')"
            Else
                strSQL = "Update tbAdmin_Announcements set StartDate='" & cnnServerConnection.ConvertDateOnly(frm.SetStartDate) & _
                                "',EndDate='" & cnnServerConnection.ConvertDateOnly(frm.setEndDate) & "',Message='" & _
                                EscapeSqlText(frm.setMessage) & "',UserCategoryID='" & frm.setRecipient & "' where ID=" & ID

            End If
            cnnServerConnection.ExecuteNonQuery(strSQL)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "cmdAddAnnoucement_Click: System was unable to complete the operation", "ERROR IN cmdAddAnnoucement_Click")

        Finally

        End Try
    End Function

    Private Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        ' Backslashes and single quotes are doubled, and Chr(145) and Chr(146) also become two
        ' single quotes, so O'Brien becomes O''Brien and a\b becomes a\\b; Nothing becomes an
        ' empty string.
        Return value.Replace("\", "\\").Replace("'", "''").Replace(Chr(145), "''").Replace(Chr(146), "''")
    End Function

    Private Sub cmdAddAnnoucement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAnnoucement.Click

        ' Both dates on the new entry start at the current time, and the recipient list is filled
        ' before the dialog opens.
        Dim frm As frmAnnouncementEntry = New frmAnnouncementEntry

        frm.PopulateRecipients()
        frm.setEndDate = Now
        frm.SetStartDate = Now
        frm.ShowDialog()
        ' Only a dialog that was not cancelled is saved, but the grid reloads in either case.
        If frm.GetCancelledStatus = False Then
            SaveAnnouncement(frm, 0)
        End If
        frm.Close()
        frm.Dispose()
        dgvAnnouncements.DataSource = Populate(dgvAnnouncements)
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            If dgvAnnouncements.SelectedRows.Count > 0 Then
                For Each row As DataGridViewRow In dgvAnnouncements.SelectedRows
                    ' Each selected row is deleted with its own statement keyed on its ID, and the
                    ' grid reloads once after the loop.
                    cnnServerConnection.ExecuteNonQuery("Delete from tbAdmin_Announcements where ID= " & row.Cells("ID").Value)
                Next

                dgvAnnouncements.DataSource = Populate(dgvAnnouncements)
            Else
                MsgBox("Deletion was unsuccessful as there is currently " & Chr(13) & Chr(10) & "no row selected. Please choose an entry and try again.", vbExclamation, "DELETION UNSUCCESSFUL")
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "cmdDelete_Click: System was unable to complete the operation", "ERROR IN cmdDelete_Click")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Handles both the Edit button and a double-click on cell content; only the first selected row
    ''' is edited.
    ''' </summary>
    Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEdit.Click, dgvAnnouncements.CellContentDoubleClick
        Dim dt As DataTable
        Try

            If dgvAnnouncements.SelectedRows.Count > 0 Then
                Dim ID As String
                ID = dgvAnnouncements.SelectedRows(0).Cells("ID").Value

                Dim frm As frmAnnouncementEntry
                frm = New frmAnnouncementEntry
                Dim strSQL As String = "Select * from tbAdmin_Announcements where ID = " & ID

                Dim result As VelviDex.DBResult
                ' The row is read again from the table rather than from the grid, because the grid
                ' holds only the category title and the form needs UserCategoryID.
                result = cnnServerConnection.SelectTable(strSQL, True, False)
                If result.success = True Then
                    dt = result.result
                Else
                    ' A user abort returns without opening the form; any other failure is thrown
                    ' and reaches the catch below.
                    If result.errorCode = DBErrorCode.UserAbort Then
                        Exit Sub
                    Else
                        Throw New Exception(result.errorMessage)
                    End If
                End If

                frm.SetStartDate = dt.Rows(0).Item("StartDate")
                frm.setEndDate = dt.Rows(0).Item("EndDate")
                frm.setMessage = dt.Rows(0).Item("Message")
                frm.PopulateRecipients()
                frm.setRecipient = dt.Rows(0).Item("UserCategoryID")
                frm.ShowDialog()
                If frm.GetCancelledStatus = False Then
                    ' The string ID is converted to Int64 here, so the update targets the row that
                    ' was read.
                    SaveAnnouncement(frm, ID)
                    dgvAnnouncements.DataSource = Populate(dgvAnnouncements)
                End If
                frm.Close()
                frm.Dispose()
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "fgAnnoucements_Click: System was unable to complete the operation", "ERROR IN fgAnnoucements_Click")

        Finally

        End Try


    End Sub

    Private Sub dgvAnnouncements_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvAnnouncements.DataBindingComplete
        ' Runs after every rebind; the Contains checks cover a DataSource of Nothing, when the
        ' grid has no columns.
        If dgvAnnouncements.Columns.Contains("ID") Then dgvAnnouncements.Columns("ID").Visible = False
        If dgvAnnouncements.Columns.Contains("Message") Then dgvAnnouncements.Columns("Message").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub
End Class
