<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParameterForm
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

    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents Group As System.Windows.Forms.GroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnDone = New System.Windows.Forms.Button
        Me.Group = New System.Windows.Forms.GroupBox
        Me.SuspendLayout()
        '
        'btnDone
        '
        Me.btnDone.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnDone.Location = New System.Drawing.Point(0, 302)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(352, 32)
        Me.btnDone.TabIndex = 0
        Me.btnDone.Text = "Done"
        '
        'Group
        '
        Me.Group.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Group.Location = New System.Drawing.Point(0, 0)
        Me.Group.Name = "Group"
        Me.Group.Size = New System.Drawing.Size(352, 302)
        Me.Group.TabIndex = 1
        Me.Group.TabStop = False
        '
        'ParameterForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(352, 334)
        Me.Controls.Add(Me.Group)
        Me.Controls.Add(Me.btnDone)
        Me.Name = "ParameterForm"
        Me.Text = "Select Dates"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
