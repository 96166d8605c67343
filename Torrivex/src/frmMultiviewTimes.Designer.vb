<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMultiviewTimes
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
        Me.timeEMStart = New System.Windows.Forms.DateTimePicker()
        Me.timeGPRStart = New System.Windows.Forms.DateTimePicker()
        Me.timeDimStart = New System.Windows.Forms.DateTimePicker()
        Me.timeEMEnd = New System.Windows.Forms.DateTimePicker()
        Me.timeGPREnd = New System.Windows.Forms.DateTimePicker()
        Me.timeDimEnd = New System.Windows.Forms.DateTimePicker()
        Me.timePaperworkStart = New System.Windows.Forms.DateTimePicker()
        Me.timePaperworkEnd = New System.Windows.Forms.DateTimePicker()
        Me.timeTTCCoordStart = New System.Windows.Forms.DateTimePicker()
        Me.timeTTCCoordEnd = New System.Windows.Forms.DateTimePicker()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cbEM = New System.Windows.Forms.CheckBox()
        Me.cbGPR = New System.Windows.Forms.CheckBox()
        Me.cbDim = New System.Windows.Forms.CheckBox()
        Me.pnlGPREmpty = New System.Windows.Forms.Panel()
        Me.tbGPR2 = New System.Windows.Forms.TextBox()
        Me.tbGPR1 = New System.Windows.Forms.TextBox()
        Me.lbGPR = New System.Windows.Forms.Label()
        Me.pnlDimEmpty = New System.Windows.Forms.Panel()
        Me.tbDim2 = New System.Windows.Forms.TextBox()
        Me.tbDim1 = New System.Windows.Forms.TextBox()
        Me.lbDim = New System.Windows.Forms.Label()
        Me.pnlPaperworkEmpty = New System.Windows.Forms.Panel()
        Me.tbPaperwork2 = New System.Windows.Forms.TextBox()
        Me.tbPaperwork1 = New System.Windows.Forms.TextBox()
        Me.lbPaperwork = New System.Windows.Forms.Label()
        Me.pnlTTCCoordEmpty = New System.Windows.Forms.Panel()
        Me.tbTTCCoord2 = New System.Windows.Forms.TextBox()
        Me.tbTTCCoord1 = New System.Windows.Forms.TextBox()
        Me.lbTTCCoord = New System.Windows.Forms.Label()
        Me.cbPaperwork = New System.Windows.Forms.CheckBox()
        Me.cbTTCCoord = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbEM = New System.Windows.Forms.Label()
        Me.tbEM1 = New System.Windows.Forms.TextBox()
        Me.tbEM2 = New System.Windows.Forms.TextBox()
        Me.pnlEMEmpty = New System.Windows.Forms.Panel()
        Me.pnlGPREmpty.SuspendLayout()
        Me.pnlDimEmpty.SuspendLayout()
        Me.pnlPaperworkEmpty.SuspendLayout()
        Me.pnlTTCCoordEmpty.SuspendLayout()
        Me.pnlEMEmpty.SuspendLayout()
        Me.SuspendLayout()
        '
        'timeEMStart
        '
        Me.timeEMStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.timeEMStart.Location = New System.Drawing.Point(157, 35)
        Me.timeEMStart.Name = "timeEMStart"
        Me.timeEMStart.ShowUpDown = True
        Me.timeEMStart.Size = New System.Drawing.Size(121, 20)
        Me.timeEMStart.TabIndex = 0
        '
        'timeGPRStart
        '
        Me.timeGPRStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.timeGPRStart.Location = New System.Drawing.Point(157, 63)
        Me.timeGPRStart.Name = "timeGPRStart"
        Me.timeGPRStart.ShowUpDown = True
        Me.timeGPRStart.Size = New System.Drawing.Size(121, 20)
        Me.timeGPRStart.TabIndex = 1
        '
        'timeDimStart
        '
        Me.timeDimStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.timeDimStart.Location = New System.Drawing.Point(157, 90)
        Me.timeDimStart.Name = "timeDimStart"
        Me.timeDimStart.ShowUpDown = True
        Me.timeDimStart.Size = New System.Drawing.Size(121, 20)
        Me.timeDimStart.TabIndex = 2
        '
        'timeEMEnd
        '
        Me.timeEMEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.timeEMEnd.Location = New System.Drawing.Point(284, 35)
        Me.timeEMEnd.Name = "timeEMEnd"
        Me.timeEMEnd.ShowUpDown = True
        Me.timeEMEnd.Size = New System.Drawing.Size(121, 20)
        Me.timeEMEnd.TabIndex = 3
        '
        'timeGPREnd
        '
        Me.timeGPREnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.timeGPREnd.Location = New System.Drawing.Point(284, 63)
        Me.timeGPREnd.Name = "timeGPREnd"
        Me.timeGPREnd.ShowUpDown = True
        Me.timeGPREnd.Size = New System.Drawing.Size(121, 20)
        Me.timeGPREnd.TabIndex = 4
        '
        'timeDimEnd
        '
        Me.timeDimEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.timeDimEnd.Location = New System.Drawing.Point(284, 90)
        Me.timeDimEnd.Name = "timeDimEnd"
        Me.timeDimEnd.ShowUpDown = True
        Me.timeDimEnd.Size = New System.Drawing.Size(121, 20)
        Me.timeDimEnd.TabIndex = 5
        '
        'timePaperworkStart
        '
        Me.timePaperworkStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.timePaperworkStart.Location = New System.Drawing.Point(157, 117)
        Me.timePaperworkStart.Name = "timePaperworkStart"
        Me.timePaperworkStart.ShowUpDown = True
        Me.timePaperworkStart.Size = New System.Drawing.Size(121, 20)
        Me.timePaperworkStart.TabIndex = 2
        '
        'timePaperworkEnd
        '
        Me.timePaperworkEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.timePaperworkEnd.Location = New System.Drawing.Point(284, 117)
        Me.timePaperworkEnd.Name = "timePaperworkEnd"
        Me.timePaperworkEnd.ShowUpDown = True
        Me.timePaperworkEnd.Size = New System.Drawing.Size(121, 20)
        Me.timePaperworkEnd.TabIndex = 5
        '
        'timeTTCCoordStart
        '
        Me.timeTTCCoordStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.timeTTCCoordStart.Location = New System.Drawing.Point(157, 144)
        Me.timeTTCCoordStart.Name = "timeTTCCoordStart"
        Me.timeTTCCoordStart.ShowUpDown = True
        Me.timeTTCCoordStart.Size = New System.Drawing.Size(121, 20)
        Me.timeTTCCoordStart.TabIndex = 2
        '
        'timeTTCCoordEnd
        '
        Me.timeTTCCoordEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.timeTTCCoordEnd.Location = New System.Drawing.Point(284, 144)
        Me.timeTTCCoordEnd.Name = "timeTTCCoordEnd"
        Me.timeTTCCoordEnd.ShowUpDown = True
        Me.timeTTCCoordEnd.Size = New System.Drawing.Size(121, 20)
        Me.timeTTCCoordEnd.TabIndex = 5
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(237, 180)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "Okay"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(334, 180)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cbEM
        '
        Me.cbEM.AutoSize = True
        Me.cbEM.Location = New System.Drawing.Point(420, 37)
        Me.cbEM.Name = "cbEM"
        Me.cbEM.Size = New System.Drawing.Size(15, 14)
        Me.cbEM.TabIndex = 14
        Me.cbEM.UseVisualStyleBackColor = True
        '
        'cbGPR
        '
        Me.cbGPR.AutoSize = True
        Me.cbGPR.Location = New System.Drawing.Point(420, 64)
        Me.cbGPR.Name = "cbGPR"
        Me.cbGPR.Size = New System.Drawing.Size(15, 14)
        Me.cbGPR.TabIndex = 15
        Me.cbGPR.UseVisualStyleBackColor = True
        '
        'cbDim
        '
        Me.cbDim.AutoSize = True
        Me.cbDim.Location = New System.Drawing.Point(420, 91)
        Me.cbDim.Name = "cbDim"
        Me.cbDim.Size = New System.Drawing.Size(15, 14)
        Me.cbDim.TabIndex = 16
        Me.cbDim.UseVisualStyleBackColor = True
        '
        'pnlGPREmpty
        '
        Me.pnlGPREmpty.Controls.Add(Me.tbGPR2)
        Me.pnlGPREmpty.Controls.Add(Me.tbGPR1)
        Me.pnlGPREmpty.Location = New System.Drawing.Point(12, 60)
        Me.pnlGPREmpty.Name = "pnlGPREmpty"
        Me.pnlGPREmpty.Size = New System.Drawing.Size(397, 23)
        Me.pnlGPREmpty.TabIndex = 21
        '
        'tbGPR2
        '
        Me.tbGPR2.Location = New System.Drawing.Point(272, 3)
        Me.tbGPR2.Name = "tbGPR2"
        Me.tbGPR2.Size = New System.Drawing.Size(121, 20)
        Me.tbGPR2.TabIndex = 19
        '
        'tbGPR1
        '
        Me.tbGPR1.Location = New System.Drawing.Point(145, 3)
        Me.tbGPR1.Name = "tbGPR1"
        Me.tbGPR1.Size = New System.Drawing.Size(121, 20)
        Me.tbGPR1.TabIndex = 18
        '
        'lbGPR
        '
        Me.lbGPR.AutoSize = True
        Me.lbGPR.Location = New System.Drawing.Point(24, 65)
        Me.lbGPR.Name = "lbGPR"
        Me.lbGPR.Size = New System.Drawing.Size(30, 13)
        Me.lbGPR.TabIndex = 18
        Me.lbGPR.Text = "GPR"
        '
        'pnlDimEmpty
        '
        Me.pnlDimEmpty.Controls.Add(Me.tbDim2)
        Me.pnlDimEmpty.Controls.Add(Me.tbDim1)
        Me.pnlDimEmpty.Location = New System.Drawing.Point(12, 87)
        Me.pnlDimEmpty.Name = "pnlDimEmpty"
        Me.pnlDimEmpty.Size = New System.Drawing.Size(397, 23)
        Me.pnlDimEmpty.TabIndex = 22
        '
        'tbDim2
        '
        Me.tbDim2.Location = New System.Drawing.Point(272, 3)
        Me.tbDim2.Name = "tbDim2"
        Me.tbDim2.Size = New System.Drawing.Size(121, 20)
        Me.tbDim2.TabIndex = 19
        '
        'tbDim1
        '
        Me.tbDim1.Location = New System.Drawing.Point(145, 3)
        Me.tbDim1.Name = "tbDim1"
        Me.tbDim1.Size = New System.Drawing.Size(121, 20)
        Me.tbDim1.TabIndex = 18
        '
        'lbDim
        '
        Me.lbDim.AutoSize = True
        Me.lbDim.Location = New System.Drawing.Point(24, 92)
        Me.lbDim.Name = "lbDim"
        Me.lbDim.Size = New System.Drawing.Size(25, 13)
        Me.lbDim.TabIndex = 18
        Me.lbDim.Text = "Dim"
        '
        'pnlPaperworkEmpty
        '
        Me.pnlPaperworkEmpty.Controls.Add(Me.tbPaperwork2)
        Me.pnlPaperworkEmpty.Controls.Add(Me.tbPaperwork1)
        Me.pnlPaperworkEmpty.Location = New System.Drawing.Point(12, 114)
        Me.pnlPaperworkEmpty.Name = "pnlPaperworkEmpty"
        Me.pnlPaperworkEmpty.Size = New System.Drawing.Size(397, 23)
        Me.pnlPaperworkEmpty.TabIndex = 23
        '
        'tbPaperwork2
        '
        Me.tbPaperwork2.Location = New System.Drawing.Point(272, 3)
        Me.tbPaperwork2.Name = "tbPaperwork2"
        Me.tbPaperwork2.Size = New System.Drawing.Size(121, 20)
        Me.tbPaperwork2.TabIndex = 19
        '
        'tbPaperwork1
        '
        Me.tbPaperwork1.Location = New System.Drawing.Point(145, 3)
        Me.tbPaperwork1.Name = "tbPaperwork1"
        Me.tbPaperwork1.Size = New System.Drawing.Size(121, 20)
        Me.tbPaperwork1.TabIndex = 18
        '
        'lbPaperwork
        '
        Me.lbPaperwork.AutoSize = True
        Me.lbPaperwork.Location = New System.Drawing.Point(24, 119)
        Me.lbPaperwork.Name = "lbPaperwork"
        Me.lbPaperwork.Size = New System.Drawing.Size(58, 13)
        Me.lbPaperwork.TabIndex = 18
        Me.lbPaperwork.Text = "Paperwork"
        '
        'pnlTTCCoordEmpty
        '
        Me.pnlTTCCoordEmpty.Controls.Add(Me.tbTTCCoord2)
        Me.pnlTTCCoordEmpty.Controls.Add(Me.tbTTCCoord1)
        Me.pnlTTCCoordEmpty.Location = New System.Drawing.Point(12, 141)
        Me.pnlTTCCoordEmpty.Name = "pnlTTCCoordEmpty"
        Me.pnlTTCCoordEmpty.Size = New System.Drawing.Size(397, 23)
        Me.pnlTTCCoordEmpty.TabIndex = 24
        '
        'tbTTCCoord2
        '
        Me.tbTTCCoord2.Location = New System.Drawing.Point(272, 3)
        Me.tbTTCCoord2.Name = "tbTTCCoord2"
        Me.tbTTCCoord2.Size = New System.Drawing.Size(121, 20)
        Me.tbTTCCoord2.TabIndex = 19
        '
        'tbTTCCoord1
        '
        Me.tbTTCCoord1.Location = New System.Drawing.Point(145, 3)
        Me.tbTTCCoord1.Name = "tbTTCCoord1"
        Me.tbTTCCoord1.Size = New System.Drawing.Size(121, 20)
        Me.tbTTCCoord1.TabIndex = 18
        '
        'lbTTCCoord
        '
        Me.lbTTCCoord.AutoSize = True
        Me.lbTTCCoord.Location = New System.Drawing.Point(24, 146)
        Me.lbTTCCoord.Name = "lbTTCCoord"
        Me.lbTTCCoord.Size = New System.Drawing.Size(93, 13)
        Me.lbTTCCoord.TabIndex = 18
        Me.lbTTCCoord.Text = "TTC Co-ordinating"
        '
        'cbPaperwork
        '
        Me.cbPaperwork.AutoSize = True
        Me.cbPaperwork.Location = New System.Drawing.Point(420, 117)
        Me.cbPaperwork.Name = "cbPaperwork"
        Me.cbPaperwork.Size = New System.Drawing.Size(15, 14)
        Me.cbPaperwork.TabIndex = 25
        Me.cbPaperwork.UseVisualStyleBackColor = True
        '
        'cbTTCCoord
        '
        Me.cbTTCCoord.AutoSize = True
        Me.cbTTCCoord.Location = New System.Drawing.Point(420, 145)
        Me.cbTTCCoord.Name = "cbTTCCoord"
        Me.cbTTCCoord.Size = New System.Drawing.Size(15, 14)
        Me.cbTTCCoord.TabIndex = 26
        Me.cbTTCCoord.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(198, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Start"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(331, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(26, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "End"
        '
        'lbEM
        '
        Me.lbEM.AutoSize = True
        Me.lbEM.Location = New System.Drawing.Point(24, 37)
        Me.lbEM.Name = "lbEM"
        Me.lbEM.Size = New System.Drawing.Size(23, 13)
        Me.lbEM.TabIndex = 18
        Me.lbEM.Text = "EM"
        '
        'tbEM1
        '
        Me.tbEM1.Location = New System.Drawing.Point(145, 3)
        Me.tbEM1.Name = "tbEM1"
        Me.tbEM1.Size = New System.Drawing.Size(121, 20)
        Me.tbEM1.TabIndex = 18
        '
        'tbEM2
        '
        Me.tbEM2.Location = New System.Drawing.Point(272, 3)
        Me.tbEM2.Name = "tbEM2"
        Me.tbEM2.Size = New System.Drawing.Size(121, 20)
        Me.tbEM2.TabIndex = 19
        '
        'pnlEMEmpty
        '
        Me.pnlEMEmpty.Controls.Add(Me.tbEM2)
        Me.pnlEMEmpty.Controls.Add(Me.tbEM1)
        Me.pnlEMEmpty.Location = New System.Drawing.Point(12, 32)
        Me.pnlEMEmpty.Name = "pnlEMEmpty"
        Me.pnlEMEmpty.Size = New System.Drawing.Size(397, 23)
        Me.pnlEMEmpty.TabIndex = 17
        '
        'frmMultiviewTimes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 217)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbTTCCoord)
        Me.Controls.Add(Me.cbPaperwork)
        Me.Controls.Add(Me.cbDim)
        Me.Controls.Add(Me.cbGPR)
        Me.Controls.Add(Me.cbEM)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lbEM)
        Me.Controls.Add(Me.lbGPR)
        Me.Controls.Add(Me.lbDim)
        Me.Controls.Add(Me.lbPaperwork)
        Me.Controls.Add(Me.lbTTCCoord)
        Me.Controls.Add(Me.pnlEMEmpty)
        Me.Controls.Add(Me.timeEMStart)
        Me.Controls.Add(Me.timeEMEnd)
        Me.Controls.Add(Me.pnlGPREmpty)
        Me.Controls.Add(Me.timeGPRStart)
        Me.Controls.Add(Me.timeGPREnd)
        Me.Controls.Add(Me.pnlDimEmpty)
        Me.Controls.Add(Me.pnlPaperworkEmpty)
        Me.Controls.Add(Me.pnlTTCCoordEmpty)
        Me.Controls.Add(Me.timeDimStart)
        Me.Controls.Add(Me.timeDimEnd)
        Me.Controls.Add(Me.timePaperworkStart)
        Me.Controls.Add(Me.timePaperworkEnd)
        Me.Controls.Add(Me.timeTTCCoordStart)
        Me.Controls.Add(Me.timeTTCCoordEnd)
        Me.Name = "frmMultiviewTimes"
        Me.Text = "TTC Time Tracking"
        Me.pnlGPREmpty.ResumeLayout(False)
        Me.pnlGPREmpty.PerformLayout()
        Me.pnlDimEmpty.ResumeLayout(False)
        Me.pnlDimEmpty.PerformLayout()
        Me.pnlPaperworkEmpty.ResumeLayout(False)
        Me.pnlPaperworkEmpty.PerformLayout()
        Me.pnlTTCCoordEmpty.ResumeLayout(False)
        Me.pnlTTCCoordEmpty.PerformLayout()
        Me.pnlEMEmpty.ResumeLayout(False)
        Me.pnlEMEmpty.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents timeEMStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents timeGPRStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents timeDimStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents timeEMEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents timeGPREnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents timeDimEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents timePaperworkStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents timePaperworkEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents timeTTCCoordStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents timeTTCCoordEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cbEM As System.Windows.Forms.CheckBox
    Friend WithEvents cbGPR As System.Windows.Forms.CheckBox
    Friend WithEvents cbDim As System.Windows.Forms.CheckBox
    Friend WithEvents pnlGPREmpty As System.Windows.Forms.Panel
    Friend WithEvents tbGPR2 As System.Windows.Forms.TextBox
    Friend WithEvents tbGPR1 As System.Windows.Forms.TextBox
    Friend WithEvents lbGPR As System.Windows.Forms.Label
    Friend WithEvents pnlDimEmpty As System.Windows.Forms.Panel
    Friend WithEvents tbDim2 As System.Windows.Forms.TextBox
    Friend WithEvents tbDim1 As System.Windows.Forms.TextBox
    Friend WithEvents lbDim As System.Windows.Forms.Label
    Friend WithEvents pnlPaperworkEmpty As System.Windows.Forms.Panel
    Friend WithEvents tbPaperwork2 As System.Windows.Forms.TextBox
    Friend WithEvents tbPaperwork1 As System.Windows.Forms.TextBox
    Friend WithEvents lbPaperwork As System.Windows.Forms.Label
    Friend WithEvents pnlTTCCoordEmpty As System.Windows.Forms.Panel
    Friend WithEvents tbTTCCoord2 As System.Windows.Forms.TextBox
    Friend WithEvents tbTTCCoord1 As System.Windows.Forms.TextBox
    Friend WithEvents lbTTCCoord As System.Windows.Forms.Label
    Friend WithEvents cbPaperwork As System.Windows.Forms.CheckBox
    Friend WithEvents cbTTCCoord As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbEM As System.Windows.Forms.Label
    Friend WithEvents tbEM1 As System.Windows.Forms.TextBox
    Friend WithEvents tbEM2 As System.Windows.Forms.TextBox
    Friend WithEvents pnlEMEmpty As System.Windows.Forms.Panel
End Class
