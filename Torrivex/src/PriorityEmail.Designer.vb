<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PriorityEmail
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
        Me.txtRequestNumber = New System.Windows.Forms.TextBox()
        Me.txtPrimaryID = New System.Windows.Forms.TextBox()
        Me.btnEmail = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtEmailAddress = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtEmailOriginal = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtRequestNumber
        '
        Me.txtRequestNumber.Enabled = False
        Me.txtRequestNumber.Location = New System.Drawing.Point(16, 30)
        Me.txtRequestNumber.Name = "txtRequestNumber"
        Me.txtRequestNumber.ReadOnly = True
        Me.txtRequestNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtRequestNumber.TabIndex = 0
        '
        'txtPrimaryID
        '
        Me.txtPrimaryID.Enabled = False
        Me.txtPrimaryID.Location = New System.Drawing.Point(120, 30)
        Me.txtPrimaryID.Name = "txtPrimaryID"
        Me.txtPrimaryID.ReadOnly = True
        Me.txtPrimaryID.Size = New System.Drawing.Size(100, 20)
        Me.txtPrimaryID.TabIndex = 1
        '
        'btnEmail
        '
        Me.btnEmail.Location = New System.Drawing.Point(248, 134)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(64, 23)
        Me.btnEmail.TabIndex = 2
        Me.btnEmail.Text = "Email"
        Me.btnEmail.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Request Number"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(128, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "SubNum"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(173, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Email Address to send to (in queue)"
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.Location = New System.Drawing.Point(16, 134)
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.Size = New System.Drawing.Size(224, 20)
        Me.txtEmailAddress.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Email Address on Ticket"
        '
        'txtEmailOriginal
        '
        Me.txtEmailOriginal.Enabled = False
        Me.txtEmailOriginal.Location = New System.Drawing.Point(16, 69)
        Me.txtEmailOriginal.Name = "txtEmailOriginal"
        Me.txtEmailOriginal.ReadOnly = True
        Me.txtEmailOriginal.Size = New System.Drawing.Size(224, 20)
        Me.txtEmailOriginal.TabIndex = 8
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(248, 161)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 23)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PriorityEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 196)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtEmailOriginal)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtEmailAddress)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnEmail)
        Me.Controls.Add(Me.txtPrimaryID)
        Me.Controls.Add(Me.txtRequestNumber)
        Me.Name = "PriorityEmail"
        Me.Text = "PriorityEmail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRequestNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtPrimaryID As System.Windows.Forms.TextBox
    Friend WithEvents btnEmail As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEmailAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEmailOriginal As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
