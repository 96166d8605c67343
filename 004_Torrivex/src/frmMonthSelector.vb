Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmMonthSelector


    Private _Report As frmReports.MonthReport
    Private _ReportFile As String = String.Empty

    Public Sub New(ByVal ReportFunction As frmReports.MonthReport, ByVal ReportFile As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Report = ReportFunction
        _ReportFile = ReportFile
        Me.txtYear.Text = Now.Year()
    End Sub

    Private Sub frmMonthSelector_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Defaults to January. If typed text matches no item, SelectedIndex is -1 and month 0 is
        ' passed.
        Me.cbMonth.SelectedIndex = 0
        Me.btnGo.Focus()
    End Sub

    Private Sub btnGo_Click(sender As System.Object, e As System.EventArgs) Handles btnGo.Click
        Dim CrystalView As New frmCrystalView
        ' The zero-based index becomes month 1 to 12. CInt throws if the year box is not numeric.
        CrystalView.Generate(_Report(Me.cbMonth.SelectedIndex + 1, CInt(Me.txtYear.Text)), _ReportFile)
        CrystalView.ShowDialog()
        Me.Close()
    End Sub
End Class
