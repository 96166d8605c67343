<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPasswordManager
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

    Public WithEvents imgLogo As System.Windows.Forms.PictureBox
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents lblUMSUserManager As System.Windows.Forms.Label
    Public WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Public WithEvents lblUMSUserManager_LastName As System.Windows.Forms.Label
    Public WithEvents lblUMSUserManager_FirstName As System.Windows.Forms.Label
    Public WithEvents lblUMSUserManager_Category As System.Windows.Forms.Label
    Public WithEvents lblUMSUserManager_userID As System.Windows.Forms.Label
    Public WithEvents lblUMSUserManager_password As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Public WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents FirstName As System.Windows.Forms.TextBox
    Public WithEvents UserID As System.Windows.Forms.TextBox
    Public WithEvents LastName As System.Windows.Forms.TextBox
    Public WithEvents Password As System.Windows.Forms.TextBox
    Friend WithEvents UserCategoryID As System.Windows.Forms.ComboBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents Password2 As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PasswordVisible As System.Windows.Forms.Button
    Friend WithEvents Password2Visible As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPasswordManager))
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblUMSUserManager = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.FirstName = New System.Windows.Forms.TextBox()
        Me.UserID = New System.Windows.Forms.TextBox()
        Me.LastName = New System.Windows.Forms.TextBox()
        Me.lblUMSUserManager_LastName = New System.Windows.Forms.Label()
        Me.lblUMSUserManager_FirstName = New System.Windows.Forms.Label()
        Me.lblUMSUserManager_Category = New System.Windows.Forms.Label()
        Me.lblUMSUserManager_userID = New System.Windows.Forms.Label()
        Me.Password = New System.Windows.Forms.TextBox()
        Me.lblUMSUserManager_password = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Password2Visible = New System.Windows.Forms.Button()
        Me.PasswordVisible = New System.Windows.Forms.Button()
        Me.Password2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UserCategoryID = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.imgLogo = New System.Windows.Forms.PictureBox()
        Me.Frame1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Gainsboro
        Me.Frame1.Controls.Add(Me.PictureBox1)
        Me.Frame1.Controls.Add(Me.lblUMSUserManager)
        Me.Frame1.Controls.Add(Me.PictureBox3)
        Me.Frame1.Controls.Add(Me.PictureBox2)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Name = "Frame1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'lblUMSUserManager
        '
        Me.lblUMSUserManager.BackColor = System.Drawing.Color.Transparent
        Me.lblUMSUserManager.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUMSUserManager.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.lblUMSUserManager, "lblUMSUserManager")
        Me.lblUMSUserManager.ForeColor = System.Drawing.Color.Black
        Me.lblUMSUserManager.Name = "lblUMSUserManager"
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
        Me.PictureBox2.Image = My.Resources.U2Logo
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'FirstName
        '
        Me.FirstName.AcceptsReturn = True
        Me.FirstName.BackColor = System.Drawing.SystemColors.Window
        Me.FirstName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FirstName.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.FirstName, "FirstName")
        Me.FirstName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstName.Name = "FirstName"
        '
        'UserID
        '
        Me.UserID.AcceptsReturn = True
        Me.UserID.BackColor = System.Drawing.SystemColors.Window
        Me.UserID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UserID.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.UserID, "UserID")
        Me.UserID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.UserID.Name = "UserID"
        Me.UserID.ReadOnly = True
        '
        'LastName
        '
        Me.LastName.AcceptsReturn = True
        Me.LastName.BackColor = System.Drawing.SystemColors.Window
        Me.LastName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LastName.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.LastName, "LastName")
        Me.LastName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LastName.Name = "LastName"
        '
        'lblUMSUserManager_LastName
        '
        Me.lblUMSUserManager_LastName.BackColor = System.Drawing.Color.Transparent
        Me.lblUMSUserManager_LastName.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblUMSUserManager_LastName, "lblUMSUserManager_LastName")
        Me.lblUMSUserManager_LastName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUMSUserManager_LastName.Name = "lblUMSUserManager_LastName"
        '
        'lblUMSUserManager_FirstName
        '
        Me.lblUMSUserManager_FirstName.BackColor = System.Drawing.Color.Transparent
        Me.lblUMSUserManager_FirstName.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblUMSUserManager_FirstName, "lblUMSUserManager_FirstName")
        Me.lblUMSUserManager_FirstName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUMSUserManager_FirstName.Name = "lblUMSUserManager_FirstName"
        '
        'lblUMSUserManager_Category
        '
        Me.lblUMSUserManager_Category.BackColor = System.Drawing.Color.Transparent
        Me.lblUMSUserManager_Category.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblUMSUserManager_Category, "lblUMSUserManager_Category")
        Me.lblUMSUserManager_Category.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUMSUserManager_Category.Name = "lblUMSUserManager_Category"
        '
        'lblUMSUserManager_userID
        '
        Me.lblUMSUserManager_userID.BackColor = System.Drawing.Color.Transparent
        Me.lblUMSUserManager_userID.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblUMSUserManager_userID, "lblUMSUserManager_userID")
        Me.lblUMSUserManager_userID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUMSUserManager_userID.Name = "lblUMSUserManager_userID"
        '
        'Password
        '
        Me.Password.AcceptsReturn = True
        Me.Password.BackColor = System.Drawing.SystemColors.Window
        Me.Password.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Password.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Password, "Password")
        Me.Password.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Password.Name = "Password"
        Me.Password.UseSystemPasswordChar = True
        '
        'lblUMSUserManager_password
        '
        Me.lblUMSUserManager_password.BackColor = System.Drawing.Color.Transparent
        Me.lblUMSUserManager_password.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblUMSUserManager_password, "lblUMSUserManager_password")
        Me.lblUMSUserManager_password.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUMSUserManager_password.Name = "lblUMSUserManager_password"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Password2Visible)
        Me.Panel1.Controls.Add(Me.PasswordVisible)
        Me.Panel1.Controls.Add(Me.Password2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.UserCategoryID)
        Me.Panel1.Controls.Add(Me.Password)
        Me.Panel1.Controls.Add(Me.lblUMSUserManager_password)
        Me.Panel1.Controls.Add(Me.UserID)
        Me.Panel1.Controls.Add(Me.FirstName)
        Me.Panel1.Controls.Add(Me.LastName)
        Me.Panel1.Controls.Add(Me.lblUMSUserManager_LastName)
        Me.Panel1.Controls.Add(Me.lblUMSUserManager_FirstName)
        Me.Panel1.Controls.Add(Me.lblUMSUserManager_Category)
        Me.Panel1.Controls.Add(Me.lblUMSUserManager_userID)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Password2Visible
        '
        Me.Password2Visible.Image = My.Resources.eye
        resources.ApplyResources(Me.Password2Visible, "Password2Visible")
        Me.Password2Visible.Name = "Password2Visible"
        Me.Password2Visible.UseVisualStyleBackColor = True
        '
        'PasswordVisible
        '
        Me.PasswordVisible.Image = My.Resources.eye
        resources.ApplyResources(Me.PasswordVisible, "PasswordVisible")
        Me.PasswordVisible.Name = "PasswordVisible"
        Me.PasswordVisible.UseVisualStyleBackColor = True
        '
        'Password2
        '
        Me.Password2.AcceptsReturn = True
        Me.Password2.BackColor = System.Drawing.SystemColors.Window
        Me.Password2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Password2.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Password2, "Password2")
        Me.Password2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Password2.Name = "Password2"
        Me.Password2.UseSystemPasswordChar = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'UserCategoryID
        '
        Me.UserCategoryID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.UserCategoryID, "UserCategoryID")
        Me.UserCategoryID.Items.AddRange(New Object() {resources.GetString("UserCategoryID.Items"), resources.GetString("UserCategoryID.Items1"), resources.GetString("UserCategoryID.Items2"), resources.GetString("UserCategoryID.Items3"), resources.GetString("UserCategoryID.Items4")})
        Me.UserCategoryID.Name = "UserCategoryID"
        Me.UserCategoryID.Sorted = True
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = My.Resources.cancel
        Me.cmdCancel.Name = "cmdCancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, resources.GetString("cmdCancel.ToolTip"))
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Image = My.Resources.save
        Me.cmdSave.Name = "cmdSave"
        Me.ToolTip1.SetToolTip(Me.cmdSave, resources.GetString("cmdSave.ToolTip"))
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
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
        'frmPasswordManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.imgLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmPasswordManager"
        Me.Frame1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
