<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UnassignedTasks
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        TaskContainer = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'TaskContainer
        '
        TaskContainer.AllowDrop = True
        TaskContainer.AutoScroll = True
        TaskContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        TaskContainer.Location = New System.Drawing.Point(0, 0)
        TaskContainer.Margin = New System.Windows.Forms.Padding(0)
        TaskContainer.Name = "TaskContainer"
        TaskContainer.Size = New System.Drawing.Size(184, 684)
        TaskContainer.TabIndex = 0
        '
        'UnassignedTasks
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(TaskContainer)
        Me.Name = "UnassignedTasks"
        Me.Size = New System.Drawing.Size(184, 684)
        Me.ResumeLayout(False)

    End Sub

    Friend Shared WithEvents TaskContainer As System.Windows.Forms.FlowLayoutPanel

End Class
