Partial Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDispatchOverviewScreen))
        Me.Button9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button9.Location = New System.Drawing.Point(900, 6)
        Me.Button9.Name = "Button9"
        Me.Button9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button9.Size = New System.Drawing.Size(90, 42)
        Me.Button9.TabIndex = 23
        Me.Button9.Text = "Override Assignment"
        Me.Button9.UseVisualStyleBackColor = False
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(18, 580)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(102, 18)
        Me.Label20.TabIndex = 21
        Me.Label20.Text = "Search Results:"
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(120, 574)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(868, 20)
        Me.TextBox1.TabIndex = 22
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(114, 6)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(96, 18)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "Enter ID Number:"
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(348, 6)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(114, 18)
        Me.Label22.TabIndex = 18
        Me.Label22.Text = "Enter Request Num:"
        Me.TextBox2.Location = New System.Drawing.Point(114, 24)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 20)
        Me.TextBox2.TabIndex = 17
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(582, 6)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 18)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "Enter Address:"
        Me.TextBox3.Location = New System.Drawing.Point(582, 24)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 20)
        Me.TextBox3.TabIndex = 15
        Me.Button10.BackColor = System.Drawing.SystemColors.Control
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button10.Location = New System.Drawing.Point(240, 6)
        Me.Button10.Name = "Button10"
        Me.Button10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button10.Size = New System.Drawing.Size(82, 42)
        Me.Button10.TabIndex = 14
        Me.Button10.Text = "ID Search"
        Me.Button10.UseVisualStyleBackColor = False
        Me.Button11.BackColor = System.Drawing.SystemColors.Control
        Me.Button11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button11.Location = New System.Drawing.Point(474, 6)
        Me.Button11.Name = "Button11"
        Me.Button11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button11.Size = New System.Drawing.Size(82, 42)
        Me.Button11.TabIndex = 13
        Me.Button11.Text = "Request Num Search"
        Me.Button11.UseVisualStyleBackColor = False
        Me.Button12.BackColor = System.Drawing.SystemColors.Control
        Me.Button12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button12.Location = New System.Drawing.Point(708, 6)
        Me.Button12.Name = "Button12"
        Me.Button12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button12.Size = New System.Drawing.Size(82, 42)
        Me.Button12.TabIndex = 12
        Me.Button12.Text = "Address Search"
        Me.Button12.UseVisualStyleBackColor = False
        Me.Button13.BackColor = System.Drawing.SystemColors.Control
        Me.Button13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button13.Location = New System.Drawing.Point(8, 6)
        Me.Button13.Name = "Button13"
        Me.Button13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button13.Size = New System.Drawing.Size(82, 42)
        Me.Button13.TabIndex = 4
        Me.Button13.Text = "Full Search"
        Me.Button13.UseVisualStyleBackColor = False
        Me.TextBox4.Location = New System.Drawing.Point(348, 24)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 20)
        Me.TextBox4.TabIndex = 19
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(992, 602)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "Active Tickets"
        Me.TabPage5.UseVisualStyleBackColor = True
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(992, 602)
        Me.TabPage6.TabIndex = 2
        Me.TabPage6.Text = "Map Screen"
        Me.TabPage6.UseVisualStyleBackColor = True
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Controls.Add(Me.Label47)
        Me.GroupBox1.Controls.Add(Me.Label48)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(3, -8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(418, 80)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(281, 63)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(127, 15)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "Revised Excavation"
        Me.Label16.BackColor = System.Drawing.Color.SandyBrown
        Me.Label16.Location = New System.Drawing.Point(242, 63)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 12)
        Me.Label16.TabIndex = 29
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(156, 63)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 15)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Sewer Lateral"
        Me.Label12.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Label12.Location = New System.Drawing.Point(120, 63)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 12)
        Me.Label12.TabIndex = 28
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(40, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 15)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Planning"
        Me.Label10.BackColor = System.Drawing.Color.Violet
        Me.Label10.Location = New System.Drawing.Point(6, 63)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 12)
        Me.Label10.TabIndex = 25
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(156, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 15)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Archived"
        Me.Label31.BackColor = System.Drawing.Color.YellowGreen
        Me.Label31.Location = New System.Drawing.Point(242, 11)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(34, 12)
        Me.Label31.TabIndex = 13
        Me.Label2.BackColor = System.Drawing.Color.Gold
        Me.Label2.Location = New System.Drawing.Point(120, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 12)
        Me.Label2.TabIndex = 24
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(281, 46)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(127, 15)
        Me.Label34.TabIndex = 21
        Me.Label34.Text = "Assistance Required"
        Me.Label35.BackColor = System.Drawing.Color.DarkMagenta
        Me.Label35.Location = New System.Drawing.Point(242, 46)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(34, 12)
        Me.Label35.TabIndex = 20
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(156, 29)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(71, 18)
        Me.Label36.TabIndex = 19
        Me.Label36.Text = "Cancelled"
        Me.Label37.BackColor = System.Drawing.Color.DeepPink
        Me.Label37.Location = New System.Drawing.Point(120, 29)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(34, 12)
        Me.Label37.TabIndex = 18
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(156, 11)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(85, 12)
        Me.Label38.TabIndex = 17
        Me.Label38.Text = "Completed"
        Me.Label39.BackColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(120, 11)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(34, 12)
        Me.Label39.TabIndex = 16
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(280, 11)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(136, 18)
        Me.Label40.TabIndex = 14
        Me.Label40.Text = "Printed"
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(280, 29)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(127, 18)
        Me.Label41.TabIndex = 12
        Me.Label41.Text = "Meet Requested"
        Me.Label42.BackColor = System.Drawing.Color.Green
        Me.Label42.Location = New System.Drawing.Point(242, 29)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(34, 12)
        Me.Label42.TabIndex = 11
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(40, 29)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(78, 18)
        Me.Label43.TabIndex = 10
        Me.Label43.Text = "Emergency"
        Me.Label44.BackColor = System.Drawing.Color.Yellow
        Me.Label44.Location = New System.Drawing.Point(6, 29)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(34, 12)
        Me.Label44.TabIndex = 9
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(40, 12)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(73, 11)
        Me.Label45.TabIndex = 8
        Me.Label45.Text = "Late"
        Me.Label46.BackColor = System.Drawing.Color.Red
        Me.Label46.Location = New System.Drawing.Point(6, 12)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(34, 12)
        Me.Label46.TabIndex = 7
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(40, 46)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(78, 15)
        Me.Label47.TabIndex = 15
        Me.Label47.Text = "Priority Call"
        Me.Label48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label48.Location = New System.Drawing.Point(6, 46)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(34, 12)
        Me.Label48.TabIndex = 14
        Me.txtFaxCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFaxCount.BackColor = System.Drawing.Color.Gainsboro
        Me.txtFaxCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFaxCount.Location = New System.Drawing.Point(776, 55)
        Me.txtFaxCount.Multiline = True
        Me.txtFaxCount.Name = "txtFaxCount"
        Me.txtFaxCount.Size = New System.Drawing.Size(40, 17)
        Me.txtFaxCount.TabIndex = 22
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(608, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 22)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Fax Maintenance Required:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "UtiLocate 2"
        Me.NotifyIcon1.Visible = True
        Me.lblUnassignedSewer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUnassignedSewer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnassignedSewer.Location = New System.Drawing.Point(434, 1)
        Me.lblUnassignedSewer.Name = "lblUnassignedSewer"
        Me.lblUnassignedSewer.Size = New System.Drawing.Size(125, 21)
        Me.lblUnassignedSewer.TabIndex = 25
        Me.lblUnassignedSewer.Text = "Unassigned Sewer:"
        Me.lblUnassignedSewer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUnassignedSewer.Visible = False
        Me.txtUnassignedSewers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUnassignedSewers.BackColor = System.Drawing.Color.Gainsboro
        Me.txtUnassignedSewers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtUnassignedSewers.Location = New System.Drawing.Point(565, 5)
        Me.txtUnassignedSewers.Multiline = True
        Me.txtUnassignedSewers.Name = "txtUnassignedSewers"
        Me.txtUnassignedSewers.Size = New System.Drawing.Size(40, 17)
        Me.txtUnassignedSewers.TabIndex = 26
        Me.txtUnassignedSewers.Visible = False
        Me.lblUnassignedDamages.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUnassignedDamages.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnassignedDamages.Location = New System.Drawing.Point(425, 26)
        Me.lblUnassignedDamages.Name = "lblUnassignedDamages"
        Me.lblUnassignedDamages.Size = New System.Drawing.Size(134, 22)
        Me.lblUnassignedDamages.TabIndex = 27
        Me.lblUnassignedDamages.Text = "Unassigned Damages:"
        Me.lblUnassignedDamages.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUnassignedDamages.Visible = False
        Me.txtUnassignedDamages.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUnassignedDamages.BackColor = System.Drawing.Color.Gainsboro
        Me.txtUnassignedDamages.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtUnassignedDamages.Location = New System.Drawing.Point(565, 31)
        Me.txtUnassignedDamages.Multiline = True
        Me.txtUnassignedDamages.Name = "txtUnassignedDamages"
        Me.txtUnassignedDamages.Size = New System.Drawing.Size(40, 17)
        Me.txtUnassignedDamages.TabIndex = 28
        Me.txtUnassignedDamages.Visible = False
        Me.timerRefreshSummary.Interval = 60000
        Me.CMSDataGridView.Name = "CMSDataGridView"
        Me.CMSDataGridView.Size = New System.Drawing.Size(61, 4)
        Me.CMSTabControl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMIAddSearch, Me.TSMIRemoveSearch})
        Me.CMSTabControl.Name = "CMSTabControl"
        Me.CMSTabControl.Size = New System.Drawing.Size(164, 48)
        Me.TSMIAddSearch.Name = "TSMIAddSearch"
        Me.TSMIAddSearch.Size = New System.Drawing.Size(163, 22)
        Me.TSMIAddSearch.Text = "Add Search Tab"
        Me.TSMIRemoveSearch.Name = "TSMIRemoveSearch"
        Me.TSMIRemoveSearch.Size = New System.Drawing.Size(163, 22)
        Me.TSMIRemoveSearch.Text = "Close Search Tab"
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = My.Resources.Resources._exit
        Me.cmdExit.Location = New System.Drawing.Point(956, 6)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(42, 42)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.UseVisualStyleBackColor = False
        Me.txtOOCMinutes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOOCMinutes.BackColor = System.Drawing.Color.Gainsboro
        Me.txtOOCMinutes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOOCMinutes.Location = New System.Drawing.Point(565, 55)
        Me.txtOOCMinutes.Multiline = True
        Me.txtOOCMinutes.Name = "txtOOCMinutes"
        Me.txtOOCMinutes.Size = New System.Drawing.Size(40, 17)
        Me.txtOOCMinutes.TabIndex = 31
        Me.txtOOCMinutes.Visible = False
        Me.lblOOCMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOOCMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOOCMin.Location = New System.Drawing.Point(422, 50)
        Me.lblOOCMin.Name = "lblOOCMin"
        Me.lblOOCMin.Size = New System.Drawing.Size(137, 22)
        Me.lblOOCMin.TabIndex = 30
        Me.lblOOCMin.Text = "Last ticket rec’d (min):"
        Me.lblOOCMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOOCMin.Visible = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(1006, 696)
        Me.Controls.Add(Me.txtOOCMinutes)
        Me.Controls.Add(Me.lblOOCMin)
        Me.Controls.Add(Me.cmdViewReports)
        Me.Controls.Add(Me.txtUnassignedDamages)
        Me.Controls.Add(Me.lblUnassignedDamages)
        Me.Controls.Add(Me.txtUnassignedSewers)
        Me.Controls.Add(Me.lblUnassignedSewer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFaxCount)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdViewStandardReport)
        Me.Controls.Add(Me.lblDispatchOverview_NumberUnassigned2)
        Me.Controls.Add(Me.txtUnassignedEmergencies)
        Me.Controls.Add(Me.txtNumUnassigned)
        Me.Controls.Add(Me.lblDispatchOverview_NumberUnassigned)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.tcOverviewScreen)
        Me.Controls.Add(Me.cmdExit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDispatchOverviewScreen"
        Me.Text = "Utilocate Dispatch -  Ticket Overview Screen"
        Me.tcOverviewScreen.ResumeLayout(False)
        Me.tpLookupRequired.ResumeLayout(False)
        Me.tpLookupRequired.PerformLayout()
        CType(Me.dgvLookupRequired, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMSCellRightClick.ResumeLayout(False)
        Me.tpOverviewScreen.ResumeLayout(False)
        Me.tpOverviewScreen.PerformLayout()
        CType(Me.dgvOverviewScreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpYourTickets_UnProcessed.ResumeLayout(False)
        Me.tpYourTickets_UnProcessed.PerformLayout()
        CType(Me.dgvYourTickets_Unprocessed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpYourTickets_Processed.ResumeLayout(False)
        Me.tpYourTickets_Processed.PerformLayout()
        CType(Me.dgvYourTickets_Processed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSearchScreen.ResumeLayout(False)
        Me.tpSearchScreen.PerformLayout()
        Me.tcSearchControl.ResumeLayout(False)
        Me.tpSearch1.ResumeLayout(False)
        CType(Me.dgvSearch1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpActive.ResumeLayout(False)
        Me.tpActive.PerformLayout()
        CType(Me.dgvActiveTickets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLocatorSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpTicketsSpecial.ResumeLayout(False)
        Me.tpTicketsSpecial.PerformLayout()
        CType(Me.dgvTicketsSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpFax.ResumeLayout(False)
        CType(Me.dgvFax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDamages.ResumeLayout(False)
        CType(Me.dgvDamages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmCompletions_WorkDetails.ResumeLayout(False)
        Me.frmCompletions_WorkDetails.PerformLayout()
        Me.tpLocalMap.ResumeLayout(False)
        Me.gbAreaInfo.ResumeLayout(False)
        Me.gbAreaInfo.PerformLayout()
        Me.gbMapInfo.ResumeLayout(False)
        Me.gbMapInfo.PerformLayout()
        Me.tpCompleted.ResumeLayout(False)
        CType(Me.dgvCompleted, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpFaxCheck.ResumeLayout(False)
        Me.tpFaxCheck.PerformLayout()
        CType(Me.dgvFaxed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvFaxCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpMyActivityLog.ResumeLayout(False)
        Me.tpMyActivityLog.PerformLayout()
        CType(Me.dgvMyActivityLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.CMSTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
