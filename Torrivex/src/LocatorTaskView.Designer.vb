<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LocatorTaskView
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
        Me.lblExcavatorName = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.lblSubDivision = New System.Windows.Forms.Label()
        Me.lblRequestNumber = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblStartDate
        '
        Me.lblStartDate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblStartDate.Location = New System.Drawing.Point(64, 0)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(28, 14)
        Me.lblStartDate.TabIndex = 0
        Me.lblStartDate.Text = "7:00"
        '
        'lblExcavatorName
        '
        Me.lblExcavatorName.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblExcavatorName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExcavatorName.Location = New System.Drawing.Point(0, 16)
        Me.lblExcavatorName.Name = "lblExcavatorName"
        Me.lblExcavatorName.Size = New System.Drawing.Size(160, 31)
        Me.lblExcavatorName.TabIndex = 1
        Me.lblExcavatorName.Text = "ExcavatorName"
        Me.lblExcavatorName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblEndDate
        '
        Me.lblEndDate.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblEndDate.Location = New System.Drawing.Point(64, 192)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(28, 14)
        Me.lblEndDate.TabIndex = 3
        Me.lblEndDate.Text = "7:15"
        '
        'txtComments
        '
        Me.txtComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComments.BackColor = System.Drawing.Color.PaleGreen
        Me.txtComments.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtComments.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtComments.Location = New System.Drawing.Point(0, 80)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ReadOnly = True
        Me.txtComments.Size = New System.Drawing.Size(156, 104)
        Me.txtComments.TabIndex = 4
        '
        'lblSubDivision
        '
        Me.lblSubDivision.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubDivision.Location = New System.Drawing.Point(0, 48)
        Me.lblSubDivision.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSubDivision.Name = "lblSubDivision"
        Me.lblSubDivision.Size = New System.Drawing.Size(160, 16)
        Me.lblSubDivision.TabIndex = 5
        Me.lblSubDivision.Text = "SubDivision"
        Me.lblSubDivision.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRequestNumber
        '
        Me.lblRequestNumber.Location = New System.Drawing.Point(0, 64)
        Me.lblRequestNumber.Name = "lblRequestNumber"
        Me.lblRequestNumber.Size = New System.Drawing.Size(160, 16)
        Me.lblRequestNumber.TabIndex = 6
        Me.lblRequestNumber.Text = "Label1"
        Me.lblRequestNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LocatorTaskView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.PaleGreen
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblRequestNumber)
        Me.Controls.Add(Me.lblSubDivision)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.lblEndDate)
        Me.Controls.Add(Me.lblExcavatorName)
        Me.Controls.Add(Me.lblStartDate)
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Name = "LocatorTaskView"
        Me.Size = New System.Drawing.Size(158, 207)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblExcavatorName As System.Windows.Forms.Label
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents lblSubDivision As System.Windows.Forms.Label
    Friend WithEvents lblRequestNumber As System.Windows.Forms.Label

End Class
