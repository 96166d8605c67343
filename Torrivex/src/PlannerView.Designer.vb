<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlannerView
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
        Me.Flow = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnForward = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.UnassignedTasks1 = New Torrivex.UnassignedTasks()
        Me.SuspendLayout()
        '
        'Flow
        '
        Me.Flow.AutoScroll = True
        Me.Flow.Location = New System.Drawing.Point(24, 0)
        Me.Flow.Margin = New System.Windows.Forms.Padding(0)
        Me.Flow.Name = "Flow"
        Me.Flow.Size = New System.Drawing.Size(792, 712)
        Me.Flow.TabIndex = 1
        Me.Flow.WrapContents = False
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Location = New System.Drawing.Point(0, 0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(20, 720)
        Me.btnBack.TabIndex = 4
        Me.btnBack.Text = "<"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'btnForward
        '
        Me.btnForward.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnForward.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnForward.Location = New System.Drawing.Point(816, 0)
        Me.btnForward.Name = "btnForward"
        Me.btnForward.Size = New System.Drawing.Size(20, 720)
        Me.btnForward.TabIndex = 5
        Me.btnForward.Text = ">"
        Me.btnForward.UseVisualStyleBackColor = False
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.Khaki
        Me.btnRefresh.Location = New System.Drawing.Point(848, 0)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(152, 23)
        Me.btnRefresh.TabIndex = 6
        Me.btnRefresh.Text = "Refresh List"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'UnassignedTasks1
        '
        Me.UnassignedTasks1.Location = New System.Drawing.Point(832, 24)
        Me.UnassignedTasks1.Name = "UnassignedTasks1"
        Me.UnassignedTasks1.Size = New System.Drawing.Size(184, 684)
        Me.UnassignedTasks1.TabIndex = 0
        '
        'PlannerView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(1016, 706)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnForward)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.Flow)
        Me.Controls.Add(Me.UnassignedTasks1)
        Me.Name = "PlannerView"
        Me.Text = "PlannerView"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Flow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnForward As System.Windows.Forms.Button
    Public WithEvents UnassignedTasks1 As Torrivex.UnassignedTasks
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
End Class
