' Stand-in for Crystal Reports' CrystalDecisions.Windows.Forms viewer (an outside report renderer no registry
' serves). It renders no layout: it shows, in a read-only grid, the rows that its ReportSource report was given,
' so a user sees what the report holds. The toolbar/panel switches the program sets are kept and do nothing.
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms
    Public Enum ToolPanelViewType
        None
        GroupTree
    End Enum

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly _title As New Label()
        Private ReadOnly _tabs As New TabControl()
        Private _reportSource As Object

        Public Sub New()
            _title.Dock = DockStyle.Top
            _title.AutoSize = False
            _title.Height = 20
            _tabs.Dock = DockStyle.Fill
            Controls.Add(_tabs)
            Controls.Add(_title)
        End Sub

        Public Property ReportSource As Object
            Get
                Return _reportSource
            End Get
            Set(ByVal value As Object)
                Dim old = TryCast(_reportSource, ReportDocument)
                If old IsNot Nothing Then RemoveHandler old.DataChanged, AddressOf ReportDataChanged
                _reportSource = value
                Dim report = TryCast(value, ReportDocument)
                If report IsNot Nothing Then AddHandler report.DataChanged, AddressOf ReportDataChanged
                ShowReport()
            End Set
        End Property

        Public Property ActiveViewIndex As Integer
        Public Property DisplayToolbar As Boolean = True
        Public Property DisplayGroupTree As Boolean
        Public Property DisplayStatusBar As Boolean = True
        Public Property ToolPanelView As ToolPanelViewType
        Public Property EnableDrillDown As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowCopyButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True
        Public Property ShowParameterPanelButton As Boolean = True
        Public Property ShowPrintButton As Boolean = True
        Public Property ShowPageNavigateButtons As Boolean = True
        Public Property ReuseParameterValuesOnRefresh As Boolean
        Public Property SelectionFormula As String = ""
        Public Property ViewTimeSelectionFormula As String = ""

        ''' <summary>No printer is driven by this stand-in: the call does nothing.</summary>
        Public Sub PrintReport()
        End Sub

        Public Overrides Sub Refresh()
            ShowReport()
            MyBase.Refresh()
        End Sub

        Private Sub ReportDataChanged(ByVal sender As Object, ByVal e As EventArgs)
            If InvokeRequired Then
                BeginInvoke(New MethodInvoker(AddressOf ShowReport))
            Else
                ShowReport()
            End If
        End Sub

        Private Sub ShowReport()
            _tabs.TabPages.Clear()
            Dim report = TryCast(_reportSource, ReportDocument)
            If report Is Nothing Then
                _title.Text = ""
                Return
            End If
            _title.Text = IO.Path.GetFileName(If(report.FileName, "").Replace("\"c, "/"c))
            For Each table As DataTable In report.Tables
                Dim page As New TabPage(If(table.TableName = "", "Table", table.TableName))
                Dim grid As New DataGridView()
                grid.Dock = DockStyle.Fill
                grid.ReadOnly = True
                grid.AllowUserToAddRows = False
                grid.AllowUserToDeleteRows = False
                grid.DataSource = table
                page.Controls.Add(grid)
                _tabs.TabPages.Add(page)
            Next
        End Sub
    End Class
End Namespace
