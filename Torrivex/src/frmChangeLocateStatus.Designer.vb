<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeLocateStatus
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents rbSelectReadyForDispatching As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectDigCompleted As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectProjectFinished As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectLocateCompleted As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectOnHold As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectNoShow As System.Windows.Forms.RadioButton
    Friend WithEvents rbOfficeCancelled As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rbSelectNotStarted As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeLocateStatus))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbSelectNoShow = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbOfficeCancelled = New System.Windows.Forms.RadioButton()
        Me.rbSelectNotStarted = New System.Windows.Forms.RadioButton()
        Me.rbSelectLocateCompleted = New System.Windows.Forms.RadioButton()
        Me.rbSelectOnHold = New System.Windows.Forms.RadioButton()
        Me.rbSelectReadyForDispatching = New System.Windows.Forms.RadioButton()
        Me.rbSelectDigCompleted = New System.Windows.Forms.RadioButton()
        Me.rbSelectProjectFinished = New System.Windows.Forms.RadioButton()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdAccept = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'rbSelectNoShow
        '
        Me.rbSelectNoShow.Checked = True
        Me.rbSelectNoShow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.rbSelectNoShow, "rbSelectNoShow")
        Me.rbSelectNoShow.Name = "rbSelectNoShow"
        Me.rbSelectNoShow.TabStop = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbOfficeCancelled)
        Me.GroupBox1.Controls.Add(Me.rbSelectNotStarted)
        Me.GroupBox1.Controls.Add(Me.rbSelectLocateCompleted)
        Me.GroupBox1.Controls.Add(Me.rbSelectOnHold)
        Me.GroupBox1.Controls.Add(Me.rbSelectReadyForDispatching)
        Me.GroupBox1.Controls.Add(Me.rbSelectDigCompleted)
        Me.GroupBox1.Controls.Add(Me.rbSelectProjectFinished)
        Me.GroupBox1.Controls.Add(Me.rbSelectNoShow)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'rbOfficeCancelled
        '
        Me.rbOfficeCancelled.Checked = True
        Me.rbOfficeCancelled.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.rbOfficeCancelled, "rbOfficeCancelled")
        Me.rbOfficeCancelled.Name = "rbOfficeCancelled"
        Me.rbOfficeCancelled.TabStop = True
        '
        'rbSelectNotStarted
        '
        Me.rbSelectNotStarted.Checked = True
        Me.rbSelectNotStarted.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.rbSelectNotStarted, "rbSelectNotStarted")
        Me.rbSelectNotStarted.Name = "rbSelectNotStarted"
        Me.rbSelectNotStarted.TabStop = True
        '
        'rbSelectLocateCompleted
        '
        Me.rbSelectLocateCompleted.Checked = True
        Me.rbSelectLocateCompleted.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.rbSelectLocateCompleted, "rbSelectLocateCompleted")
        Me.rbSelectLocateCompleted.Name = "rbSelectLocateCompleted"
        Me.rbSelectLocateCompleted.TabStop = True
        '
        'rbSelectOnHold
        '
        Me.rbSelectOnHold.Checked = True
        Me.rbSelectOnHold.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.rbSelectOnHold, "rbSelectOnHold")
        Me.rbSelectOnHold.Name = "rbSelectOnHold"
        Me.rbSelectOnHold.TabStop = True
        '
        'rbSelectReadyForDispatching
        '
        Me.rbSelectReadyForDispatching.Checked = True
        Me.rbSelectReadyForDispatching.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.rbSelectReadyForDispatching, "rbSelectReadyForDispatching")
        Me.rbSelectReadyForDispatching.Name = "rbSelectReadyForDispatching"
        Me.rbSelectReadyForDispatching.TabStop = True
        '
        'rbSelectDigCompleted
        '
        Me.rbSelectDigCompleted.Checked = True
        Me.rbSelectDigCompleted.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.rbSelectDigCompleted, "rbSelectDigCompleted")
        Me.rbSelectDigCompleted.Name = "rbSelectDigCompleted"
        Me.rbSelectDigCompleted.TabStop = True
        '
        'rbSelectProjectFinished
        '
        Me.rbSelectProjectFinished.Checked = True
        Me.rbSelectProjectFinished.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.rbSelectProjectFinished, "rbSelectProjectFinished")
        Me.rbSelectProjectFinished.Name = "rbSelectProjectFinished"
        Me.rbSelectProjectFinished.TabStop = True
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.BackgroundImage = My.Resources.Resources._exit
        resources.ApplyResources(Me.cmdExit, "cmdExit")
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Name = "cmdExit"
        Me.ToolTip1.SetToolTip(Me.cmdExit, resources.GetString("cmdExit.ToolTip"))
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdAccept
        '
        Me.cmdAccept.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAccept.BackgroundImage = My.Resources.Resources.markAsProcessed
        resources.ApplyResources(Me.cmdAccept, "cmdAccept")
        Me.cmdAccept.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccept.Name = "cmdAccept"
        Me.ToolTip1.SetToolTip(Me.cmdAccept, resources.GetString("cmdAccept.ToolTip"))
        Me.cmdAccept.UseVisualStyleBackColor = False
        '
        'frmChangeLocateStatus
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmChangeLocateStatus"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
