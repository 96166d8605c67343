<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeLogger
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnPast = New System.Windows.Forms.Button()
        Me.btnFuture = New System.Windows.Forms.Button()
        Me.MiscTaskContainer = New System.Windows.Forms.FlowLayoutPanel()
        Me.Trash1 = New Torrivex.Trash()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.DarkGray
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(32, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1072, 672)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'btnPast
        '
        Me.btnPast.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnPast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPast.Location = New System.Drawing.Point(-8, -8)
        Me.btnPast.Name = "btnPast"
        Me.btnPast.Size = New System.Drawing.Size(40, 752)
        Me.btnPast.TabIndex = 1
        Me.btnPast.Text = "<<"
        Me.btnPast.UseVisualStyleBackColor = False
        '
        'btnFuture
        '
        Me.btnFuture.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnFuture.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFuture.Location = New System.Drawing.Point(1104, -8)
        Me.btnFuture.Name = "btnFuture"
        Me.btnFuture.Size = New System.Drawing.Size(40, 752)
        Me.btnFuture.TabIndex = 3
        Me.btnFuture.Text = ">>"
        Me.btnFuture.UseVisualStyleBackColor = False
        '
        'MiscTaskContainer
        '
        Me.MiscTaskContainer.BackColor = System.Drawing.Color.DarkGray
        Me.MiscTaskContainer.Location = New System.Drawing.Point(32, 672)
        Me.MiscTaskContainer.Name = "MiscTaskContainer"
        Me.MiscTaskContainer.Size = New System.Drawing.Size(920, 32)
        Me.MiscTaskContainer.TabIndex = 4
        '
        'Trash1
        '
        Me.Trash1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Trash1.Location = New System.Drawing.Point(952, 672)
        Me.Trash1.Name = "Trash1"
        Me.Trash1.Size = New System.Drawing.Size(146, 30)
        Me.Trash1.TabIndex = 5
        '
        'frmTimeLogger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(1137, 706)
        Me.Controls.Add(Me.Trash1)
        Me.Controls.Add(Me.MiscTaskContainer)
        Me.Controls.Add(Me.btnFuture)
        Me.Controls.Add(Me.btnPast)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "frmTimeLogger"
        Me.Text = "Time Logger"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnPast As System.Windows.Forms.Button
    Friend WithEvents btnFuture As System.Windows.Forms.Button
    Friend WithEvents MiscTaskContainer As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Trash1 As Torrivex.Trash
End Class
