''' <summary>
''' The month calendar the forms place (Torrivex.Calendar): the ComponentGo calendar.
''' </summary>
Public Class Calendar
    Inherits ComponentGo.Calendars.Calendar
End Class
