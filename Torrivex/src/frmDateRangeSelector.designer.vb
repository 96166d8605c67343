<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDateRangeSelector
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
        Me.calStartDate = New Calendar
        Me.calEndDate = New Calendar
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'calStartDate
        '
        Me.calStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calStartDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calStartDate.Location = New System.Drawing.Point(23, 25)
        Me.calStartDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calStartDate.MinimumSize = New System.Drawing.Size(168, 145)
        Me.calStartDate.Name = "calStartDate"
        Me.calStartDate.SelectedDate = New Date(2014, 6, 24, 10, 33, 57, 980)
        Me.calStartDate.Size = New System.Drawing.Size(210, 168)
        Me.calStartDate.TabIndex = 0
        '
        'calEndDate
        '
        Me.calEndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calEndDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calEndDate.Location = New System.Drawing.Point(269, 25)
        Me.calEndDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calEndDate.MinimumSize = New System.Drawing.Size(168, 145)
        Me.calEndDate.Name = "calEndDate"
        Me.calEndDate.SelectedDate = New Date(2014, 6, 24, 10, 34, 3, 38)
        Me.calEndDate.Size = New System.Drawing.Size(210, 168)
        Me.calEndDate.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(404, 210)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Go"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 195)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "*dates are inclusive"
        '
        'frmDateRangeSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 249)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.calEndDate)
        Me.Controls.Add(Me.calStartDate)
        Me.Name = "frmDateRangeSelector"
        Me.Text = "Select a Date Range"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents calStartDate As Calendar
    Friend WithEvents calEndDate As Calendar
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
