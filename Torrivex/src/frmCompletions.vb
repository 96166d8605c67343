' Declares the state behind a Windows Forms form for one request: its controls (request numbers,
' supplemental documents, drawings, locator status buttons, acceptance), Crystal report documents
' with a dataset, and the Assignment, Primary and Auxiliary objects. It also holds links to three
' other forms and a MultiViewListener. Flags and grid row and column fields hold state shared
' among the class's members. The user32 imports list top-level windows and read their title,
' visibility and owning process, or bring one to the front. Option Strict Off lets this class use
' late binding and implicit narrowing conversions.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ComponentGo.Calendars
Imports ComponentGo.Core
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

    Friend WithEvents tpPrivate As TabPage
    Private components As System.ComponentModel.IContainer
    Friend WithEvents gBoxRequestNumberData As System.Windows.Forms.GroupBox
    Friend WithEvents UpdateOf As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCompletions_UpdateOf As System.Windows.Forms.Label
    Friend WithEvents RequestNumber As System.Windows.Forms.TextBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents cmdReassignLocate As System.Windows.Forms.Button
    Friend WithEvents gbReassignLocates As System.Windows.Forms.GroupBox
    Friend WithEvents lblCompletions_WAP As System.Windows.Forms.Label
    Friend WithEvents SubRequestNumber As System.Windows.Forms.TextBox
    Friend WithEvents PrimaryID As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tpAutologNew As System.Windows.Forms.TabPage
    Friend WithEvents tpSupplementalDocuments As System.Windows.Forms.TabPage
    Friend WithEvents cmdViewDoc As System.Windows.Forms.Button
    Friend WithEvents cmdAddDoc As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveDoc As System.Windows.Forms.Button
    Friend WithEvents lblCompletions_Docs_SupplementalDocs As System.Windows.Forms.Label
    Friend WithEvents tpAuxilaryDrawings As System.Windows.Forms.TabPage
    Friend WithEvents tpPrimaryDrawings As System.Windows.Forms.TabPage
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblCompletions_Details_GeneralDetails As System.Windows.Forms.Label
    Friend WithEvents gBoxPrimary As System.Windows.Forms.GroupBox
    Friend WithEvents gBox_LocatorCommands As System.Windows.Forms.GroupBox
    Friend WithEvents cmdMarkAssistanceRequired As System.Windows.Forms.Button
    Friend WithEvents cmdMarkAsLocateCompleted As System.Windows.Forms.Button
    Friend WithEvents cmdMarkAsInTheField As System.Windows.Forms.Button
    Friend WithEvents cmdMarkAsLocateOnGoing As System.Windows.Forms.Button
    Friend WithEvents lblCompletions_CompletionDate As System.Windows.Forms.GroupBox
    Friend WithEvents gbAcceptance As System.Windows.Forms.GroupBox
    Friend WithEvents lblAcceptedBy As System.Windows.Forms.Label
    Friend WithEvents lblCompletions_DrawingDetails_LocateDrawings As System.Windows.Forms.Label
    Friend WithEvents lblCompletions_DrawingDetails_BillingInformation As System.Windows.Forms.Label
    Friend WithEvents cmdAddPrimaryDrawing As System.Windows.Forms.Button
    ''' <summary>
    ''' Both default-instance fields are Shared, so one value is held for the whole type and not for
    ''' each open form.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmCompletions
    Private Shared m_InitializingDefInstance As Boolean
    Friend WithEvents ShowHiddenDocs As CheckBox
    Friend WithEvents btnDuplicate As Button
    Friend WithEvents btnSendToLSP As Button

    Private DEBUGONLYVARIABLE As String


#Region "Deleting with care, variables below"

    ''' <summary>
    ''' Two separate report documents are kept, so the primary report and the other report can be
    ''' held at the same time; ReportDocument is a component and holds its loaded report until
    ''' disposed.
    ''' </summary>
    Dim crReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Dim crReportDocumentPrimary As CrystalDecisions.CrystalReports.Engine.ReportDocument
    ''' <summary>
    ''' Report rows being built for a preview or PDF.
    ''' </summary>
    Dim ds As DataSet

    Public Assignment As Assignment
    Public Primary As Primary
    Dim Auxiliary As AuxiliaryDetail


#End Region
    Dim bActivelyDrawing As Boolean

    Dim bSystemIsUpdatingTheGrid As Boolean
    ''' <summary>
    ''' Column widths are Short constants, so no value here can go above 32767.
    ''' </summary>
    Private Const const_iUtilityColWidth As Short = 3000
    Private Const const_iDecimalColWidth As Short = 800
    Private Const const_iBooleanColWidth As Short = 500
    Private Const const_iIntegerColWidth As Short = 600
    Private Const const_iDrawingColWidth As Short = 1500
    Private Const const_iAddedColWidth As Short = 700

    Private Const const_InacessableCellColour As Integer = -2147483633

    Dim bActivelyLoading As Boolean

    Dim iPreviousGrdRow As Short
    Dim iPreviousGrdCol As Short
    Dim iFirstValidGrdRow As Short
    Dim iFirstValidGrdCol As Short

    Dim bEdittingSameCellinGrid As Boolean
    Dim bBlockGridClickEvent As Boolean
    ''' <summary>
    ''' Fixed tab control size, 896 by 570.
    ''' </summary>
    Private Const tabControlCompletionsWidth As Integer = 896
    Private Const tabControlCompletionsHeight As Integer = 570
    Public UpdateInternalRemarks As Boolean


#Region "BackgroundWorkers"

    Public ThisUpdateThread As MultiViewListener


#End Region

    Public frmDispatchOverview As frmDispatchOverviewScreen
    Public frmLeadHand As frmLeadHand
    Public frmLocatorOverview As frmLocatorOverview

    ''' <summary>
    ''' The process id arrives from GetWindowThreadProcessId as a UInteger; with Option Strict Off,
    ''' storing it here converts implicitly and throws OverflowException for values above
    ''' Integer.MaxValue.
    ''' </summary>
    Private currentProcessID As Integer

    ''' <summary>
    ''' Returns True only if Windows moved the window to the foreground; the system can refuse the
    ''' request, which gives False.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetForegroundWindow")>
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Copies at most nMaxCount minus one characters plus a terminating null into lpString and
    ''' returns the count copied, or 0 when the title is empty or the call fails; a title of length
    ''' 12 needs a buffer and nMaxCount of 13.
    ''' </summary>
    <DllImport("USER32.DLL", EntryPoint:="GetWindowText")>
    Private Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    ''' <summary>
    ''' Gives the title length without the terminating null, so a buffer sized from it needs one
    ''' extra character.
    ''' </summary>
    <DllImport("USER32.DLL", EntryPoint:="GetWindowTextLength")>
    Private Shared Function GetWindowTextLength(ByVal hWnd As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The thread id is the return value (0 on failure) and the process id comes back through the
    ''' ByRef argument; SetLastError lets Marshal.GetLastWin32Error report why a call failed.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowThreadProcessId", SetLastError:=True)>
    Private Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, <Out()> ByRef lpdwProcessId As UInteger) As UInteger
    End Function

    ''' <summary>
    ''' Checks only the window's visible style, so a window hidden behind others still returns True.
    ''' </summary>
    <DllImport("USER32.DLL", EntryPoint:="IsWindowVisible")>
    Private Shared Function IsWindowVisible(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Calls enumFunc once for each top-level window and passes lParam through, stopping early when
    ''' the callback returns False; the delegate must stay referenced until EnumWindows returns.
    ''' </summary>
    <DllImport("USER32.DLL", EntryPoint:="EnumWindows")>
    Private Shared Function EnumWindows(ByVal enumFunc As EnumWindowsProc, ByVal lParam As Integer) As Boolean
    End Function

End Class
