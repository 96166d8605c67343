<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlannedDay
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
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
		Me.SuspendLayout()
		'
		'Flow
		'
		Me.Flow.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Flow.AutoSize = True
		Me.Flow.Location = New System.Drawing.Point(0, 0)
		Me.Flow.Margin = New System.Windows.Forms.Padding(0)
		Me.Flow.Name = "Flow"
		Me.Flow.Size = New System.Drawing.Size(186, 815)
		Me.Flow.TabIndex = 0
		'
		'PlannedDay
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoSize = True
		Me.Controls.Add(Me.Flow)
		Me.Margin = New System.Windows.Forms.Padding(0)
		Me.Name = "PlannedDay"
		Me.Size = New System.Drawing.Size(186, 816)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Flow As System.Windows.Forms.FlowLayoutPanel

End Class
