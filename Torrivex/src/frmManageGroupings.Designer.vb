<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageGroupings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManageGroupings))
        Me.lblManageLocateGroupings = New System.Windows.Forms.Label
        Me.rbNewGrouping = New System.Windows.Forms.RadioButton
        Me.lblManageLocateGroupings_Types = New System.Windows.Forms.GroupBox
        Me.lbGroupingsList = New System.Windows.Forms.ListBox
        Me.rbExistingGrouping = New System.Windows.Forms.RadioButton
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdAssignTicketsToGroup = New System.Windows.Forms.Button
        Me.lblManageLocateGroupings_Types.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblManageLocateGroupings
        '
        Me.lblManageLocateGroupings.AccessibleDescription = Nothing
        Me.lblManageLocateGroupings.AccessibleName = Nothing
        resources.ApplyResources(Me.lblManageLocateGroupings, "lblManageLocateGroupings")
        Me.lblManageLocateGroupings.Name = "lblManageLocateGroupings"
        '
        'rbNewGrouping
        '
        Me.rbNewGrouping.AccessibleDescription = Nothing
        Me.rbNewGrouping.AccessibleName = Nothing
        resources.ApplyResources(Me.rbNewGrouping, "rbNewGrouping")
        Me.rbNewGrouping.BackgroundImage = Nothing
        Me.rbNewGrouping.Checked = True
        Me.rbNewGrouping.Font = Nothing
        Me.rbNewGrouping.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbNewGrouping.Name = "rbNewGrouping"
        Me.rbNewGrouping.TabStop = True
        '
        'lblManageLocateGroupings_Types
        '
        Me.lblManageLocateGroupings_Types.AccessibleDescription = Nothing
        Me.lblManageLocateGroupings_Types.AccessibleName = Nothing
        resources.ApplyResources(Me.lblManageLocateGroupings_Types, "lblManageLocateGroupings_Types")
        Me.lblManageLocateGroupings_Types.BackgroundImage = Nothing
        Me.lblManageLocateGroupings_Types.Controls.Add(Me.lbGroupingsList)
        Me.lblManageLocateGroupings_Types.Controls.Add(Me.rbExistingGrouping)
        Me.lblManageLocateGroupings_Types.Controls.Add(Me.rbNewGrouping)
        Me.lblManageLocateGroupings_Types.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblManageLocateGroupings_Types.Name = "lblManageLocateGroupings_Types"
        Me.lblManageLocateGroupings_Types.TabStop = False
        '
        'lbGroupingsList
        '
        Me.lbGroupingsList.AccessibleDescription = Nothing
        Me.lbGroupingsList.AccessibleName = Nothing
        resources.ApplyResources(Me.lbGroupingsList, "lbGroupingsList")
        Me.lbGroupingsList.BackgroundImage = Nothing
        Me.lbGroupingsList.Font = Nothing
        Me.lbGroupingsList.Name = "lbGroupingsList"
        '
        'rbExistingGrouping
        '
        Me.rbExistingGrouping.AccessibleDescription = Nothing
        Me.rbExistingGrouping.AccessibleName = Nothing
        resources.ApplyResources(Me.rbExistingGrouping, "rbExistingGrouping")
        Me.rbExistingGrouping.BackgroundImage = Nothing
        Me.rbExistingGrouping.Font = Nothing
        Me.rbExistingGrouping.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbExistingGrouping.Name = "rbExistingGrouping"
        '
        'cmdExit
        '
        Me.cmdExit.AccessibleDescription = Nothing
        Me.cmdExit.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdExit, "cmdExit")
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.BackgroundImage = Nothing
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdAssignTicketsToGroup
        '
        Me.cmdAssignTicketsToGroup.AccessibleDescription = Nothing
        Me.cmdAssignTicketsToGroup.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdAssignTicketsToGroup, "cmdAssignTicketsToGroup")
        Me.cmdAssignTicketsToGroup.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAssignTicketsToGroup.BackgroundImage = Nothing
        Me.cmdAssignTicketsToGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAssignTicketsToGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAssignTicketsToGroup.Name = "cmdAssignTicketsToGroup"
        Me.cmdAssignTicketsToGroup.UseVisualStyleBackColor = False
        '
        'frmManageGroupings
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.cmdAssignTicketsToGroup)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.lblManageLocateGroupings_Types)
        Me.Controls.Add(Me.lblManageLocateGroupings)
        Me.Font = Nothing
        Me.Name = "frmManageGroupings"
        Me.lblManageLocateGroupings_Types.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblManageLocateGroupings As System.Windows.Forms.Label
    Friend WithEvents lblManageLocateGroupings_Types As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdAssignTicketsToGroup As System.Windows.Forms.Button
    Friend WithEvents rbExistingGrouping As System.Windows.Forms.RadioButton
    Friend WithEvents lbGroupingsList As System.Windows.Forms.ListBox
    Friend WithEvents rbNewGrouping As System.Windows.Forms.RadioButton
End Class
