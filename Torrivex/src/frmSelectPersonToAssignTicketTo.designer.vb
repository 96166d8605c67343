<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectPersonToAssignTicketTo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectPersonToAssignTicketTo))
        Me.lblAssignmentSelection = New System.Windows.Forms.Label()
        Me.rbSelectYourself = New System.Windows.Forms.RadioButton()
        Me.gbDispatch = New System.Windows.Forms.GroupBox()
        Me.cbLeadHands = New System.Windows.Forms.ComboBox()
        Me.cbLocators = New System.Windows.Forms.ComboBox()
        Me.rbSelectLeadhand = New System.Windows.Forms.RadioButton()
        Me.rbNoone = New System.Windows.Forms.RadioButton()
        Me.rbSelectLocator = New System.Windows.Forms.RadioButton()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdAccept = New System.Windows.Forms.Button()
        Me.gbLeadHand = New System.Windows.Forms.GroupBox()
        Me.rbLeadHand_ReturnToDispatch = New System.Windows.Forms.RadioButton()
        Me.rbLeadHand_Unassign = New System.Windows.Forms.RadioButton()
        Me.cbLocators1 = New System.Windows.Forms.ComboBox()
        Me.cbTeamMembers = New System.Windows.Forms.ComboBox()
        Me.rbLeadHand_AnyLocator = New System.Windows.Forms.RadioButton()
        Me.rbLeadHand_TeamMember = New System.Windows.Forms.RadioButton()
        Me.btnAutoDispatch = New System.Windows.Forms.Button()
        Me.lblAutodispatch = New System.Windows.Forms.Label()
        Me.lblArea = New System.Windows.Forms.Label()
        Me.lblAutoDispatchName = New System.Windows.Forms.Label()
        Me.lblAutoDispatchArea = New System.Windows.Forms.Label()
        Me.gbAutoDispatch = New System.Windows.Forms.GroupBox()
        Me.gbToLSP = New System.Windows.Forms.GroupBox()
        Me.btnToLSP = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gbDispatch.SuspendLayout()
        Me.gbLeadHand.SuspendLayout()
        Me.gbAutoDispatch.SuspendLayout()
        Me.gbToLSP.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAssignmentSelection
        '
        resources.ApplyResources(Me.lblAssignmentSelection, "lblAssignmentSelection")
        Me.lblAssignmentSelection.Name = "lblAssignmentSelection"
        '
        'rbSelectYourself
        '
        Me.rbSelectYourself.Checked = True
        resources.ApplyResources(Me.rbSelectYourself, "rbSelectYourself")
        Me.rbSelectYourself.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectYourself.Name = "rbSelectYourself"
        Me.rbSelectYourself.TabStop = True
        '
        'gbDispatch
        '
        resources.ApplyResources(Me.gbDispatch, "gbDispatch")
        Me.gbDispatch.Controls.Add(Me.cbLeadHands)
        Me.gbDispatch.Controls.Add(Me.cbLocators)
        Me.gbDispatch.Controls.Add(Me.rbSelectLeadhand)
        Me.gbDispatch.Controls.Add(Me.rbNoone)
        Me.gbDispatch.Controls.Add(Me.rbSelectLocator)
        Me.gbDispatch.Controls.Add(Me.rbSelectYourself)
        Me.gbDispatch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbDispatch.Name = "gbDispatch"
        Me.gbDispatch.TabStop = False
        '
        'cbLeadHands
        '
        Me.cbLeadHands.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbLeadHands.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLeadHands.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbLeadHands, "cbLeadHands")
        Me.cbLeadHands.Name = "cbLeadHands"
        '
        'cbLocators
        '
        Me.cbLocators.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbLocators.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLocators.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbLocators, "cbLocators")
        Me.cbLocators.Name = "cbLocators"
        '
        'rbSelectLeadhand
        '
        resources.ApplyResources(Me.rbSelectLeadhand, "rbSelectLeadhand")
        Me.rbSelectLeadhand.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectLeadhand.Name = "rbSelectLeadhand"
        '
        'rbNoone
        '
        resources.ApplyResources(Me.rbNoone, "rbNoone")
        Me.rbNoone.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbNoone.Name = "rbNoone"
        '
        'rbSelectLocator
        '
        resources.ApplyResources(Me.rbSelectLocator, "rbSelectLocator")
        Me.rbSelectLocator.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectLocator.Name = "rbSelectLocator"
        '
        'cmdExit
        '
        resources.ApplyResources(Me.cmdExit, "cmdExit")
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdAccept
        '
        resources.ApplyResources(Me.cmdAccept, "cmdAccept")
        Me.cmdAccept.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAccept.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.UseVisualStyleBackColor = False
        '
        'gbLeadHand
        '
        resources.ApplyResources(Me.gbLeadHand, "gbLeadHand")
        Me.gbLeadHand.Controls.Add(Me.rbLeadHand_ReturnToDispatch)
        Me.gbLeadHand.Controls.Add(Me.rbLeadHand_Unassign)
        Me.gbLeadHand.Controls.Add(Me.cbLocators1)
        Me.gbLeadHand.Controls.Add(Me.cbTeamMembers)
        Me.gbLeadHand.Controls.Add(Me.rbLeadHand_AnyLocator)
        Me.gbLeadHand.Controls.Add(Me.rbLeadHand_TeamMember)
        Me.gbLeadHand.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbLeadHand.Name = "gbLeadHand"
        Me.gbLeadHand.TabStop = False
        '
        'rbLeadHand_ReturnToDispatch
        '
        resources.ApplyResources(Me.rbLeadHand_ReturnToDispatch, "rbLeadHand_ReturnToDispatch")
        Me.rbLeadHand_ReturnToDispatch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbLeadHand_ReturnToDispatch.Name = "rbLeadHand_ReturnToDispatch"
        '
        'rbLeadHand_Unassign
        '
        resources.ApplyResources(Me.rbLeadHand_Unassign, "rbLeadHand_Unassign")
        Me.rbLeadHand_Unassign.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbLeadHand_Unassign.Name = "rbLeadHand_Unassign"
        '
        'cbLocators1
        '
        Me.cbLocators1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbLocators1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLocators1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbLocators1, "cbLocators1")
        Me.cbLocators1.Name = "cbLocators1"
        '
        'cbTeamMembers
        '
        Me.cbTeamMembers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbTeamMembers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbTeamMembers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbTeamMembers, "cbTeamMembers")
        Me.cbTeamMembers.Name = "cbTeamMembers"
        '
        'rbLeadHand_AnyLocator
        '
        resources.ApplyResources(Me.rbLeadHand_AnyLocator, "rbLeadHand_AnyLocator")
        Me.rbLeadHand_AnyLocator.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbLeadHand_AnyLocator.Name = "rbLeadHand_AnyLocator"
        '
        'rbLeadHand_TeamMember
        '
        resources.ApplyResources(Me.rbLeadHand_TeamMember, "rbLeadHand_TeamMember")
        Me.rbLeadHand_TeamMember.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbLeadHand_TeamMember.Name = "rbLeadHand_TeamMember"
        '
        'btnAutoDispatch
        '
        Me.btnAutoDispatch.BackColor = System.Drawing.SystemColors.Control
        Me.btnAutoDispatch.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnAutoDispatch, "btnAutoDispatch")
        Me.btnAutoDispatch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAutoDispatch.Image = My.Resources.Resources.Dispatch_Auto
        Me.btnAutoDispatch.Name = "btnAutoDispatch"
        Me.btnAutoDispatch.UseVisualStyleBackColor = False
        '
        'lblAutodispatch
        '
        resources.ApplyResources(Me.lblAutodispatch, "lblAutodispatch")
        Me.lblAutodispatch.Name = "lblAutodispatch"
        '
        'lblArea
        '
        resources.ApplyResources(Me.lblArea, "lblArea")
        Me.lblArea.Name = "lblArea"
        '
        'lblAutoDispatchName
        '
        resources.ApplyResources(Me.lblAutoDispatchName, "lblAutoDispatchName")
        Me.lblAutoDispatchName.Name = "lblAutoDispatchName"
        '
        'lblAutoDispatchArea
        '
        resources.ApplyResources(Me.lblAutoDispatchArea, "lblAutoDispatchArea")
        Me.lblAutoDispatchArea.Name = "lblAutoDispatchArea"
        '
        'gbAutoDispatch
        '
        resources.ApplyResources(Me.gbAutoDispatch, "gbAutoDispatch")
        Me.gbAutoDispatch.Controls.Add(Me.lblAutoDispatchArea)
        Me.gbAutoDispatch.Controls.Add(Me.btnAutoDispatch)
        Me.gbAutoDispatch.Controls.Add(Me.lblAutoDispatchName)
        Me.gbAutoDispatch.Controls.Add(Me.lblAutodispatch)
        Me.gbAutoDispatch.Controls.Add(Me.lblArea)
        Me.gbAutoDispatch.Name = "gbAutoDispatch"
        Me.gbAutoDispatch.TabStop = False
        '
        'gbToLSP
        '
        Me.gbToLSP.Controls.Add(Me.btnToLSP)
        Me.gbToLSP.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.gbToLSP, "gbToLSP")
        Me.gbToLSP.Name = "gbToLSP"
        Me.gbToLSP.TabStop = False
        '
        'btnToLSP
        '
        Me.btnToLSP.BackColor = System.Drawing.SystemColors.Control
        Me.btnToLSP.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnToLSP, "btnToLSP")
        Me.btnToLSP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnToLSP.Image = My.Resources.Resources.override
        Me.btnToLSP.Name = "btnToLSP"
        Me.btnToLSP.UseVisualStyleBackColor = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'frmSelectPersonToAssignTicketTo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ControlBox = False
        Me.Controls.Add(Me.gbToLSP)
        Me.Controls.Add(Me.gbAutoDispatch)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.gbLeadHand)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.gbDispatch)
        Me.Controls.Add(Me.lblAssignmentSelection)
        Me.Name = "frmSelectPersonToAssignTicketTo"
        Me.gbDispatch.ResumeLayout(False)
        Me.gbLeadHand.ResumeLayout(False)
        Me.gbAutoDispatch.ResumeLayout(False)
        Me.gbAutoDispatch.PerformLayout()
        Me.gbToLSP.ResumeLayout(False)
        Me.gbToLSP.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblAssignmentSelection As System.Windows.Forms.Label
    Friend WithEvents gbDispatch As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents rbSelectYourself As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectLocator As System.Windows.Forms.RadioButton
    Friend WithEvents cbLocators As System.Windows.Forms.ComboBox
    Friend WithEvents rbSelectLeadhand As System.Windows.Forms.RadioButton
    Friend WithEvents gbLeadHand As System.Windows.Forms.GroupBox
    Friend WithEvents rbLeadHand_ReturnToDispatch As System.Windows.Forms.RadioButton
    Friend WithEvents rbLeadHand_Unassign As System.Windows.Forms.RadioButton
    Friend WithEvents cbLocators1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbTeamMembers As System.Windows.Forms.ComboBox
    Friend WithEvents rbLeadHand_AnyLocator As System.Windows.Forms.RadioButton
    Friend WithEvents rbLeadHand_TeamMember As System.Windows.Forms.RadioButton
    Friend WithEvents cbLeadHands As System.Windows.Forms.ComboBox
    Public WithEvents btnAutoDispatch As System.Windows.Forms.Button
    Friend WithEvents lblAutodispatch As System.Windows.Forms.Label
    Friend WithEvents lblArea As System.Windows.Forms.Label
    Friend WithEvents lblAutoDispatchName As System.Windows.Forms.Label
    Friend WithEvents lblAutoDispatchArea As System.Windows.Forms.Label
    Friend WithEvents gbAutoDispatch As System.Windows.Forms.GroupBox
    Friend WithEvents gbToLSP As System.Windows.Forms.GroupBox
    Public WithEvents btnToLSP As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbNoone As System.Windows.Forms.RadioButton
End Class
