Option Strict Off
Option Explicit On

Imports Torrivex.modGlobalFunctions
Imports Torrivex.modGV
Imports VelviDex.CodeConstructionTools

Partial Public Class frmMeetScheduler

    'Constants to represent each column in the grid used above.
    Private Enum GridPosition
        AssignmentID
        AppointmentArea
        MapReference
        AppointmentDate
        WAPNumber
        RequestNumber
        ExcavatorName
        Comments
    End Enum

#Region "Declarations"

    Private LocateSubRegion As Integer
    Private LocateRegion As Integer

    Private CurrentUserID As Integer
    Private CurrentDate As Date

    Private SelectedUserID As Integer
    Private SelectedDate As Date

    'Declare a variable to be used to figure out the range of appointments to be shown
    'We want to look two months ahead of today when populating the schedule screens.
    Private dDateRange As Double = 2

    Private _AppointmentArea As Integer
    Private _AppointmentAreaDesc As String

    Private _Cancelled As Boolean = False

    Private Const userType As Integer = 1 '1 for Locators, 0 for 2 for admin
    ''' <summary>
    ''' Load compares AppointmentArea with this value. UpdateChosenLocator shows its prompt only for
    ''' -1.
    ''' </summary>
    Public Const NoSelectedArea As Integer = 0

    'Constants which represent the number of columns in a grid.
    Private Const const_Grid_numCols As Integer = 8
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Properties"

    ''' <summary>
    ''' This is True after any exit that does not store a new date. Read it once ShowDialog returns;
    ''' a modal form is only hidden by Close (Hide would leave its owner disabled under Mono).
    ''' </summary>
    Public ReadOnly Property Cancelled() As Boolean
        Get
            Cancelled = _Cancelled
        End Get
    End Property

    ''' <summary>
    ''' Set this before showing the form. cmdExit_Click compares the picked time against it to
    ''' decide between a change and a cancel.
    ''' </summary>
    Public Property AppointmentDate() As Date
        Get
            AppointmentDate = CurrentDate
        End Get
        Set(ByVal Value As Date)
            CurrentDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Set this before showing the form. NoSelectedArea hides the calendar, and picking a locator
    ''' replaces the value.
    ''' </summary>
    Public Property AppointmentArea() As Integer
        Get
            AppointmentArea = _AppointmentArea
        End Get
        Set(ByVal Value As Integer)
            _AppointmentArea = Value
        End Set
    End Property

    Public Property AppointmentAreaDesc() As String
        Get
            AppointmentAreaDesc = _AppointmentAreaDesc
        End Get
        Set(ByVal Value As String)
            _AppointmentAreaDesc = Value
        End Set
    End Property

#End Region

#Region "Appointment Listing Functions"
    'Populate the appointment list with the appointments between the given dates.
    Private Function Populate(ByVal grid As DataGridView, ByVal startDate As DateTime, _
                              ByVal endDate As DateTime, Optional ByVal whereClause As String = "") As Boolean

        Dim sql As String
        Dim dt As DataTable
        Dim sDateStart As String, sDateEnd As String

        Try

            'NOTE: if the datetimes are constructed using a YYYY/MM/DD format,
            '      then as long as the nextdate year or month is higher, the sql statement will always be larger
            '      then the Now date
            sDateStart = startDate.Year & "-" & startDate.Month & "-" & startDate.Day
            ' The day after the end date, so that meets on the end date itself are listed.
            endDate = endDate.AddDays(1)
            sDateEnd = endDate.Year & "-" & endDate.Month & "-" & endDate.Day

            ' whereClause is appended right after the date test, so it must start with " and ".
            ' The aliases here must match the column names looked up in
            ' dgvAppointments_DataBindingComplete.
            sql = " select tbCompletions_Assignments.AssignmentID, tbLogin_Users.FirstName as 'Appointment Area', " & _
                                            "tbCompletions_Assignments.MapReference, tbCompletions_Assignments.AppointmentDate, " & _
                                            "tbCompletions_Assignments.SubRequestNumber as 'WAP', " & _
                                            "tbCompletions_Assignments.RequestNumber as 'Request Number', " & _
                                            " tbAdmin_Excavators.ExcavatorName as 'Excavator Name' " & _
                               " FROM (tbCompletions_Assignments INNER JOIN tbAdmin_Excavators ON " & _
                                     "tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID) " & _
                               "INNER JOIN tbLogin_Users ON tbCompletions_Assignments.AppointmentArea = tbLogin_Users.UserID " & _
                               " WHERE tbCompletions_Assignments.AppointmentDate is not null and " & _
                               " tbCompletions_Assignments.AppointmentDate >= '" & sDateStart & "' and " & _
                               " tbCompletions_Assignments.AppointmentDate <= '" & sDateEnd & "'" & whereClause & _
                               " order by tbCompletions_Assignments.AppointmentDate, tbLogin_Users.FirstName, tbCompletions_Assignments.SubRequestNumber, " & _
                                            "tbAdmin_Excavators.ExcavatorName"

            dt = cnn.SelectTable(sql, True, False)
            'Bind the results to the appointments grid.
            dgvAppointments.DataSource = dt

            Return True

        Catch ex As Exception
            ' Outside debug mode a failure is silent, and the False return is the only signal.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "Populate: System was unable to complete the operation", "ERROR IN Populate")
            End If

            Return False
        Finally

        End Try
    End Function

    'Size and hide the columns of the appointments grid once the data has been bound.
    Private Sub dgvAppointments_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvAppointments.DataBindingComplete
        ' Each column is looked up by name and throws if that name is absent from the bound table.
        dgvAppointments.Columns("AssignmentID").Visible = False
        dgvAppointments.Columns("Appointment Area").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgvAppointments.Columns("Appointment Area").Width = 130
        dgvAppointments.Columns("MapReference").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgvAppointments.Columns("MapReference").Width = 100
        dgvAppointments.Columns("AppointmentDate").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgvAppointments.Columns("AppointmentDate").Width = 130
        dgvAppointments.Columns("WAP").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgvAppointments.Columns("WAP").Width = 60
        dgvAppointments.Columns("Request Number").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgvAppointments.Columns("Request Number").Width = 100
        dgvAppointments.Columns("Excavator Name").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' ClearSelection runs after every bind, so no row appears selected after a refresh.
        dgvAppointments.ClearSelection()
    End Sub
#End Region

#Region "Load Form"

    'The form load event handles various actions on the form, such as setting the selected date,
    'the start time for the calendar and the number of groups to show the schedules for.
    Private Sub frmMeetScheduler_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Try

            mcDaySelector.SelectedDate = Now
            ' A Date equal to Nothing is Date.MinValue, so the textbox is only filled when a
            ' caller set AppointmentDate.
            If CurrentDate <> Nothing Then
                txtSelectedDate.Text = CurrentDate
            End If

            'MinDate is the first date to be displayed
            Dim currentTime As Date = Now()
            'set the scheduler to show the current day by default
            calendar.MinDate = DateAdd(DateInterval.Minute, -1 * ((currentTime.Hour * 60) + currentTime.Minute), currentTime) 'reset the calendar to midnight

            'Set the max date, which is dDateRange number months from the MinDate and then add one more day.
            'This last day add is out of bounds and used to put people in the right place.
            calendar.MaxDate = DateAdd(DateInterval.Month, dDateRange, calendar.MinDate)
            ' This is two months and then one day past MinDate. For example, a MinDate of 10 Jan
            ' gives 10 Mar and then 11 Mar.
            calendar.MaxDate = DateAdd(DateInterval.Day, 1, calendar.MaxDate)

            'Populates a collection of Group objecst that contins all the available Lead Hands.
            LoadListOfLeadHands()

            'The value for appointment area was set in another part of the application prior to this form
            'being shown.  If no area was set, then unselected the calendar and do not show an appointment field.
            If AppointmentArea <> NoSelectedArea Then
                'Clears and resource objects from the calendar that might be there from the last time it was loaded.
                calendar.Resources.Clear()

                'Clears the appointment objects from the calendar that might be there from the last time it was loaded.
                calendar.Appointments.Clear()

                'Updates the expected appointment area location in the header of the form
                Call UpdateChosenLocator(_AppointmentArea)
            Else
                ' With area 0 the calendar stays hidden until a locator is picked in
                ' cbChoseLocator, whose handler shows it again.
                calendar.Visible = False
            End If

            'Populates the detailed list of upcoming appointments.
            Call Me.Populate(dgvAppointments, DateAdd(DateInterval.Day, -14, Now), Now)

            'Set the Start and end Dates for the notifications screen to Now
            calStartDate.SelectedDate = Now
            ' The grid loaded above covers the past 14 days. These pickers only take effect when
            ' cmdAccept is clicked.
            calEndDate.SelectedDate = DateAdd(DateInterval.Day, 7, Now)

        Catch ex As Exception
            'If the form failed to load properly, display an error and offer useful troubleshooting information.
            MsgBox("Error loading the meet scheduler form.  Information cannot be displayed correctly. " & vbNewLine & Err.Description, MsgBoxStyle.Critical, "ERROR MEET SCHEDULER LOAD FAILURE")
        End Try

    End Sub
#End Region

#Region "Form Based Events From Buttons and SystemTabs"

    'The accept button hides the Form after assigning the date to the public CurrentDate variable
    '   Also, make sure that the textbox has a valid date before assignment occurs
    Private Sub cmdExit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdExit.Click

        Try
            If String.IsNullOrEmpty(Me.txtSelectedDate.Text) = True Then
                MsgBox("You have not selected an appointment")
                Exit Sub
            End If

            ' The check is against the start of today, so an earlier time later today is still
            ' accepted.
            If CDate(Me.txtSelectedDate.Text) < Now.Date Then
                MsgBox("You have selected an invalid date, select a different date")
                Exit Sub
            End If

            ' Picking the same time as AppointmentDate counts as a cancel, not a change.
            If txtSelectedDate.Text = "" OrElse CDate(txtSelectedDate.Text) = CurrentDate Then
                MsgBox("You are exiting without selecting a new appointment time", MsgBoxStyle.Information, "NO CHANGES HAVE BEEN MADE")
                _Cancelled = True
            Else
                ' This implicit string-to-Date conversion uses the current culture, the same
                ' culture that wrote the text.
                CurrentDate = txtSelectedDate.Text
                _Cancelled = False
            End If


        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmMeetScheduler.cmdExit_Click: System was unable to complete the operation", "ERROR IN frmMeetScheduler.cmdExit_Click")
            End If
            ' After an exception the form stays open and _Cancelled keeps its previous value.
            Exit Sub
        End Try

        Me.Close()
    End Sub

    'Set the text of the selected date textbox to the case that is selected.
    Private Sub calendar_AppointmentClick(ByVal sender As Object, ByVal e As ComponentGo.Calendars.AppointmentClickEventArgs) Handles calendar.AppointmentClick
        ' The textbox stores the date as text, and cmdExit_Click parses it back with CDate.
        txtSelectedDate.Text = e.Appointment.Start
    End Sub

    'Set the text of the selected date textbox to the start time of an empty cell in the calendar.
    Private Sub calendar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles calendar.Click
        ' SelectedDateBegin is the start of the selected cell, which becomes the proposed
        ' appointment time.
        txtSelectedDate.Text = calendar.SelectedDateBegin
    End Sub

    'hide the form without making changes.
    Private Sub Button2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Button2.Click
        MsgBox("You are exiting without making changes", MsgBoxStyle.Information, "UPDATE ABORTED")
        ' CurrentDate is left untouched, so AppointmentDate returns what the caller set.
        _Cancelled = True

        Me.Close()
    End Sub

    'Refresh the appointment overview when the tab selection changes.
    Private Sub tabControl_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles tabControl.SelectedIndexChanged

        Try

            ' The tab is matched by its Name string, so renaming it in the designer stops this
            ' refresh.
            If tabControl.SelectedTab.Name = "tabAppointmentOverview" Then
                ' Each switch to the overview tab resets the grid to the past 14 days and replaces
                ' any earlier filtered result.
                Populate(Me.dgvAppointments, DateAdd(DateInterval.Day, -14, Now), Now)
                Call PopulateListBoxWithEmployees(Me.cbLocators, String.Empty, 0)
            End If


            If tabControl.SelectedTab.Name = "tpAuxilaryDrawings" Then

                Populate(Me.dgvAppointments, DateAdd(DateInterval.Day, -1, Now), Now)

            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverviewScreen_Load: System was unable to complete the operation", "ERROR IN frmDispatchOverviewScreen_Load")
            End If
        End Try
    End Sub

#Region "Notifications Screen"

    'Handles the notifications screen to display what information when it is displayed.
    Private Sub cmdAccept_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAccept.Click

        Try
            Dim strSelectedLocatorClause As String = String.Empty
            Dim StartDate, EndDate As Date
            Dim SelectedComboItem As ComboItem

            ' Populate ignores the time part of both picked dates.
            StartDate = calStartDate.SelectedDate
            EndDate = calEndDate.SelectedDate

            'Gets the selected locator and generates the where clause to filter the request with just that locator.
            SelectedComboItem = CType(cbLocators.SelectedItem, ComboItem)
            If Not SelectedComboItem Is Nothing Then
                ' The leading " and " is required because Populate appends this clause as is. This
                ' filter uses CurrentLocatorID, while the calendar tab uses AppointmentArea.
                strSelectedLocatorClause = " and tbCompletions_Assignments.CurrentLocatorID =" & SelectedComboItem.ID
            End If


            ' The typed excavator name filters the loaded rows, so the text never goes into the SQL.
            If Populate(Me.dgvAppointments, StartDate, EndDate, strSelectedLocatorClause) AndAlso txtExcavator.Text <> String.Empty Then
                CType(dgvAppointments.DataSource, DataTable).DefaultView.RowFilter = "[Excavator Name] = '" & Replace(txtExcavator.Text, "'", "''") & "'"
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "cmdAccept_Click: System was unable to complete the operation", "ERROR IN cmdAccept_Click")
            End If
        End Try
    End Sub

#End Region

#End Region

#Region "Select A Locator Screen"

    Private Sub cbChoseLocator_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbChoseLocator.SelectedIndexChanged
        Dim SelectedItem As ComboItem = cbChoseLocator.SelectedItem
        Dim SelectedLocatorUserID As String = SelectedItem.ID

#Region "Recreate Calendar as proper UserType"
        Try

            'If an area has been selected then turn the calendar on and update it with the area accordingly
            'NOTE: if the areaID equals "0", then "Select Region" was picked and no event should occur within the calendar
            calendar.Visible = True

            'Clears and resource objects from the calendar that might be there from the last time it was loaded.
            calendar.Resources.Clear()

            'Clears the appointment objects from the calendar that might be there from the last time it was loaded.
            calendar.Appointments.Clear()

            ' Resources were cleared just above, so the resource added by this call sits at index
            ' 0, the index its appointments are given.
            Call AddUsersScheduleToCalendar(CInt(SelectedLocatorUserID))

            ' This overwrites the area the caller passed in, and the caller reads the new value
            ' back after the form closes.
            AppointmentArea = CInt(SelectedLocatorUserID)
            AppointmentAreaDesc = SelectedItem.name

            'Update the selected locator and date in the system for information purposes.
            Call UpdateChosenLocator(CInt(SelectedLocatorUserID))

            'Since what the form displays changed, clear the old date out of the textbox.
            txtSelectedDate.Text = ""

        Catch ex As Exception
            MsgBox("Error, the system was unable to extract a valid UserId for the selected locator or the calendar could not be refreshed" & vbNewLine & Err.Description, MsgBoxStyle.Critical, "ERROR: CALENDAR UPDATE FAILED")
        End Try
#End Region
    End Sub

    'Adds a user's schedule to the calendar.
    Private Sub AddUsersScheduleToCalendar(ByVal UserId As Integer)

        Dim rsRS As DataTable
        Dim sSql As String
        Dim Index As Integer

        Try
            sSql = "Select tbLogin_Users.UserID, tbLogin_Users.FirstName, tbLogin_Users.LastName" & _
            " from tbLogin_Users" & _
            " where tbLogin_Users.UserID = " & UserId

            rsRS = cnn.SelectTable(sSql, True, False)

            ' A missing user id or a duplicated one both end here. The message below is shown and
            ' no resource is added.
            If rsRS.Rows.Count <> 1 Then
                Throw New InvalidOperationException
            End If

            Dim objItem As ComponentGo.Calendars.Resource = New ComponentGo.Calendars.Resource

            With rsRS
                ' The resource label is id, first name and last name. For example: 12 Ann Lee.
                objItem.Text = .Rows(0).Item("UserID") & " " & .Rows(0).Item("FirstName") & " " & .Rows(0).Item("LastName")
            End With

            calendar.Resources.Add(objItem)

            ' Index is never assigned, so it is always 0. Every appointment lands on the first
            ' resource, which matches only while the calendar holds a single resource.
            AddUsersAppointmentSchedule(UserId, Index)


        Catch ex As Exception
            MsgBox("Error, unable to update the calendar with user " & UserId & "'s  schedule." & vbNewLine & Err.Description, MsgBoxStyle.Exclamation, "ERROR INTILIZING SCHEDULE SYSTEM")
        End Try

    End Sub

    'Select the chosen locator in the drop down list.
    Private Sub UpdateChosenLocator(ByVal displayUserID As Integer)

        Dim CurrentItem As ComboItem
        Try
            If displayUserID = -1 Then
                txtChosenLocator.Text = "There is no currently selected Appointment Area. " & vbNewLine & _
                                        "Please pick one by selecting one in the area drop " & vbNewLine & _
                                        "down list."
                Exit Sub
            End If

            For Each CurrentItem In cbChoseLocator.Items
                If displayUserID.ToString = CurrentItem.ID Then
                    ' Setting SelectedItem raises cbChoseLocator_SelectedIndexChanged, which
                    ' clears and rebuilds the calendar for that user. If no item matches, the
                    ' selection and the calendar stay as they were.
                    cbChoseLocator.SelectedItem = CurrentItem
                End If
            Next


        Catch ex As Exception
            MsgBox("Error updating the chosen locator information. " & vbNewLine & Err.Description, MsgBoxStyle.Critical, "ERROR UPDATING THE CHOSEN LOCATOR")
        End Try

    End Sub

    'Adds a user's appointmnet schedule to the calendar.
    Private Sub AddUsersAppointmentSchedule(ByVal UserId As Integer, ByVal resourceIndex As Integer)

        Dim dtFullAppointments As DataTable
        Dim sSql As String
        Dim dDateTime As DateTime

        Dim strAppointmentText As String
        Dim strAppointmentDate As String
        Dim strAppointmentToolTip As String
        Dim strAppointmentSubText As String

        Dim currentDate As Date
        Dim sCurrentDateString As String

        Try

            'set the Now date variable and format it for proper concatenation into the SQL statement
            currentDate = Now
            ' Appointments are taken from midnight today onward with no upper bound. For example:
            ' '2024-3-5 00:00:00'.
            sCurrentDateString = "'" & currentDate.Year & "-" & currentDate.Month & "-" & currentDate.Day & " 00:00:00'"

            sSql = " select tbCompletions_Assignments.requestnumber, " & _
                        "tbAdmin_Excavators.ExcavatorName, " & _
                        " tbLogin_Users.FirstName, tbLogin_Users.LastName, " & _
                        " tbCompletions_Assignments.AppointmentDate" & _
                   " FROM tbCompletions_Assignments " & _
                   " INNER JOIN tbAdmin_Excavators ON " & _
                        " tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
                   " LEFT JOIN tbLogin_Users ON " & _
                        " tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID " & _
                   " WHERE tbCompletions_Assignments.AppointmentDate is not null and " & _
                   " tbCompletions_Assignments.AppointmentArea = " & UserId & _
                        " and tbCompletions_Assignments.AppointmentDate >= " & sCurrentDateString & _
                   " order by tbCompletions_Assignments.AppointmentDate, tbAdmin_Excavators.ExcavatorName"

            dtFullAppointments = cnn.SelectTable(sSql, True, False)

            strAppointmentText = String.Empty
            strAppointmentSubText = String.Empty
            strAppointmentToolTip = String.Empty
            strAppointmentDate = String.Empty

            ' An exception on any row ends the loop. Appointments already added stay, and the rest
            ' are skipped.
            For Each tmpRecord As DataRow In dtFullAppointments.Rows

                strAppointmentText = tmpRecord.Item("ExcavatorName")
                ' The date goes to text and back through CDate, so both conversions use the
                ' current culture.
                strAppointmentDate = tmpRecord.Item("AppointmentDate")
                strAppointmentToolTip = tmpRecord.Item("FirstName") & " " & tmpRecord.Item("LastName")
                strAppointmentSubText = String.Empty
                strAppointmentSubText = strAppointmentSubText & " " & tmpRecord.Item("RequestNumber")

                dDateTime = cnnServerConnection.ConvertDateAndTime(CDate(strAppointmentDate))

                Dim Meeting As ComponentGo.Calendars.Appointment

                Meeting = New ComponentGo.Calendars.Appointment()
                Meeting.Start = dDateTime
                ' Each appointment is drawn as a one-hour block starting at its stored time.
                Meeting.End = DateAdd(DateInterval.Hour, 1, dDateTime)
                Meeting.ResourceIndex = resourceIndex
                Meeting.BusyColor = Color.DarkMagenta

                Meeting.Text = strAppointmentText & vbNewLine & strAppointmentSubText
                Meeting.ToolTip = "Assigned To: " & strAppointmentToolTip

                calendar.Appointments.Add(Meeting)

            Next

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmMeetScheduler.AddUsersAppointmentSchedule: System was unable to complete the operation", "ERROR IN frmMeetScheduler.AddUsersAppointmentSchedule")
            End If
        End Try

    End Sub

    'Add a schedule for each selected locator from a list of locators to the main calendar object.
    Private Sub ShowLocatorsSchedule(ByRef locatorList As ArrayList)

        Dim locatorID As Integer
        Try
            calendar.Resources.Clear()
            calendar.Appointments.Clear()

            For Each locatorID In locatorList
                ' A 0 entry stands for NoSelectedArea and adds nothing to the calendar.
                If Not locatorID = 0 Then
                    Call AddUsersScheduleToCalendar(locatorID)
                End If
            Next
        Catch ex As Exception
            MsgBox("Error loading locators' schedules." & vbNewLine & Err.Description, MsgBoxStyle.Critical, "ERROR LOADING SCHEDULES")
        End Try

    End Sub

    'Load a list of locators into a collection of groups for the calendar system.
    Private Sub LoadListOfLeadHands()

        Dim rsRS As DataTable
        Dim locatorList As New ArrayList

        ' Clearing the items also drops the current selection. UpdateChosenLocator must run after
        ' this so it can find the item again.
        cbChoseLocator.Items.Clear()

        Dim sSql As String
        Dim intCategoryID As Integer = guUserCategory.Locator

        ' When setting 40 is 1, users are taken from category 2 instead of category 1.
        If Settings.ContainsKey(40) AndAlso _
           Settings(40) = 1 Then
            intCategoryID = guUserCategory.Leadhand
        End If

        sSql = " SELECT tbLogin_Users.UserID, tbLogin_Users.FirstName, tbLogin_Users.LastName " & _
          " FROM tbLogin_Users " & _
          " WHERE tbLogin_Users.UserCategoryID = " & intCategoryID & " and Archived=0 Order By tbLogin_Users.LastName"
        rsRS = cnn.SelectTable(sSql, True, False)

        Dim objGroup As ComboItem
        For Each LocatorRow As DataRow In rsRS.Rows
            objGroup = New ComboItem
            objGroup.ID = LocatorRow.Item("UserID")

            'Compose the name for the locator combo box, first by lastname, then first name, then finally userid
            objGroup.name = LocatorRow.Item("LastName") & ", " & _
            LocatorRow.Item("FirstName") & " " & _
            LocatorRow.Item("UserID")
            cbChoseLocator.Items.Add(objGroup)
        Next

        'add the current locator to the displayed list of locators
        locatorList.Add(AppointmentArea)

        Call ShowLocatorsSchedule(locatorList)

    End Sub

    'When the selected date is changed, then the appointments being displayed in the calendar are repopulated
    'and we now start at the selected date.
    Private Sub mcDaySelector_SelectedDateChanged() Handles mcDaySelector.SelectedDateChanged

        Try
            'Only allow the user to set a date if it is 24 hours in advance
            If mcDaySelector.SelectedDate > Now.AddDays(-1) Then calendar.FirstDate = mcDaySelector.SelectedDate


        Catch ex As Exception

            ' Any exception from setting FirstDate is reported with this two-month message,
            ' whatever its cause.
            MsgBox("You cannot set an appointment for more than 2 months in advance", MsgBoxStyle.OkOnly, "Max Date Exceeded")
            mcDaySelector.SelectedDate = Now.Date
            Call mcDaySelector_SelectedDateChanged()
        End Try

    End Sub

#End Region

#Region "Form Events"

    Private Sub Button1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Button1.Click
        ' This behaves like Button2 without the message: it cancels and hides with no date stored.
        _Cancelled = True
        Me.Close()
    End Sub

#End Region

End Class
