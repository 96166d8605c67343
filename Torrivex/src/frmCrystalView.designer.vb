<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCrystalView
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
        Me.DotMatrixViewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.SuspendLayout()
        '
        'DotMatrixViewer
        '
        Me.DotMatrixViewer.ActiveViewIndex = -1
        Me.DotMatrixViewer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DotMatrixViewer.Cursor = System.Windows.Forms.Cursors.Default
        Me.DotMatrixViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DotMatrixViewer.EnableDrillDown = False
        Me.DotMatrixViewer.Location = New System.Drawing.Point(0, 0)
        Me.DotMatrixViewer.Name = "DotMatrixViewer"
        Me.DotMatrixViewer.ShowCloseButton = False
        Me.DotMatrixViewer.ShowCopyButton = False
        Me.DotMatrixViewer.ShowGroupTreeButton = False
        Me.DotMatrixViewer.ShowParameterPanelButton = False
        Me.DotMatrixViewer.Size = New System.Drawing.Size(632, 473)
        Me.DotMatrixViewer.TabIndex = 0
        Me.DotMatrixViewer.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        '
        'frmCrystalView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(632, 473)
        Me.Controls.Add(Me.DotMatrixViewer)
        Me.Name = "frmCrystalView"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DotMatrixViewer As CrystalDecisions.Windows.Forms.CrystalReportViewer
End Class
