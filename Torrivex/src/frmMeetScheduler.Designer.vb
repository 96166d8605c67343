Partial Class frmMeetScheduler
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMeetScheduler))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblMeetSchedule_MoveToDate = New System.Windows.Forms.Label
        Me.lbNoMatchingResults = New System.Windows.Forms.Label
        Me.lblMeetSchedule_SelectedDate = New System.Windows.Forms.Label
        Me.txtSelectedDate = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.calendar = New ComponentGo.Calendars.DailyCalendar
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button2 = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.cmdAccept = New System.Windows.Forms.Button
        Me.tabControl = New System.Windows.Forms.TabControl
        Me.tabAppointmentCalendar = New System.Windows.Forms.TabPage
        Me.txtChosenLocator = New System.Windows.Forms.TextBox
        Me.lblMeetSchedule = New System.Windows.Forms.GroupBox
        Me.lblMeetSchedule_Select = New System.Windows.Forms.Label
        Me.cbChoseLocator = New System.Windows.Forms.ComboBox
        Me.lblMeetSchedule_ChosenArea = New System.Windows.Forms.Label
        Me.mcDaySelector = New Calendar
        Me.tabAppointmentOverview = New System.Windows.Forms.TabPage
        Me.calEndDate = New Calendar
        Me.calStartDate = New Calendar
        Me.lblFullSearch_SubRegion = New System.Windows.Forms.Label
        Me.txtExcavator = New System.Windows.Forms.TextBox
        Me.cbLocators = New System.Windows.Forms.ComboBox
        Me.lblFullSearch_AssignedTo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCompletions_ExcavationDate = New System.Windows.Forms.Label
        Me.dgvAppointments = New System.Windows.Forms.DataGridView
        Me.Panel1.SuspendLayout()
        Me.tabControl.SuspendLayout()
        Me.tabAppointmentCalendar.SuspendLayout()
        Me.lblMeetSchedule.SuspendLayout()
        Me.tabAppointmentOverview.SuspendLayout()
        CType(Me.dgvAppointments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMeetSchedule_MoveToDate
        '
        resources.ApplyResources(Me.lblMeetSchedule_MoveToDate, "lblMeetSchedule_MoveToDate")
        Me.lblMeetSchedule_MoveToDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblMeetSchedule_MoveToDate.Name = "lblMeetSchedule_MoveToDate"
        '
        'lbNoMatchingResults
        '
        resources.ApplyResources(Me.lbNoMatchingResults, "lbNoMatchingResults")
        Me.lbNoMatchingResults.Name = "lbNoMatchingResults"
        '
        'lblMeetSchedule_SelectedDate
        '
        resources.ApplyResources(Me.lblMeetSchedule_SelectedDate, "lblMeetSchedule_SelectedDate")
        Me.lblMeetSchedule_SelectedDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblMeetSchedule_SelectedDate.Name = "lblMeetSchedule_SelectedDate"
        '
        'txtSelectedDate
        '
        resources.ApplyResources(Me.txtSelectedDate, "txtSelectedDate")
        Me.txtSelectedDate.Name = "txtSelectedDate"
        Me.txtSelectedDate.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.calendar)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'calendar
        '
        Me.calendar.CalendarVersion = 1
        Me.calendar.DaysLabelColor = System.Drawing.Color.White
        resources.ApplyResources(Me.calendar, "calendar")
        Me.calendar.FirstDate = New Date(2004, 7, 14, 0, 0, 0, 0)
        Me.calendar.FreeDay = CType(1, ComponentGo.Calendars.FreeDays)
        Me.calendar.FreeHourColor = System.Drawing.Color.PaleGoldenrod
        Me.calendar.HoursLabelColor = System.Drawing.Color.Silver
        Me.calendar.LineColor = System.Drawing.Color.Black
        Me.calendar.Name = "calendar"
        Me.calendar.ResourcesLabelColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.calendar.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.calendar.TabStop = False
        Me.calendar.VisibleColumns = 3
        Me.calendar.WorkHourBegin = System.TimeSpan.Parse("07:00:00")
        Me.calendar.WorkHourColor = System.Drawing.Color.White
        Me.calendar.WorkHourColorSecond = System.Drawing.Color.White
        Me.calendar.WorkHourEnd = System.TimeSpan.Parse("19:00:00")
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = My.Resources.Resources._exit
        Me.Button2.Name = "Button2"
        Me.ToolTip1.SetToolTip(Me.Button2, resources.GetString("Button2.ToolTip"))
        Me.Button2.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdExit, "cmdExit")
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Name = "cmdExit"
        Me.ToolTip1.SetToolTip(Me.cmdExit, resources.GetString("cmdExit.ToolTip"))
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Image = My.Resources.Resources._exit
        Me.Button1.Name = "Button1"
        Me.ToolTip1.SetToolTip(Me.Button1, resources.GetString("Button1.ToolTip"))
        Me.Button1.UseVisualStyleBackColor = False
        '
        'cmdAccept
        '
        Me.cmdAccept.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAccept.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdAccept, "cmdAccept")
        Me.cmdAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccept.Name = "cmdAccept"
        Me.ToolTip1.SetToolTip(Me.cmdAccept, resources.GetString("cmdAccept.ToolTip"))
        Me.cmdAccept.UseVisualStyleBackColor = False
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tabAppointmentCalendar)
        Me.tabControl.Controls.Add(Me.tabAppointmentOverview)
        resources.ApplyResources(Me.tabControl, "tabControl")
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        '
        'tabAppointmentCalendar
        '
        Me.tabAppointmentCalendar.Controls.Add(Me.txtChosenLocator)
        Me.tabAppointmentCalendar.Controls.Add(Me.lblMeetSchedule)
        Me.tabAppointmentCalendar.Controls.Add(Me.lblMeetSchedule_ChosenArea)
        Me.tabAppointmentCalendar.Controls.Add(Me.mcDaySelector)
        Me.tabAppointmentCalendar.Controls.Add(Me.Panel1)
        Me.tabAppointmentCalendar.Controls.Add(Me.Button2)
        Me.tabAppointmentCalendar.Controls.Add(Me.lbNoMatchingResults)
        Me.tabAppointmentCalendar.Controls.Add(Me.cmdExit)
        Me.tabAppointmentCalendar.Controls.Add(Me.lblMeetSchedule_MoveToDate)
        Me.tabAppointmentCalendar.Controls.Add(Me.lblMeetSchedule_SelectedDate)
        Me.tabAppointmentCalendar.Controls.Add(Me.txtSelectedDate)
        resources.ApplyResources(Me.tabAppointmentCalendar, "tabAppointmentCalendar")
        Me.tabAppointmentCalendar.Name = "tabAppointmentCalendar"
        Me.tabAppointmentCalendar.UseVisualStyleBackColor = True
        '
        'txtChosenLocator
        '
        resources.ApplyResources(Me.txtChosenLocator, "txtChosenLocator")
        Me.txtChosenLocator.Name = "txtChosenLocator"
        '
        'lblMeetSchedule
        '
        Me.lblMeetSchedule.Controls.Add(Me.lblMeetSchedule_Select)
        Me.lblMeetSchedule.Controls.Add(Me.cbChoseLocator)
        resources.ApplyResources(Me.lblMeetSchedule, "lblMeetSchedule")
        Me.lblMeetSchedule.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblMeetSchedule.Name = "lblMeetSchedule"
        Me.lblMeetSchedule.TabStop = False
        '
        'lblMeetSchedule_Select
        '
        Me.lblMeetSchedule_Select.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblMeetSchedule_Select, "lblMeetSchedule_Select")
        Me.lblMeetSchedule_Select.Name = "lblMeetSchedule_Select"
        '
        'cbChoseLocator
        '
        Me.cbChoseLocator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbChoseLocator, "cbChoseLocator")
        Me.cbChoseLocator.Name = "cbChoseLocator"
        '
        'lblMeetSchedule_ChosenArea
        '
        resources.ApplyResources(Me.lblMeetSchedule_ChosenArea, "lblMeetSchedule_ChosenArea")
        Me.lblMeetSchedule_ChosenArea.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblMeetSchedule_ChosenArea.Name = "lblMeetSchedule_ChosenArea"
        '
        'mcDaySelector
        '
        Me.mcDaySelector.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.mcDaySelector, "mcDaySelector")
        Me.mcDaySelector.Name = "mcDaySelector"
        Me.mcDaySelector.SelectedDate = New Date(CType(0, Long))
        '
        'tabAppointmentOverview
        '
        Me.tabAppointmentOverview.Controls.Add(Me.calEndDate)
        Me.tabAppointmentOverview.Controls.Add(Me.calStartDate)
        Me.tabAppointmentOverview.Controls.Add(Me.Button1)
        Me.tabAppointmentOverview.Controls.Add(Me.cmdAccept)
        Me.tabAppointmentOverview.Controls.Add(Me.lblFullSearch_SubRegion)
        Me.tabAppointmentOverview.Controls.Add(Me.txtExcavator)
        Me.tabAppointmentOverview.Controls.Add(Me.cbLocators)
        Me.tabAppointmentOverview.Controls.Add(Me.lblFullSearch_AssignedTo)
        Me.tabAppointmentOverview.Controls.Add(Me.Label1)
        Me.tabAppointmentOverview.Controls.Add(Me.lblCompletions_ExcavationDate)
        Me.tabAppointmentOverview.Controls.Add(Me.dgvAppointments)
        resources.ApplyResources(Me.tabAppointmentOverview, "tabAppointmentOverview")
        Me.tabAppointmentOverview.Name = "tabAppointmentOverview"
        Me.tabAppointmentOverview.UseVisualStyleBackColor = True
        '
        'calEndDate
        '
        Me.calEndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.calEndDate, "calEndDate")
        Me.calEndDate.Name = "calEndDate"
        Me.calEndDate.SelectedDate = New Date(2012, 4, 4, 14, 13, 15, 875)
        '
        'calStartDate
        '
        Me.calStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.calStartDate, "calStartDate")
        Me.calStartDate.Name = "calStartDate"
        Me.calStartDate.SelectedDate = New Date(2012, 4, 4, 14, 12, 55, 486)
        '
        'lblFullSearch_SubRegion
        '
        resources.ApplyResources(Me.lblFullSearch_SubRegion, "lblFullSearch_SubRegion")
        Me.lblFullSearch_SubRegion.ForeColor = System.Drawing.Color.Black
        Me.lblFullSearch_SubRegion.Name = "lblFullSearch_SubRegion"
        '
        'txtExcavator
        '
        resources.ApplyResources(Me.txtExcavator, "txtExcavator")
        Me.txtExcavator.Name = "txtExcavator"
        '
        'cbLocators
        '
        Me.cbLocators.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbLocators.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLocators.FormattingEnabled = True
        resources.ApplyResources(Me.cbLocators, "cbLocators")
        Me.cbLocators.Name = "cbLocators"
        '
        'lblFullSearch_AssignedTo
        '
        resources.ApplyResources(Me.lblFullSearch_AssignedTo, "lblFullSearch_AssignedTo")
        Me.lblFullSearch_AssignedTo.ForeColor = System.Drawing.Color.Black
        Me.lblFullSearch_AssignedTo.Name = "lblFullSearch_AssignedTo"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'lblCompletions_ExcavationDate
        '
        Me.lblCompletions_ExcavationDate.BackColor = System.Drawing.Color.Transparent
        Me.lblCompletions_ExcavationDate.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblCompletions_ExcavationDate, "lblCompletions_ExcavationDate")
        Me.lblCompletions_ExcavationDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompletions_ExcavationDate.Name = "lblCompletions_ExcavationDate"
        '
        'dgvAppointments
        '
        Me.dgvAppointments.AllowUserToAddRows = False
        Me.dgvAppointments.AllowUserToDeleteRows = False
        Me.dgvAppointments.AllowUserToOrderColumns = True
        Me.dgvAppointments.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvAppointments.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.dgvAppointments, "dgvAppointments")
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAppointments.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAppointments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAppointments.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvAppointments.EnableHeadersVisualStyles = False
        Me.dgvAppointments.Name = "dgvAppointments"
        Me.dgvAppointments.ReadOnly = True
        Me.dgvAppointments.RowHeadersVisible = False
        Me.dgvAppointments.RowTemplate.Height = 19
        Me.dgvAppointments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAppointments.ShowCellToolTips = False
        '
        'frmMeetScheduler
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.tabControl)
        Me.Name = "frmMeetScheduler"
        Me.Panel1.ResumeLayout(False)
        Me.tabControl.ResumeLayout(False)
        Me.tabAppointmentCalendar.ResumeLayout(False)
        Me.tabAppointmentCalendar.PerformLayout()
        Me.lblMeetSchedule.ResumeLayout(False)
        Me.tabAppointmentOverview.ResumeLayout(False)
        Me.tabAppointmentOverview.PerformLayout()
        CType(Me.dgvAppointments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents lblMeetSchedule_MoveToDate As System.Windows.Forms.Label
	Friend WithEvents lbNoMatchingResults As System.Windows.Forms.Label
	Friend WithEvents lblMeetSchedule_SelectedDate As System.Windows.Forms.Label
	Friend WithEvents txtSelectedDate As System.Windows.Forms.TextBox
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents tabControl As System.Windows.Forms.TabControl
	Friend WithEvents tabAppointmentCalendar As System.Windows.Forms.TabPage
	Friend WithEvents tabAppointmentOverview As System.Windows.Forms.TabPage
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblCompletions_ExcavationDate As Label
	Friend WithEvents cbLocators As System.Windows.Forms.ComboBox
	Friend WithEvents lblFullSearch_AssignedTo As System.Windows.Forms.Label
	Public WithEvents Button1 As System.Windows.Forms.Button
	Public WithEvents cmdAccept As System.Windows.Forms.Button
	Friend WithEvents lblFullSearch_SubRegion As System.Windows.Forms.Label
	Friend WithEvents txtExcavator As System.Windows.Forms.TextBox
	Friend WithEvents calendar As ComponentGo.Calendars.DailyCalendar
	Friend WithEvents mcDaySelector As Calendar
	Friend WithEvents calStartDate As Calendar
	Friend WithEvents calEndDate As Calendar
	Friend WithEvents txtChosenLocator As System.Windows.Forms.TextBox
    Friend WithEvents lblMeetSchedule As System.Windows.Forms.GroupBox
    Friend WithEvents lblMeetSchedule_Select As System.Windows.Forms.Label
    Friend WithEvents cbChoseLocator As System.Windows.Forms.ComboBox
    Friend WithEvents lblMeetSchedule_ChosenArea As System.Windows.Forms.Label
    Friend WithEvents dgvAppointments As System.Windows.Forms.DataGridView
    Public WithEvents Button2 As System.Windows.Forms.Button
#End Region
End Class
