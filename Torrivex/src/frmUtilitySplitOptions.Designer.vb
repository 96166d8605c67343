<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUtilitySplitOptions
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
        Me.btnSplit = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.utilityCheckedListBox = New System.Windows.Forms.CheckedListBox()
        Me.SuspendLayout()
        '
        'btnSplit
        '
        Me.btnSplit.Location = New System.Drawing.Point(12, 330)
        Me.btnSplit.Name = "btnSplit"
        Me.btnSplit.Size = New System.Drawing.Size(143, 81)
        Me.btnSplit.TabIndex = 1
        Me.btnSplit.Text = "Split"
        Me.btnSplit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(161, 330)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(141, 81)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'utilityCheckedListBox
        '
        Me.utilityCheckedListBox.FormattingEnabled = True
        Me.utilityCheckedListBox.Location = New System.Drawing.Point(12, 12)
        Me.utilityCheckedListBox.Name = "utilityCheckedListBox"
        Me.utilityCheckedListBox.Size = New System.Drawing.Size(290, 310)
        Me.utilityCheckedListBox.TabIndex = 3
        '
        'frmUtilitySplitOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 417)
        Me.Controls.Add(Me.utilityCheckedListBox)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSplit)
        Me.Name = "frmUtilitySplitOptions"
        Me.Text = "Utility Split Options"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSplit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents utilityCheckedListBox As System.Windows.Forms.CheckedListBox
End Class
