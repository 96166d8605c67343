<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditTaskTimes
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbStartHour = New System.Windows.Forms.ComboBox()
        Me.cbStartMin = New System.Windows.Forms.ComboBox()
        Me.cbEndHour = New System.Windows.Forms.ComboBox()
        Me.cbEndMinute = New System.Windows.Forms.ComboBox()
        Me.cbStartAMPM = New System.Windows.Forms.ComboBox()
        Me.cbEndAMPM = New System.Windows.Forms.ComboBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Start Time:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "End Time:"
        '
        'cbStartHour
        '
        Me.cbStartHour.FormattingEnabled = True
        Me.cbStartHour.Location = New System.Drawing.Point(76, 6)
        Me.cbStartHour.Name = "cbStartHour"
        Me.cbStartHour.Size = New System.Drawing.Size(43, 21)
        Me.cbStartHour.TabIndex = 2
        '
        'cbStartMin
        '
        Me.cbStartMin.FormattingEnabled = True
        Me.cbStartMin.Location = New System.Drawing.Point(125, 6)
        Me.cbStartMin.Name = "cbStartMin"
        Me.cbStartMin.Size = New System.Drawing.Size(43, 21)
        Me.cbStartMin.TabIndex = 3
        '
        'cbEndHour
        '
        Me.cbEndHour.FormattingEnabled = True
        Me.cbEndHour.Location = New System.Drawing.Point(76, 39)
        Me.cbEndHour.Name = "cbEndHour"
        Me.cbEndHour.Size = New System.Drawing.Size(43, 21)
        Me.cbEndHour.TabIndex = 4
        '
        'cbEndMinute
        '
        Me.cbEndMinute.FormattingEnabled = True
        Me.cbEndMinute.Location = New System.Drawing.Point(125, 39)
        Me.cbEndMinute.Name = "cbEndMinute"
        Me.cbEndMinute.Size = New System.Drawing.Size(43, 21)
        Me.cbEndMinute.TabIndex = 5
        '
        'cbStartAMPM
        '
        Me.cbStartAMPM.FormattingEnabled = True
        Me.cbStartAMPM.Location = New System.Drawing.Point(174, 6)
        Me.cbStartAMPM.Name = "cbStartAMPM"
        Me.cbStartAMPM.Size = New System.Drawing.Size(43, 21)
        Me.cbStartAMPM.TabIndex = 6
        '
        'cbEndAMPM
        '
        Me.cbEndAMPM.FormattingEnabled = True
        Me.cbEndAMPM.Location = New System.Drawing.Point(174, 39)
        Me.cbEndAMPM.Name = "cbEndAMPM"
        Me.cbEndAMPM.Size = New System.Drawing.Size(43, 21)
        Me.cbEndAMPM.TabIndex = 7
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(64, 72)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(152, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'EditTaskTimes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(230, 102)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.cbEndAMPM)
        Me.Controls.Add(Me.cbStartAMPM)
        Me.Controls.Add(Me.cbEndMinute)
        Me.Controls.Add(Me.cbEndHour)
        Me.Controls.Add(Me.cbStartMin)
        Me.Controls.Add(Me.cbStartHour)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "EditTaskTimes"
        Me.Text = "Edit Task Times"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbStartHour As System.Windows.Forms.ComboBox
    Friend WithEvents cbStartMin As System.Windows.Forms.ComboBox
    Friend WithEvents cbEndHour As System.Windows.Forms.ComboBox
    Friend WithEvents cbEndMinute As System.Windows.Forms.ComboBox
    Friend WithEvents cbStartAMPM As System.Windows.Forms.ComboBox
    Friend WithEvents cbEndAMPM As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
