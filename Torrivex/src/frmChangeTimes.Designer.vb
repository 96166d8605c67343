<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeTimes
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
        Me.calTimeIn = New Torrivex.Calendar()
        Me.calTimeOut = New Torrivex.Calendar()
        Me.TimeInHour = New System.Windows.Forms.NumericUpDown()
        Me.TimeIn = New System.Windows.Forms.TextBox()
        Me.TimeOut = New System.Windows.Forms.TextBox()
        Me.TimeOutHour = New System.Windows.Forms.NumericUpDown()
        Me.TimeInMinute = New System.Windows.Forms.NumericUpDown()
        Me.TimeOutMinute = New System.Windows.Forms.NumericUpDown()
        Me.comboTimeInAMPM = New System.Windows.Forms.ComboBox()
        Me.comboTimeOutAMPM = New System.Windows.Forms.ComboBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        CType(Me.TimeInHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeOutHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeInMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeOutMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'calTimeIn
        '
        Me.calTimeIn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calTimeIn.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calTimeIn.Location = New System.Drawing.Point(8, 72)
        Me.calTimeIn.MinimumSize = New System.Drawing.Size(210, 181)
        Me.calTimeIn.Name = "calTimeIn"
        Me.calTimeIn.SelectedDate = New Date(2013, 11, 15, 11, 53, 33, 578)
        Me.calTimeIn.Size = New System.Drawing.Size(210, 181)
        Me.calTimeIn.TabIndex = 254
        '
        'calTimeOut
        '
        Me.calTimeOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calTimeOut.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calTimeOut.Location = New System.Drawing.Point(16, 72)
        Me.calTimeOut.MinimumSize = New System.Drawing.Size(210, 181)
        Me.calTimeOut.Name = "calTimeOut"
        Me.calTimeOut.SelectedDate = New Date(2013, 11, 15, 11, 53, 33, 593)
        Me.calTimeOut.Size = New System.Drawing.Size(210, 181)
        Me.calTimeOut.TabIndex = 255
        '
        'TimeInHour
        '
        Me.TimeInHour.Location = New System.Drawing.Point(8, 264)
        Me.TimeInHour.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.TimeInHour.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TimeInHour.Name = "TimeInHour"
        Me.TimeInHour.Size = New System.Drawing.Size(40, 20)
        Me.TimeInHour.TabIndex = 256
        Me.TimeInHour.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TimeIn
        '
        Me.TimeIn.Location = New System.Drawing.Point(8, 40)
        Me.TimeIn.Name = "TimeIn"
        Me.TimeIn.ReadOnly = True
        Me.TimeIn.Size = New System.Drawing.Size(216, 20)
        Me.TimeIn.TabIndex = 257
        '
        'TimeOut
        '
        Me.TimeOut.Location = New System.Drawing.Point(8, 40)
        Me.TimeOut.Name = "TimeOut"
        Me.TimeOut.ReadOnly = True
        Me.TimeOut.Size = New System.Drawing.Size(216, 20)
        Me.TimeOut.TabIndex = 258
        '
        'TimeOutHour
        '
        Me.TimeOutHour.Location = New System.Drawing.Point(16, 264)
        Me.TimeOutHour.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.TimeOutHour.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TimeOutHour.Name = "TimeOutHour"
        Me.TimeOutHour.Size = New System.Drawing.Size(40, 20)
        Me.TimeOutHour.TabIndex = 259
        Me.TimeOutHour.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TimeInMinute
        '
        Me.TimeInMinute.Location = New System.Drawing.Point(56, 264)
        Me.TimeInMinute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.TimeInMinute.Name = "TimeInMinute"
        Me.TimeInMinute.Size = New System.Drawing.Size(40, 20)
        Me.TimeInMinute.TabIndex = 260
        '
        'TimeOutMinute
        '
        Me.TimeOutMinute.Location = New System.Drawing.Point(64, 264)
        Me.TimeOutMinute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.TimeOutMinute.Name = "TimeOutMinute"
        Me.TimeOutMinute.Size = New System.Drawing.Size(40, 20)
        Me.TimeOutMinute.TabIndex = 261
        '
        'comboTimeInAMPM
        '
        Me.comboTimeInAMPM.FormattingEnabled = True
        Me.comboTimeInAMPM.Items.AddRange(New Object() {"AM", "PM"})
        Me.comboTimeInAMPM.Location = New System.Drawing.Point(104, 264)
        Me.comboTimeInAMPM.Name = "comboTimeInAMPM"
        Me.comboTimeInAMPM.Size = New System.Drawing.Size(48, 21)
        Me.comboTimeInAMPM.TabIndex = 262
        '
        'comboTimeOutAMPM
        '
        Me.comboTimeOutAMPM.FormattingEnabled = True
        Me.comboTimeOutAMPM.Items.AddRange(New Object() {"AM", "PM"})
        Me.comboTimeOutAMPM.Location = New System.Drawing.Point(112, 264)
        Me.comboTimeOutAMPM.Name = "comboTimeOutAMPM"
        Me.comboTimeOutAMPM.Size = New System.Drawing.Size(48, 21)
        Me.comboTimeOutAMPM.TabIndex = 263
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(352, 320)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 264
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(440, 320)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 265
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 268
        Me.Label3.Text = "Original Time In:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 269
        Me.Label4.Text = "Original Time Out:"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.GroupBox1.Controls.Add(Me.TimeIn)
        Me.GroupBox1.Controls.Add(Me.calTimeIn)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TimeInHour)
        Me.GroupBox1.Controls.Add(Me.TimeInMinute)
        Me.GroupBox1.Controls.Add(Me.comboTimeInAMPM)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 304)
        Me.GroupBox1.TabIndex = 270
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Time In"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.GroupBox2.Controls.Add(Me.TimeOut)
        Me.GroupBox2.Controls.Add(Me.calTimeOut)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TimeOutHour)
        Me.GroupBox2.Controls.Add(Me.TimeOutMinute)
        Me.GroupBox2.Controls.Add(Me.comboTimeOutAMPM)
        Me.GroupBox2.Location = New System.Drawing.Point(272, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 304)
        Me.GroupBox2.TabIndex = 271
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Time Out"
        '
        'frmChangeTimes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(532, 353)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Name = "frmChangeTimes"
        Me.Text = "Change Times"
        CType(Me.TimeInHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeOutHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeInMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeOutMinute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents calTimeIn As Torrivex.Calendar
    Friend WithEvents calTimeOut As Torrivex.Calendar
    Friend WithEvents TimeInHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents TimeIn As System.Windows.Forms.TextBox
    Friend WithEvents TimeOut As System.Windows.Forms.TextBox
    Friend WithEvents TimeOutHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents TimeInMinute As System.Windows.Forms.NumericUpDown
    Friend WithEvents TimeOutMinute As System.Windows.Forms.NumericUpDown
    Friend WithEvents comboTimeInAMPM As System.Windows.Forms.ComboBox
    Friend WithEvents comboTimeOutAMPM As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
End Class
