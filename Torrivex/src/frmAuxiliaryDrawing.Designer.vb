<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAuxiliaryDrawing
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAuxiliaryDrawing))
        Me.lblCompletions_DrawingDetails_LocateDrawings = New System.Windows.Forms.Label
        Me.cmdAddAuxiliaryDrawing = New System.Windows.Forms.Button
        Me.cmdRemoveDrawing = New System.Windows.Forms.Button
        Me.cmdPrintReports = New System.Windows.Forms.Button
        Me.cmdClearAllDrawings = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpCreateAuxiliaryDrawings = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.dgvDrawingDetails = New System.Windows.Forms.DataGridView
        Me.tpDisplayAuxiliaryDrawings = New System.Windows.Forms.TabPage
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpCreateAuxiliaryDrawings.SuspendLayout()
        CType(Me.dgvDrawingDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpDisplayAuxiliaryDrawings.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCompletions_DrawingDetails_LocateDrawings
        '
        Me.lblCompletions_DrawingDetails_LocateDrawings.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_DrawingDetails_LocateDrawings.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_DrawingDetails_LocateDrawings.Location = New System.Drawing.Point(6, 3)
        Me.lblCompletions_DrawingDetails_LocateDrawings.Name = "lblCompletions_DrawingDetails_LocateDrawings"
        Me.lblCompletions_DrawingDetails_LocateDrawings.Size = New System.Drawing.Size(320, 17)
        Me.lblCompletions_DrawingDetails_LocateDrawings.TabIndex = 213
        Me.lblCompletions_DrawingDetails_LocateDrawings.Text = "Locate Drawings"
        '
        'cmdAddAuxiliaryDrawing
        '
        Me.cmdAddAuxiliaryDrawing.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdAddAuxiliaryDrawing.ForeColor = System.Drawing.Color.Black
        Me.cmdAddAuxiliaryDrawing.Image = My.Resources.Resources.addUtility
        Me.cmdAddAuxiliaryDrawing.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAddAuxiliaryDrawing.Location = New System.Drawing.Point(3, 3)
        Me.cmdAddAuxiliaryDrawing.Name = "cmdAddAuxiliaryDrawing"
        Me.cmdAddAuxiliaryDrawing.Size = New System.Drawing.Size(50, 42)
        Me.cmdAddAuxiliaryDrawing.TabIndex = 215
        Me.ToolTip1.SetToolTip(Me.cmdAddAuxiliaryDrawing, "Add Auxiliary Drawing")
        '
        'cmdRemoveDrawing
        '
        Me.cmdRemoveDrawing.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdRemoveDrawing.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveDrawing.Image = My.Resources.Resources.cancel
        Me.cmdRemoveDrawing.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdRemoveDrawing.Location = New System.Drawing.Point(3, 57)
        Me.cmdRemoveDrawing.Name = "cmdRemoveDrawing"
        Me.cmdRemoveDrawing.Size = New System.Drawing.Size(50, 42)
        Me.cmdRemoveDrawing.TabIndex = 216
        Me.ToolTip1.SetToolTip(Me.cmdRemoveDrawing, "Remove Drawing")
        '
        'cmdPrintReports
        '
        Me.cmdPrintReports.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrintReports.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrintReports.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdPrintReports.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrintReports.Image = My.Resources.Resources.print
        Me.cmdPrintReports.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdPrintReports.Location = New System.Drawing.Point(3, 165)
        Me.cmdPrintReports.Name = "cmdPrintReports"
        Me.cmdPrintReports.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintReports.Size = New System.Drawing.Size(50, 42)
        Me.cmdPrintReports.TabIndex = 214
        Me.cmdPrintReports.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdPrintReports, "Print All Auxiliary Image")
        Me.cmdPrintReports.UseVisualStyleBackColor = False
        '
        'cmdClearAllDrawings
        '
        Me.cmdClearAllDrawings.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdClearAllDrawings.ForeColor = System.Drawing.Color.Black
        Me.cmdClearAllDrawings.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdClearAllDrawings.Location = New System.Drawing.Point(3, 111)
        Me.cmdClearAllDrawings.Name = "cmdClearAllDrawings"
        Me.cmdClearAllDrawings.Size = New System.Drawing.Size(50, 42)
        Me.cmdClearAllDrawings.TabIndex = 217
        Me.cmdClearAllDrawings.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.cmdClearAllDrawings, "Remove All Drawings")
        Me.cmdClearAllDrawings.Visible = False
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
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.cmdClearAllDrawings)
        Me.Panel1.Controls.Add(Me.cmdAddAuxiliaryDrawing)
        Me.Panel1.Controls.Add(Me.cmdPrintReports)
        Me.Panel1.Controls.Add(Me.cmdRemoveDrawing)
        Me.Panel1.Location = New System.Drawing.Point(348, 23)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(62, 223)
        Me.Panel1.TabIndex = 219
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpCreateAuxiliaryDrawings)
        Me.TabControl1.Controls.Add(Me.tpDisplayAuxiliaryDrawings)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(12, 47)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(858, 584)
        Me.TabControl1.TabIndex = 220
        '
        'tpCreateAuxiliaryDrawings
        '
        Me.tpCreateAuxiliaryDrawings.BackColor = System.Drawing.SystemColors.Control
        Me.tpCreateAuxiliaryDrawings.Controls.Add(Me.Label1)
        Me.tpCreateAuxiliaryDrawings.Controls.Add(Me.Panel1)
        Me.tpCreateAuxiliaryDrawings.Controls.Add(Me.lblCompletions_DrawingDetails_LocateDrawings)
        Me.tpCreateAuxiliaryDrawings.Controls.Add(Me.dgvDrawingDetails)
        Me.tpCreateAuxiliaryDrawings.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpCreateAuxiliaryDrawings.Location = New System.Drawing.Point(4, 22)
        Me.tpCreateAuxiliaryDrawings.Name = "tpCreateAuxiliaryDrawings"
        Me.tpCreateAuxiliaryDrawings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCreateAuxiliaryDrawings.Size = New System.Drawing.Size(850, 558)
        Me.tpCreateAuxiliaryDrawings.TabIndex = 0
        Me.tpCreateAuxiliaryDrawings.Text = "Create Auxiliary Drawings"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(429, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(369, 60)
        Me.Label1.TabIndex = 220
        Me.Label1.Text = "*These drawings will be deleted when UtiLocate is closed."
        '
        'dgvDrawingDetails
        '
        Me.dgvDrawingDetails.AllowUserToAddRows = False
        Me.dgvDrawingDetails.AllowUserToDeleteRows = False
        Me.dgvDrawingDetails.AllowUserToResizeColumns = False
        Me.dgvDrawingDetails.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvDrawingDetails.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDrawingDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDrawingDetails.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvDrawingDetails.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvDrawingDetails.BackgroundColor = System.Drawing.Color.GhostWhite
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDrawingDetails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDrawingDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDrawingDetails.ColumnHeadersVisible = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDrawingDetails.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvDrawingDetails.EnableHeadersVisualStyles = False
        Me.dgvDrawingDetails.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvDrawingDetails.Location = New System.Drawing.Point(6, 23)
        Me.dgvDrawingDetails.MultiSelect = False
        Me.dgvDrawingDetails.Name = "dgvDrawingDetails"
        Me.dgvDrawingDetails.RowHeadersVisible = False
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDrawingDetails.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDrawingDetails.RowTemplate.Height = 19
        Me.dgvDrawingDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvDrawingDetails.ShowCellToolTips = False
        Me.dgvDrawingDetails.Size = New System.Drawing.Size(336, 378)
        Me.dgvDrawingDetails.TabIndex = 267
        '
        'tpDisplayAuxiliaryDrawings
        '
        Me.tpDisplayAuxiliaryDrawings.Controls.Add(Me.CrystalReportViewer1)
        Me.tpDisplayAuxiliaryDrawings.Location = New System.Drawing.Point(4, 22)
        Me.tpDisplayAuxiliaryDrawings.Name = "tpDisplayAuxiliaryDrawings"
        Me.tpDisplayAuxiliaryDrawings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDisplayAuxiliaryDrawings.Size = New System.Drawing.Size(850, 558)
        Me.tpDisplayAuxiliaryDrawings.TabIndex = 1
        Me.tpDisplayAuxiliaryDrawings.Text = "Display Auxiliary Drawings"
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
        Me.CrystalReportViewer1.DisplayToolbar = False
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(3, 3)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(844, 552)
        Me.CrystalReportViewer1.TabIndex = 2
        Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        '
        'frmAuxiliaryDrawing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(882, 643)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAuxiliaryDrawing"
        Me.Text = "Create an Auxiliary Drawing"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tpCreateAuxiliaryDrawings.ResumeLayout(False)
        CType(Me.dgvDrawingDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDisplayAuxiliaryDrawings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCompletions_DrawingDetails_LocateDrawings As System.Windows.Forms.Label
    Friend WithEvents cmdAddAuxiliaryDrawing As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveDrawing As System.Windows.Forms.Button
    Public WithEvents cmdPrintReports As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpCreateAuxiliaryDrawings As System.Windows.Forms.TabPage
    Friend WithEvents tpDisplayAuxiliaryDrawings As System.Windows.Forms.TabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Protected WithEvents cmdClearAllDrawings As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvDrawingDetails As System.Windows.Forms.DataGridView
    Private WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
End Class
