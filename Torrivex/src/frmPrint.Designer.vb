<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrint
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
        Me.DotMatrixViewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.SuspendLayout()
        '
        'DotMatrixViewer
        '
        Me.DotMatrixViewer.ActiveViewIndex = -1
        Me.DotMatrixViewer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DotMatrixViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DotMatrixViewer.Location = New System.Drawing.Point(0, 0)
        Me.DotMatrixViewer.Name = "DotMatrixViewer"
        Me.DotMatrixViewer.Size = New System.Drawing.Size(632, 473)
        Me.DotMatrixViewer.TabIndex = 0
        '
        'frmPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(632, 473)
        Me.Controls.Add(Me.DotMatrixViewer)
        Me.Name = "frmPrint"
        Me.Text = "DotMatrixPrint"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DotMatrixViewer As CrystalDecisions.Windows.Forms.CrystalReportViewer
End Class
