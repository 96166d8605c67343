' Declares part of the dispatch overview form and sets up its per-instance state: column
' visibility lists, column order and width tables, ticket counters, search-thread flags and a
' completion-loading thread. The constructor must run InitializeComponent before anything else,
' then fills these collections so that other members can read them. Three small helpers handle a
' click on the map page, check whether a form is active and flatten a grid row into strings.
Imports System.Data.SqlClient
Imports System.Threading
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports Torrivex.PolygonManager
Imports MySql.Data.MySqlClient
Imports System.ComponentModel


Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    Private searchClause As String

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents btnSplitTicketUtilities As System.Windows.Forms.Button
    Friend WithEvents btnMergeTicketUtilities As System.Windows.Forms.Button
    Friend WithEvents btnGoMetro As System.Windows.Forms.Button

    Dim fullSearchForm As frmFullSearchCriteria
    ''' <summary>
    ''' Created empty in the constructor, so code that reads it never sees Nothing.
    ''' </summary>
    Dim ActiveWhereClauses As Collection

    Friend WithEvents gridRowSummary As System.Windows.Forms.ToolTip

    Dim FaxLoading As Boolean
    Dim AutoSort As Boolean
    Dim lastRefreshTime As DateTime
    Dim tcOverviewScreenWidth As Integer
    Dim tcOverviewScreenHeight As Integer
    Private frmCompletionCollection As List(Of frmCompletions)
    Dim formLoading As Boolean
    Dim selectedUnassignedTickets As ArrayList
    Dim SearchData, MapData As DataTable
    Dim numUnassignedTickets As Integer
    Dim numUnassignedSewers As Integer
    Dim numUnassignedDamages As Integer
    Dim numUnassignedEmergencies As Integer
    Dim numFaxMaintenance As Integer
    Dim numSinceLastOOC As Integer

    ' for search button
    Dim bSearchingThread As Boolean
    Dim RunningSearchThread As Thread
    Dim SearchCancelled As Boolean
    Dim SearchConnectionID As Integer

    'populater
    Dim numPopulatedTickets As Integer
    Dim numPopulatuedLates As Integer
    Dim numPopulatedEmergencyTickets As Integer

    Dim DontReorderColumns As Boolean
    Dim temporarySelectedTickets As List(Of Long)
    ''' <summary>
    ''' AlwaysHiddenColumns is the fixed base set. HiddenColumns starts as a copy of it, so adding
    ''' to HiddenColumns leaves the base set unchanged.
    ''' </summary>
    Dim AlwaysHiddenColumns, HiddenColumns, FaxGridHiddenColumns As List(Of String)
    ''' <summary>
    ''' Maps each column name to its zero-based position in the constructor's list, for example
    ''' "Call Date" to 0 and "Completed By" to 28.
    ''' </summary>
    Dim ColumnOrderDict As Dictionary(Of String, Integer)
    Dim ColumnWidth As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Public so callers can start or check it. The constructor only creates it and never starts
    ''' it.
    ''' </summary>
    Public CompletionLoadThread As Thread

    Dim newSearchTabIndex As Integer

    Dim _imageLocation As Point
    Public exitingCompletions As Boolean

    Public MySQLDriver As String
    Dim TextToBePrinted As String
    Dim SketchFullFileName As String

    Public Sub New()
        InitializeComponent()
        frmCompletionCollection = New List(Of frmCompletions)
        ActiveWhereClauses = New Collection
        AlwaysHiddenColumns = New List(Of String)(New String() {"AssignmentID", "Archived", "Latitude", "Longitude", "CallTypeID", "TransmitDate", "OriginalExcavationDate", _
            "EntryDate", "RegionID", "AutologgedComments", "LocateStatusID", "SubStatusID", "Remarks", "ExtentOfWork", "AreaID", _
            "bSiteMeetRequired", "CurrentLocatorID", "isPrinted", "CLID", "Assigned ID"})
        ' Copies the list instead of sharing the reference, which keeps the two lists independent.
        HiddenColumns = New List(Of String)(AlwaysHiddenColumns)
        FaxGridHiddenColumns = New List(Of String)(New String() {"FaxGridType", "FaxID", "StatusID"})
        ColumnOrderDict = New Dictionary(Of String, Integer)
        ColumnWidth = New Dictionary(Of String, Integer)
        For Each columnName As String In New String() {"Call Date", "Work to Begin Date", "Orig. Excavation Date", "Call Type", "RequestNum", "SubNum", "Status", _
            "SubStatus", "City", "Excavator", "ThirdParty", "MapRef", "InternalMapRef", "House #", "Street Name", "Type of Work", "Trans. Type", "WAP", _
            "Region", "Community", "Date Completed", "Assigned Name", "Meeting Req", "App Date", "ThirdPartyID", "Area", "ManagerArea", "Township", "Completed By"}
            ' Count is read before Add, so each name gets the next index, 0 through 28. A repeated
            ' name would make Add throw.
            ColumnOrderDict.Add(columnName, ColumnOrderDict.Count)
            ColumnWidth.Add(columnName, 100)
        Next
        temporarySelectedTickets = New List(Of Long)
        ' The thread is bound to NewCompletions here but not started. A Thread object can be
        ' started only once.
        CompletionLoadThread = New Thread(New ThreadStart(AddressOf NewCompletions))
        newSearchTabIndex = 1
        ' Fixed offset of 20 by 4 pixels.
        _imageLocation = New Point(20, 4)
    End Sub

    ''' <summary>The map page's onclick handler: shows the clicked ticket or region.</summary>
    Private Sub MapDocument_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The handler only calls RefreshLabels and does not use sender or e.
        RefreshLabels()
    End Sub

    Private Function IsForegroundWindow(ByVal frm As Form) As Boolean
        ' A reference comparison. ActiveForm is Nothing while the application is inactive, so the
        ' result is then False.
        Return Form.ActiveForm Is frm
    End Function

    Private Function FromDataGridViewRowToStringArray(ByVal row As DataGridViewRow) As String()
        ' Cells are taken in column order. Convert.ToString turns Nothing and DBNull into an empty
        ' string, so the array has one entry per cell.
        Return row.Cells.Cast(Of DataGridViewCell)().Select(Function(cell) Convert.ToString(cell.Value)).ToArray()
    End Function
End Class
