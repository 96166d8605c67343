' Collects a month, a year and a polygon code, runs the supplied report function with them and
' shows the resulting table in frmCrystalView. The constructor fills the polygon list from
' tbAdmin_UtilityPolygons, with an "All Station Codes" entry first. If that throws, the error is
' shown and a flag makes Load close the form. Month and year are read by frmMonthSelector's shared
' reader.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports VelviDex

Public Class frmMonthYearPolygon


    Private _Report As frmReports.MonthYearPolygonReport
    Private _ReportFile As String = String.Empty
    Private _CloseOnLoad As Boolean = False

    Public Sub New(ByVal ReportFunction As frmReports.MonthYearPolygonReport, ByVal ReportFile As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Report = ReportFunction
        _ReportFile = ReportFile
        Me.txtYear.Text = Now.Year()

        Dim dt As DataTable
        Dim Result As DBResult

        Try
            Result = cnnServerConnection.SelectTable("Select PolygonCode From tbAdmin_UtilityPolygons", True, False)
            If Not Result.success Then
                ' Error code 1 returns quietly, with no message and no close flag, so the polygon
                ' list stays empty.
                If Result.errorCode = 1 Then
                    Exit Sub
                Else
                    Throw New Exception(Result.errorMessage)
                End If
            End If

            dt = Result.result

            cbPolygon.Items.Add("All Station Codes")
            For Each row As DataRow In dt.Rows
                cbPolygon.Items.Add(row.Item("PolygonCode"))
            Next

            cbPolygon.SelectedIndex = 0

        Catch ex As Exception
            VelviDexError.DisplayError(ex)
            _CloseOnLoad = True
        End Try
    End Sub

    Private Sub frmMonthYearPolygon_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        If _CloseOnLoad Then
            Me.Close()
            Exit Sub
        End If
        Me.cbMonth.SelectedIndex = 0
        Me.btnGo.Focus()
    End Sub

    Private Sub btnGo_Click(sender As System.Object, e As System.EventArgs) Handles btnGo.Click
        Dim Month, Year As Integer
        If Not frmMonthSelector.ReadMonthAndYear(Me.cbMonth, Me.txtYear, Month, Year) Then
            Me.txtYear.Focus()
            Exit Sub
        End If
        Using CrystalView As New frmCrystalView
            ' Month + 1 turns the index into 1 to 12, and the first list entry passes the literal
            ' text "All Station Codes".
            CrystalView.Generate(_Report(Month + 1, Year, CStr(Me.cbPolygon.SelectedItem)), _ReportFile)
            CrystalView.ShowDialog()
        End Using
        Me.Close()
    End Sub
End Class
