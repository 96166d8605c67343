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
        ' Defaults to January. If typed text matches no item, SelectedIndex is -1 and Go asks the
        ' user for a month.
        Me.cbMonth.SelectedIndex = 0
        Me.btnGo.Focus()
    End Sub

    Private Sub btnGo_Click(sender As System.Object, e As System.EventArgs) Handles btnGo.Click
        Dim Month, Year As Integer
        If Not ReadMonthAndYear(Me.cbMonth, Me.txtYear, Month, Year) Then Return
        Using CrystalView As New frmCrystalView
            ' The zero-based index becomes month 1 to 12.
            CrystalView.Generate(_Report(Month + 1, Year), _ReportFile)
            CrystalView.ShowDialog()
        End Using
        Me.Close()
    End Sub

    ''' <summary>
    ''' The chosen month, 0 to 11 (a month typed into the box counts when it matches a list item),
    ''' and the year, for both month forms. Without a month or a whole-number year the user is told
    ''' and False is returned.
    ''' </summary>
    Friend Shared Function ReadMonthAndYear(ByVal cbMonth As ComboBox, ByVal txtYear As TextBox, ByRef Month As Integer, ByRef Year As Integer) As Boolean
        Month = If(cbMonth.SelectedIndex >= 0, cbMonth.SelectedIndex, cbMonth.FindStringExact(cbMonth.Text))
        If Month >= 0 AndAlso Integer.TryParse(txtYear.Text, Year) Then Return True
        MessageBox.Show("Please select a month and enter a valid year.")
        Return False
    End Function
End Class
