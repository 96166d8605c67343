' Lets the user pick a start and end date, passes them to the report function given at
' construction, and shows the returned table in frmCrystalView using the given report file.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmDateRangeSelector

    Private _Report As frmReports.DateRangeReport
    Private _ReportFile As String = String.Empty

    Public Sub New(ByVal ReportFunction As frmReports.DateRangeReport, ByVal ReportFile As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Report = ReportFunction
        _ReportFile = ReportFile
    End Sub

    Private Sub frmDateRangeSelector_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Both calendars start on today's date.
        Me.calStartDate.SelectedDate = Now
        Me.calEndDate.SelectedDate = Now
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim CrystalView As New frmCrystalView
        CrystalView.Generate(_Report(Me.calStartDate.SelectedDate, Me.calEndDate.SelectedDate), _ReportFile)
        CrystalView.ShowDialog()
        ' The viewer is modal, so it is disposed only after the user closes it, and then this
        ' selector closes too.
        CrystalView.Dispose()
        Me.Close()
    End Sub

End Class
