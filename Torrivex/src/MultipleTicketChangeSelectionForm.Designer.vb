<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultipleTicketChangeSelectionForm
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.calExcavationDate = New Calendar()
        Me.tbAddAutolog = New System.Windows.Forms.TextBox()
        Me.lblAddAutolog = New System.Windows.Forms.Label()
        Me.lblInternalRemarks = New System.Windows.Forms.Label()
        Me.tbInternalRemarks = New System.Windows.Forms.TextBox()
        Me.lblSubStatus = New System.Windows.Forms.Label()
        Me.cbSubStatus = New System.Windows.Forms.ComboBox()
        Me.tbExcavationDate = New System.Windows.Forms.TextBox()
        Me.lblExcavationDate = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.calExcavationDate)
        Me.Panel1.Controls.Add(Me.tbAddAutolog)
        Me.Panel1.Controls.Add(Me.lblAddAutolog)
        Me.Panel1.Controls.Add(Me.lblInternalRemarks)
        Me.Panel1.Controls.Add(Me.tbInternalRemarks)
        Me.Panel1.Controls.Add(Me.lblSubStatus)
        Me.Panel1.Controls.Add(Me.cbSubStatus)
        Me.Panel1.Controls.Add(Me.tbExcavationDate)
        Me.Panel1.Controls.Add(Me.lblExcavationDate)
        Me.Panel1.Location = New System.Drawing.Point(13, 13)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(511, 250)
        Me.Panel1.TabIndex = 0
        '
        'calExcavationDate
        '
        Me.calExcavationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calExcavationDate.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.calExcavationDate.Location = New System.Drawing.Point(9, 30)
        Me.calExcavationDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calExcavationDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calExcavationDate.Name = "calExcavationDate"
        Me.calExcavationDate.SelectedDate = New Date(CType(0, Long))
        Me.calExcavationDate.Size = New System.Drawing.Size(210, 168)
        Me.calExcavationDate.TabIndex = 256
        '
        'tbAddAutolog
        '
        Me.tbAddAutolog.Location = New System.Drawing.Point(243, 203)
        Me.tbAddAutolog.Name = "tbAddAutolog"
        Me.tbAddAutolog.Size = New System.Drawing.Size(255, 20)
        Me.tbAddAutolog.TabIndex = 8
        '
        'lblAddAutolog
        '
        Me.lblAddAutolog.AutoSize = True
        Me.lblAddAutolog.Location = New System.Drawing.Point(240, 185)
        Me.lblAddAutolog.Name = "lblAddAutolog"
        Me.lblAddAutolog.Size = New System.Drawing.Size(130, 13)
        Me.lblAddAutolog.TabIndex = 7
        Me.lblAddAutolog.Text = "Add Custom Autolog Entry"
        '
        'lblInternalRemarks
        '
        Me.lblInternalRemarks.AutoSize = True
        Me.lblInternalRemarks.Location = New System.Drawing.Point(240, 62)
        Me.lblInternalRemarks.Name = "lblInternalRemarks"
        Me.lblInternalRemarks.Size = New System.Drawing.Size(109, 13)
        Me.lblInternalRemarks.TabIndex = 6
        Me.lblInternalRemarks.Text = "Add Internal Remarks"
        '
        'tbInternalRemarks
        '
        Me.tbInternalRemarks.Location = New System.Drawing.Point(243, 78)
        Me.tbInternalRemarks.Multiline = True
        Me.tbInternalRemarks.Name = "tbInternalRemarks"
        Me.tbInternalRemarks.Size = New System.Drawing.Size(255, 91)
        Me.tbInternalRemarks.TabIndex = 5
        '
        'lblSubStatus
        '
        Me.lblSubStatus.AutoSize = True
        Me.lblSubStatus.Location = New System.Drawing.Point(240, 15)
        Me.lblSubStatus.Name = "lblSubStatus"
        Me.lblSubStatus.Size = New System.Drawing.Size(96, 13)
        Me.lblSubStatus.TabIndex = 4
        Me.lblSubStatus.Text = "Change SubStatus"
        '
        'cbSubStatus
        '
        Me.cbSubStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbSubStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbSubStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSubStatus.FormattingEnabled = True
        Me.cbSubStatus.Location = New System.Drawing.Point(243, 30)
        Me.cbSubStatus.Name = "cbSubStatus"
        Me.cbSubStatus.Size = New System.Drawing.Size(177, 21)
        Me.cbSubStatus.TabIndex = 3
        '
        'tbExcavationDate
        '
        Me.tbExcavationDate.Location = New System.Drawing.Point(9, 203)
        Me.tbExcavationDate.Name = "tbExcavationDate"
        Me.tbExcavationDate.ReadOnly = True
        Me.tbExcavationDate.Size = New System.Drawing.Size(210, 20)
        Me.tbExcavationDate.TabIndex = 2
        '
        'lblExcavationDate
        '
        Me.lblExcavationDate.AutoSize = True
        Me.lblExcavationDate.Location = New System.Drawing.Point(25, 15)
        Me.lblExcavationDate.Name = "lblExcavationDate"
        Me.lblExcavationDate.Size = New System.Drawing.Size(126, 13)
        Me.lblExcavationDate.TabIndex = 1
        Me.lblExcavationDate.Text = "Change Excavation Date"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancel.Location = New System.Drawing.Point(12, 269)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(177, 45)
        Me.btnCancel.TabIndex = 193
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnAccept
        '
        Me.btnAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAccept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnAccept.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAccept.Location = New System.Drawing.Point(347, 269)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(177, 45)
        Me.btnAccept.TabIndex = 194
        Me.btnAccept.Text = "Accept"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'MultipleTicketChangeSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 326)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "MultipleTicketChangeSelectionForm"
        Me.Text = "Alter Selected Tickets"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents tbAddAutolog As System.Windows.Forms.TextBox
    Friend WithEvents lblAddAutolog As System.Windows.Forms.Label
    Friend WithEvents lblInternalRemarks As System.Windows.Forms.Label
    Friend WithEvents tbInternalRemarks As System.Windows.Forms.TextBox
    Friend WithEvents lblSubStatus As System.Windows.Forms.Label
    Friend WithEvents cbSubStatus As System.Windows.Forms.ComboBox
    Friend WithEvents tbExcavationDate As System.Windows.Forms.TextBox
    Friend WithEvents lblExcavationDate As System.Windows.Forms.Label
    Friend WithEvents calExcavationDate As Calendar
End Class
