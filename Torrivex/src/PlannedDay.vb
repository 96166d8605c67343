' Builds one day's column in the planner: a header label with the short weekday, month and day
' number, then one LocatorDay control per entry in PlannerView.Locators inside Flow. The
' constructor reads that day's Tasks rows from the server, matching StartDate by its date prefix,
' and groups them into lists keyed by locator ID. LoadLocatorDays then hands each locator its
' list, so the dictionary must be filled first. Rows whose UserID is null or not a locator ID are
' dropped. Each LocatorDay's ProgressChanged is re-raised as LocatorProgressChanged, and
' UpdateLocatorProgress makes every child in Flow reload its uncompleted-work indicator.
Partial Public Class PlannedDay
	Public Header As New Label

	Private _myDate As Date

	Private Tasks As New Dictionary(Of Integer, List(Of PlannerTaskView))


	Public Sub New(ByVal MyDate As Date)

		' This call is required by the designer.
		InitializeComponent()
		Try

			' Add any initialization after the InitializeComponent() call.
			_myDate = MyDate

			'Setup Headers
			Header.Size = New Size(Me.Width, 30)
			Header.BackColor = Color.Gainsboro
			Header.Font = New Font("Arial", 14.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			Header.TextAlign = System.Drawing.ContentAlignment.TopCenter
			Header.Margin = New Padding(0, 0, 0, 0)
			Controls.Add(Header)
			Flow.Top = Header.Height

			Me.Padding = New Padding(0, 0, 0, 0)


			Header.Text = _myDate.DayOfWeek.ToString.Substring(0, 3) & " " & MonthName(_myDate.Month, False).Substring(0, 3) & " " & _myDate.Day


			Dim Rows As DataTable
			Rows = cnnServerConnection.SelectTable("Tasks", " StartDate like '" & cnnServerConnection.ConvertDateOnly(_myDate) & "%'")

			Dim lstTasks As List(Of PlannerTaskView)
			For Each l As Locator In PlannerView.Locators
				lstTasks = New List(Of PlannerTaskView)
				Tasks.Add(l.ID, lstTasks)
			Next


			'now lets loop thu the Asignments fresh from the Database
			If Not IsNothing(Rows) Then
				For Each r As DataRow In Rows.Rows
					Dim Task As New PlannerTaskView(r, _myDate)
					' Tasks whose UserID is empty or not a locator ID are not shown in any column.
					If Not IsDBNull(r.Item("UserID")) AndAlso Tasks.ContainsKey(CInt(r.Item("UserID"))) Then
						Tasks(CInt(r.Item("UserID"))).Add(Task)
					End If
				Next
			End If

			LoadLocatorDays()

		Catch ex As Exception
			U2Error.DisplayError(ex)
		End Try

	End Sub

	Private Sub LoadLocatorDays()
		Dim NewLocatorDay As LocatorDay
		Try
			For Each l As Locator In PlannerView.Locators
				NewLocatorDay = New LocatorDay(l, _myDate, Tasks(l.ID))
				AddHandler NewLocatorDay.ProgressChanged, AddressOf LocatorProgressChange
				Flow.Controls.Add(NewLocatorDay)
			Next
		Catch ex As Exception
			U2Error.DisplayError(ex)
		End Try
	End Sub

	Public Sub UpdateLocatorProgress()
		Try
			For Each l As Locator In PlannerView.Locators

			Next
			For Each l As LocatorDay In Flow.Controls
				l.LoadUnCompletedWorkIndicator()
			Next
		Catch ex As Exception
			U2Error.DisplayError(ex)
		End Try
	End Sub

	Public Event LocatorProgressChanged()
	Private Sub LocatorProgressChange()
		RaiseEvent LocatorProgressChanged()
	End Sub
End Class
