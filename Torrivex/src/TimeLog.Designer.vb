<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimeLog
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lstServices = New System.Windows.Forms.ListBox()
        Me.lblRequestNumber = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblStartDate
        '
        Me.lblStartDate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblStartDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartDate.Location = New System.Drawing.Point(0, 0)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(160, 16)
        Me.lblStartDate.TabIndex = 0
        Me.lblStartDate.Text = "7:00"
        Me.lblStartDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(0, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(160, 31)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Label2"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblEndDate
        '
        Me.lblEndDate.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblEndDate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndDate.Location = New System.Drawing.Point(0, 192)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(160, 16)
        Me.lblEndDate.TabIndex = 3
        Me.lblEndDate.Text = "7:15"
        Me.lblEndDate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblAddress
        '
        Me.lblAddress.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.Location = New System.Drawing.Point(0, 48)
        Me.lblAddress.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(160, 16)
        Me.lblAddress.TabIndex = 5
        Me.lblAddress.Text = "Label1"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstServices
        '
        Me.lstServices.FormattingEnabled = True
        Me.lstServices.Location = New System.Drawing.Point(8, 80)
        Me.lstServices.Name = "lstServices"
        Me.lstServices.Size = New System.Drawing.Size(139, 108)
        Me.lstServices.TabIndex = 6
        '
        'lblRequestNumber
        '
        Me.lblRequestNumber.Location = New System.Drawing.Point(0, 64)
        Me.lblRequestNumber.Name = "lblRequestNumber"
        Me.lblRequestNumber.Size = New System.Drawing.Size(160, 16)
        Me.lblRequestNumber.TabIndex = 7
        Me.lblRequestNumber.Text = "Label1"
        Me.lblRequestNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TimeLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Controls.Add(Me.lblEndDate)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblStartDate)
        Me.Controls.Add(Me.lstServices)
        Me.Controls.Add(Me.lblRequestNumber)
        Me.Controls.Add(Me.lblAddress)
        Me.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.Name = "TimeLog"
        Me.Size = New System.Drawing.Size(160, 209)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lstServices As System.Windows.Forms.ListBox
    Friend WithEvents lblRequestNumber As System.Windows.Forms.Label

End Class
