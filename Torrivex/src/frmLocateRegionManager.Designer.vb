<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLocateRegionManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLocateRegionManager))
        Me.lblSelectRegion = New System.Windows.Forms.Label
        Me.cbSelectRegion = New System.Windows.Forms.ComboBox
        Me.lblRegion = New System.Windows.Forms.Label
        Me.txtRegion = New System.Windows.Forms.TextBox
        Me.lblSubRegion = New System.Windows.Forms.Label
        Me.txtSubRegion = New System.Windows.Forms.TextBox
        Me.lblNoteRegion = New System.Windows.Forms.Label
        Me.btnSaveRegion = New System.Windows.Forms.Button
        Me.btnExitRegion = New System.Windows.Forms.Button
        Me.gbRegionDetails = New System.Windows.Forms.GroupBox
        Me.btnNewRegion = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.plRegionHeading = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblRegionHeading = New System.Windows.Forms.Label
        Me.gbRegionDetails.SuspendLayout()
        Me.plRegionHeading.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSelectRegion
        '
        Me.lblSelectRegion.AutoSize = True
        Me.lblSelectRegion.ForeColor = System.Drawing.Color.Black
        Me.lblSelectRegion.Location = New System.Drawing.Point(41, 51)
        Me.lblSelectRegion.Name = "lblSelectRegion"
        Me.lblSelectRegion.Size = New System.Drawing.Size(85, 14)
        Me.lblSelectRegion.TabIndex = 0
        Me.lblSelectRegion.Text = "Select Region:"
        '
        'cbSelectRegion
        '
        Me.cbSelectRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSelectRegion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSelectRegion.FormattingEnabled = True
        Me.cbSelectRegion.Location = New System.Drawing.Point(140, 48)
        Me.cbSelectRegion.Name = "cbSelectRegion"
        Me.cbSelectRegion.Size = New System.Drawing.Size(160, 22)
        Me.cbSelectRegion.TabIndex = 1
        '
        'lblRegion
        '
        Me.lblRegion.AutoSize = True
        Me.lblRegion.ForeColor = System.Drawing.Color.Black
        Me.lblRegion.Location = New System.Drawing.Point(74, 107)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(52, 14)
        Me.lblRegion.TabIndex = 2
        Me.lblRegion.Text = "Region:*"
        '
        'txtRegion
        '
        Me.txtRegion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegion.Location = New System.Drawing.Point(140, 104)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.Size = New System.Drawing.Size(160, 20)
        Me.txtRegion.TabIndex = 3
        '
        'lblSubRegion
        '
        Me.lblSubRegion.AutoSize = True
        Me.lblSubRegion.ForeColor = System.Drawing.Color.Black
        Me.lblSubRegion.Location = New System.Drawing.Point(51, 166)
        Me.lblSubRegion.Name = "lblSubRegion"
        Me.lblSubRegion.Size = New System.Drawing.Size(75, 14)
        Me.lblSubRegion.TabIndex = 4
        Me.lblSubRegion.Text = "Municipality:"
        '
        'txtSubRegion
        '
        Me.txtSubRegion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubRegion.Location = New System.Drawing.Point(140, 163)
        Me.txtSubRegion.Name = "txtSubRegion"
        Me.txtSubRegion.Size = New System.Drawing.Size(160, 20)
        Me.txtSubRegion.TabIndex = 5
        '
        'lblNoteRegion
        '
        Me.lblNoteRegion.AutoSize = True
        Me.lblNoteRegion.Font = New System.Drawing.Font("Times New Roman", 9.75!)
        Me.lblNoteRegion.ForeColor = System.Drawing.Color.Black
        Me.lblNoteRegion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNoteRegion.Location = New System.Drawing.Point(78, 16)
        Me.lblNoteRegion.Name = "lblNoteRegion"
        Me.lblNoteRegion.Size = New System.Drawing.Size(197, 15)
        Me.lblNoteRegion.TabIndex = 44
        Me.lblNoteRegion.Text = "Note: Fields maked * are mandatory"
        '
        'btnSaveRegion
        '
        Me.btnSaveRegion.ForeColor = System.Drawing.Color.Black
        Me.btnSaveRegion.Location = New System.Drawing.Point(81, 211)
        Me.btnSaveRegion.Name = "btnSaveRegion"
        Me.btnSaveRegion.Size = New System.Drawing.Size(75, 32)
        Me.btnSaveRegion.TabIndex = 45
        Me.btnSaveRegion.Text = "Save"
        Me.btnSaveRegion.UseVisualStyleBackColor = True
        '
        'btnExitRegion
        '
        Me.btnExitRegion.ForeColor = System.Drawing.Color.Black
        Me.btnExitRegion.Location = New System.Drawing.Point(251, 211)
        Me.btnExitRegion.Name = "btnExitRegion"
        Me.btnExitRegion.Size = New System.Drawing.Size(75, 32)
        Me.btnExitRegion.TabIndex = 46
        Me.btnExitRegion.Text = "Cancel"
        Me.btnExitRegion.UseVisualStyleBackColor = True
        '
        'gbRegionDetails
        '
        Me.gbRegionDetails.Controls.Add(Me.btnNewRegion)
        Me.gbRegionDetails.Controls.Add(Me.Panel1)
        Me.gbRegionDetails.Controls.Add(Me.Panel2)
        Me.gbRegionDetails.Controls.Add(Me.btnExitRegion)
        Me.gbRegionDetails.Controls.Add(Me.btnSaveRegion)
        Me.gbRegionDetails.Controls.Add(Me.lblNoteRegion)
        Me.gbRegionDetails.Controls.Add(Me.txtSubRegion)
        Me.gbRegionDetails.Controls.Add(Me.lblSubRegion)
        Me.gbRegionDetails.Controls.Add(Me.txtRegion)
        Me.gbRegionDetails.Controls.Add(Me.lblRegion)
        Me.gbRegionDetails.Controls.Add(Me.cbSelectRegion)
        Me.gbRegionDetails.Controls.Add(Me.lblSelectRegion)
        Me.gbRegionDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbRegionDetails.ForeColor = System.Drawing.Color.Maroon
        Me.gbRegionDetails.Location = New System.Drawing.Point(2, 58)
        Me.gbRegionDetails.Name = "gbRegionDetails"
        Me.gbRegionDetails.Size = New System.Drawing.Size(433, 249)
        Me.gbRegionDetails.TabIndex = 47
        Me.gbRegionDetails.TabStop = False
        Me.gbRegionDetails.Text = "Region Details"
        '
        'btnNewRegion
        '
        Me.btnNewRegion.ForeColor = System.Drawing.Color.Black
        Me.btnNewRegion.Location = New System.Drawing.Point(332, 160)
        Me.btnNewRegion.Name = "btnNewRegion"
        Me.btnNewRegion.Size = New System.Drawing.Size(81, 23)
        Me.btnNewRegion.TabIndex = 49
        Me.btnNewRegion.Text = "New Region"
        Me.btnNewRegion.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.ForeColor = System.Drawing.Color.Red
        Me.Panel1.Location = New System.Drawing.Point(1, 76)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(431, 2)
        Me.Panel1.TabIndex = 47
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.ForeColor = System.Drawing.Color.Red
        Me.Panel2.Location = New System.Drawing.Point(0, 195)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(433, 2)
        Me.Panel2.TabIndex = 48
        '
        'plRegionHeading
        '
        Me.plRegionHeading.BackColor = System.Drawing.Color.Silver
        Me.plRegionHeading.Controls.Add(Me.PictureBox2)
        Me.plRegionHeading.Controls.Add(Me.lblRegionHeading)
        Me.plRegionHeading.Location = New System.Drawing.Point(-6, 0)
        Me.plRegionHeading.Name = "plRegionHeading"
        Me.plRegionHeading.Size = New System.Drawing.Size(449, 58)
        Me.plRegionHeading.TabIndex = 48
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(61, 58)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 5
        Me.PictureBox2.TabStop = False
        '
        'lblRegionHeading
        '
        Me.lblRegionHeading.AutoSize = True
        Me.lblRegionHeading.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegionHeading.ForeColor = System.Drawing.Color.Black
        Me.lblRegionHeading.Location = New System.Drawing.Point(144, 18)
        Me.lblRegionHeading.Name = "lblRegionHeading"
        Me.lblRegionHeading.Size = New System.Drawing.Size(174, 24)
        Me.lblRegionHeading.TabIndex = 0
        Me.lblRegionHeading.Text = "Region Manager"
        '
        'frmLocateRegionManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(437, 311)
        Me.Controls.Add(Me.plRegionHeading)
        Me.Controls.Add(Me.gbRegionDetails)
        Me.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLocateRegionManager"
        Me.Text = "Region Manager"
        Me.gbRegionDetails.ResumeLayout(False)
        Me.gbRegionDetails.PerformLayout()
        Me.plRegionHeading.ResumeLayout(False)
        Me.plRegionHeading.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSelectRegion As System.Windows.Forms.Label
    Friend WithEvents cbSelectRegion As System.Windows.Forms.ComboBox
    Friend WithEvents lblRegion As System.Windows.Forms.Label
    Friend WithEvents txtRegion As System.Windows.Forms.TextBox
    Friend WithEvents lblSubRegion As System.Windows.Forms.Label
    Friend WithEvents txtSubRegion As System.Windows.Forms.TextBox
    Friend WithEvents lblNoteRegion As System.Windows.Forms.Label
    Friend WithEvents btnSaveRegion As System.Windows.Forms.Button
    Friend WithEvents btnExitRegion As System.Windows.Forms.Button
    Friend WithEvents gbRegionDetails As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents plRegionHeading As System.Windows.Forms.Panel
    Friend WithEvents lblRegionHeading As System.Windows.Forms.Label
    Public WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnNewRegion As System.Windows.Forms.Button
End Class
