' Shows a Crystal report in a viewer form. The caller sets CRReport and data, and only when the
' form is shown is the table bound as the report's data source and the report handed to the
' viewer, with the toolbar on and the tool panel hidden.
Imports CrystalDecisions.CrystalReports.Engine
Imports VelviDex
Public Class frmCrystalReportView
    Private _crReport As New ReportDocument
    Public Property CRReport() As ReportDocument
        Get
            Return _crReport
        End Get
        Set(ByVal value As ReportDocument)
            _crReport = value
        End Set
    End Property
    Private _data As DataTable
    Public Property data() As DataTable
        Get
            Return _data
        End Get
        Set(ByVal value As DataTable)
            _data = value
        End Set
    End Property
    Private Sub frmCrystalReportView_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        _crReport.SetDataSource(_data)

        Me.CrystalReportViewer1.DisplayToolbar = True
        Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        Me.CrystalReportViewer1.ReportSource = Me.CRReport
    End Sub
End Class
