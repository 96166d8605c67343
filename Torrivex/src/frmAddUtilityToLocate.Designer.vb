Partial Class frmAddUtilityToLocate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents imgDiv As System.Windows.Forms.PictureBox
    Public WithEvents lblAddUtilityToLocate As System.Windows.Forms.Label
    Public WithEvents cmdNavBar As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Friend WithEvents lblAddUtilityToLocate_Add As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddUtilityToLocate))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAddUtility = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblAddUtilityToLocate = New System.Windows.Forms.Label
        Me.lblAddUtilityToLocate_Add = New System.Windows.Forms.Label
        Me.cboCustomer = New System.Windows.Forms.ListBox
        Me.imgDiv = New System.Windows.Forms.PictureBox
        Me.cmdNavBar = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        CType(Me.imgDiv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdNavBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAddUtility
        '
        Me.cmdAddUtility.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddUtility.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdAddUtility.ForeColor = System.Drawing.Color.Black
        Me.cmdAddUtility.Image = CType(resources.GetObject("cmdAddUtility.Image"), System.Drawing.Image)
        Me.cmdAddUtility.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAddUtility.Location = New System.Drawing.Point(532, 90)
        Me.cmdAddUtility.Name = "cmdAddUtility"
        Me.cmdAddUtility.Size = New System.Drawing.Size(42, 42)
        Me.cmdAddUtility.TabIndex = 263
        Me.ToolTip1.SetToolTip(Me.cmdAddUtility, "Add Utility")
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCancel.ForeColor = System.Drawing.Color.Black
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCancel.Location = New System.Drawing.Point(532, 138)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(42, 42)
        Me.cmdCancel.TabIndex = 264
        Me.cmdCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel")
        '
        'lblAddUtilityToLocate
        '
        Me.lblAddUtilityToLocate.BackColor = System.Drawing.Color.Transparent
        Me.lblAddUtilityToLocate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAddUtilityToLocate.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblAddUtilityToLocate.ForeColor = System.Drawing.Color.Black
        Me.lblAddUtilityToLocate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAddUtilityToLocate.Location = New System.Drawing.Point(3, 12)
        Me.lblAddUtilityToLocate.Name = "lblAddUtilityToLocate"
        Me.lblAddUtilityToLocate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAddUtilityToLocate.Size = New System.Drawing.Size(347, 25)
        Me.lblAddUtilityToLocate.TabIndex = 3
        Me.lblAddUtilityToLocate.Text = "Add Utility To Locate"
        Me.lblAddUtilityToLocate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAddUtilityToLocate_Add
        '
        Me.lblAddUtilityToLocate_Add.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAddUtilityToLocate_Add.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblAddUtilityToLocate_Add.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAddUtilityToLocate_Add.Location = New System.Drawing.Point(24, 66)
        Me.lblAddUtilityToLocate_Add.Name = "lblAddUtilityToLocate_Add"
        Me.lblAddUtilityToLocate_Add.Size = New System.Drawing.Size(186, 23)
        Me.lblAddUtilityToLocate_Add.TabIndex = 9
        Me.lblAddUtilityToLocate_Add.Text = "Select A Utilty to Add:"
        Me.lblAddUtilityToLocate_Add.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cboCustomer
        '
        Me.cboCustomer.ItemHeight = 14
        Me.cboCustomer.Location = New System.Drawing.Point(24, 90)
        Me.cboCustomer.Name = "cboCustomer"
        Me.cboCustomer.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.cboCustomer.Size = New System.Drawing.Size(502, 284)
        Me.cboCustomer.TabIndex = 10
        '
        'imgDiv
        '
        Me.imgDiv.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgDiv.Image = CType(resources.GetObject("imgDiv.Image"), System.Drawing.Image)
        Me.imgDiv.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgDiv.Location = New System.Drawing.Point(-6, 52)
        Me.imgDiv.Name = "imgDiv"
        Me.imgDiv.Size = New System.Drawing.Size(644, 6)
        Me.imgDiv.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgDiv.TabIndex = 8
        Me.imgDiv.TabStop = False
        '
        'frmAddUtilityToLocate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(583, 391)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAddUtility)
        Me.Controls.Add(Me.cboCustomer)
        Me.Controls.Add(Me.lblAddUtilityToLocate_Add)
        Me.Controls.Add(Me.imgDiv)
        Me.Controls.Add(Me.lblAddUtilityToLocate)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddUtilityToLocate"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "UtiLocate Module - Completion Detail Entry"
        CType(Me.imgDiv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdNavBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdAddUtility As System.Windows.Forms.Button
    Friend WithEvents cboCustomer As System.Windows.Forms.ListBox
End Class
