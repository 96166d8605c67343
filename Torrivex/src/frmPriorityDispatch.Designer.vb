<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPriorityDispatch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.cbContractors = New System.Windows.Forms.ComboBox()
		Me.btnAddNew = New System.Windows.Forms.Button()
		Me.btnDelete = New System.Windows.Forms.Button()
		Me.tbDescription = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.btnEditDesc = New System.Windows.Forms.Button()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.cbLocators = New System.Windows.Forms.ComboBox()
		Me.btnSave = New System.Windows.Forms.Button()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.lblCurrentLocator = New System.Windows.Forms.Label()
		Me.btnAssignLocator = New System.Windows.Forms.Button()
		Me.btnCancelEdit = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(13, 13)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(103, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Select Contractor ID"
		'
		'cbContractors
		'
		Me.cbContractors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbContractors.FormattingEnabled = True
		Me.cbContractors.Location = New System.Drawing.Point(16, 30)
		Me.cbContractors.Name = "cbContractors"
		Me.cbContractors.Size = New System.Drawing.Size(230, 21)
		Me.cbContractors.TabIndex = 1
		'
		'btnAddNew
		'
		Me.btnAddNew.Location = New System.Drawing.Point(252, 29)
		Me.btnAddNew.Name = "btnAddNew"
		Me.btnAddNew.Size = New System.Drawing.Size(54, 23)
		Me.btnAddNew.TabIndex = 2
		Me.btnAddNew.Text = "Add"
		Me.btnAddNew.UseVisualStyleBackColor = True
		'
		'btnDelete
		'
		Me.btnDelete.Location = New System.Drawing.Point(312, 29)
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.Size = New System.Drawing.Size(54, 23)
		Me.btnDelete.TabIndex = 3
		Me.btnDelete.Text = "Delete"
		Me.btnDelete.UseVisualStyleBackColor = True
		'
		'tbDescription
		'
		Me.tbDescription.Location = New System.Drawing.Point(16, 97)
		Me.tbDescription.Multiline = True
		Me.tbDescription.Name = "tbDescription"
		Me.tbDescription.ReadOnly = True
		Me.tbDescription.Size = New System.Drawing.Size(230, 47)
		Me.tbDescription.TabIndex = 4
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(13, 81)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(60, 13)
		Me.Label2.TabIndex = 5
		Me.Label2.Text = "Description"
		'
		'btnEditDesc
		'
		Me.btnEditDesc.Location = New System.Drawing.Point(252, 96)
		Me.btnEditDesc.Name = "btnEditDesc"
		Me.btnEditDesc.Size = New System.Drawing.Size(54, 23)
		Me.btnEditDesc.TabIndex = 6
		Me.btnEditDesc.Text = "Edit"
		Me.btnEditDesc.UseVisualStyleBackColor = True
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(16, 147)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(43, 13)
		Me.Label3.TabIndex = 7
		Me.Label3.Text = "Locator"
		'
		'cbLocators
		'
		Me.cbLocators.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbLocators.FormattingEnabled = True
		Me.cbLocators.Location = New System.Drawing.Point(16, 163)
		Me.cbLocators.Name = "cbLocators"
		Me.cbLocators.Size = New System.Drawing.Size(230, 21)
		Me.cbLocators.TabIndex = 8
		'
		'btnSave
		'
		Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnSave.Location = New System.Drawing.Point(106, 201)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(161, 40)
		Me.btnSave.TabIndex = 9
		Me.btnSave.Text = "Exit"
		Me.btnSave.UseVisualStyleBackColor = True
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(13, 54)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(83, 13)
		Me.Label4.TabIndex = 11
		Me.Label4.Text = "Current Locator:"
		'
		'lblCurrentLocator
		'
		Me.lblCurrentLocator.AutoSize = True
		Me.lblCurrentLocator.Location = New System.Drawing.Point(103, 54)
		Me.lblCurrentLocator.Name = "lblCurrentLocator"
		Me.lblCurrentLocator.Size = New System.Drawing.Size(63, 13)
		Me.lblCurrentLocator.TabIndex = 12
		Me.lblCurrentLocator.Text = "Unassigned"
		'
		'btnAssignLocator
		'
		Me.btnAssignLocator.Location = New System.Drawing.Point(252, 161)
		Me.btnAssignLocator.Name = "btnAssignLocator"
		Me.btnAssignLocator.Size = New System.Drawing.Size(54, 23)
		Me.btnAssignLocator.TabIndex = 13
		Me.btnAssignLocator.Text = "Assign"
		Me.btnAssignLocator.UseVisualStyleBackColor = True
		'
		'btnCancelEdit
		'
		Me.btnCancelEdit.Location = New System.Drawing.Point(252, 121)
		Me.btnCancelEdit.Name = "btnCancelEdit"
		Me.btnCancelEdit.Size = New System.Drawing.Size(54, 23)
		Me.btnCancelEdit.TabIndex = 14
		Me.btnCancelEdit.Text = "Cancel"
		Me.btnCancelEdit.UseVisualStyleBackColor = True
		Me.btnCancelEdit.Visible = False
		'
		'frmPriorityDispatch
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(378, 253)
		Me.ControlBox = False
		Me.Controls.Add(Me.btnCancelEdit)
		Me.Controls.Add(Me.btnAssignLocator)
		Me.Controls.Add(Me.lblCurrentLocator)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.cbLocators)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.btnEditDesc)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.tbDescription)
		Me.Controls.Add(Me.btnDelete)
		Me.Controls.Add(Me.btnAddNew)
		Me.Controls.Add(Me.cbContractors)
		Me.Controls.Add(Me.Label1)
		Me.Name = "frmPriorityDispatch"
		Me.Text = "Priority Dispatch"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbContractors As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents tbDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnEditDesc As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbLocators As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentLocator As System.Windows.Forms.Label
    Friend WithEvents btnAssignLocator As System.Windows.Forms.Button
    Friend WithEvents btnCancelEdit As System.Windows.Forms.Button
End Class
