<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlroniaEVBENORReports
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
        Me.lblLacDetails = New System.Windows.Forms.Label
        Me.ProgressBarLacDetails = New System.Windows.Forms.ProgressBar
        Me.threadRunLacDetails = New System.ComponentModel.BackgroundWorker
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSuperOutstanding = New System.Windows.Forms.Button
        Me.btnExport = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnZeroUnits = New System.Windows.Forms.Button
        Me.btnBellClears = New System.Windows.Forms.Button
        Me.btnSuperNotInvoiced = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.calEndDate = New ComponentGo.Calendars.Calendar
        Me.calStartDate = New ComponentGo.Calendars.Calendar
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLacDetails
        '
        Me.lblLacDetails.AutoSize = True
        Me.lblLacDetails.Location = New System.Drawing.Point(15, 485)
        Me.lblLacDetails.Name = "lblLacDetails"
        Me.lblLacDetails.Size = New System.Drawing.Size(37, 13)
        Me.lblLacDetails.TabIndex = 247
        Me.lblLacDetails.Text = "Status"
        '
        'ProgressBarLacDetails
        '
        Me.ProgressBarLacDetails.Location = New System.Drawing.Point(13, 448)
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 0
        Me.ProgressBarLacDetails.Name = "ProgressBarLacDetails"
        Me.ProgressBarLacDetails.Size = New System.Drawing.Size(436, 23)
        Me.ProgressBarLacDetails.Step = 1
        Me.ProgressBarLacDetails.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarLacDetails.TabIndex = 246
        '
        'threadRunLacDetails
        '
        Me.threadRunLacDetails.WorkerReportsProgress = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnSuperOutstanding)
        Me.Panel1.Controls.Add(Me.btnExport)
        Me.Panel1.Location = New System.Drawing.Point(13, 216)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(437, 69)
        Me.Panel1.TabIndex = 264
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(178, 20)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(81, 35)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Lac Received"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(166, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Workforce to Load Reports"
        '
        'btnSuperOutstanding
        '
        Me.btnSuperOutstanding.Location = New System.Drawing.Point(319, 21)
        Me.btnSuperOutstanding.Name = "btnSuperOutstanding"
        Me.btnSuperOutstanding.Size = New System.Drawing.Size(86, 35)
        Me.btnSuperOutstanding.TabIndex = 2
        Me.btnSuperOutstanding.Text = "Super Report Outstanding"
        Me.btnSuperOutstanding.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(26, 21)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(81, 35)
        Me.btnExport.TabIndex = 0
        Me.btnExport.Text = "Export List from Search "
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.btnZeroUnits)
        Me.Panel2.Controls.Add(Me.btnBellClears)
        Me.Panel2.Controls.Add(Me.btnSuperNotInvoiced)
        Me.Panel2.Location = New System.Drawing.Point(12, 306)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(437, 120)
        Me.Panel2.TabIndex = 265
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.IndianRed
        Me.Button1.Location = New System.Drawing.Point(27, 66)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(81, 35)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Super Report Invoice Me"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(166, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Invoicing"
        '
        'btnZeroUnits
        '
        Me.btnZeroUnits.Location = New System.Drawing.Point(319, 21)
        Me.btnZeroUnits.Name = "btnZeroUnits"
        Me.btnZeroUnits.Size = New System.Drawing.Size(86, 35)
        Me.btnZeroUnits.TabIndex = 2
        Me.btnZeroUnits.Text = "Zero Units"
        Me.btnZeroUnits.UseVisualStyleBackColor = True
        Me.btnZeroUnits.Visible = False
        '
        'btnBellClears
        '
        Me.btnBellClears.Location = New System.Drawing.Point(169, 21)
        Me.btnBellClears.Name = "btnBellClears"
        Me.btnBellClears.Size = New System.Drawing.Size(90, 35)
        Me.btnBellClears.TabIndex = 1
        Me.btnBellClears.Text = "Bell Clears"
        Me.btnBellClears.UseVisualStyleBackColor = True
        Me.btnBellClears.Visible = False
        '
        'btnSuperNotInvoiced
        '
        Me.btnSuperNotInvoiced.BackColor = System.Drawing.Color.Transparent
        Me.btnSuperNotInvoiced.Location = New System.Drawing.Point(26, 21)
        Me.btnSuperNotInvoiced.Name = "btnSuperNotInvoiced"
        Me.btnSuperNotInvoiced.Size = New System.Drawing.Size(81, 35)
        Me.btnSuperNotInvoiced.TabIndex = 0
        Me.btnSuperNotInvoiced.Text = "Super Report Audit Test"
        Me.btnSuperNotInvoiced.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 13)
        Me.Label3.TabIndex = 266
        Me.Label3.Text = "* Dates are inclusive"
        '
        'calEndDate
        '
        Me.calEndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calEndDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calEndDate.Location = New System.Drawing.Point(239, 30)
        Me.calEndDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calEndDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calEndDate.Name = "calEndDate"
        Me.calEndDate.SelectedDate = New Date(2014, 12, 16, 9, 30, 25, 183)
        Me.calEndDate.Size = New System.Drawing.Size(210, 168)
        Me.calEndDate.TabIndex = 263
        '
        'calStartDate
        '
        Me.calStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calStartDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calStartDate.Location = New System.Drawing.Point(12, 30)
        Me.calStartDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calStartDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calStartDate.Name = "calStartDate"
        Me.calStartDate.SelectedDate = New Date(2014, 12, 16, 9, 30, 25, 237)
        Me.calStartDate.Size = New System.Drawing.Size(210, 168)
        Me.calStartDate.TabIndex = 262
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(318, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(100, 18)
        Me.Label6.TabIndex = 272
        Me.Label6.Text = "End Date"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(94, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(99, 18)
        Me.Label7.TabIndex = 273
        Me.Label7.Text = "Start Date"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAlroniaEVBENORReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(476, 530)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.calEndDate)
        Me.Controls.Add(Me.calStartDate)
        Me.Controls.Add(Me.lblLacDetails)
        Me.Controls.Add(Me.ProgressBarLacDetails)
        Me.Name = "frmAlroniaEVBENORReports"
        Me.Text = "AlroniaReports"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLacDetails As System.Windows.Forms.Label
    Friend WithEvents ProgressBarLacDetails As System.Windows.Forms.ProgressBar
    Friend WithEvents threadRunLacDetails As System.ComponentModel.BackgroundWorker
    Friend WithEvents calEndDate As ComponentGo.Calendars.Calendar
    Friend WithEvents calStartDate As ComponentGo.Calendars.Calendar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSuperOutstanding As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnZeroUnits As System.Windows.Forms.Button
    Friend WithEvents btnBellClears As System.Windows.Forms.Button
    Friend WithEvents btnSuperNotInvoiced As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
