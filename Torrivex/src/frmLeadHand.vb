' Declares a Windows Forms window built around a data grid, with the settings that shape that
' grid: five day columns and a Lates text column, a context menu, colour fields, two lists of
' column names to hide, and dictionaries giving each displayed column a position and a width. The
' field initializers run when an instance is created, after the base Form constructor and before
' the body of New calls InitializeComponent. So every list and dictionary is already filled when
' the controls are built. Dispose releases the designer container before handing off to the base
' form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmLeadHand
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend text columns declared WithEvents, so any method with a Handles clause on them is
    ''' wired up automatically when the field is assigned.
    ''' </summary>
    Friend WithEvents Lates As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day5 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Context menu for the grid, also WithEvents so its item events can be bound through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents CMSDataGridView As ContextMenuStrip

    ''' <summary>
    ''' Reference to a frmCompletions window; it stays Nothing until some code assigns it.
    ''' </summary>
    Private frmCompletion As frmCompletions


    ''' <summary>
    ''' Public colour fields, so other code can replace any default on a given instance; each starts
    ''' as the named System.Drawing colour.
    ''' </summary>
    Public EmergColour As System.Drawing.Color = System.Drawing.Color.Yellow
    Public LateColour As System.Drawing.Color = System.Drawing.Color.Red
    Public DoneColour As System.Drawing.Color = System.Drawing.Color.Blue
    Public PriorityCallColour As System.Drawing.Color = System.Drawing.Color.Orange
    Public MeetReqColour As System.Drawing.Color = System.Drawing.Color.Green
    Public ReadyForDispatchingColour As System.Drawing.Color = System.Drawing.Color.LightSeaGreen
    Public RevisedAlreadyColour As System.Drawing.Color = System.Drawing.Color.LightPink

    ''' <summary>
    ''' Public flag that starts False for every new instance.
    ''' </summary>
    Public exitingCompletions As Boolean = False

    ''' <summary>
    ''' Starts True for every new instance.
    ''' </summary>
    Private DontReorderColumns As Boolean = True


    ''' <summary>
    ''' Starts empty, and each form instance gets its own list of Long values.
    ''' </summary>
    Private temporarySelectedTickets As New List(Of Long)

    ''' <summary>
    ''' The array bound is Const_DocGrid_numCols - 1, which is 19, so the array has 20 slots. VB
    ''' requires the initializer to supply exactly that many names. Adding or removing a name
    ''' therefore means changing the constant too, or the code will not compile.
    ''' </summary>
    Private AlwaysHiddenColumns As New List(Of String)(New String(Const_DocGrid_numCols - 1) {"AssignmentID", _
                                                                                              "Archived", _
                                                                                              "Latitude", _
                                                                                              "Longitude", _
                                                                                              "CallTypeID", _
                                                                                              "TransmitDate", _
                                                                                              "OriginalExcavationDate", _
                                                                                              "EntryDate", _
                                                                                              "RegionID", _
                                                                                              "AutologgedComments", _
                                                                                              "LocateStatusID", _
                                                                                              "SubStatusID", _
                                                                                              "Remarks", _
                                                                                              "ExtentOfWork", _
                                                                                              "AreaID", _
                                                                                              "bSiteMeetRequired", _
                                                                                              "CurrentLocatorID", _
                                                                                              "isPrinted", _
                                                                                              "CLID", _
                                                                                              "Assigned ID"})


    ''' <summary>
    ''' Holds the same 20 names as AlwaysHiddenColumns, but it is a separate List built from its own
    ''' array. Adding to or removing from one list leaves the other unchanged.
    ''' </summary>
    Private HiddenColumns As New List(Of String)(New String(Const_DocGrid_numCols - 1) {"AssignmentID", _
                                                                                              "Archived", _
                                                                                              "Latitude", _
                                                                                              "Longitude", _
                                                                                              "CallTypeID", _
                                                                                              "TransmitDate", _
                                                                                              "OriginalExcavationDate", _
                                                                                              "EntryDate", _
                                                                                              "RegionID", _
                                                                                              "AutologgedComments", _
                                                                                              "LocateStatusID", _
                                                                                              "SubStatusID", _
                                                                                              "Remarks", _
                                                                                              "ExtentOfWork", _
                                                                                              "AreaID", _
                                                                                              "bSiteMeetRequired", _
                                                                                              "CurrentLocatorID", _
                                                                                              "isPrinted", _
                                                                                              "CLID", _
                                                                                              "Assigned ID"})
    ''' <summary>
    ''' Maps 25 column header texts to positions 0 through 24, with no gaps and no repeats. The
    ''' default string comparer is case-sensitive, so lookups must match the header text exactly. A
    ''' key repeated in this From initializer would throw ArgumentException while the form is being
    ''' constructed.
    ''' </summary>
    Private ColumnOrderDict As New Dictionary(Of String, Integer) From _
                                    {{"Call Date", 0}, _
                                    {"Work to Begin Date", 1}, _
                                    {"Orig. Excavation Date", 2}, _
                                    {"Call Type", 3}, _
                                    {"RequestNum", 4}, _
                                    {"SubNum", 5}, _
                                    {"Status", 6}, _
                                    {"SubStatus", 7}, _
                                    {"City", 8}, _
                                    {"Excavator", 9}, _
                                    {"ThirdParty", 10}, _
                                    {"MapRef", 11}, _
                                    {"InternalMapRef", 12}, _
                                    {"House #", 13}, _
                                    {"Street Name", 14}, _
                                    {"Type of Work", 15}, _
                                    {"Trans. Type", 16}, _
                                    {"WAP", 17}, _
                                    {"Region", 18}, _
                                    {"Community", 19}, _
                                    {"Date Completed", 20}, _
                                    {"Assigned Name", 21}, _
                                    {"Meeting Req", 22}, _
                                    {"App Date", 23}, _
                                    {"Township", 24}}

    ''' <summary>
    ''' Uses the same 25 keys as ColumnOrderDict and gives each a width of 100. A column added to
    ''' one dictionary and not the other has no matching entry under that key.
    ''' </summary>
    Private ColumnWidth As New Dictionary(Of String, Integer) From _
                                    {{"Call Date", 100}, _
                                    {"Work to Begin Date", 100}, _
                                    {"Orig. Excavation Date", 100}, _
                                    {"Call Type", 100}, _
                                    {"RequestNum", 100}, _
                                    {"SubNum", 100}, _
                                    {"Status", 100}, _
                                    {"SubStatus", 100}, _
                                    {"City", 100}, _
                                    {"Excavator", 100}, _
                                    {"ThirdParty", 100}, _
                                    {"MapRef", 100}, _
                                    {"InternalMapRef", 100}, _
                                    {"House #", 100}, _
                                    {"Street Name", 100}, _
                                    {"Type of Work", 100}, _
                                    {"Trans. Type", 100}, _
                                    {"WAP", 100}, _
                                    {"Region", 100}, _
                                    {"Community", 100}, _
                                    {"Date Completed", 100}, _
                                    {"Assigned Name", 100}, _
                                    {"Meeting Req", 100}, _
                                    {"App Date", 100}, _
                                    {"Township", 100}}

    ''' <summary>
    ''' VB identifiers ignore case, so the Const_DocGrid_numCols used in the array bounds above
    ''' refers to this constant. Its value of 20 fixes both hidden-column arrays at 20 names.
    ''' </summary>
    Private Const const_DocGrid_numCols As Integer = 20

    ''' <summary>
    ''' The field initializers have already run by this point, so InitializeComponent can rely on
    ''' every list, dictionary and colour field.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from the finalizer, and managed objects must not be
        ' touched then. components is Nothing when no designer component needed a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called in every case, so the base form can release its window handle and child controls
        ' even when there was no container to dispose.
        MyBase.Dispose(disposing)
    End Sub
End Class
