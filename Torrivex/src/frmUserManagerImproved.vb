' Lets a user view, filter, add, edit, archive and unarchive rows of tbLogin_Users in a grid, and
' holds every change in memory until a save button writes it to the server. On load the form reads
' the category and supervisor lookup tables, then loads all non-system users once into data. Later
' filtering (archived rows, a supervisor's own row, a last-name search) is built by
' DeterminePrivileges and applied in memory by RefreshGrid, which rebuilds the grid's columns and
' rows. Edits to loaded users become UPDATE statements in ListOfChangesToEnact, added users keep
' their own change lists in ListOfUsersAdded, and audit entries wait in AutologsToAdd.
Imports System.Windows.Forms
Imports VelviDex

Public Class frmUserManagerImproved
    Dim UserCategoriesTable As New DataTable
    Dim SupervisorsTable As New DataTable
    Dim DefaultSQL As String
    ''' <summary>
    ''' Holds every non-system user as loaded, plus rows added here. The grid shows only a filtered
    ''' copy, so each edit is also written into this table; otherwise it would be lost at the next
    ''' RefreshGrid.
    ''' </summary>
    Dim data As New DataTable
    Dim ShowArchived As Boolean = False
    ''' <summary>
    ''' Holds the LastName LIKE filter set by a search or by the archive checkbox.
    ''' DeterminePrivileges clears it whenever the search box is empty.
    ''' </summary>
    Dim AdditionalWhereClauses As String = ""
    Dim ListOfChangesToEnact As List(Of String) = New List(Of String)
    Dim AutologsToAdd As List(Of AutologEntry) = New List(Of AutologEntry)
    ''' <summary>
    ''' Indexed by LocalID. Each added row takes the current value of locallyAdded as its LocalID,
    ''' and this list and that counter both start at 0 and grow by one together, so the second added
    ''' user has LocalID 1 and sits at index 1.
    ''' </summary>
    Private ListOfUsersAdded As List(Of NewUser) = New List(Of NewUser)
    Private locallyAdded As Integer = 0

    ''' <summary>
    ''' Widths are reapplied after every rebuild. dgvUsers_ColumnWidthChanged records the user's
    ''' resizing here, so widths survive RefreshGrid.
    ''' </summary>
    Private ColumnWidth As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer) From
                                                {{"EmployeeID", 100},
                                                 {"UserCategoryID", 100},
                                                 {"Supervisor", 200},
                                                 {"FirstName", 100},
                                                 {"MiddleName", 100},
                                                 {"LastName", 100},
                                                 {"Password", 100},
                                                 {"TruckNum", 100},
                                                 {"TwoWayNum", 100},
                                                 {"EmailAddress", 100},
                                                 {"FirstLog", 100}}
    'Remember: both autologs and adding a new user do not throw into the changes list, but go into seperate lists

    Private DefaultValues As List(Of Object) = New List(Of Object)({0, 0, 1, 0, "New", "", "User", "", "", "", "", 1, 0, 0, 0})

    ''' <summary>
    ''' The order here fixes the column order of data, the grid and DefaultValues, since cells are
    ''' copied by index. "-1 as LocalID" marks rows loaded from the database; rows added on this
    ''' screen get LocalID 0, 1, 2 and so on. "'' as Password" loads no stored password: the column
    ''' is only for typing a new one.
    ''' </summary>
    Private Columns As String = "UserID, EmployeeID, UserCategoryID, Supervisor, FirstName, MiddleName, LastName, '' as Password, TruckNum, TwoWayNum, EmailAddress, FirstLog, Archived, -1 as LocalID, SystemAccount"

    ''' <summary>
    ''' Archived is changed only through the archive and unarchive buttons, never by typing.
    ''' </summary>
    Private LockedColumns As List(Of String) = New List(Of String)({"Archived"})

    ''' <summary>
    ''' Hidden columns stay in the grid because the code reads UserID, Archived and LocalID cells by
    ''' name.
    ''' </summary>
    Private HiddenColumns As List(Of String) = New List(Of String)({"UserID", "Archived", "LocalID", "SystemAccount"})
    ''' <summary>
    ''' Shows the main form again before this form is disposed.
    ''' </summary>
    Private Sub frmUserManagerImproved_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmMain.DefInstance.Show()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' The order matters: the lookup tables must be filled before PopulateGrid binds them to the
    ''' combo columns, and DefaultSQL must be set before PopulateGrid uses it.
    ''' </summary>
    Private Sub frmUserManagerImproved_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'choosing first to commit only define the default sql once. then fill it as required. This helps the Select All code avoid duplicate commiting.
        DefaultSQL = "SELECT " + Columns + " FROM tbLogin_Users WHERE "

        GetUserTypeCategories()

        GetSupervisorNames()

        PopulateGrid(DeterminePrivileges(), True)
    End Sub
    ''' <summary>
    ''' When UserCategoryID is not Administrator, the row with UserCategoyID 5 is left out, so those
    ''' users cannot pick that category in the combo.
    ''' </summary>
    Private Sub GetUserTypeCategories()
        Dim dbres As DBResult
        Dim sql As String = "SELECT * FROM tbLogin_UserCategories"
        If UserCategoryID <> guUserCategory.Administrator Then
            sql &= " WHERE UserCategoyID <> 5"
        End If
        dbres = cnnServerConnection.SelectTable(sql, True, False)
        UserCategoriesTable = dbres.result
    End Sub
    ''' <summary>
    ''' Includes the row with UserID 0 alongside users whose category is not 1. Added rows default
    ''' Supervisor to 0, so that value needs a matching combo entry.
    ''' </summary>
    Private Sub GetSupervisorNames()
        Dim dbres As DBResult
        Dim sql As String = ("SELECT UserID, FirstName, LastName, Title, CONCAT(LastName, ', ', FirstName, ' - ', Title) as 'FullName'" &
                            " FROM tbLogin_Users Join tbLogin_UserCategories On tbLogin_Users.UserCategoryID = tbLogin_UserCategories.UserCategoyID" &
                             " WHERE UserCategoryID <> 1 OR UserID = 0 Order by LastName")
        dbres = (cnnServerConnection.SelectTable(sql, True, False))
        SupervisorsTable = dbres.result
    End Sub

    ''' <summary>
    ''' Builds a DataTable.Select filter, not server SQL. For example, with archived rows hidden, a
    ''' supervisor with UserID 7 and a search for Sm, it returns "SystemAccount = 0 AND Archived = 0
    ''' AND UserID = 7 AND LastName Like '%Sm%'".
    ''' </summary>
    Private Function DeterminePrivileges() As String

        Dim PrivilegeSql As String = ""
        Dim sql As String = "SystemAccount = 0"


        If ShowArchived = False Then
            sql &= " AND Archived = 0"
        End If

        'EXCLUDING SYSTEM ACCOUNTS FROM ALL QUERIES

        If UserCategoryID = guUserCategory.Supervisor Then
            sql &= " AND UserID = " & UserID
        End If

        ' An emptied search box drops the last-name filter even if no search was run after
        ' clearing it.
        If mtbSearch.Text = "" Then
            AdditionalWhereClauses = ""
        End If

        PrivilegeSql = sql & AdditionalWhereClauses
        'PRIVILEGES TO BE CONSIDERED: User(View/Edit own), Supervisor(View all), Admin(View/Edit)

        Return PrivilegeSql

    End Function

    ''' <summary>
    ''' Adds one grid column per column of data, in the same order, so cell j can be filled from row
    ''' item j. Callers must clear the grid's columns first (RefreshGrid does), or the columns are
    ''' added a second time.
    ''' </summary>
    Private Sub PopulateGrid(ByVal sql As String, Optional ByVal ReloadData As Boolean = True)
        Dim dbres As DBResult
        Dim temptable As DataTable

        If ReloadData = True Then
            ' Loads archived users too, so switching the archive filter only needs the in-memory
            ' Select and no new query.
            dbres = cnnServerConnection.SelectTable(DefaultSQL & "SystemAccount = 0", True, False)
            data = dbres.result
        End If

        ' Clone copies only the schema. The rows that match the filter are then copied in, leaving
        ' data itself untouched.
        temptable = data.Clone
        temptable.Rows.Clear()
        data.Select(sql).CopyToDataTable(temptable, LoadOption.OverwriteChanges)

        For Each column As DataColumn In temptable.Columns
            If column.ColumnName = "UserCategoryID" Then
                Dim CatCombo = New DataGridViewComboBoxColumn()
                CatCombo.Name = column.ColumnName
                CatCombo.HeaderText = column.ColumnName
                ' The stored UserCategoryID is shown as the category Title; the value must match a
                ' UserCategoyID in UserCategoriesTable.
                CatCombo.DataSource = UserCategoriesTable
                CatCombo.ValueMember = "UserCategoyID"
                CatCombo.DisplayMember = "Title"
                dgvUsers.Columns.Add(CatCombo)
            ElseIf column.ColumnName = "Supervisor" Then
                Dim SpComboBox = New DataGridViewComboBoxColumn
                SpComboBox.Name = column.ColumnName
                SpComboBox.HeaderText = column.ColumnName
                SpComboBox.DataSource = SupervisorsTable
                SpComboBox.ValueMember = "UserID"
                SpComboBox.DisplayMember = "FullName"
                dgvUsers.Columns.Add(SpComboBox)

            Else
                ' Plain text column, named after the data column, so later code can find it with
                ' dgvUsers.Columns(name).
                dgvUsers.Columns.Add(column.ColumnName, column.ColumnName)
                If LockedColumns.Contains(column.ColumnName) Then
                    dgvUsers.Columns(dgvUsers.Columns.Count - 1).ReadOnly = True
                End If

            End If
        Next

        Dim i As Integer = 0

        For Each row As DataRow In temptable.Rows
            dgvUsers.Rows.Add()

            Dim newRow As DataGridViewRow = dgvUsers.Rows(i)

            For j = 0 To temptable.Columns.Count - 1
                newRow.Cells(j).Value = row.Item(j)
                ' Item 0 is UserID, so the row of the current UserID gets a read-only category
                ' cell and cannot change its own category.
                If dgvUsers.Columns(j).Name = "UserCategoryID" Then
                    If row.Item(0) = UserID Then
                        newRow.Cells(j).ReadOnly = True
                    End If

                End If
            Next

            ' Archived rows only appear when ShowArchived is on, and they are greyed out then.
            If newRow.Cells("Archived").Value = 1 Then
                newRow.DefaultCellStyle.BackColor = Color.LightGray
            End If

            i += 1
        Next

        For Each col As String In HiddenColumns
            dgvUsers.Columns(col).Visible = False
        Next

        For Each col As DataGridViewColumn In dgvUsers.Columns
            If ColumnWidth.ContainsKey(col.Name) Then
                col.Width = ColumnWidth(col.Name)
            End If
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs after each cell edit. It queues an UPDATE for the edited column and copies the new
    ''' value into data so the next rebuild keeps it.
    ''' </summary>
    Private Sub dgvUsers_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvUsers.CellEndEdit
        Dim dgv As CustomDataGridView = DirectCast(sender, CustomDataGridView)

        Dim rowData As DataRow()
        Dim newvalue As String = ""
        Dim sql As String

        ' Appending "" turns a Nothing cell value into an empty string.
        newvalue = dgv.Item(e.ColumnIndex, e.RowIndex).Value & ""
        ' A password cell left empty keeps the stored password, which the grid does not load.
        If dgv.Columns(e.ColumnIndex).Name = "Password" AndAlso newvalue & "" = "" Then Exit Sub
        ' Stored as the login compares it: its MD5 hash when setting 12 is 1, as frmPasswordManager saves it.
        If dgv.Columns(e.ColumnIndex).Name = "Password" AndAlso Settings.ContainsKey(12) AndAlso Settings(12) = 1 Then newvalue = GetMd5Hash(Security.Cryptography.MD5.Create(), If(newvalue, ""))
        ' Backslashes and single quotes are doubled so the value stays inside the quoted literal
        ' of the UPDATE text.
        Dim sqlValue As String = If(newvalue, "").Replace("\", "\\").Replace("'", "''")

        Try
            ' LocalID -1 marks a row loaded from the server, which is updated by its UserID in
            ' column 0. Any other LocalID is a row added here that has no UserID yet.
            If dgv("LocalID", e.RowIndex).Value = -1 Then
                sql = "UPDATE tbLogin_Users SET " & dgv.Columns(e.ColumnIndex).Name & " = '" & sqlValue & "' WHERE UserID = " & dgv.Item(0, e.RowIndex).Value

                ListOfChangesToEnact.Add(sql)

                rowData = data.Select("UserID = " & dgv.Item(0, e.RowIndex).Value)
                rowData(0).Item(dgvUsers.Columns(e.ColumnIndex).Name) = newvalue
            Else

                ' No WHERE clause here: the statement goes into that NewUser's own change list,
                ' not into ListOfChangesToEnact.
                sql = "UPDATE tbLogin_Users SET " & dgv.Columns(e.ColumnIndex).Name & " = '" & sqlValue & "'"

                ListOfUsersAdded(dgv("LocalID", e.RowIndex).Value).ListOfChangesToEnact.Add(sql)

                rowData = data.Select("LocalID = " & dgv("LocalID", e.RowIndex).Value)
                rowData(0).Item(dgvUsers.Columns(e.ColumnIndex).Name) = newvalue
            End If
        Catch
            MsgBox("failure to remember value when updating servers.")
        End Try

    End Sub

    ''' <summary>
    ''' Appends a row of DefaultValues to data, gives it the next LocalID, registers a NewUser at
    ''' the matching index and queues an autolog.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click

        Dim ToAdd As New NewUser
        data.Rows.Add()

        For i = 0 To data.Columns.Count - 1
            data.Rows(data.Rows.Count - 1).Item(i) = DefaultValues(i)
        Next

        ToAdd.UserID = locallyAdded
        locallyAdded += 1

        ListOfUsersAdded.Add(ToAdd)
        data.Rows(data.Rows.Count - 1).Item("LocalID") = ToAdd.UserID

        ' Clearing the search removes the last-name filter, so the default LastName "User" does
        ' not hide the new row.
        mtbSearch.Text = ""

        RefreshGrid()

        dgvUsers.ClearSelection()
        ' Scrolls to the last grid row and selects it alone.
        dgvUsers.FirstDisplayedScrollingRowIndex = dgvUsers.Rows.Count - 1
        dgvUsers.Rows(dgvUsers.Rows.Count - 1).Selected = True
        dgvUsers.Invalidate()


        ' Autologs are only queued here; the save buttons commit them.
        Dim AddedEntry As New AutologEntry(0, UserID, 44, "New user (" & UserID & ") added to database", Now, False)

        AutologsToAdd.Add(AddedEntry)
    End Sub

    ''' <summary>
    ''' Fires for every width change, including the ones PopulateGrid makes, so ColumnWidth always
    ''' holds the latest width of each column.
    ''' </summary>
    Private Sub dgvUsers_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvUsers.ColumnWidthChanged
        If ColumnWidth.ContainsKey(e.Column.Name) Then
            ColumnWidth(e.Column.Name) = e.Column.Width
        Else
            ColumnWidth.Add(e.Column.Name, e.Column.Width)
        End If
    End Sub


    ''' <summary>
    ''' Loaded users get a queued UPDATE and an autolog. Added users only get the flag on their
    ''' NewUser. Both are also marked in data, so with archived rows hidden they disappear at the
    ''' refresh.
    ''' </summary>
    Private Sub btnArchive_Click(sender As Object, e As EventArgs) Handles btnArchive.Click
        For Each Row As DataGridViewRow In dgvUsers.SelectedRows
            If Row.Cells("LocalID").Value = -1 Then
                Dim sql As String = "UPDATE tbLogin_Users SET Archived = 1 WHERE UserID = " & Row.Cells("UserID").Value
                ListOfChangesToEnact.Add(sql)

                Dim AddedEntry As New AutologEntry(0, UserID, 45, "User (" & Row.Cells("UserID").Value & ") archived", Now, False)

                AutologsToAdd.Add(AddedEntry)
                Dim Table As Object = data.Select("UserID=" & Row.Cells("UserID").Value)
                Table(0).Item("Archived") = 1

            Else
                ListOfUsersAdded(Row.Cells("LocalID").Value).Archived = 1
                Dim Table As Object = data.Select("LocalID=" & Row.Cells("LocalID").Value)
                Table(0).Item("Archived") = 1
            End If
        Next
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Toggles ShowArchived instead of reading the checkbox, so the two stay in step only because
    ''' each check change fires this once. The current search text is applied again before the
    ''' rebuild.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ShowArchived = Not ShowArchived
        btnUnarchive.Visible = Not btnUnarchive.Visible

        AdditionalWhereClauses = " AND LastName Like '%" & mtbSearch.Text.Replace("'", "''") & "%'"
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Builds a DataTable LIKE filter; single quotes are doubled so the text stays inside the
    ''' quoted pattern.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        AdditionalWhereClauses = " AND LastName Like '%" & mtbSearch.Text.Replace("'", "''") & "%'"
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Clears columns as well as rows, because PopulateGrid adds the columns each time. Uses data
    ''' without going back to the server.
    ''' </summary>
    Private Sub RefreshGrid()
        dgvUsers.Rows.Clear()
        dgvUsers.Columns.Clear()

        Dim sql As String = DeterminePrivileges()

        PopulateGrid(sql, False)
    End Sub

    Private Sub mtbSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles mtbSearch.KeyDown
        'When user presses [ENTER], suppress key then run search.
        If (e.KeyCode = Keys.Enter) Then
            e.SuppressKeyPress = True
            Me.btnSearch.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors btnArchive_Click with Archived set to 0: a queued UPDATE and an autolog for loaded
    ''' users, the flag alone for added ones, and data updated in both cases.
    ''' </summary>
    Private Sub btnUnarchive_Click(sender As Object, e As EventArgs) Handles btnUnarchive.Click
        For Each Row As DataGridViewRow In dgvUsers.SelectedRows
            If Row.Cells("LocalID").Value = -1 Then
                Dim sql As String = "UPDATE tbLogin_Users SET Archived = 0 WHERE UserID = " & Row.Cells("UserID").Value
                ListOfChangesToEnact.Add(sql)

                Dim AddedEntry As New AutologEntry(0, UserID, 46, "User (" & Row.Cells("UserID").Value & ") unarchived", Now, False)

                AutologsToAdd.Add(AddedEntry)
                Dim Table As Object = data.Select("UserID=" & Row.Cells("UserID").Value)
                Table(0).Item("Archived") = 0


            Else
                ListOfUsersAdded(Row.Cells("LocalID").Value).Archived = 0
                Dim Table As Object = data.Select("LocalID=" & Row.Cells("LocalID").Value)
                Table(0).Item("Archived") = 0
            End If
        Next

        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Commits in a fixed order: added users first, then queued UPDATE statements, then autologs.
    ''' Queued autologs alone do not count as changes, so "no changes" can still show after they are
    ''' written.
    ''' </summary>
    Private Sub btnSaveChanges_Click(sender As Object, e As EventArgs) Handles btnSaveChanges.Click
        Try

            Dim SuccessfulSave = False
            If ListOfUsersAdded.Count > 0 Then
                For Each newuser In ListOfUsersAdded
                    newuser.Commit()
                Next
                SuccessfulSave = True
            End If
            If ListOfChangesToEnact.Count > 0 Then
                For Each change In ListOfChangesToEnact
                    cnnServerConnection.ExecuteNonQuery(change)
                Next
                ' The list is cleared only after every statement has run. If one throws, the Catch
                ' shows the error and the list stays as it was.
                ListOfChangesToEnact.Clear()
                SuccessfulSave = True
            End If
            ' Autologs of added users too, whose edits are in their own lists.
            For Each AutoLog In AutologsToAdd
                AutoLog.Commit()
            Next
            AutologsToAdd.Clear()
            If SuccessfulSave = True Then
                MsgBox("Changes Saved Successfully", MsgBoxStyle.OkOnly, "Saving Complete")
            Else
                MsgBox("There are no changes to save", MsgBoxStyle.OkOnly, "No Changes")
            End If

        Catch
            MsgBox("There has been an error saving the changes made in the User Manager", MsgBoxStyle.OkOnly, "Error in Saving")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same commit steps as btnSaveChanges_Click, but it also clears ListOfUsersAdded and
    ''' then closes the form. The success message appears only when UPDATE statements were queued.
    ''' </summary>
    Private Sub btnSaveAndExit_Click(sender As Object, e As EventArgs) Handles btnSaveAndExit.Click

        Try
            If ListOfUsersAdded.Count > 0 Then
                For Each newuser In ListOfUsersAdded
                    newuser.Commit()
                Next
                ListOfUsersAdded.Clear()
            End If
            If ListOfChangesToEnact.Count > 0 Then
                For Each change In ListOfChangesToEnact
                    cnnServerConnection.ExecuteNonQuery(change)
                Next
                ListOfChangesToEnact.Clear()
                MsgBox("Changes Saved Successfully", MsgBoxStyle.OkOnly, "Saving Complete")
            End If
            For Each AutoLog In AutologsToAdd
                AutoLog.Commit()
            Next
            AutologsToAdd.Clear()
            ' Reached only if every commit succeeded. On an error the form stays open, with its
            ' unsent changes still queued.
            Me.Close()
        Catch
            MsgBox("There has been an error saving the changes made in the User Manager", MsgBoxStyle.OkOnly, "Error in Saving")
        End Try
    End Sub


End Class
