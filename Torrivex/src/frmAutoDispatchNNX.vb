''' <summary>
''' Lets the user assign NNX prefixes to dispatch areas and set each area's locator, manager area
''' and third-party email, writing every change to the database as soon as it is made. Two panels
''' each pair an area combo with a prefix list: cbArea with lbNNX, and cbArea2 with lbNNX2. Moving
''' selected prefixes between the lists rewrites their AreaID. Locator and manager changes are
''' confirmed, written to DispatchAreas, and then copied to the other panel when both panels show
''' the same area. The changingArea flag and the Previous* fields let those handlers skip
''' programmatic changes and roll back a declined change.
''' </summary>
Public Class frmAutoDispatchNNX
    ''' <summary>
    ''' In-memory copy of DispatchAreas, read again after every write to that table, so the area
    ''' change handlers always read current LocatorID, ManagerAreaID and SolroVia3rdParty values.
    ''' </summary>
    Public AreaTable As New DataTable
    ''' <summary>
    ''' Users with UserCategoryID 1, read only at load to fill both locator combos in the same
    ''' order; the mirroring code depends on that shared order.
    ''' </summary>
    Public LocatorTable As New DataTable
    Public ManagerTable As New DataTable
    ''' <summary>
    ''' PopulateNNXBoxes reloads this on every call, so its contents reflect the most recent refill.
    ''' </summary>
    Public NNXTable As New DataTable
    ''' <summary>
    ''' Set while code itself changes the area or locator/manager selections; the DropDownClosed
    ''' handlers return early while it is True, so no prompt or database write happens.
    ''' </summary>
    Public changingArea As Boolean = False
    ''' <summary>
    ''' The last confirmed locator for panel 1. The handlers compare the new choice against it and
    ''' restore it if the user declines the change.
    ''' </summary>
    Public PreviousLocator1 As ComboItem
    Public PreviousLocator2 As ComboItem
    Public PreviousManager1 As ComboItem
    Public PreviousManager2 As ComboItem
    ''' <summary>
    ''' The area captured when an edit starts. The rename is saved against this ID because cbArea's
    ''' text is being edited and no longer identifies an item.
    ''' </summary>
    Public AreaBeingEdited As ComboItem

    Private Sub frmAutoDispatchNNX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The four reads below run inside a single ManualOpen/ManualClose pair.
        cnn.ManualOpen(False)
        AreaTable = cnn.SelectTable("Select * From DispatchAreas Order By AreaNameShort", True, False)
        LocatorTable = cnn.SelectTable("Select * From tbLogin_Users Where UserCategoryID = 1 Order By LastName", True, False)
        ManagerTable = cnn.SelectTable("Select * From DispatchManagerAreas", True, False)
        'ManagerAreaID,	ManagerAreaName
        NNXTable = cnn.SelectTable("Select * From DispatchNNX Order By NNX", True, False)
        cnn.ManualClose()

        ' Each area combo begins with an "Unassigned" entry with ID 0 at index 0. Prefixes whose
        ' AreaID is 0 are listed under it, and index 0 disables the locator and manager combos.
        Dim ci As New ComboItem
        ci.ID = 0
        ci.name = "Unassigned"
        cbArea.Items.Add(ci)
        ci = New ComboItem
        ci.ID = 0
        ci.name = "Unassigned"
        cbArea2.Items.Add(ci)
        For Each row As DataRow In AreaTable.Rows
            ci = New ComboItem
            ci.ID = row("AreaID")
            ci.name = row("AreaNameShort")
            cbArea.Items.Add(ci)
            ci = New ComboItem
            ci.ID = row("AreaID")
            ci.name = row("AreaNameShort")
            cbArea2.Items.Add(ci)
        Next

        For Each row As DataRow In LocatorTable.Rows
            ci = New ComboItem
            ci.ID = row("UserID")
            ' Entries show as "Last, First" but are matched everywhere by UserID.
            ci.name = row("LastName") & ", " & row("FirstName")
            cbLocator.Items.Add(ci)
            ci = New ComboItem
            ci.ID = row("UserID")
            ci.name = row("LastName") & ", " & row("FirstName")
            cbLocator2.Items.Add(ci)
        Next

        For Each row As DataRow In ManagerTable.Rows
            ci = New ComboItem
            ci.ID = row("ManagerAreaID")
            ci.name = row("ManagerAreaName")
            cbManager.Items.Add(ci)
            ci = New ComboItem
            ci.ID = row("ManagerAreaID")
            ci.name = row("ManagerAreaName")
            cbManager2.Items.Add(ci)
        Next

        ' Panel 1 opens on the first real area if one exists (index 1), and otherwise on
        ' Unassigned. Panel 2 always opens on Unassigned, so at startup the two panels differ
        ' whenever at least one area exists.
        If cbArea.Items.Count > 1 Then
            cbArea.SelectedIndex = 1
        Else
            cbArea.SelectedIndex = 0
        End If
        PopulateNNXBoxes(lbNNX, cbArea.SelectedItem)

        cbArea2.SelectedIndex = 0
        PopulateNNXBoxes(lbNNX2, cbArea2.SelectedItem)
    End Sub

    ''' <summary>
    ''' Queries the full DispatchNNX table on every call and keeps only the rows whose AreaID equals
    ''' ci.ID, so the list always mirrors the database in NNX order. For example, ci.ID = 0 lists
    ''' the unassigned prefixes.
    ''' </summary>
    Sub PopulateNNXBoxes(ByVal nnxBox As ListBox, ByVal ci As ComboItem)
        nnxBox.Items.Clear()
        NNXTable = cnn.SelectTable("Select * From DispatchNNX Order By NNX", True, False)
        Dim nnxItem As ComboItem
        For Each row As DataRow In NNXTable.Rows
            nnxItem = New ComboItem
            nnxItem.ID = row("NNXID")
            nnxItem.name = row("NNX")
            If row("AreaID") = ci.ID Then
                nnxBox.Items.Add(nnxItem)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves the prefixes selected in the right list (lbNNX2) into the left list and assigns them
    ''' to the area chosen in cbArea.
    ''' </summary>
    Private Sub btnAddToAssigned_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToAssigned.Click
        Dim ci As ComboItem = cbArea.SelectedItem

        ' The selection is copied first because removing items from lbNNX2 changes SelectedItems,
        ' and enumerating a live collection while it changes fails. With nothing selected, the
        ' bounds 0 To -1 give an empty array and nothing happens.
        Dim CopyArray(0 To lbNNX2.SelectedItems.Count - 1) As ComboItem
        lbNNX2.SelectedItems.CopyTo(CopyArray, 0)
        cnn.ManualOpen(False)

        For Each nnx As ComboItem In CopyArray
            Dim newci As New ComboItem
            newci.ID = nnx.ID
            newci.name = nnx.name
            ' A fresh ComboItem with the same ID and name goes into the target list instead of the
            ' object taken from the source list.
            lbNNX.Items.Add(newci)
            lbNNX2.Items.Remove(nnx)

            ' Each prefix gets its own UPDATE, run after the two lists have already changed.
            cnn.ExecuteNonQuery("UPDATE DispatchNNX SET AreaID = " & ci.ID & " WHERE NNXID = " & nnx.ID)
        Next

        cnn.ManualClose()
    End Sub

    ''' <summary>
    ''' The reverse of btnAddToAssigned_Click: moves prefixes selected in lbNNX into lbNNX2 and
    ''' assigns them to cbArea2's area.
    ''' </summary>
    Private Sub btnRemoveFromAssigned_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFromAssigned.Click
        Dim ci As ComboItem = cbArea2.SelectedItem

        Dim CopyArray(0 To lbNNX.SelectedItems.Count - 1) As ComboItem
        lbNNX.SelectedItems.CopyTo(CopyArray, 0)
        cnn.ManualOpen(False)

        For Each nnx As ComboItem In CopyArray
            Dim newci As New ComboItem
            newci.ID = nnx.ID
            newci.name = nnx.name
            lbNNX2.Items.Add(newci)
            lbNNX.Items.Remove(nnx)

            cnn.ExecuteNonQuery("UPDATE DispatchNNX SET AreaID = " & ci.ID & " WHERE NNXID = " & nnx.ID)
        Next

        cnn.ManualClose()
    End Sub

    Private Sub btnSaveAndExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndExit.Click
        ' Only closes the form, because every edit on this form has already been written.
        Me.Close()
    End Sub

    ''' <summary>
    ''' After an area dropdown closes, focus moves to the button so it no longer stays on the combo.
    ''' </summary>
    Private Sub RemoveFocusFromDropDownLists(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbArea.DropDownClosed, cbArea2.DropDownClosed
        btnSaveAndExit.Focus()
    End Sub

    ''' <summary>
    ''' Refills lbNNX, then reads the selected area's row from AreaTable to set the locator, manager
    ''' and email fields of panel 1.
    ''' </summary>
    Private Sub cbArea_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbArea.SelectedIndexChanged
        changingArea = True

        PopulateNNXBoxes(lbNNX, cbArea.SelectedItem)

        Dim ci As ComboItem = cbArea.SelectedItem
        ' When no row matches, the locator falls back to the first user and the manager combo is
        ' cleared. This happens, for example, for the Unassigned entry when no area has ID 0.
        Dim foundrows() As DataRow = AreaTable.Select("AreaID = " & ci.ID)

        If foundrows.Length = 0 Then
            cbLocator.SelectedIndex = 0
        Else
            Dim lid As Long = foundrows(0)("LocatorID")

            ' Items are matched by ID. The loop does not exit early, so the last match wins. If no
            ' user has that ID, the combo keeps its old selection and PreviousLocator1 is left
            ' unchanged.
            For Each l As ComboItem In cbLocator.Items
                If l.ID = lid Then
                    cbLocator.SelectedItem = l
                    PreviousLocator1 = l
                End If
            Next
        End If

        If foundrows.Length = 0 Then
            cbManager.SelectedIndex = -1
        Else
            Dim lid As Long = foundrows(0)("ManagerAreaID")

            For Each l As ComboItem In cbManager.Items
                If l.ID = lid Then
                    cbManager.SelectedItem = l
                    PreviousManager1 = l
                End If
            Next
        End If

        If foundrows.Length = 0 Then
            tbUGThrPartyEmail.Text = ""
        Else
            ' A stored value shows as read-only with Edit offered. An empty value leaves the box
            ' writable with Save offered, so an area without an email can be filled in straight
            ' away.
            Dim third As String = foundrows(0)("SolroVia3rdParty")

            If third <> "" Then
                'set the text to read only
                tbUGThrPartyEmail.ReadOnly = True
                tbUGThrPartyEmail.Text = third
                'toggle buttons 
                btnEdit3rdPartyEmail.Visible = True
                btnSave3rdPartyEmail.Visible = False
            Else
                'set the text to read/write
                tbUGThrPartyEmail.ReadOnly = False
                tbUGThrPartyEmail.Text = ""
                'toggle buttons 
                btnEdit3rdPartyEmail.Visible = False
                btnSave3rdPartyEmail.Visible = True
            End If

        End If

        ' The move buttons work only when the two panels show different areas. For example, with
        ' both on index 2 a move would write the same AreaID back, so both buttons are disabled.
        ' Locator and manager stay locked while Unassigned (index 0) is selected.
        Try
            If cbArea.SelectedIndex = cbArea2.SelectedIndex Then
                btnAddToAssigned.Enabled = False
                btnRemoveFromAssigned.Enabled = False
            Else
                btnAddToAssigned.Enabled = True
                btnRemoveFromAssigned.Enabled = True
            End If

            If cbArea.SelectedIndex = 0 Then
                cbLocator.Enabled = False
                cbManager.Enabled = False
            Else
                cbLocator.Enabled = True
                cbManager.Enabled = True
            End If
        Catch
        End Try

        ' The flag is cleared only after every programmatic selection above has been made.
        changingArea = False
    End Sub

    ''' <summary>
    ''' Mirrors cbArea_SelectedIndexChanged for panel 2, except that the email is only shown here,
    ''' with no read-only or button toggling.
    ''' </summary>
    Private Sub cbArea2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbArea2.SelectedIndexChanged
        changingArea = True
        PopulateNNXBoxes(lbNNX2, cbArea2.SelectedItem)

        Dim ci As ComboItem = cbArea2.SelectedItem
        Dim foundrows() As DataRow = AreaTable.Select("AreaID = " & ci.ID)

        If foundrows.Length = 0 Then
            cbLocator2.SelectedIndex = 0
        Else
            Dim lid As Long = foundrows(0)("LocatorID")

            For Each l As ComboItem In cbLocator2.Items
                If l.ID = lid Then
                    cbLocator2.SelectedItem = l
                    PreviousLocator2 = l
                End If
            Next
        End If

        If foundrows.Length = 0 Then
            cbManager2.SelectedIndex = -1
        Else
            Dim lid As Long = foundrows(0)("ManagerAreaID")
            For Each l As ComboItem In cbManager2.Items
                If l.ID = lid Then
                    cbManager2.SelectedItem = l
                    PreviousManager2 = l
                End If
            Next
        End If

        If foundrows.Length = 0 Then
            tbUGThrPartyEmail2.Text = ""
        Else
            Dim third As String = foundrows(0)("SolroVia3rdParty")
            tbUGThrPartyEmail2.Text = third
        End If
        
        Try
            If cbArea.SelectedIndex = cbArea2.SelectedIndex Then
                btnAddToAssigned.Enabled = False
                btnRemoveFromAssigned.Enabled = False
            Else
                btnAddToAssigned.Enabled = True
                btnRemoveFromAssigned.Enabled = True
            End If

            If cbArea2.SelectedIndex = 0 Then
                cbLocator2.Enabled = False
                cbManager2.Enabled = False
            Else
                cbLocator2.Enabled = True
                cbManager2.Enabled = True
            End If
        Catch
        End Try

        changingArea = False
    End Sub

    Private Sub btnAddNewNNX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNewNNX.Click
        ' An empty box does nothing. The text is inserted with single quotes doubled so it stays
        ' inside the SQL string literal.
        If tbAddNewNNX.Text = "" Then Return
        Dim newID As Long = cnn.InsertWithNewKey("INSERT INTO DispatchNNX (NNX) VALUES ('" & tbAddNewNNX.Text.Replace("'", "''") & "')")

        ' InsertWithNewKey returning -1 is treated as a failed insert, for example a duplicate
        ' prefix.
        If newID = -1 Then
            MsgBox("Failed to insert NNX in database (Possible Duplicate)", MsgBoxStyle.OkOnly, "Add New NNX")
            Return
        End If

        NNXTable = cnn.SelectTable("Select * From DispatchNNX Order By NNX", True, False)
        lbNNX.Items.Clear()
        lbNNX2.Items.Clear()

        ' The insert sets only NNX, so which list shows the new prefix depends on the AreaID the
        ' database stores for it.
        PopulateNNXBoxes(lbNNX, cbArea.SelectedItem)
        PopulateNNXBoxes(lbNNX2, cbArea2.SelectedItem)

        tbAddNewNNX.Text = ""
    End Sub

    Private Sub btnAddNewArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNewArea.Click
        ' Uses the same empty-text check and quote doubling as btnAddNewNNX_Click.
        If tbAddNewArea.Text = "" Then Return
        Dim newID As Long = cnn.InsertWithNewKey("INSERT INTO DispatchAreas (AreaNameShort) VALUES ('" & tbAddNewArea.Text.Replace("'", "''") & "')")
        If newID = -1 Then
            MsgBox("Failed to insert Area in database (Possible Duplicate)", MsgBoxStyle.OkOnly, "Add New Area")
            Return
        End If
        AreaTable = cnn.SelectTable("Select * From DispatchAreas Order By AreaNameShort", True, False)

        ' Both current selections are recorded before the combos are cleared. saveci1 is a copy.
        ' saveci2 is the selected item object itself, and its ID is still readable after the
        ' combo's list is emptied.
        Dim saveci1 As New ComboItem
        saveci1.ID = cbArea.SelectedItem.id
        saveci1.name = cbArea.SelectedItem.name
        Dim saveci2 As ComboItem = cbArea2.SelectedItem
        saveci2.ID = cbArea2.SelectedItem.id
        saveci2.name = cbArea2.SelectedItem.name

        ' Both combos are rebuilt from scratch: Unassigned first, then the reloaded areas sorted
        ' by AreaNameShort.
        cbArea.Items.Clear()
        cbArea2.Items.Clear()

        Dim ci As New ComboItem
        ci.ID = 0
        ci.name = "Unassigned"
        cbArea.Items.Add(ci)
        ci = New ComboItem
        ci.ID = 0
        ci.name = "Unassigned"
        cbArea2.Items.Add(ci)

        For Each row As DataRow In AreaTable.Rows
            ci = New ComboItem
            ci.ID = row("AreaID")
            ci.name = row("AreaNameShort")
            cbArea.Items.Add(ci)
            ci = New ComboItem
            ci.ID = row("AreaID")
            ci.name = row("AreaNameShort")
            cbArea2.Items.Add(ci)
        Next

        ' The earlier selections are restored by ID, not by position, because the new area can
        ' shift indexes in the sorted list. Setting SelectedItem runs the change handler, which
        ' refills the prefix list.
        For Each c As ComboItem In cbArea.Items
            If c.ID = saveci1.ID Then
                cbArea.SelectedItem = c
                Exit For
            End If
        Next

        For Each c As ComboItem In cbArea2.Items
            If c.ID = saveci2.ID Then
                cbArea2.SelectedItem = c
                Exit For
            End If
        Next

        tbAddNewArea.Text = ""
    End Sub

    ''' <summary>
    ''' Wired to DropDownClosed rather than SelectedIndexChanged, so it runs only when the user
    ''' closes the dropdown, never when code sets the selection.
    ''' </summary>
    Private Sub cbLocator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLocator.DropDownClosed
        If changingArea = True Then
            btnSaveAndExit.Focus()
            Return
        End If
        ' The prompt appears when no confirmed locator exists yet or CompareTo reports a
        ' difference. Closing the dropdown on the same item skips the prompt but still runs the
        ' UPDATE below.
        If PreviousLocator1 Is Nothing OrElse PreviousLocator1.CompareTo(cbLocator.SelectedItem) <> 0 Then
            If PromptForChange("Locator") = False Then
                changingArea = True
                ' If the user declines, the previous item is restored with the flag set. A Nothing
                ' previous value clears the selection.
                cbLocator.SelectedItem = PreviousLocator1
                changingArea = False
                btnSaveAndExit.Focus()
                Return
            End If
        End If
        Dim li1 As ComboItem = cbLocator.SelectedItem
        PreviousLocator1 = li1
        Dim ci As ComboItem = cbArea.SelectedItem
        cnn.ExecuteNonQuery("UPDATE DispatchAreas SET LocatorID = " & li1.ID & " WHERE AreaID = " & ci.ID)
        ' AreaTable is reloaded so the next area switch shows the new LocatorID.
        AreaTable = cnn.SelectTable("Select * From DispatchAreas Order By AreaNameShort", True, False)
        Try
            ' When both panels show the same area, panel 2 is synced by index. This works because
            ' both locator combos were filled from LocatorTable in the same order, so equal
            ' indexes mean the same user.
            If cbArea.SelectedIndex = cbArea2.SelectedIndex Then
                changingArea = True
                cbLocator2.SelectedIndex = cbLocator.SelectedIndex
                PreviousLocator2 = li1
                changingArea = False
            End If
        Catch
        End Try
        btnSaveAndExit.Focus()
    End Sub

    ''' <summary>
    ''' Same flow as cbLocator_SelectedIndexChanged, but for panel 2's area, and it mirrors the
    ''' result back into panel 1.
    ''' </summary>
    Private Sub cbLocator2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLocator2.DropDownClosed
        If changingArea = True Then
            btnSaveAndExit.Focus()
            Return
        End If
        If PreviousLocator2 Is Nothing OrElse PreviousLocator2.CompareTo(cbLocator2.SelectedItem) <> 0 Then
            If PromptForChange("Locator") = False Then
                changingArea = True
                cbLocator2.SelectedItem = PreviousLocator2
                changingArea = False
                btnSaveAndExit.Focus()
                Return
            End If
        End If
        Dim li2 As ComboItem = cbLocator2.SelectedItem
        PreviousLocator2 = li2
        Dim ci As ComboItem = cbArea2.SelectedItem
        cnn.ExecuteNonQuery("UPDATE DispatchAreas SET LocatorID = " & li2.ID & " WHERE AreaID = " & ci.ID)
        AreaTable = cnn.SelectTable("Select * From DispatchAreas Order By AreaNameShort", True, False)
        Try
            If cbArea.SelectedIndex = cbArea2.SelectedIndex Then
                changingArea = True
                cbLocator.SelectedIndex = cbLocator2.SelectedIndex
                PreviousLocator1 = li2
                changingArea = False
            End If
        Catch
        End Try
        btnSaveAndExit.Focus()
    End Sub

    ''' <summary>
    ''' Same confirm, write and mirror sequence as the locator handlers, applied to ManagerAreaID.
    ''' Index mirroring relies on both manager combos being filled from ManagerTable in the same
    ''' order.
    ''' </summary>
    Private Sub cbManager_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbManager.DropDownClosed
        If changingArea = True Then
            btnSaveAndExit.Focus()
            Return
        End If
        If PreviousManager1 Is Nothing OrElse PreviousManager1.CompareTo(cbManager.SelectedItem) <> 0 Then
            If PromptForChange("Manager") = False Then
                changingArea = True
                cbManager.SelectedItem = PreviousManager1
                changingArea = False
                btnSaveAndExit.Focus()
                Return
            End If
        End If
        Dim mi1 As ComboItem = cbManager.SelectedItem
        PreviousManager1 = mi1
        Dim ci As ComboItem = cbArea.SelectedItem
        cnn.ExecuteNonQuery("UPDATE DispatchAreas SET ManagerAreaID = " & mi1.ID & " WHERE AreaID = " & ci.ID)
        AreaTable = cnn.SelectTable("Select * From DispatchAreas Order By AreaNameShort", True, False)
        Try
            If cbArea.SelectedIndex = cbArea2.SelectedIndex Then
                changingArea = True
                cbManager2.SelectedIndex = cbManager.SelectedIndex
                PreviousManager2 = mi1
                changingArea = False
            End If
        Catch
        End Try
        btnSaveAndExit.Focus()
    End Sub

    ''' <summary>
    ''' Panel 2 counterpart of cbManager_SelectedIndexChanged; it writes against cbArea2's area and
    ''' mirrors into panel 1.
    ''' </summary>
    Private Sub cbManager2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbManager2.DropDownClosed
        If changingArea = True Then
            btnSaveAndExit.Focus()
            Return
        End If
        If PreviousManager2 Is Nothing OrElse PreviousManager2.CompareTo(cbManager2.SelectedItem) <> 0 Then
            If PromptForChange("Manager") = False Then
                changingArea = True
                cbManager2.SelectedItem = PreviousManager2
                changingArea = False
                btnSaveAndExit.Focus()
                Return
            End If
        End If
        Dim mi2 As ComboItem = cbManager2.SelectedItem
        PreviousManager2 = mi2
        Dim ci As ComboItem = cbArea2.SelectedItem
        cnn.ExecuteNonQuery("UPDATE DispatchAreas SET ManagerAreaID = " & mi2.ID & " WHERE AreaID = " & ci.ID)
        AreaTable = cnn.SelectTable("Select * From DispatchAreas Order By AreaNameShort", True, False)
        Try
            If cbArea.SelectedIndex = cbArea2.SelectedIndex Then
                changingArea = True
                cbManager.SelectedIndex = cbManager2.SelectedIndex
                PreviousManager1 = mi2
                changingArea = False
            End If
        Catch
        End Try
        btnSaveAndExit.Focus()
    End Sub

    Private Sub btnPriorityDispatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPriorityDispatch.Click
        Dim prio As New frmPriorityDispatch
        ' Opens the priority dispatch form as a modal dialog.
        prio.ShowDialog()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' The upper-cased text is matched anywhere inside NNX. SelectScalar yields a single value,
        ' so when several prefixes match (for example "55" matches "455" and "550"), only one
        ' row's AreaID is used.
        Dim sString As String = tbSearchNNX.Text.ToUpper
        Dim res As Object = cnn.SelectScalar("Select AreaID From DispatchNNX Where NNX LIKE '%" & sString.Replace("'", "''") & "%'", True, False)
        Dim AreaToSearch As Integer
        ' No match gives -1, which no combo entry is expected to carry, so the search reports
        ' failure.
        If res.result Is Nothing Then
            AreaToSearch = -1
        Else
            AreaToSearch = res.result
        End If

        Dim found As Boolean = False
        For Each c As ComboItem In cbArea2.Items
            If c.ID = AreaToSearch Then
                ' Selecting the area runs cbArea2_SelectedIndexChanged, which refills lbNNX2
                ' before the exact-match search below. If the area was already selected, the list
                ' is already current.
                cbArea2.SelectedItem = c
                found = True
                Exit For
            End If
        Next

        If found = False Then
            MsgBox("Cannot find NNX in database", MsgBoxStyle.OkOnly, "Error In Search")
            Return
        End If

        lbNNX2.ClearSelected()
        ' If no prefix in the list equals the search text exactly, idx stays -1 and the selection
        ' is cleared. The comparison is case-sensitive against the upper-cased text.
        Dim idx As Integer = -1
        Dim pos As Integer = -1
        For Each c As ComboItem In lbNNX2.Items
            pos += 1
            If c.name = sString Then
                idx = pos
                Exit For
            End If
        Next
        lbNNX2.SelectedIndex = idx
    End Sub

    Private Sub tbSearchNNX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbSearchNNX.KeyDown
        ' Pressing Enter in the search box runs the search.
        If e.KeyCode = Keys.Return Then
            btnSearch.PerformClick()
        End If
    End Sub

    Private Sub tbAddNewNNX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbAddNewNNX.KeyDown
        ' Pressing Enter in the new-prefix box runs the add.
        If e.KeyCode = Keys.Return Then
            btnAddNewNNX.PerformClick()
        End If
    End Sub

    Private Sub tbAddNewArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbAddNewArea.KeyDown
        ' Pressing Enter in the new-area box runs the add.
        If e.KeyCode = Keys.Return Then
            btnAddNewArea.PerformClick()
        End If
    End Sub

    Private Sub tbAddNewAreaLong_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Pressing Enter runs the new-area add. This method has no Handles clause, so it runs only
        ' if wired elsewhere.
        If e.KeyCode = Keys.Return Then
            btnAddNewArea.PerformClick()
        End If
    End Sub 

    ''' <summary>
    ''' Returns True only when the user answers Yes. Closing the box or answering No returns False,
    ''' which makes the callers roll back.
    ''' </summary>
    Private Function PromptForChange(ByVal Field As String) As Boolean
        'Display message asking is user is sure
        PromptForChange = False
        If MsgBox("Are you sure you wish to change the " & Field & " associated with this area?", MsgBoxStyle.YesNo, "Confirm Change") = MsgBoxResult.Yes Then
            PromptForChange = True
        End If
    End Function

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' The Simple style turns cbArea into an editable text field so the area can be renamed in
        ' place. The area being renamed is recorded before its text changes.
        cbArea.DropDownStyle = ComboBoxStyle.Simple
        btnEdit.Visible = False
        btnSaveEdit.Visible = True
        AreaBeingEdited = cbArea.SelectedItem
    End Sub

    ''' <summary>
    ''' Writes cbArea's edited text as the new name of AreaBeingEdited, switches back to a drop-down
    ''' list, and then rebuilds both area combos.
    ''' </summary>
    Private Sub btnSaveEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveEdit.Click
        Dim ci As ComboItem = AreaBeingEdited
        cnn.ExecuteNonQuery("Update DispatchAreas Set AreaNameShort = '" & cbArea.Text.Replace("'", "''") & "' Where AreaID = " & ci.ID)
        cbArea.DropDownStyle = ComboBoxStyle.DropDownList
        btnEdit.Visible = True
        btnSaveEdit.Visible = False
        AreaTable = cnn.SelectTable("Select * From DispatchAreas Order By AreaNameShort", True, False)

        ' The saved selections are restored by ID because the rename can move the area to a new
        ' place in the AreaNameShort order.
        Dim saveci As New ComboItem
        saveci.ID = ci.ID
        saveci.name = ci.name
        Dim saveci2 As ComboItem = cbArea2.SelectedItem
        saveci2.ID = cbArea2.SelectedItem.id
        saveci2.name = cbArea2.SelectedItem.name

        cbArea.Items.Clear()
        cbArea2.Items.Clear()

        Dim cci As New ComboItem
        cci.ID = 0
        cci.name = "Unassigned"
        cbArea.Items.Add(cci)
        cci = New ComboItem
        cci.ID = 0
        cci.name = "Unassigned"
        cbArea2.Items.Add(cci)

        For Each row As DataRow In AreaTable.Rows
            cci = New ComboItem
            cci.ID = row("AreaID")
            cci.name = row("AreaNameShort")
            cbArea.Items.Add(cci)
            cci = New ComboItem
            cci.ID = row("AreaID")
            cci.name = row("AreaNameShort")
            cbArea2.Items.Add(cci)
        Next

        For Each c As ComboItem In cbArea.Items
            If c.ID = saveci.ID Then
                cbArea.SelectedItem = c
                Exit For
            End If
        Next

        For Each c As ComboItem In cbArea2.Items
            If c.ID = saveci2.ID Then
                cbArea2.SelectedItem = c
                Exit For
            End If
        Next


    End Sub

    ''' <summary>
    ''' Unlocks the email box for editing and swaps Edit for Save.
    ''' </summary>
    Private Sub btnEdit3rdPartyEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit3rdPartyEmail.Click
        btnEdit3rdPartyEmail.Visible = False
        btnSave3rdPartyEmail.Visible = True
        AreaBeingEdited = cbArea.SelectedItem
        tbUGThrPartyEmail.ReadOnly = False
    End Sub

    Private Sub btnSave3rdPartyEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave3rdPartyEmail.Click
        ' The email is saved against the area currently chosen in cbArea.
        Dim ci As ComboItem = cbArea.SelectedItem
        cnn.ExecuteNonQuery("Update DispatchAreas Set SolroVia3rdParty = '" & tbUGThrPartyEmail.Text.Replace("'", "''") & "' Where AreaID = " & ci.ID)
        ' After saving, a blank value leaves the box writable. This matches the area change
        ' handler, where an empty stored email leaves editing open.
        If tbUGThrPartyEmail.Text <> "" Then
            tbUGThrPartyEmail.ReadOnly = True
        End If
        ' AreaTable is reloaded so that switching away and back shows the saved email.
        AreaTable = cnn.SelectTable("Select * From DispatchAreas Order By AreaNameShort", True, False)
        btnEdit3rdPartyEmail.Visible = True
        btnSave3rdPartyEmail.Visible = False
    End Sub

End Class
