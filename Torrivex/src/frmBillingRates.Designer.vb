<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBillingRates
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBillingRates))
        Me.cmdAccept = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cbUtility = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCurrentUtility = New System.Windows.Forms.TextBox()
        Me.lblCompletions_CurrentUser = New System.Windows.Forms.Label()
        Me.dgvBillingRateGrid = New System.Windows.Forms.DataGridView()
        Me.UtilityID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RateType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OneRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TwoRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ThreeRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FourRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FiveRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SixRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OneOtherRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CurbStopORBox = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProjectOneRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProjectTwoRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProjectThreeRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProjectFourRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProjectFiveRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProjectSixRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvBillingRateGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAccept
        '
        Me.cmdAccept.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAccept.BackgroundImage = Global.Torrivex.My.Resources.Resources.markAsProcessed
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
        Me.cmdExit.BackgroundImage = Global.Torrivex.My.Resources.Resources._exit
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
        Me.txtCurrentUtility.Size = New System.Drawing.Size(469, 22)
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
        Me.dgvBillingRateGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvBillingRateGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvBillingRateGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBillingRateGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UtilityID, Me.RateType, Me.OneRate, Me.TwoRate, Me.ThreeRate, Me.FourRate, Me.FiveRate, Me.SixRate, Me.OneOtherRate, Me.CurbStopORBox, Me.ProjectOneRate, Me.ProjectTwoRate, Me.ProjectThreeRate, Me.ProjectFourRate, Me.ProjectFiveRate, Me.ProjectSixRate})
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
        Me.dgvBillingRateGrid.TabIndex = 288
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
        'OneRate
        '
        Me.OneRate.HeaderText = "1 Rate"
        Me.OneRate.Name = "OneRate"
        '
        'TwoRate
        '
        Me.TwoRate.HeaderText = "2 Rate"
        Me.TwoRate.Name = "TwoRate"
        '
        'ThreeRate
        '
        Me.ThreeRate.HeaderText = "3 Rate"
        Me.ThreeRate.Name = "ThreeRate"
        '
        'FourRate
        '
        Me.FourRate.HeaderText = "4 Rate"
        Me.FourRate.Name = "FourRate"
        '
        'FiveRate
        '
        Me.FiveRate.HeaderText = "5 Rate"
        Me.FiveRate.Name = "FiveRate"
        '
        'SixRate
        '
        Me.SixRate.HeaderText = "6+ Rate"
        Me.SixRate.Name = "SixRate"
        '
        'OneOtherRate
        '
        Me.OneOtherRate.HeaderText = "Clear Rate"
        Me.OneOtherRate.Name = "OneOtherRate"
        '
        'CurbStopORBox
        '
        Me.CurbStopORBox.HeaderText = "CurbStopORBox"
        Me.CurbStopORBox.Name = "CurbStopORBox"
        '
        'ProjectOneRate
        '
        Me.ProjectOneRate.HeaderText = "Project 1"
        Me.ProjectOneRate.Name = "ProjectOneRate"
        '
        'ProjectTwoRate
        '
        Me.ProjectTwoRate.HeaderText = "Project 2"
        Me.ProjectTwoRate.Name = "ProjectTwoRate"
        '
        'ProjectThreeRate
        '
        Me.ProjectThreeRate.HeaderText = "Project 3"
        Me.ProjectThreeRate.Name = "ProjectThreeRate"
        '
        'ProjectFourRate
        '
        Me.ProjectFourRate.HeaderText = "Project 4"
        Me.ProjectFourRate.Name = "ProjectFourRate"
        '
        'ProjectFiveRate
        '
        Me.ProjectFiveRate.HeaderText = "Project 5"
        Me.ProjectFiveRate.Name = "ProjectFiveRate"
        '
        'ProjectSixRate
        '
        Me.ProjectSixRate.HeaderText = "Project 6+"
        Me.ProjectSixRate.Name = "ProjectSixRate"
        '
        'frmBillingRates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 216)
        Me.Controls.Add(Me.dgvBillingRateGrid)
        Me.Controls.Add(Me.txtCurrentUtility)
        Me.Controls.Add(Me.lblCompletions_CurrentUser)
        Me.Controls.Add(Me.cbUtility)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.cmdExit)
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBillingRates"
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
    Friend WithEvents UtilityID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RateType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OneRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TwoRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ThreeRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FourRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FiveRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SixRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OneOtherRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CurbStopORBox As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProjectOneRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProjectTwoRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProjectThreeRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProjectFourRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProjectFiveRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProjectSixRate As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
