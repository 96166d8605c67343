' Declares a Windows Forms window and the state its report code shares, with Crystal Reports
' namespaces imported for report work. It holds a tab control with criteria and display pages,
' locator and utility choosers, many report buttons, background workers beside progress bars and
' labels, and a grid of per-utility columns. The constructor builds the controls, and Dispose
' releases the component container before the base form. A second region keeps the chosen route
' sheet type, a summary table, a record count, billing rates, late utilities and a position
' lookup. It also holds fixed code strings grouped as standard, regular emergency, emergency-after
' and survey codes.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Globalization

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Calls InitializeComponent first, so any setup added after it can rely on the
    ''' designer-declared controls being created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container can be Nothing when no component was added to it, and it is only released
        ' on the disposing path, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whatever happened above, so the form's own handle and child controls
        ' are released even when there is no container.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Owns the form's non-visual components, which Dispose releases together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents tcRouteSheets As System.Windows.Forms.TabControl
    Friend WithEvents tpRouteSheetCriteria As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cbSpecificLocator As System.Windows.Forms.ComboBox
    Friend WithEvents rbSelectedLocator As System.Windows.Forms.RadioButton
    Friend WithEvents rbHamiliton As System.Windows.Forms.RadioButton
    Friend WithEvents rbNiagram As System.Windows.Forms.RadioButton
    Friend WithEvents tpRouteSheetDisplay As System.Windows.Forms.TabPage
    Friend WithEvents cmdCreateRouteSheet As System.Windows.Forms.Button
    Friend WithEvents cbUtility As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCreateBellSummary As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdCreateLACReport As System.Windows.Forms.Button
    Friend WithEvents cmdCreateBillingSummary As System.Windows.Forms.Button
    Friend WithEvents cmdLateReport As System.Windows.Forms.Button
    Friend WithEvents cmdOutstandingReport As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tpReportDisplay2 As System.Windows.Forms.TabPage
    Friend WithEvents cmdCompletionsReport As System.Windows.Forms.Button
    Friend WithEvents cmdStreetLighting As System.Windows.Forms.Button
    Friend WithEvents cmdLACWeeklyReport As System.Windows.Forms.Button
    Friend WithEvents cmdIncentiveProgramReport As System.Windows.Forms.Button
    Friend WithEvents billingPanel As System.Windows.Forms.Panel
    Friend WithEvents btnIncentive2 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnNewBellLAC As System.Windows.Forms.Button
    Friend WithEvents btnTownSoldaliaSt As System.Windows.Forms.Button
    Friend WithEvents btnRegMitatorSt As System.Windows.Forms.Button
    Friend WithEvents radNiagara As System.Windows.Forms.RadioButton
    Friend WithEvents radHamilton As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnBrateroBilling As System.Windows.Forms.Button
    Friend WithEvents btnCalvilix As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btnDamagesCompliance As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents btnResetLates As System.Windows.Forms.TabPage
    Friend WithEvents fgLateUtilities As System.Windows.Forms.DataGridView
    Friend WithEvents btnLatetReportThread As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    ''' <summary>
    ''' A BackgroundWorker runs its DoWork on a pool thread, so the controls must not be touched
    ''' there. ProgressChanged and RunWorkerCompleted return to the UI thread when the worker was
    ''' started from it.
    ''' </summary>
    Friend WithEvents threadRunLates As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProgressBarLates As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLates As System.Windows.Forms.Label
    Friend WithEvents btnLacDetailsThread As System.Windows.Forms.Button
    Friend WithEvents ProgressBarLacDetails As System.Windows.Forms.ProgressBar
    Friend WithEvents threadRunLacDetails As System.ComponentModel.BackgroundWorker
    Friend WithEvents threadRunBillingSummary As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblLacDetails As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents btnDegreeLateness As System.Windows.Forms.Button
    Friend WithEvents calEndDate As Calendar
    Friend WithEvents calStartDate As Calendar
    Friend WithEvents btnSoldaliaOEB As System.Windows.Forms.Button
    Friend WithEvents btnZeroes As System.Windows.Forms.Button
    Friend WithEvents lblZeroes As System.Windows.Forms.Label
    Friend WithEvents ProgressBarZeroes As System.Windows.Forms.ProgressBar
    Friend WithEvents threadZeroes As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Columns of the late-utilities grid: one text cell each for the ID, utility, late file,
    ''' details, popup and zeroes values of a row.
    ''' </summary>
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Utility As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LateFile As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Details As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LACPopup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zeroes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAuditClears As System.Windows.Forms.Button
    Friend WithEvents btnAlroniaReports As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents btnAuditFixHalton As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents btnBillingArea8 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents btnIncentivePerTicket As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button

#End Region

#Region " Code to produce Route Sheet Data "

    Private routeSheetType As RouteSheetTypes
    ''' <summary>
    ''' Marks "no locator chosen". No zero-based index can be -1, and ComboBox.SelectedIndex also
    ''' reports -1 when nothing is selected.
    ''' </summary>
    Private Const noSelectedLocator As Integer = -1
    Private summaryData As DataTable
    ''' <summary>
    ''' Starts at zero for a new form instance.
    ''' </summary>
    Private numRecords As Integer = 0
    Private _EVBENORTotalUtilities As Integer
    ''' <summary>
    ''' All five standard codes hold the same string. Each is a separate field, so changing one
    ''' leaves the other four unchanged.
    ''' </summary>
    Private LOCATE_STANDARD_1 As String = "889265NM"
    Private LOCATE_STANDARD_2 As String = "889265NM"
    Private LOCATE_STANDARD_3 As String = "889265NM"
    Private LOCATE_STANDARD_4 As String = "889265NM"
    Private LOCATE_STANDARD_5 As String = "889265NM"
    ''' <summary>
    ''' The five regular emergency codes share one value and, like the standard codes, must be
    ''' edited one by one.
    ''' </summary>
    Private LOCATE_EMERG_REG_1_UTIL As String = "889270NM"
    Private LOCATE_EMERG_REG_2_UTIL As String = "889270NM"
    Private LOCATE_EMERG_REG_3_UTIL As String = "889270NM"
    Private LOCATE_EMERG_REG_4_UTIL As String = "889270NM"
    Private LOCATE_EMERG_REG_5_UTIL As String = "889270NM"
    ''' <summary>
    ''' The five emergency-after codes also share one value, distinct from both groups above.
    ''' </summary>
    Private LOCATE_EMERG_AFTER_1_UTIL As String = "889275NM"
    Private LOCATE_EMERG_AFTER_2_UTIL As String = "889275NM"
    Private LOCATE_EMERG_AFTER_3_UTIL As String = "889275NM"
    Private LOCATE_EMERG_AFTER_4_UTIL As String = "889275NM"
    Private LOCATE_EMERG_AFTER_5_UTIL As String = "889275NM"
    ''' <summary>
    ''' A single survey code, kept apart from the locate code groups.
    ''' </summary>
    Private SURVEY_CODE As String = "920106NM"
    ''' <summary>
    ''' Remains Nothing until assigned, so code reading rates must run after it is loaded.
    ''' </summary>
    Private BillingRates As DataTable
    ''' <summary>
    ''' An array of modGV.Utilities that is Nothing until assigned. Its length is fixed when it is
    ''' created.
    ''' </summary>
    Private LateUtilities() As modGV.Utilities
    ''' <summary>
    ''' Created with the form, so lookups never meet Nothing. Reading a missing key through the
    ''' indexer throws KeyNotFoundException, and Add throws on a duplicate key.
    ''' </summary>
    Private UtilityPosition As New Dictionary(Of Integer, Integer)

#End Region

End Class
