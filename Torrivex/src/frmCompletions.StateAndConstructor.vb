Imports System.Runtime.InteropServices
Imports System.ComponentModel
Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

#Region "INITIALIZE MODULE VARIABLES"

    Dim LoadingDocuments As Boolean = False

#Region "UPDATEOF Variables"

    Dim isAutoLogGridSetup As Boolean = False '//INITIALLY SET TO FALSE, THIS VARIABLE CHECKS TO SEE IF THE AUTOLOG GRID HAS BEEN SETUP, OR IF THE DATA NEEDS TO BE RE-LOADED TO THE GRID
    Dim isDocridSetup As Boolean = False '//INITIALLY SET TO FALSE, WILL CHECK TO SEE IF THE DOCRID AND STATUS VALUES FOR THE TICKETS FOUND IN THE DATAGRIDVIEW IS CURRENT AND UP TO DATE, OTHERWISE WE ARE LOOPING TO GATHER THIS DATA (BULK INSERTING) WHICH CAN USE A GREAT AMOUNT OF RESOURCES AND RUN FOR A LONG TIME DEPENDING ON THE AMOUNT OF TICKETS IN THE GRID
    Dim isDgvAuxiliaryDetailsPopulating As Boolean = False '//INITIALLY SET TO FALSE, THIS VARIABLE HELPS SHOW IF THE FGView IS POPULATING WITH DATA, AND IF THE USER NEEDS TO WAIT TO INTERACT WITH THE GUI ELEMENTS UNTIL THE POPULATION HAS FINISHED.
    Dim isDgvCommonDetailsPopulating As Boolean = False
    Dim isDgvPrimaryDetailsPopulating As Boolean = False
    Dim const_HighlightedCellColour As Color = Color.Yellow
    Dim const_UnHighlightedCellColour As Color = Color.White
    Dim commonAndPrimaryGridsSwitched As Boolean = False
    Dim TicketOwnership As Boolean = False
    Dim CheckOwnership As Boolean = False

#End Region

#Region "MultiView Variables"
    ''' <summary>
    ''' The worker is created once for each form instance, together with the form, rather than each
    ''' time work starts.
    ''' </summary>
    Public WithEvents Multiview As New System.ComponentModel.BackgroundWorker
#End Region

#Region "Grid Variables"
    ''' <summary>
    ''' Both bitmaps are loaded while the form is being built, before InitializeComponent runs. A
    ''' missing or unreadable file in the images folder under the startup path therefore makes the
    ''' constructor throw. GDI+ also keeps each file open for as long as its Bitmap lives.
    ''' </summary>
    Dim CollapseImage As New System.Drawing.Bitmap(IO.Path.Combine(Application.StartupPath, "images", "Collapse.bmp"))
    Dim ExpandImage As New System.Drawing.Bitmap(IO.Path.Combine(Application.StartupPath, "images", "Expand.bmp"))
#End Region
#End Region

#Region "Variables to Store the Spinner for Recordsets of Data"
    Property CompletionsIndex As Integer = 0 '//VARIABLE DECLARES THE STARTING INDEX OF THE COLLECTION OF COMPLETION TICKETS FOR WORKBOOK AC00
    Property StartLoadedAssignmentID As Long = 0 '//KEEPS TRACK OF THE AC00 ASSIGNEMENT INDEX/ROW IN THE WORKBOOK 
    Property StartLoadedPrimaryID As Long = 0 '//IF SHOWING WORKBOOK PR00, THIS VARIABLE STORES THE PR00 WORKBOOK ASSIGNEMENT INDEX/ROW IN THE WORKBOOK 
    Property BlankTicket As Boolean = False

#End Region

#Region "Variables Needed to Show Hidden Documents upon Ticket Commit"
    Property isShowingHiddenDocs As Boolean = False
#End Region

#Region "Obtain Project Title Bars in Conjunction with GetShellWindow API"

    ''' <summary>
    ''' This is only a native declaration. It returns the handle of the desktop shell window, or
    ''' IntPtr.Zero when no shell window exists.
    ''' </summary>
    <DllImportAttribute("user32.dll")> _
    Private Shared Function GetShellWindow() As IntPtr
    End Function
#End Region

#Region "START STATUS WINDOW VARIABLES AND METHODS"

    ''' <summary>
    ''' Read by GetOpenWindowsFromPID before each window enumeration (a Windows desktop call, so
    ''' not while the form is built); it may be IntPtr.Zero.
    ''' </summary>
    Dim hShellWindow As IntPtr

    '//CREATE EMPTY DICTIONARY, THIS IS WHERE VALUES(HWND AND PROGRAM TITLE) WILL BE STORED
    Private dictWindows As New Dictionary(Of IntPtr, String)

#End Region

    Public Sub New()
        MyBase.New()
        ' Only the first instance that qualifies becomes the default instance. Instances created
        ' after that leave it unchanged.
        If m_vb6FormDefInstance Is Nothing Then
            ' This flag is set while the default instance itself is being created, so that
            ' instance registers itself.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when this assembly has no entry point, as in a class
                ' library. The empty Catch lets construction go on without registering a default
                ' instance.
                Try
                    ' The form registers itself as the default instance only when its own type is
                    ' the class that starts the program.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

#Region "Windows Form Designer generated code"
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call. On the finalizer path,
        ' where Disposing is False, other managed objects must not be touched.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
            If Not CollapseImage Is Nothing Then
                CollapseImage.Dispose()
            End If
            If Not ExpandImage Is Nothing Then
                ExpandImage.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents Frame19 As System.Windows.Forms.GroupBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents fraCallType As System.Windows.Forms.GroupBox
    Public WithEvents LocateStatusDesc As System.Windows.Forms.TextBox
    Public WithEvents LocateTypeDesc As System.Windows.Forms.TextBox
    Public WithEvents CallTypeDesc As System.Windows.Forms.TextBox
    Public WithEvents txtAssignedUserInformation As System.Windows.Forms.TextBox
    Private WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer

    Private WithEvents PrimaryReportViewer As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Public WithEvents tpCompletionDetails As System.Windows.Forms.TabPage
    Public WithEvents CompletedBy As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents DateCompleted As System.Windows.Forms.TextBox
    Public WithEvents lblCompletions_Date As System.Windows.Forms.Label
    Public WithEvents cmdRecordTimeOut As System.Windows.Forms.Button
    Public WithEvents cmdRecordTimeIn As System.Windows.Forms.Button
    Public WithEvents TimeOut As System.Windows.Forms.TextBox
    Public WithEvents TimeIn As System.Windows.Forms.TextBox
    Public WithEvents lblCompletions_CompletionTimeOut As System.Windows.Forms.Label
    Public WithEvents lblCompletions_CompletionTime As System.Windows.Forms.Label
    Public WithEvents lblCompletions_CommentsToDispatch As System.Windows.Forms.Label
    Public WithEvents CommentsToDispatch As System.Windows.Forms.TextBox
    Public WithEvents tpBillingAndDrawing As System.Windows.Forms.TabPage
    Public WithEvents frUtilityData As System.Windows.Forms.GroupBox
    Public WithEvents AcceptedBy As System.Windows.Forms.TextBox
    Public WithEvents ExcavatorCopyStatus As System.Windows.Forms.TextBox
    Public WithEvents lblCompletions_ExcavatorCopy As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Mileage As System.Windows.Forms.TextBox
    Public WithEvents Cyvivo As System.Windows.Forms.TextBox
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents CostCode As System.Windows.Forms.TextBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents JobNumber As System.Windows.Forms.TextBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents PONum As System.Windows.Forms.TextBox
    Public WithEvents ProjectNum As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_SecondCrossStreet As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_LocateCrossStreet As System.Windows.Forms.Label
#End Region

End Class
