<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBillingRatesHourly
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBillingRatesHourly))
        Me.cmdAccept = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cbUtility = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCurrentUtility = New System.Windows.Forms.TextBox()
        Me.lblCompletions_CurrentUser = New System.Windows.Forms.Label()
        Me.dgvBillingRateGrid = New System.Windows.Forms.DataGridView()
        Me.UtilityID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RateType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvBillingRateGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAccept
        '
        Me.cmdAccept.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAccept.BackgroundImage = My.Resources.Resources.markAsProcessed
        Me.cmdAccept.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdAccept.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccept.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccept.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAccept.Location = New System.Drawing.Point(222, 19)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAccept.Size = New System.Drawing.Size(42, 42)
        Me.cmdAccept.TabIndex = 7
        Me.cmdAccept.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.BackgroundImage = My.Resources.Resources._exit
        Me.cmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdExit.Location = New System.Drawing.Point(885, 19)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(42, 42)
        Me.cmdExit.TabIndex = 6
        Me.cmdExit.Text = " "
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cbUtility
        '
        Me.cbUtility.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbUtility.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbUtility.FormattingEnabled = True
        Me.cbUtility.Location = New System.Drawing.Point(15, 30)
        Me.cbUtility.Name = "cbUtility"
        Me.cbUtility.Size = New System.Drawing.Size(201, 21)
        Me.cbUtility.TabIndex = 263
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(144, 18)
        Me.Label2.TabIndex = 264
        Me.Label2.Text = "Selected Utility"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCurrentUtility
        '
        Me.txtCurrentUtility.BackColor = System.Drawing.Color.White
        Me.txtCurrentUtility.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCurrentUtility.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentUtility.ForeColor = System.Drawing.Color.Black
        Me.txtCurrentUtility.Location = New System.Drawing.Point(292, 29)
        Me.txtCurrentUtility.Name = "txtCurrentUtility"
        Me.txtCurrentUtility.ReadOnly = True
        Me.txtCurrentUtility.Size = New System.Drawing.Size(235, 22)
        Me.txtCurrentUtility.TabIndex = 267
        '
        'lblCompletions_CurrentUser
        '
        Me.lblCompletions_CurrentUser.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_CurrentUser.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblCompletions_CurrentUser.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_CurrentUser.Location = New System.Drawing.Point(289, 12)
        Me.lblCompletions_CurrentUser.Name = "lblCompletions_CurrentUser"
        Me.lblCompletions_CurrentUser.Size = New System.Drawing.Size(128, 16)
        Me.lblCompletions_CurrentUser.TabIndex = 266
        Me.lblCompletions_CurrentUser.Text = "Current Utility"
        '
        'dgvBillingRateGrid
        '
        Me.dgvBillingRateGrid.AllowUserToAddRows = False
        Me.dgvBillingRateGrid.AllowUserToDeleteRows = False
        Me.dgvBillingRateGrid.AllowUserToOrderColumns = True
        Me.dgvBillingRateGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvBillingRateGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvBillingRateGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvBillingRateGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvBillingRateGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBillingRateGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UtilityID, Me.RateType, Me.Rate})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvBillingRateGrid.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvBillingRateGrid.EnableHeadersVisualStyles = False
        Me.dgvBillingRateGrid.Location = New System.Drawing.Point(6, 67)
        Me.dgvBillingRateGrid.Name = "dgvBillingRateGrid"
        Me.dgvBillingRateGrid.RowHeadersVisible = False
        Me.dgvBillingRateGrid.RowTemplate.Height = 19
        Me.dgvBillingRateGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBillingRateGrid.ShowCellToolTips = False
        Me.dgvBillingRateGrid.Size = New System.Drawing.Size(927, 137)
        Me.dgvBillingRateGrid.TabIndex = 287
        '
        'UtilityID
        '
        Me.UtilityID.HeaderText = "UtilityID"
        Me.UtilityID.Name = "UtilityID"
        Me.UtilityID.ReadOnly = True
        Me.UtilityID.Visible = False
        '
        'RateType
        '
        Me.RateType.HeaderText = "RateType"
        Me.RateType.Name = "RateType"
        Me.RateType.ReadOnly = True
        '
        'Rate
        '
        Me.Rate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Rate.HeaderText = "Rate"
        Me.Rate.Name = "Rate"
        '
        'frmBillingRatesHourly
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 216)
        Me.Controls.Add(Me.txtCurrentUtility)
        Me.Controls.Add(Me.lblCompletions_CurrentUser)
        Me.Controls.Add(Me.cbUtility)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.dgvBillingRateGrid)
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBillingRatesHourly"
        Me.Text = "Billing Rate Manager"
        CType(Me.dgvBillingRateGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdAccept As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cbUtility As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCurrentUtility As System.Windows.Forms.TextBox
    Friend WithEvents lblCompletions_CurrentUser As System.Windows.Forms.Label
    Friend WithEvents dgvBillingRateGrid As System.Windows.Forms.DataGridView
    Friend WithEvents UtilityID As DataGridViewTextBoxColumn
    Friend WithEvents RateType As DataGridViewTextBoxColumn
    Friend WithEvents Rate As DataGridViewTextBoxColumn
End Class
