' Loads the billing-rate table from the server into the form's BillingRates field.
Imports VB = Microsoft.VisualBasic

Imports System
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Transactions
Imports ComponentGo.Calendars
Imports System.Math

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    Private Sub LoadBillingRates()
        ' Reassigning replaces any earlier rates, so a repeat call reloads them rather than
        ' appending.
        BillingRates = cnnServerConnection.SelectTable("Select * from tbBilling_Rates", True, False)
    End Sub

End Class
