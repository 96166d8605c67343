<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHolidayTracker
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.calHolidays = New Torrivex.Calendar
        Me.dgvHolidays = New Torrivex.CustomDataGridView
        Me.gbAddHoliday = New System.Windows.Forms.GroupBox
        Me.btnAddHoliday = New System.Windows.Forms.Button
        Me.tbAddHoliday = New System.Windows.Forms.TextBox
        Me.btnSaveAndExit = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        CType(Me.dgvHolidays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAddHoliday.SuspendLayout()
        Me.SuspendLayout()
        '
        'calHolidays
        '
        Me.calHolidays.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calHolidays.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.calHolidays.Location = New System.Drawing.Point(12, 11)
        Me.calHolidays.Margin = New System.Windows.Forms.Padding(2)
        Me.calHolidays.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calHolidays.Name = "calHolidays"
        Me.calHolidays.SelectedDate = New Date(2014, 5, 7, 10, 17, 57, 72)
        Me.calHolidays.Size = New System.Drawing.Size(210, 181)
        Me.calHolidays.TabIndex = 259
        '
        'dgvHolidays
        '
        Me.dgvHolidays.AllowUserToAddRows = False
        Me.dgvHolidays.AllowUserToDeleteRows = False
        Me.dgvHolidays.AllowUserToOrderColumns = True
        Me.dgvHolidays.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvHolidays.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvHolidays.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvHolidays.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvHolidays.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHolidays.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvHolidays.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHolidays.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvHolidays.EnableHeadersVisualStyles = False
        Me.dgvHolidays.Location = New System.Drawing.Point(12, 197)
        Me.dgvHolidays.Name = "dgvHolidays"
        Me.dgvHolidays.ReadOnly = True
        Me.dgvHolidays.RowHeadersVisible = False
        Me.dgvHolidays.RowTemplate.Height = 19
        Me.dgvHolidays.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHolidays.ShowCellToolTips = False
        Me.dgvHolidays.Size = New System.Drawing.Size(320, 221)
        Me.dgvHolidays.TabIndex = 260
        '
        'gbAddHoliday
        '
        Me.gbAddHoliday.Controls.Add(Me.btnAddHoliday)
        Me.gbAddHoliday.Controls.Add(Me.tbAddHoliday)
        Me.gbAddHoliday.Location = New System.Drawing.Point(227, 12)
        Me.gbAddHoliday.Name = "gbAddHoliday"
        Me.gbAddHoliday.Size = New System.Drawing.Size(224, 90)
        Me.gbAddHoliday.TabIndex = 261
        Me.gbAddHoliday.TabStop = False
        Me.gbAddHoliday.Text = "Add New Holiday"
        '
        'btnAddHoliday
        '
        Me.btnAddHoliday.Location = New System.Drawing.Point(116, 45)
        Me.btnAddHoliday.Name = "btnAddHoliday"
        Me.btnAddHoliday.Size = New System.Drawing.Size(102, 37)
        Me.btnAddHoliday.TabIndex = 264
        Me.btnAddHoliday.Text = "Add Holiday"
        Me.btnAddHoliday.UseVisualStyleBackColor = True
        '
        'tbAddHoliday
        '
        Me.tbAddHoliday.Location = New System.Drawing.Point(7, 19)
        Me.tbAddHoliday.Name = "tbAddHoliday"
        Me.tbAddHoliday.Size = New System.Drawing.Size(211, 20)
        Me.tbAddHoliday.TabIndex = 0
        '
        'btnSaveAndExit
        '
        Me.btnSaveAndExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndExit.Location = New System.Drawing.Point(343, 381)
        Me.btnSaveAndExit.Name = "btnSaveAndExit"
        Me.btnSaveAndExit.Size = New System.Drawing.Size(102, 37)
        Me.btnSaveAndExit.TabIndex = 2
        Me.btnSaveAndExit.Text = "Save And Exit"
        Me.btnSaveAndExit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(343, 338)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(102, 37)
        Me.btnCancel.TabIndex = 262
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(343, 197)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(102, 37)
        Me.btnDelete.TabIndex = 263
        Me.btnDelete.Text = "Remove Holiday"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'frmHolidayTracker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 430)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSaveAndExit)
        Me.Controls.Add(Me.gbAddHoliday)
        Me.Controls.Add(Me.dgvHolidays)
        Me.Controls.Add(Me.calHolidays)
        Me.Name = "frmHolidayTracker"
        Me.Text = "Holiday Tracker"
        CType(Me.dgvHolidays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAddHoliday.ResumeLayout(False)
        Me.gbAddHoliday.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents calHolidays As Calendar
    Friend WithEvents dgvHolidays As CustomDataGridView
    Friend WithEvents gbAddHoliday As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddHoliday As System.Windows.Forms.Button
    Friend WithEvents tbAddHoliday As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveAndExit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
End Class
