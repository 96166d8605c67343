' Declares the form's controls as WithEvents fields, so any method of this partial class can bind
' to their events through a Handles clause.
Imports Torrivex.MySQL
Imports CrystalDecisions
Imports ComponentGo.Calendars

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' StartDate and EndDate are plain text boxes, so any date they hold arrives as unparsed text.
    ''' </summary>
    Public WithEvents StartDate As System.Windows.Forms.TextBox
    Public WithEvents lblCompletions_ExcavationDate As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents EndDate As System.Windows.Forms.TextBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents btnRegHaltonSt As System.Windows.Forms.Button
    ''' <summary>
    ''' Unlike the other controls, this viewer is Private, so code outside this class cannot reach
    ''' it.
    ''' </summary>
    Private WithEvents CrystalReportViewer2 As CrystalDecisions.Windows.Forms.CrystalReportViewer
#End Region


End Class
