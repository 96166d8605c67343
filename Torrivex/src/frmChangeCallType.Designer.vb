<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeCallType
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

    Friend WithEvents lblSelectTransmissionType As System.Windows.Forms.Label
    Friend WithEvents lblSelectTransmissionType_Types As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents rbSelectEmergency As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectPriority0 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectPriority1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectPriority2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectPriority3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectPrivate As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectProjectWork As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectStandard As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectPriority4 As System.Windows.Forms.RadioButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeCallType))
        Me.lblSelectTransmissionType = New System.Windows.Forms.Label()
        Me.rbSelectEmergency = New System.Windows.Forms.RadioButton()
        Me.lblSelectTransmissionType_Types = New System.Windows.Forms.GroupBox()
        Me.rbSelectPrivate = New System.Windows.Forms.RadioButton()
        Me.rbSelectProjectWork = New System.Windows.Forms.RadioButton()
        Me.rbSelectStandard = New System.Windows.Forms.RadioButton()
        Me.rbSelectPriority4 = New System.Windows.Forms.RadioButton()
        Me.rbSelectPriority0 = New System.Windows.Forms.RadioButton()
        Me.rbSelectPriority1 = New System.Windows.Forms.RadioButton()
        Me.rbSelectPriority2 = New System.Windows.Forms.RadioButton()
        Me.rbSelectPriority3 = New System.Windows.Forms.RadioButton()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdAccept = New System.Windows.Forms.Button()
        Me.lblSelectTransmissionType_Types.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSelectTransmissionType
        '
        Me.lblSelectTransmissionType.AccessibleDescription = Nothing
        Me.lblSelectTransmissionType.AccessibleName = Nothing
        resources.ApplyResources(Me.lblSelectTransmissionType, "lblSelectTransmissionType")
        Me.lblSelectTransmissionType.Name = "lblSelectTransmissionType"
        '
        'rbSelectEmergency
        '
        Me.rbSelectEmergency.AccessibleDescription = Nothing
        Me.rbSelectEmergency.AccessibleName = Nothing
        resources.ApplyResources(Me.rbSelectEmergency, "rbSelectEmergency")
        Me.rbSelectEmergency.BackgroundImage = Nothing
        Me.rbSelectEmergency.Checked = True
        Me.rbSelectEmergency.Font = Nothing
        Me.rbSelectEmergency.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectEmergency.Name = "rbSelectEmergency"
        Me.rbSelectEmergency.TabStop = True
        '
        'lblSelectTransmissionType_Types
        '
        Me.lblSelectTransmissionType_Types.AccessibleDescription = Nothing
        Me.lblSelectTransmissionType_Types.AccessibleName = Nothing
        resources.ApplyResources(Me.lblSelectTransmissionType_Types, "lblSelectTransmissionType_Types")
        Me.lblSelectTransmissionType_Types.BackgroundImage = Nothing
        Me.lblSelectTransmissionType_Types.Controls.Add(Me.rbSelectPrivate)
        Me.lblSelectTransmissionType_Types.Controls.Add(Me.rbSelectProjectWork)
        Me.lblSelectTransmissionType_Types.Controls.Add(Me.rbSelectStandard)
        Me.lblSelectTransmissionType_Types.Controls.Add(Me.rbSelectPriority4)
        Me.lblSelectTransmissionType_Types.Controls.Add(Me.rbSelectPriority0)
        Me.lblSelectTransmissionType_Types.Controls.Add(Me.rbSelectPriority1)
        Me.lblSelectTransmissionType_Types.Controls.Add(Me.rbSelectPriority2)
        Me.lblSelectTransmissionType_Types.Controls.Add(Me.rbSelectPriority3)
        Me.lblSelectTransmissionType_Types.Controls.Add(Me.rbSelectEmergency)
        Me.lblSelectTransmissionType_Types.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSelectTransmissionType_Types.Name = "lblSelectTransmissionType_Types"
        Me.lblSelectTransmissionType_Types.TabStop = False
        '
        'rbSelectPrivate
        '
        Me.rbSelectPrivate.AccessibleDescription = Nothing
        Me.rbSelectPrivate.AccessibleName = Nothing
        resources.ApplyResources(Me.rbSelectPrivate, "rbSelectPrivate")
        Me.rbSelectPrivate.BackgroundImage = Nothing
        Me.rbSelectPrivate.Checked = True
        Me.rbSelectPrivate.Font = Nothing
        Me.rbSelectPrivate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectPrivate.Name = "rbSelectPrivate"
        Me.rbSelectPrivate.TabStop = True
        '
        'rbSelectProjectWork
        '
        Me.rbSelectProjectWork.AccessibleDescription = Nothing
        Me.rbSelectProjectWork.AccessibleName = Nothing
        resources.ApplyResources(Me.rbSelectProjectWork, "rbSelectProjectWork")
        Me.rbSelectProjectWork.BackgroundImage = Nothing
        Me.rbSelectProjectWork.Checked = True
        Me.rbSelectProjectWork.Font = Nothing
        Me.rbSelectProjectWork.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectProjectWork.Name = "rbSelectProjectWork"
        Me.rbSelectProjectWork.TabStop = True
        '
        'rbSelectStandard
        '
        Me.rbSelectStandard.AccessibleDescription = Nothing
        Me.rbSelectStandard.AccessibleName = Nothing
        resources.ApplyResources(Me.rbSelectStandard, "rbSelectStandard")
        Me.rbSelectStandard.BackgroundImage = Nothing
        Me.rbSelectStandard.Checked = True
        Me.rbSelectStandard.Font = Nothing
        Me.rbSelectStandard.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectStandard.Name = "rbSelectStandard"
        Me.rbSelectStandard.TabStop = True
        '
        'rbSelectPriority4
        '
        Me.rbSelectPriority4.AccessibleDescription = Nothing
        Me.rbSelectPriority4.AccessibleName = Nothing
        resources.ApplyResources(Me.rbSelectPriority4, "rbSelectPriority4")
        Me.rbSelectPriority4.BackgroundImage = Nothing
        Me.rbSelectPriority4.Checked = True
        Me.rbSelectPriority4.Font = Nothing
        Me.rbSelectPriority4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectPriority4.Name = "rbSelectPriority4"
        Me.rbSelectPriority4.TabStop = True
        '
        'rbSelectPriority0
        '
        Me.rbSelectPriority0.AccessibleDescription = Nothing
        Me.rbSelectPriority0.AccessibleName = Nothing
        resources.ApplyResources(Me.rbSelectPriority0, "rbSelectPriority0")
        Me.rbSelectPriority0.BackgroundImage = Nothing
        Me.rbSelectPriority0.Checked = True
        Me.rbSelectPriority0.Font = Nothing
        Me.rbSelectPriority0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectPriority0.Name = "rbSelectPriority0"
        Me.rbSelectPriority0.TabStop = True
        '
        'rbSelectPriority1
        '
        Me.rbSelectPriority1.AccessibleDescription = Nothing
        Me.rbSelectPriority1.AccessibleName = Nothing
        resources.ApplyResources(Me.rbSelectPriority1, "rbSelectPriority1")
        Me.rbSelectPriority1.BackgroundImage = Nothing
        Me.rbSelectPriority1.Checked = True
        Me.rbSelectPriority1.Font = Nothing
        Me.rbSelectPriority1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectPriority1.Name = "rbSelectPriority1"
        Me.rbSelectPriority1.TabStop = True
        '
        'rbSelectPriority2
        '
        Me.rbSelectPriority2.AccessibleDescription = Nothing
        Me.rbSelectPriority2.AccessibleName = Nothing
        resources.ApplyResources(Me.rbSelectPriority2, "rbSelectPriority2")
        Me.rbSelectPriority2.BackgroundImage = Nothing
        Me.rbSelectPriority2.Checked = True
        Me.rbSelectPriority2.Font = Nothing
        Me.rbSelectPriority2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectPriority2.Name = "rbSelectPriority2"
        Me.rbSelectPriority2.TabStop = True
        '
        'rbSelectPriority3
        '
        Me.rbSelectPriority3.AccessibleDescription = Nothing
        Me.rbSelectPriority3.AccessibleName = Nothing
        resources.ApplyResources(Me.rbSelectPriority3, "rbSelectPriority3")
        Me.rbSelectPriority3.BackgroundImage = Nothing
        Me.rbSelectPriority3.Checked = True
        Me.rbSelectPriority3.Font = Nothing
        Me.rbSelectPriority3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbSelectPriority3.Name = "rbSelectPriority3"
        Me.rbSelectPriority3.TabStop = True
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
        'cmdAccept
        '
        Me.cmdAccept.AccessibleDescription = Nothing
        Me.cmdAccept.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdAccept, "cmdAccept")
        Me.cmdAccept.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAccept.BackgroundImage = Nothing
        Me.cmdAccept.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.UseVisualStyleBackColor = False
        '
        'frmChangeCallType
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.lblSelectTransmissionType_Types)
        Me.Controls.Add(Me.lblSelectTransmissionType)
        Me.Font = Nothing
        Me.Name = "frmChangeCallType"
        Me.lblSelectTransmissionType_Types.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
