' Stand-in for ComponentGo's day-schedule control, ComponentGo.Calendars.DailyCalendar, and its Resource,
' Appointment, FreeDays and AppointmentClickEventArgs types (an outside control library no registry serves): a
' small working replacement. It draws VisibleColumns days from FirstDate, one column a resource and day, in
' half-hour rows over the work hours (widened to take in the appointments shown); clicking an appointment raises
' AppointmentClick, clicking an empty cell selects it (SelectedDateBegin) and raises Click.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace ComponentGo.Calendars
    ''' <summary>The days of the week that are not working days (drawn in FreeHourColor).</summary>
    <Flags>
    Public Enum FreeDays
        None = 0
        Sunday = 1
        Monday = 2
        Tuesday = 4
        Wednesday = 8
        Thursday = 16
        Friday = 32
        Saturday = 64
    End Enum

    Public Class Resource
        Public Property Text As String = ""
    End Class

    Public Class Appointment
        Public Property Start As Date
        Public Property [End] As Date
        Public Property ResourceIndex As Integer
        Public Property BusyColor As Color = Color.Blue
        Public Property Text As String = ""
        Public Property ToolTip As String = ""
    End Class

    Public Class AppointmentClickEventArgs
        Inherits EventArgs

        Private ReadOnly _appointment As Appointment

        Public Sub New(ByVal appointment As Appointment)
            _appointment = appointment
        End Sub

        Public ReadOnly Property Appointment As Appointment
            Get
                Return _appointment
            End Get
        End Property
    End Class

    ''' <summary>A list that redraws its calendar when it changes.</summary>
    Public Class CalendarItems(Of T)
        Inherits Collection(Of T)

        Private ReadOnly _owner As Control

        Friend Sub New(ByVal owner As Control)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            MyBase.SetItem(index, item)
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _owner.Invalidate()
        End Sub
    End Class

    Public Class DailyCalendar
        Inherits Control

        Private Const HoursWidth As Integer = 44
        Private Const LabelHeight As Integer = 20
        Private Shared ReadOnly Slot As TimeSpan = TimeSpan.FromMinutes(30)

        Private ReadOnly _resources As CalendarItems(Of Resource)
        Private ReadOnly _appointments As CalendarItems(Of Appointment)
        Private ReadOnly _tip As New ToolTip()
        Private _firstDate As Date = Date.Today
        Private _minDate As Date = Date.MinValue
        Private _maxDate As Date = Date.MaxValue
        Private _visibleColumns As Integer = 1
        Private _workHourBegin As TimeSpan = TimeSpan.FromHours(8)
        Private _workHourEnd As TimeSpan = TimeSpan.FromHours(17)
        Private _selectedDateBegin As Date = Date.MinValue
        Private _selectedColumn As Integer = -1
        Private _pressedAppointment As Appointment
        Private _tipAppointment As Appointment

        Public Event AppointmentClick As EventHandler(Of AppointmentClickEventArgs)

        Public Sub New()
            _resources = New CalendarItems(Of Resource)(Me)
            _appointments = New CalendarItems(Of Appointment)(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property Resources As CalendarItems(Of Resource)
            Get
                Return _resources
            End Get
        End Property

        Public ReadOnly Property Appointments As CalendarItems(Of Appointment)
            Get
                Return _appointments
            End Get
        End Property

        ''' <summary>The first day shown. A date outside MinDate..MaxDate is refused with an exception.</summary>
        Public Property FirstDate As Date
            Get
                Return _firstDate
            End Get
            Set(ByVal value As Date)
                If value.Date < _minDate.Date OrElse value.Date > _maxDate Then
                    Throw New ArgumentOutOfRangeException("FirstDate", value, "FirstDate must lie between MinDate and MaxDate.")
                End If
                _firstDate = value.Date
                Invalidate()
            End Set
        End Property

        Public Property MinDate As Date
            Get
                Return _minDate
            End Get
            Set(ByVal value As Date)
                _minDate = value
                If _firstDate < value.Date Then _firstDate = value.Date
                Invalidate()
            End Set
        End Property

        Public Property MaxDate As Date
            Get
                Return _maxDate
            End Get
            Set(ByVal value As Date)
                _maxDate = value
                If _firstDate > value Then _firstDate = value.Date
                Invalidate()
            End Set
        End Property

        ''' <summary>The start of the empty cell the user last clicked.</summary>
        Public ReadOnly Property SelectedDateBegin As Date
            Get
                Return _selectedDateBegin
            End Get
        End Property

        Public Property VisibleColumns As Integer
            Get
                Return _visibleColumns
            End Get
            Set(ByVal value As Integer)
                _visibleColumns = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        Public Property WorkHourBegin As TimeSpan
            Get
                Return _workHourBegin
            End Get
            Set(ByVal value As TimeSpan)
                _workHourBegin = value
                Invalidate()
            End Set
        End Property

        Public Property WorkHourEnd As TimeSpan
            Get
                Return _workHourEnd
            End Get
            Set(ByVal value As TimeSpan)
                _workHourEnd = value
                Invalidate()
            End Set
        End Property

        Public Property CalendarVersion As Integer
        Public Property FreeDay As FreeDays
        Public Property ScrollBars As ScrollBars
        Public Property DaysLabelColor As Color = Color.White
        Public Property HoursLabelColor As Color = Color.Silver
        Public Property ResourcesLabelColor As Color = Color.Black
        Public Property LineColor As Color = Color.Black
        Public Property FreeHourColor As Color = Color.PaleGoldenrod
        Public Property WorkHourColor As Color = Color.White
        Public Property WorkHourColorSecond As Color = Color.White

#Region "Layout"
        Private ReadOnly Property ResourceCount As Integer
            Get
                Return Math.Max(1, _resources.Count)
            End Get
        End Property

        ''' <summary>The hours shown: the work hours, widened to the appointments on the days in view.</summary>
        Private Sub ShownHours(ByRef first As TimeSpan, ByRef last As TimeSpan)
            first = _workHourBegin
            last = _workHourEnd
            Dim lastDay As Date = _firstDate.AddDays(_visibleColumns)
            For Each a As Appointment In _appointments
                If a.Start >= _firstDate AndAlso a.Start < lastDay Then
                    If a.Start.TimeOfDay < first Then first = a.Start.TimeOfDay
                    Dim ends As TimeSpan = If(a.End.Date > a.Start.Date, TimeSpan.FromDays(1), a.End.TimeOfDay)
                    If ends > last Then last = ends
                End If
            Next
            first = TimeSpan.FromMinutes(Math.Floor(first.TotalMinutes / Slot.TotalMinutes) * Slot.TotalMinutes)
            last = TimeSpan.FromMinutes(Math.Ceiling(last.TotalMinutes / Slot.TotalMinutes) * Slot.TotalMinutes)
            If last <= first Then last = first + Slot
        End Sub

        Private ReadOnly Property TopOfGrid As Integer
            Get
                Return LabelHeight * 2
            End Get
        End Property

        Private Function ColumnWidth() As Single
            Return Math.Max(1.0F, CSng(ClientSize.Width - HoursWidth) / (_visibleColumns * ResourceCount))
        End Function

        Private Function RowHeight(ByVal first As TimeSpan, ByVal last As TimeSpan) As Single
            Return Math.Max(1.0F, CSng(ClientSize.Height - TopOfGrid) / CSng((last - first).TotalMinutes / Slot.TotalMinutes))
        End Function

        Private Function TimeToY(ByVal time As TimeSpan, ByVal first As TimeSpan, ByVal last As TimeSpan) As Single
            Return TopOfGrid + CSng((time - first).TotalMinutes / Slot.TotalMinutes) * RowHeight(first, last)
        End Function

        Private Function AppointmentBounds(ByVal a As Appointment, ByVal first As TimeSpan, ByVal last As TimeSpan) As RectangleF
            Dim day As Integer = CInt((a.Start.Date - _firstDate).TotalDays)
            If day < 0 OrElse day >= _visibleColumns OrElse a.ResourceIndex < 0 OrElse a.ResourceIndex >= ResourceCount Then Return RectangleF.Empty
            Dim ends As TimeSpan = If(a.End.Date > a.Start.Date, TimeSpan.FromDays(1), a.End.TimeOfDay)
            Dim x As Single = HoursWidth + (day * ResourceCount + a.ResourceIndex) * ColumnWidth()
            Dim top As Single = TimeToY(a.Start.TimeOfDay, first, last)
            Return New RectangleF(x + 2, top, ColumnWidth() - 4, Math.Max(TimeToY(ends, first, last) - top, 6))
        End Function

        Private Function AppointmentAt(ByVal p As Point) As Appointment
            Dim first, last As TimeSpan
            ShownHours(first, last)
            For i As Integer = _appointments.Count - 1 To 0 Step -1
                If AppointmentBounds(_appointments(i), first, last).Contains(p) Then Return _appointments(i)
            Next
            Return Nothing
        End Function
#End Region

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim first, last As TimeSpan
            ShownHours(first, last)
            Dim colWidth As Single = ColumnWidth()
            Dim rowH As Single = RowHeight(first, last)
            Using pen As New Pen(LineColor), textBrush As New SolidBrush(ForeColor)
                For d As Integer = 0 To _visibleColumns - 1
                    Dim day As Date = _firstDate.AddDays(d)
                    Dim dayX As Single = HoursWidth + d * ResourceCount * colWidth
                    Dim free As Boolean = (CInt(FreeDay) And (1 << CInt(day.DayOfWeek))) <> 0
                    Using back As New SolidBrush(DaysLabelColor)
                        g.FillRectangle(back, dayX, 0, ResourceCount * colWidth, LabelHeight)
                    End Using
                    g.DrawString(day.ToLongDateString(), Font, textBrush, New RectangleF(dayX + 2, 2, ResourceCount * colWidth - 4, LabelHeight - 2))
                    For r As Integer = 0 To ResourceCount - 1
                        Dim x As Single = dayX + r * colWidth
                        If r < _resources.Count Then
                            Using resourceBrush As New SolidBrush(ResourcesLabelColor)
                                g.DrawString(_resources(r).Text, Font, resourceBrush, New RectangleF(x + 2, LabelHeight + 2, colWidth - 4, LabelHeight - 2))
                            End Using
                        End If
                        Dim slotStart As TimeSpan = first
                        Dim row As Integer = 0
                        While slotStart < last
                            Dim y As Single = TopOfGrid + row * rowH
                            Dim working As Boolean = Not free AndAlso slotStart >= _workHourBegin AndAlso slotStart < _workHourEnd
                            Dim cellColor As Color = If(Not working, FreeHourColor, If(row Mod 2 = 0, WorkHourColor, WorkHourColorSecond))
                            If day.Add(slotStart) = _selectedDateBegin AndAlso d * ResourceCount + r = _selectedColumn Then cellColor = SystemColors.Highlight
                            Using cellBrush As New SolidBrush(cellColor)
                                g.FillRectangle(cellBrush, x, y, colWidth, rowH)
                            End Using
                            g.DrawRectangle(pen, x, y, colWidth, rowH)
                            slotStart += Slot
                            row += 1
                        End While
                    Next
                    g.DrawLine(pen, dayX, 0, dayX, ClientSize.Height)
                Next
                Dim hour As TimeSpan = first
                While hour < last
                    Using hoursBrush As New SolidBrush(HoursLabelColor)
                        g.FillRectangle(hoursBrush, 0, TimeToY(hour, first, last), HoursWidth, rowH)
                    End Using
                    If hour.Minutes = 0 Then g.DrawString(New Date(hour.Ticks).ToString("HH:mm"), Font, textBrush, 2, TimeToY(hour, first, last) + 1)
                    hour += Slot
                End While
                For Each a As Appointment In _appointments
                    Dim box As RectangleF = AppointmentBounds(a, first, last)
                    If box.IsEmpty Then Continue For
                    g.FillRectangle(Brushes.White, box)
                    Using busy As New SolidBrush(a.BusyColor)
                        g.FillRectangle(busy, box.X, box.Y, 5, box.Height)
                    End Using
                    g.DrawRectangle(pen, box.X, box.Y, box.Width, box.Height)
                    g.DrawString(a.Text, Font, Brushes.Black, New RectangleF(box.X + 7, box.Y + 1, box.Width - 8, box.Height - 2))
                Next
            End Using
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            _pressedAppointment = AppointmentAt(e.Location)
            If _pressedAppointment Is Nothing AndAlso e.Y >= TopOfGrid AndAlso e.X >= HoursWidth Then
                Dim first, last As TimeSpan
                ShownHours(first, last)
                Dim column As Integer = CInt(Math.Floor((e.X - HoursWidth) / ColumnWidth()))
                Dim row As Integer = CInt(Math.Floor((e.Y - TopOfGrid) / RowHeight(first, last)))
                Dim slotStart As TimeSpan = first + TimeSpan.FromTicks(Slot.Ticks * row)
                If column < _visibleColumns * ResourceCount AndAlso slotStart < last Then
                    _selectedDateBegin = _firstDate.AddDays(column \ ResourceCount).Add(slotStart)
                    _selectedColumn = column
                    Invalidate()
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>A click on an appointment raises AppointmentClick instead of Click.</summary>
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If _pressedAppointment IsNot Nothing Then
                RaiseEvent AppointmentClick(Me, New AppointmentClickEventArgs(_pressedAppointment))
            Else
                MyBase.OnClick(e)
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim a As Appointment = AppointmentAt(e.Location)
            If a IsNot _tipAppointment Then
                _tipAppointment = a
                _tip.SetToolTip(Me, If(a Is Nothing, "", a.ToolTip))
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
