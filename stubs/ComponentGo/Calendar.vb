' Stand-in for ComponentGo's month-picker control, ComponentGo.Calendars.Calendar (an outside control library no
' registry serves): a small working replacement that draws one month (arrows in the title change the month) and
' selects the day clicked, at 00:00. SelectedDate takes any Date (Date.MinValue too; the month of today is shown
' then), and SelectedDateChanged is raised whenever the value changes, whether the user or the code sets it.
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms

Namespace ComponentGo.Calendars
    Public Class Calendar
        Inherits UserControl

        Private Const TitleHeight As Integer = 22
        Private Const ArrowWidth As Integer = 22
        Private _selectedDate As Date = Date.MinValue
        Private _month As Date = New Date(Date.Today.Year, Date.Today.Month, 1)

        Public Event SelectedDateChanged As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public Property SelectedDate As Date
            Get
                Return _selectedDate
            End Get
            Set(ByVal value As Date)
                If value = _selectedDate Then Return
                _selectedDate = value
                If value <> Date.MinValue Then _month = New Date(value.Year, value.Month, 1)
                Invalidate()
                OnSelectedDateChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Sub OnSelectedDateChanged(ByVal e As EventArgs)
            RaiseEvent SelectedDateChanged(Me, e)
        End Sub

        Private ReadOnly Property FirstCellDate As Date
            Get
                Return _month.AddDays(-CInt(_month.DayOfWeek))
            End Get
        End Property

        ''' <summary>The cell of day i (0..41) of the grid: 7 columns, a weekday line, then 6 week lines.</summary>
        Private Function CellBounds(ByVal i As Integer) As RectangleF
            Dim w As Single = ClientSize.Width / 7.0F
            Dim h As Single = (ClientSize.Height - TitleHeight) / 7.0F
            Return New RectangleF((i Mod 7) * w, TitleHeight + (i \ 7 + 1) * h, w, h)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim centred As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            g.FillRectangle(SystemBrushes.ActiveCaption, 0, 0, ClientSize.Width, TitleHeight)
            g.DrawString(_month.ToString("MMMM yyyy"), Font, SystemBrushes.ActiveCaptionText, New RectangleF(0, 0, ClientSize.Width, TitleHeight), centred)
            g.DrawString("<", Font, SystemBrushes.ActiveCaptionText, New RectangleF(0, 0, ArrowWidth, TitleHeight), centred)
            g.DrawString(">", Font, SystemBrushes.ActiveCaptionText, New RectangleF(ClientSize.Width - ArrowWidth, 0, ArrowWidth, TitleHeight), centred)
            Dim names As String() = CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames
            Dim w As Single = ClientSize.Width / 7.0F
            Dim h As Single = (ClientSize.Height - TitleHeight) / 7.0F
            For d As Integer = 0 To 6
                g.DrawString(names(d), Font, Brushes.Gray, New RectangleF(d * w, TitleHeight, w, h), centred)
            Next
            Using fore As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                For i As Integer = 0 To 41
                    Dim day As Date = FirstCellDate.AddDays(i)
                    Dim cell As RectangleF = CellBounds(i)
                    Dim brush As Brush = If(day.Month = _month.Month, fore, Brushes.Silver)
                    If day = _selectedDate.Date AndAlso _selectedDate <> Date.MinValue Then
                        g.FillRectangle(SystemBrushes.Highlight, cell)
                        brush = SystemBrushes.HighlightText
                    End If
                    If day = Date.Today Then g.DrawRectangle(Pens.Red, cell.X, cell.Y, cell.Width - 1, cell.Height - 1)
                    g.DrawString(day.Day.ToString(), Font, brush, cell, centred)
                Next
            End Using
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Y < TitleHeight Then
                If e.X < ArrowWidth Then _month = _month.AddMonths(-1)
                If e.X > ClientSize.Width - ArrowWidth Then _month = _month.AddMonths(1)
                Invalidate()
                Return
            End If
            For i As Integer = 0 To 41
                If CellBounds(i).Contains(e.Location) Then
                    SelectedDate = FirstCellDate.AddDays(i)
                    Return
                End If
            Next
        End Sub
    End Class
End Namespace
