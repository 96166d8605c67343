' Bundles a grid selection, a start and end date, a report and a utility ID into one object, so a
' worker thread can receive all report inputs as a single argument.
Imports Torrivex.frmAlroniaReports
''' <summary>
''' Carries report inputs to a worker thread. The dates and selection are fixed at construction,
''' while Report and EVBENORUtilityID stay settable.
''' </summary>
Public Class ReportThreadArguments
    ''' <summary>
    ''' The Utilities property returns this same collection reference, so changes made through
    ''' either member reach the worker too.
    ''' </summary>
    Public _GridSelection As Microsoft.VisualBasic.Collection
    Private _startDate As Date, _EndDate As Date
    Private _Report As Report
    Private _EVBENORUtilityID As Integer

    Public ReadOnly Property StartDate As Date
        Get
            Return _startDate
        End Get
    End Property

    Public ReadOnly Property EndDate As Date
        Get
            Return _EndDate
        End Get
    End Property

    Public ReadOnly Property Utilities As Microsoft.VisualBasic.Collection
        Get
            Return _GridSelection
        End Get
    End Property

    Public Property Report As Report
        Get
            Return _Report
        End Get
        Set(value As Report)
            _Report = value
        End Set
    End Property

    ''' <summary>
    ''' UtilityID is 0 when it is omitted. Nothing checks that EndDate follows StartDate. Report is
    ''' not set here and stays Nothing until it is assigned.
    ''' </summary>
    Public Sub New(ByVal GridSelection As Microsoft.VisualBasic.Collection, ByVal StartDate As Date, ByVal EndDate As Date, Optional UtilityID As Integer = 0)
        _GridSelection = GridSelection
        _startDate = StartDate
        _EndDate = EndDate
        _EVBENORUtilityID = UtilityID
    End Sub

    Public Property EVBENORUtilityID As Integer
        Get
            Return _EVBENORUtilityID
        End Get
        Set(value As Integer)
            _EVBENORUtilityID = value
        End Set
    End Property
End Class
