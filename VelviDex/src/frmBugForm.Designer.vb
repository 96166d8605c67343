<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBugForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPreMesg = New System.Windows.Forms.Label()
        Me.txtErrorText = New System.Windows.Forms.TextBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPreMesg
        '
        Me.lblPreMesg.Location = New System.Drawing.Point(12, 9)
        Me.lblPreMesg.Name = "lblPreMesg"
        Me.lblPreMesg.Size = New System.Drawing.Size(460, 40)
        Me.lblPreMesg.TabIndex = 0
        '
        'txtErrorText
        '
        Me.txtErrorText.Location = New System.Drawing.Point(12, 52)
        Me.txtErrorText.Multiline = True
        Me.txtErrorText.Name = "txtErrorText"
        Me.txtErrorText.ReadOnly = True
        Me.txtErrorText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtErrorText.Size = New System.Drawing.Size(460, 160)
        Me.txtErrorText.TabIndex = 1
        Me.txtErrorText.TabStop = False
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(12, 220)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(460, 18)
        Me.lblComments.TabIndex = 2
        Me.lblComments.Text = "What were you doing when this happened?"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(12, 240)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(460, 60)
        Me.txtComments.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(397, 308)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'frmBugForm
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(484, 341)
        Me.Controls.Add(Me.lblPreMesg)
        Me.Controls.Add(Me.txtErrorText)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmBugForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblPreMesg As System.Windows.Forms.Label
    Friend WithEvents txtErrorText As System.Windows.Forms.TextBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
