<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoDispatchNNX
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoDispatchNNX))
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.btnPriorityDispatch = New System.Windows.Forms.Button()
        Me.lblAutoDispatchNNX = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblAutoDispatch = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAddNewNNX = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.imgLogo = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.cbArea = New System.Windows.Forms.ComboBox()
        Me.cbLocator = New System.Windows.Forms.ComboBox()
        Me.lbNNX = New System.Windows.Forms.ListBox()
        Me.lbNNX2 = New System.Windows.Forms.ListBox()
        Me.lblArea = New System.Windows.Forms.Label()
        Me.lblLocator = New System.Windows.Forms.Label()
        Me.btnAddToAssigned = New System.Windows.Forms.Button()
        Me.btnRemoveFromAssigned = New System.Windows.Forms.Button()
        Me.btnSaveAndExit = New System.Windows.Forms.Button()
        Me.tbAddNewArea = New System.Windows.Forms.TextBox()
        Me.btnAddNewArea = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblAddNewAreaShort = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbLocator2 = New System.Windows.Forms.ComboBox()
        Me.cbArea2 = New System.Windows.Forms.ComboBox()
        Me.tbAddNewNNX = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbManager2 = New System.Windows.Forms.ComboBox()
        Me.lblManager = New System.Windows.Forms.Label()
        Me.cbManager = New System.Windows.Forms.ComboBox()
        Me.tbSearchNNX = New System.Windows.Forms.TextBox()
        Me.lblSearchNNX = New System.Windows.Forms.Label()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnSaveEdit = New System.Windows.Forms.Button()
        Me.tbUGThrPartyEmail = New System.Windows.Forms.TextBox()
        Me.tbUGThrPartyEmail2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnSave3rdPartyEmail = New System.Windows.Forms.Button()
        Me.btnEdit3rdPartyEmail = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.BackColor = System.Drawing.Color.Gainsboro
        Me.Frame1.Controls.Add(Me.btnPriorityDispatch)
        Me.Frame1.Controls.Add(Me.lblAutoDispatchNNX)
        Me.Frame1.Controls.Add(Me.PictureBox1)
        Me.Frame1.Controls.Add(Me.lblAutoDispatch)
        Me.Frame1.Controls.Add(Me.PictureBox3)
        Me.Frame1.Controls.Add(Me.PictureBox2)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Name = "Frame1"
        '
        'btnPriorityDispatch
        '
        resources.ApplyResources(Me.btnPriorityDispatch, "btnPriorityDispatch")
        Me.btnPriorityDispatch.Name = "btnPriorityDispatch"
        Me.btnPriorityDispatch.UseVisualStyleBackColor = True
        '
        'lblAutoDispatchNNX
        '
        resources.ApplyResources(Me.lblAutoDispatchNNX, "lblAutoDispatchNNX")
        Me.lblAutoDispatchNNX.BackColor = System.Drawing.Color.Transparent
        Me.lblAutoDispatchNNX.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAutoDispatchNNX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblAutoDispatchNNX.ForeColor = System.Drawing.Color.Black
        Me.lblAutoDispatchNNX.Name = "lblAutoDispatchNNX"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'lblAutoDispatch
        '
        resources.ApplyResources(Me.lblAutoDispatch, "lblAutoDispatch")
        Me.lblAutoDispatch.BackColor = System.Drawing.Color.Transparent
        Me.lblAutoDispatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAutoDispatch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblAutoDispatch.ForeColor = System.Drawing.Color.Black
        Me.lblAutoDispatch.Name = "lblAutoDispatch"
        '
        'PictureBox3
        '
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox2.Image = My.Resources.Resources.U2Logo
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'btnAddNewNNX
        '
        resources.ApplyResources(Me.btnAddNewNNX, "btnAddNewNNX")
        Me.btnAddNewNNX.Name = "btnAddNewNNX"
        Me.ToolTip1.SetToolTip(Me.btnAddNewNNX, resources.GetString("btnAddNewNNX.ToolTip"))
        Me.btnAddNewNNX.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        resources.ApplyResources(Me.btnSearch, "btnSearch")
        Me.btnSearch.Name = "btnSearch"
        Me.ToolTip1.SetToolTip(Me.btnSearch, resources.GetString("btnSearch.ToolTip"))
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        '
        'imgLogo
        '
        Me.imgLogo.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgLogo, "imgLogo")
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.TabStop = False
        '
        'PictureBox5
        '
        resources.ApplyResources(Me.PictureBox5, "PictureBox5")
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.TabStop = False
        '
        'cbArea
        '
        Me.cbArea.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbArea.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbArea.FormattingEnabled = True
        resources.ApplyResources(Me.cbArea, "cbArea")
        Me.cbArea.Name = "cbArea"
        '
        'cbLocator
        '
        Me.cbLocator.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbLocator.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLocator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLocator.FormattingEnabled = True
        resources.ApplyResources(Me.cbLocator, "cbLocator")
        Me.cbLocator.Name = "cbLocator"
        '
        'lbNNX
        '
        resources.ApplyResources(Me.lbNNX, "lbNNX")
        Me.lbNNX.FormattingEnabled = True
        Me.lbNNX.Name = "lbNNX"
        Me.lbNNX.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'lbNNX2
        '
        resources.ApplyResources(Me.lbNNX2, "lbNNX2")
        Me.lbNNX2.FormattingEnabled = True
        Me.lbNNX2.Name = "lbNNX2"
        Me.lbNNX2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'lblArea
        '
        resources.ApplyResources(Me.lblArea, "lblArea")
        Me.lblArea.Name = "lblArea"
        '
        'lblLocator
        '
        resources.ApplyResources(Me.lblLocator, "lblLocator")
        Me.lblLocator.Name = "lblLocator"
        '
        'btnAddToAssigned
        '
        resources.ApplyResources(Me.btnAddToAssigned, "btnAddToAssigned")
        Me.btnAddToAssigned.Name = "btnAddToAssigned"
        Me.btnAddToAssigned.UseVisualStyleBackColor = True
        '
        'btnRemoveFromAssigned
        '
        resources.ApplyResources(Me.btnRemoveFromAssigned, "btnRemoveFromAssigned")
        Me.btnRemoveFromAssigned.Name = "btnRemoveFromAssigned"
        Me.btnRemoveFromAssigned.UseVisualStyleBackColor = True
        '
        'btnSaveAndExit
        '
        resources.ApplyResources(Me.btnSaveAndExit, "btnSaveAndExit")
        Me.btnSaveAndExit.Name = "btnSaveAndExit"
        Me.btnSaveAndExit.UseVisualStyleBackColor = True
        '
        'tbAddNewArea
        '
        resources.ApplyResources(Me.tbAddNewArea, "tbAddNewArea")
        Me.tbAddNewArea.Name = "tbAddNewArea"
        '
        'btnAddNewArea
        '
        resources.ApplyResources(Me.btnAddNewArea, "btnAddNewArea")
        Me.btnAddNewArea.Name = "btnAddNewArea"
        Me.btnAddNewArea.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lblAddNewAreaShort
        '
        resources.ApplyResources(Me.lblAddNewAreaShort, "lblAddNewAreaShort")
        Me.lblAddNewAreaShort.Name = "lblAddNewAreaShort"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'cbLocator2
        '
        resources.ApplyResources(Me.cbLocator2, "cbLocator2")
        Me.cbLocator2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbLocator2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLocator2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLocator2.FormattingEnabled = True
        Me.cbLocator2.Name = "cbLocator2"
        '
        'cbArea2
        '
        resources.ApplyResources(Me.cbArea2, "cbArea2")
        Me.cbArea2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbArea2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbArea2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbArea2.FormattingEnabled = True
        Me.cbArea2.Name = "cbArea2"
        '
        'tbAddNewNNX
        '
        resources.ApplyResources(Me.tbAddNewNNX, "tbAddNewNNX")
        Me.tbAddNewNNX.Name = "tbAddNewNNX"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'cbManager2
        '
        resources.ApplyResources(Me.cbManager2, "cbManager2")
        Me.cbManager2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbManager2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbManager2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbManager2.FormattingEnabled = True
        Me.cbManager2.Name = "cbManager2"
        '
        'lblManager
        '
        resources.ApplyResources(Me.lblManager, "lblManager")
        Me.lblManager.Name = "lblManager"
        '
        'cbManager
        '
        Me.cbManager.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbManager.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbManager.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbManager.FormattingEnabled = True
        resources.ApplyResources(Me.cbManager, "cbManager")
        Me.cbManager.Name = "cbManager"
        '
        'tbSearchNNX
        '
        resources.ApplyResources(Me.tbSearchNNX, "tbSearchNNX")
        Me.tbSearchNNX.Name = "tbSearchNNX"
        '
        'lblSearchNNX
        '
        resources.ApplyResources(Me.lblSearchNNX, "lblSearchNNX")
        Me.lblSearchNNX.Name = "lblSearchNNX"
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnSaveEdit
        '
        resources.ApplyResources(Me.btnSaveEdit, "btnSaveEdit")
        Me.btnSaveEdit.Name = "btnSaveEdit"
        Me.btnSaveEdit.UseVisualStyleBackColor = True
        '
        'tbUGThrPartyEmail
        '
        resources.ApplyResources(Me.tbUGThrPartyEmail, "tbUGThrPartyEmail")
        Me.tbUGThrPartyEmail.Name = "tbUGThrPartyEmail"
        '
        'tbUGThrPartyEmail2
        '
        resources.ApplyResources(Me.tbUGThrPartyEmail2, "tbUGThrPartyEmail2")
        Me.tbUGThrPartyEmail2.Name = "tbUGThrPartyEmail2"
        Me.tbUGThrPartyEmail2.ReadOnly = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'btnSave3rdPartyEmail
        '
        resources.ApplyResources(Me.btnSave3rdPartyEmail, "btnSave3rdPartyEmail")
        Me.btnSave3rdPartyEmail.Name = "btnSave3rdPartyEmail"
        Me.btnSave3rdPartyEmail.UseVisualStyleBackColor = True
        '
        'btnEdit3rdPartyEmail
        '
        resources.ApplyResources(Me.btnEdit3rdPartyEmail, "btnEdit3rdPartyEmail")
        Me.btnEdit3rdPartyEmail.Name = "btnEdit3rdPartyEmail"
        Me.btnEdit3rdPartyEmail.UseVisualStyleBackColor = True
        '
        'frmAutoDispatchNNX
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.btnEdit3rdPartyEmail)
        Me.Controls.Add(Me.btnSave3rdPartyEmail)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tbUGThrPartyEmail2)
        Me.Controls.Add(Me.tbUGThrPartyEmail)
        Me.Controls.Add(Me.btnSaveEdit)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.lblSearchNNX)
        Me.Controls.Add(Me.tbSearchNNX)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.lblManager)
        Me.Controls.Add(Me.cbManager)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbManager2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbAddNewNNX)
        Me.Controls.Add(Me.btnAddNewNNX)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbLocator2)
        Me.Controls.Add(Me.cbArea2)
        Me.Controls.Add(Me.lblAddNewAreaShort)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbAddNewArea)
        Me.Controls.Add(Me.btnAddNewArea)
        Me.Controls.Add(Me.btnSaveAndExit)
        Me.Controls.Add(Me.btnRemoveFromAssigned)
        Me.Controls.Add(Me.btnAddToAssigned)
        Me.Controls.Add(Me.lblLocator)
        Me.Controls.Add(Me.lblArea)
        Me.Controls.Add(Me.lbNNX2)
        Me.Controls.Add(Me.lbNNX)
        Me.Controls.Add(Me.cbLocator)
        Me.Controls.Add(Me.cbArea)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.imgLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmAutoDispatchNNX"
        Me.Frame1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents imgLogo As System.Windows.Forms.PictureBox
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents lblAutoDispatch As System.Windows.Forms.Label
    Public WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Public WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Public WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Public WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents cbArea As System.Windows.Forms.ComboBox
    Friend WithEvents cbLocator As System.Windows.Forms.ComboBox
    Friend WithEvents lbNNX As System.Windows.Forms.ListBox
    Friend WithEvents lbNNX2 As System.Windows.Forms.ListBox
    Friend WithEvents lblArea As System.Windows.Forms.Label
    Friend WithEvents lblLocator As System.Windows.Forms.Label
    Friend WithEvents btnAddToAssigned As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFromAssigned As System.Windows.Forms.Button
    Friend WithEvents btnSaveAndExit As System.Windows.Forms.Button
    Public WithEvents lblAutoDispatchNNX As System.Windows.Forms.Label
    Friend WithEvents tbAddNewArea As System.Windows.Forms.TextBox
    Friend WithEvents btnAddNewArea As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblAddNewAreaShort As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbLocator2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbArea2 As System.Windows.Forms.ComboBox
    Friend WithEvents tbAddNewNNX As System.Windows.Forms.TextBox
    Friend WithEvents btnAddNewNNX As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnPriorityDispatch As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbManager2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblManager As System.Windows.Forms.Label
    Friend WithEvents cbManager As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents tbSearchNNX As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchNNX As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnSaveEdit As System.Windows.Forms.Button
    Friend WithEvents tbUGThrPartyEmail As System.Windows.Forms.TextBox
    Friend WithEvents tbUGThrPartyEmail2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnSave3rdPartyEmail As System.Windows.Forms.Button
    Friend WithEvents btnEdit3rdPartyEmail As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
