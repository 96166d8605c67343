<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlannerTaskView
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
        Me.components = New System.ComponentModel.Container
        Me.lblExcavatorName = New System.Windows.Forms.Label
        Me.lblSubDivision = New System.Windows.Forms.Label
        Me.RightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditInstructionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditTimesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ViewTicketToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyTicketToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lblInstructions = New System.Windows.Forms.Label
        Me.UnassignedRickClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.RightClickMenu.SuspendLayout()
        Me.UnassignedRickClickMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExcavatorName
        '
        Me.lblExcavatorName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExcavatorName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExcavatorName.Location = New System.Drawing.Point(-1, 0)
        Me.lblExcavatorName.Name = "lblExcavatorName"
        Me.lblExcavatorName.Size = New System.Drawing.Size(155, 29)
        Me.lblExcavatorName.TabIndex = 1
        Me.lblExcavatorName.Text = "Label2"
        Me.lblExcavatorName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSubDivision
        '
        Me.lblSubDivision.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubDivision.Location = New System.Drawing.Point(0, 32)
        Me.lblSubDivision.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSubDivision.Name = "lblSubDivision"
        Me.lblSubDivision.Size = New System.Drawing.Size(155, 13)
        Me.lblSubDivision.TabIndex = 2
        Me.lblSubDivision.Text = "Label1"
        Me.lblSubDivision.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RightClickMenu
        '
        Me.RightClickMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditInstructionsToolStripMenuItem, Me.EditTimesToolStripMenuItem, Me.ToolStripSeparator1, Me.ViewTicketToolStripMenuItem, Me.CopyTicketToolStripMenuItem})
        Me.RightClickMenu.Name = "RightClickMenu"
        Me.RightClickMenu.Size = New System.Drawing.Size(153, 98)
        '
        'EditInstructionsToolStripMenuItem
        '
        Me.EditInstructionsToolStripMenuItem.Name = "EditInstructionsToolStripMenuItem"
        Me.EditInstructionsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EditInstructionsToolStripMenuItem.Text = "Edit Instructions"
        '
        'EditTimesToolStripMenuItem
        '
        Me.EditTimesToolStripMenuItem.Name = "EditTimesToolStripMenuItem"
        Me.EditTimesToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EditTimesToolStripMenuItem.Text = "Edit Times"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'ViewTicketToolStripMenuItem
        '
        Me.ViewTicketToolStripMenuItem.Name = "ViewTicketToolStripMenuItem"
        Me.ViewTicketToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ViewTicketToolStripMenuItem.Text = "View Ticket"
        '
        'CopyTicketToolStripMenuItem
        '
        Me.CopyTicketToolStripMenuItem.Name = "CopyTicketToolStripMenuItem"
        Me.CopyTicketToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CopyTicketToolStripMenuItem.Text = "Duplicate Ticket"
        '
        'lblInstructions
        '
        Me.lblInstructions.BackColor = System.Drawing.Color.DarkOrchid
        Me.lblInstructions.Location = New System.Drawing.Point(0, 44)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(155, 8)
        Me.lblInstructions.TabIndex = 3
        '
        'UnassignedRickClickMenu
        '
        Me.UnassignedRickClickMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4})
        Me.UnassignedRickClickMenu.Name = "RightClickMenu"
        Me.UnassignedRickClickMenu.Size = New System.Drawing.Size(153, 70)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem3.Text = "View Ticket"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem4.Text = "Duplicate Ticket"
        '
        'PlannerTaskView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.PaleGreen
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.lblSubDivision)
        Me.Controls.Add(Me.lblExcavatorName)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "PlannerTaskView"
        Me.Size = New System.Drawing.Size(155, 50)
        Me.RightClickMenu.ResumeLayout(False)
        Me.UnassignedRickClickMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblExcavatorName As System.Windows.Forms.Label
    Friend WithEvents lblSubDivision As System.Windows.Forms.Label
    Friend WithEvents RightClickMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyTicketToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewTicketToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents EditInstructionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditTimesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UnassignedRickClickMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem

End Class
