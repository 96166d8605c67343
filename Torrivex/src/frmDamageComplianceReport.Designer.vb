<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDamageComplianceReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDamageComplianceReport))
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpCreateAuxiliaryDrawings = New System.Windows.Forms.TabPage()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnGenerateReport = New System.Windows.Forms.Button()
        Me.dgvReportDetails = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Utility = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LacUnits = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Damages = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DamagesPer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpDisplayAuxiliaryDrawings = New System.Windows.Forms.TabPage()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.threadCalculateGas = New System.ComponentModel.BackgroundWorker()
        Me.threadGetLACUnits = New System.ComponentModel.BackgroundWorker()
        Me.btnStartReport = New System.Windows.Forms.Button()
        Me.calStartDate = New ComponentGo.Calendars.Calendar()
        Me.calEndDate = New ComponentGo.Calendars.Calendar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.tpCreateAuxiliaryDrawings.SuspendLayout()
        CType(Me.dgvReportDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpDisplayAuxiliaryDrawings.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdExit.ForeColor = System.Drawing.Color.Black
        Me.cmdExit.Image = My.Resources.Resources._exit
        Me.cmdExit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdExit.Location = New System.Drawing.Point(794, 12)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(42, 42)
        Me.cmdExit.TabIndex = 218
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpCreateAuxiliaryDrawings)
        Me.TabControl1.Controls.Add(Me.tpDisplayAuxiliaryDrawings)
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.TabControl1.Location = New System.Drawing.Point(12, 194)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(858, 492)
        Me.TabControl1.TabIndex = 220
        '
        'tpCreateAuxiliaryDrawings
        '
        Me.tpCreateAuxiliaryDrawings.BackColor = System.Drawing.Color.Transparent
        Me.tpCreateAuxiliaryDrawings.Controls.Add(Me.ProgressBar1)
        Me.tpCreateAuxiliaryDrawings.Controls.Add(Me.btnGenerateReport)
        Me.tpCreateAuxiliaryDrawings.Controls.Add(Me.dgvReportDetails)
        Me.tpCreateAuxiliaryDrawings.Location = New System.Drawing.Point(4, 22)
        Me.tpCreateAuxiliaryDrawings.Name = "tpCreateAuxiliaryDrawings"
        Me.tpCreateAuxiliaryDrawings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCreateAuxiliaryDrawings.Size = New System.Drawing.Size(850, 466)
        Me.tpCreateAuxiliaryDrawings.TabIndex = 0
        Me.tpCreateAuxiliaryDrawings.Text = "Data Input"
        Me.tpCreateAuxiliaryDrawings.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(288, 437)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(352, 23)
        Me.ProgressBar1.TabIndex = 215
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnGenerateReport.Location = New System.Drawing.Point(168, 437)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(107, 23)
        Me.btnGenerateReport.TabIndex = 214
        Me.btnGenerateReport.Text = "Get Report"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'dgvReportDetails
        '
        Me.dgvReportDetails.AllowUserToAddRows = False
        Me.dgvReportDetails.AllowUserToDeleteRows = False
        Me.dgvReportDetails.AllowUserToResizeColumns = False
        Me.dgvReportDetails.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvReportDetails.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvReportDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvReportDetails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvReportDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvReportDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Utility, Me.LacUnits, Me.Damages, Me.DamagesPer})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvReportDetails.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvReportDetails.EnableHeadersVisualStyles = False
        Me.dgvReportDetails.Location = New System.Drawing.Point(6, 6)
        Me.dgvReportDetails.Name = "dgvReportDetails"
        Me.dgvReportDetails.RowHeadersVisible = False
        Me.dgvReportDetails.RowTemplate.Height = 19
        Me.dgvReportDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvReportDetails.ShowCellToolTips = False
        Me.dgvReportDetails.Size = New System.Drawing.Size(838, 425)
        Me.dgvReportDetails.TabIndex = 253
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.Visible = False
        '
        'Utility
        '
        Me.Utility.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Utility.HeaderText = "Utility"
        Me.Utility.MinimumWidth = 250
        Me.Utility.Name = "Utility"
        Me.Utility.Width = 250
        '
        'LacUnits
        '
        Me.LacUnits.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.LacUnits.HeaderText = "LAC Equivalent Units"
        Me.LacUnits.MinimumWidth = 150
        Me.LacUnits.Name = "LacUnits"
        Me.LacUnits.Width = 150
        '
        'Damages
        '
        Me.Damages.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Damages.HeaderText = "Damages"
        Me.Damages.MinimumWidth = 150
        Me.Damages.Name = "Damages"
        Me.Damages.Width = 150
        '
        'DamagesPer
        '
        Me.DamagesPer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DamagesPer.HeaderText = "Damages Per 1000 LAC Units"
        Me.DamagesPer.Name = "DamagesPer"
        '
        'tpDisplayAuxiliaryDrawings
        '
        Me.tpDisplayAuxiliaryDrawings.Controls.Add(Me.CrystalReportViewer1)
        Me.tpDisplayAuxiliaryDrawings.Location = New System.Drawing.Point(4, 22)
        Me.tpDisplayAuxiliaryDrawings.Name = "tpDisplayAuxiliaryDrawings"
        Me.tpDisplayAuxiliaryDrawings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDisplayAuxiliaryDrawings.Size = New System.Drawing.Size(850, 477)
        Me.tpDisplayAuxiliaryDrawings.TabIndex = 1
        Me.tpDisplayAuxiliaryDrawings.Text = "Final Report"
        Me.tpDisplayAuxiliaryDrawings.UseVisualStyleBackColor = True
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewer1.DisplayStatusBar = False
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(3, 3)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.ReuseParameterValuesOnRefresh = True
        Me.CrystalReportViewer1.ShowGroupTreeButton = False
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(844, 552)
        Me.CrystalReportViewer1.TabIndex = 2
        Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        '
        'threadCalculateGas
        '
        Me.threadCalculateGas.WorkerReportsProgress = True
        '
        'threadGetLACUnits
        '
        Me.threadGetLACUnits.WorkerReportsProgress = True
        '
        'btnStartReport
        '
        Me.btnStartReport.Location = New System.Drawing.Point(472, 22)
        Me.btnStartReport.Name = "btnStartReport"
        Me.btnStartReport.Size = New System.Drawing.Size(75, 23)
        Me.btnStartReport.TabIndex = 215
        Me.btnStartReport.Text = "Start"
        Me.btnStartReport.UseVisualStyleBackColor = True
        '
        'calStartDate
        '
        Me.calStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calStartDate.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.calStartDate.Location = New System.Drawing.Point(12, 21)
        Me.calStartDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calStartDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calStartDate.Name = "calStartDate"
        Me.calStartDate.SelectedDate = New Date(2014, 5, 7, 10, 17, 57, 728)
        Me.calStartDate.Size = New System.Drawing.Size(210, 168)
        Me.calStartDate.TabIndex = 256
        '
        'calEndDate
        '
        Me.calEndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calEndDate.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.calEndDate.Location = New System.Drawing.Point(236, 22)
        Me.calEndDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calEndDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calEndDate.Name = "calEndDate"
        Me.calEndDate.SelectedDate = New Date(2014, 5, 7, 10, 17, 57, 728)
        Me.calEndDate.Size = New System.Drawing.Size(210, 168)
        Me.calEndDate.TabIndex = 257
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(233, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 13)
        Me.Label3.TabIndex = 258
        Me.Label3.Text = "End Date (inclusive)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 259
        Me.Label4.Text = "Start Date"
        '
        'frmDamageComplianceReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(882, 698)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.calEndDate)
        Me.Controls.Add(Me.calStartDate)
        Me.Controls.Add(Me.btnStartReport)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDamageComplianceReport"
        Me.Text = "Create an Auxiliary Drawing"
        Me.TabControl1.ResumeLayout(False)
        Me.tpCreateAuxiliaryDrawings.ResumeLayout(False)
        CType(Me.dgvReportDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDisplayAuxiliaryDrawings.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpCreateAuxiliaryDrawings As System.Windows.Forms.TabPage
    Friend WithEvents tpDisplayAuxiliaryDrawings As System.Windows.Forms.TabPage
    Friend WithEvents threadCalculateGas As System.ComponentModel.BackgroundWorker
    Friend WithEvents threadGetLACUnits As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents btnStartReport As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents dgvReportDetails As System.Windows.Forms.DataGridView
    Private WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Utility As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LacUnits As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Damages As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DamagesPer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents calStartDate As ComponentGo.Calendars.Calendar
    Friend WithEvents calEndDate As ComponentGo.Calendars.Calendar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
