<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Day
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
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.TimeContainer = New System.Windows.Forms.FlowLayoutPanel()
        Me.TaskContainer = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.BackColor = System.Drawing.Color.CadetBlue
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(176, 20)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Monday ie."
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TimeContainer
        '
        Me.TimeContainer.AutoScroll = True
        Me.TimeContainer.BackColor = System.Drawing.Color.DimGray
        Me.TimeContainer.Location = New System.Drawing.Point(0, 0)
        Me.TimeContainer.Margin = New System.Windows.Forms.Padding(0)
        Me.TimeContainer.Name = "TimeContainer"
        Me.TimeContainer.Size = New System.Drawing.Size(177, 652)
        Me.TimeContainer.TabIndex = 1
        Me.TimeContainer.Visible = False
        '
        'TaskContainer
        '
        Me.TaskContainer.BackColor = System.Drawing.Color.LightGray
        Me.TaskContainer.Location = New System.Drawing.Point(177, 0)
        Me.TaskContainer.Margin = New System.Windows.Forms.Padding(0)
        Me.TaskContainer.Name = "TaskContainer"
        Me.TaskContainer.Size = New System.Drawing.Size(160, 652)
        Me.TaskContainer.TabIndex = 2
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.DarkGray
        Me.FlowLayoutPanel1.Controls.Add(Me.TimeContainer)
        Me.FlowLayoutPanel1.Controls.Add(Me.TaskContainer)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 16)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(337, 652)
        Me.FlowLayoutPanel1.TabIndex = 3
        '
        'Day
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.lblHeader)
        Me.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.Name = "Day"
        Me.Size = New System.Drawing.Size(550, 668)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents TimeContainer As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TaskContainer As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
