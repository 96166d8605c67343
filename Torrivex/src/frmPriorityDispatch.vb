''' <summary>
''' Maintains the dispatch excavator records. It lists the rows of DispatchExcavator in
''' cbContractors, lets the user edit each row's description and assign a locator user from
''' tbLogin_Users, and can add or delete rows. ContractorTable and LocatorTable hold the query
''' results the two combo boxes are bound to. cbContractors_SelectedIndexChanged looks the selected
''' excavator up in both tables to fill the description box and the current-locator label. After a
''' write the contractor table is reloaded and rebound, and the description-save and locator-assign
''' paths raise formloading while they rebind.
''' </summary>
Public Class frmPriorityDispatch
	Public ContractorTable As New DataTable
	Public LocatorTable As New DataTable
	''' <summary>
	''' While True, cbContractors_SelectedIndexChanged returns at once, so binding and restoring the
	''' index don't refill the description or locator.
	''' </summary>
	Public formloading As Boolean = False
	''' <summary>
	''' Holds the description as it was when editing began. It is compared with the text on save,
	''' restored on cancel, and reset to "" when edit mode ends.
	''' </summary>
	Public EditText As String = ""
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me.Close()
	End Sub

	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
		Me.Close()
	End Sub

	Private Sub btnEditDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditDesc.Click
		' The button caption doubles as the mode flag: "Edit" means the box is read-only, and
		' "Save" means an edit is in progress.
		If btnEditDesc.Text = "Edit" Then
			btnCancelEdit.Visible = True
			EditText = tbDescription.Text
			tbDescription.ReadOnly = False
			btnEditDesc.Text = "Save"
		Else
			btnCancelEdit.Visible = False
			' Nothing is written unless the text changed and a contractor is selected. Either way,
			' edit mode still ends below.
			If Not tbDescription.Text = EditText AndAlso cbContractors.SelectedItem IsNot Nothing Then
				Dim SelectedIndex
				Dim DataRow As DataRowView = cbContractors.SelectedItem
				cnn.ExecuteParameterizedNonQuery("UPDATE DispatchExcavator SET Description = @Description WHERE ExcavatorCode = " & DataRow("ExcavatorCode"), New Dictionary(Of String, Object) From {{"@Description", tbDescription.Text}}, False)
				ContractorTable = cnn.SelectTable("Select ExcavatorCode, Description, LocatorID FROM DispatchExcavator Order By ID", True, False)
				formloading = True
				' The index is kept because assigning a new DataSource resets the selection. It is
				' restored by position, which relies on the ID ordering placing the updated row
				' where it was.
				SelectedIndex = cbContractors.SelectedIndex
				cbContractors.DataSource = ContractorTable
				cbContractors.SelectedIndex = SelectedIndex
				formloading = False
			End If
			EditText = ""
			tbDescription.ReadOnly = True
			btnEditDesc.Text = "Edit"
		End If
	End Sub

	Private Sub frmPriorityDispatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Held True until both tables are bound, so the selection handler can't query LocatorTable
		' before it is loaded.
		formloading = True
		ContractorTable = cnn.SelectTable("Select ExcavatorCode, Description, LocatorID FROM DispatchExcavator Order By ID", True, False)
		cbContractors.DataSource = ContractorTable
		cbContractors.ValueMember = "ExcavatorCode"
		cbContractors.DisplayMember = "ExcavatorCode"
		LocatorTable = cnn.SelectTable("Select UserID, CONCAT(LastName, ', ', FirstName) as Name FROM tbLogin_Users Order By LastName", True, False)
		cbLocators.DataSource = LocatorTable
		cbLocators.ValueMember = "UserID"
		cbLocators.DisplayMember = "Name"
		' With no excavator rows, the description box and locator label are left as they are.
		If ContractorTable.Rows.Count > 0 Then
			formloading = False
			cbContractors.SelectedIndex = 0
			tbDescription.Text = ContractorTable.Rows(0).Item("Description")
			' The index is already 0 after binding, so the first contractor's locator is shown here.
			cbContractors_SelectedIndexChanged(cbContractors, EventArgs.Empty)
		End If
		formloading = False
	End Sub

	Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
		Dim newfrm As New frmAddNewPriorityDispatch
		If newfrm.ShowDialog = Windows.Forms.DialogResult.OK Then
			ContractorTable = cnn.SelectTable("Select ExcavatorCode, Description, LocatorID FROM DispatchExcavator Order By ID", True, False)
			cbContractors.DataSource = ContractorTable
			' Selects the last row in ID order. formloading isn't raised here, so the handler
			' fills in that row's description and locator.
			cbContractors.SelectedIndex = cbContractors.Items.Count - 1
		End If
	End Sub

	Private Sub cbContractors_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContractors.SelectedIndexChanged
		If formloading = True Then Exit Sub
		Dim DataRow As DataRowView = cbContractors.SelectedItem
		Dim FindRows() As DataRow = _
		  ContractorTable.Select("ExcavatorCode = " & DataRow("ExcavatorCode"))
		If FindRows.Length > 0 Then
			tbDescription.Text = FindRows(0).Item("Description")
		End If
		FindRows = LocatorTable.Select("UserID = " & DataRow("LocatorID"))
		' When no user matches, the label and locator selection keep their previous values.
		If FindRows.Length > 0 Then
			lblCurrentLocator.Text = FindRows(0).Item("Name")
			' Scans every bound locator row and selects the one whose UserID equals the matched
			' user's.
			For Each item As DataRowView In cbLocators.Items
				If item.Item("UserID") = FindRows(0).Item("UserID") Then
					cbLocators.SelectedItem = item
				End If
			Next
		End If
	End Sub

	Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
		If cbContractors.SelectedItem Is Nothing Then Exit Sub
		Dim DataRow As DataRowView = cbContractors.SelectedItem
		Dim result As DialogResult = MsgBox("This action cannot be undone. Do you wish to continue?", MsgBoxStyle.YesNo, "Deleting Excavator " & DataRow("ExcavatorCode"))
		If result = Windows.Forms.DialogResult.Yes Then
			cnn.ExecuteNonQuery("Delete From DispatchExcavator Where ExcavatorCode = " & DataRow("ExcavatorCode"))
			ContractorTable = cnn.SelectTable("Select ExcavatorCode, Description, LocatorID FROM DispatchExcavator Order By ID", True, False)
			cbContractors.DataSource = ContractorTable
			' Deleting the only row leaves the list empty, so no selection is made.
			If cbContractors.Items.Count > 0 Then
				cbContractors.SelectedIndex = 0
			End If
		End If
	End Sub

	Private Sub btnAssignLocator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssignLocator.Click
		If cbLocators.SelectedItem Is Nothing OrElse cbContractors.SelectedItem Is Nothing Then Exit Sub
		Dim DataRow As DataRowView = cbLocators.SelectedItem
		Dim ContractorCodeRow As DataRowView = cbContractors.SelectedItem
		Dim LocatorID As Integer = DataRow("UserID")
		Dim ExcavatorCode As Integer = ContractorCodeRow("ExcavatorCode")
		' The label is set from the chosen locator before the database update runs.
		lblCurrentLocator.Text = DataRow("Name")

		cnn.ExecuteNonQuery("UPDATE DispatchExcavator SET LocatorID = " & LocatorID & " WHERE ExcavatorCode = " & ExcavatorCode)
		ContractorTable = cnn.SelectTable("Select ExcavatorCode, Description, LocatorID FROM DispatchExcavator Order By ID", True, False)
		formloading = True
		Dim SelectedIndex
		SelectedIndex = cbContractors.SelectedIndex
		cbContractors.DataSource = ContractorTable
		cbContractors.SelectedIndex = SelectedIndex
		formloading = False
	End Sub

	Private Sub btnCancelEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelEdit.Click
		tbDescription.Text = EditText
		' Restores the captured text, then runs the "Save" branch. The text now equals EditText,
		' so no update is issued and the box just returns to read-only.
		btnEditDesc.PerformClick()
	End Sub
End Class
