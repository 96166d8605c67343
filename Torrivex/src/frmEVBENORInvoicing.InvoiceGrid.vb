Imports System.Data.Odbc
Imports System
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Strings
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Text
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.Common
Imports VelviDex
Imports DirectShowLib.Grfswitch
Imports DirectShowLib.Matroska
Imports System.Collections.Generic
Imports MySql.Data.MySqlClient
Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

    Private Function isTorontoProject(ByVal PrimaryID As Long, ByVal Units As Integer) As Boolean
        Try
            If Units > 1 Then
                Return True
            Else
                Dim qr As String
                qr = "Select FieldValue from tbCompletions_PrimaryDetails inner join tbAdmin_PrimaryDetailFields using(PrimaryDetailsFieldID) where PrimaryID=" & PrimaryID & " and XSDFieldName='Incentive_Project' limit 0,1"
                Return cnnServerConnection.SelectScalar(qr, True, False)
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Function isTorontoProject(ByVal PrimaryID As Long, ByVal UtilityID As Integer, ByVal Units As Integer) As Boolean
        Dim toronto As New List(Of Integer) From {111, 110, 109, 108, 107, 106, 105, 104, 103, 102, 97}
        Try
            Dim ans = False
            If toronto.Contains(UtilityID) And Units > 1 Then
                ans = True
            End If
            If Not ans Then
                Dim qr As String
                qr = "SELECT FieldValue  FROM `tbAdmin_PrimaryDetailFields`  inner join tbCompletions_PrimaryDetails using(PrimaryDetailsFieldID) WHERE XSDFieldName='Incentive_Project' and PrimaryID=" & PrimaryID
                Dim dt As DataTable = cnnServerConnection.SelectTable(qr, True, False)
                If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item("FieldValue")) Then
                    Dim v As Integer = dt.Rows(0).Item("FieldValue")
                    If v <> 1 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Function

    Private Sub gridInvoices_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridInvoices.CellDoubleClick
        Try
            Select Case e.ColumnIndex
                Case 1
                    lblLacDetails.Text = "Getting Invoice file..."
                    lblLacDetails.BackColor = Color.PaleGreen
                    Refresh()
                    ViewInvoice(e.RowIndex)
                Case 2
                    lblLacDetails.Text = "Getting LAC Details file..."
                    lblLacDetails.BackColor = Color.PaleGreen
                    Refresh()
                    ViewLACReport(e.RowIndex)
                Case 3
                    lblLacDetails.Text = "Getting Late file..."
                    lblLacDetails.BackColor = Color.PaleGreen
                    Refresh()
                    ViewLateReport(e.RowIndex)
                Case 4
                    lblLacDetails.Text = "Getting Popup file..."
                    lblLacDetails.BackColor = Color.PaleGreen
                    Refresh()
                    ViewPopupReport(e.RowIndex)
                Case 5
                    lblLacDetails.Text = "Getting Compliance file..."
                    lblLacDetails.BackColor = Color.PaleGreen
                    Refresh()
                    ViewComplianceReport(e.RowIndex)
            End Select
            lblLacDetails.Text = "Done"
            lblLacDetails.BackColor = SystemColors.Control
            Refresh()

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "btnViewReport_click: System was unable to complete the operation", "ERROR IN btnViewReport_click")
            End If
        End Try

    End Sub

    Private Sub ViewLACReport(ByVal rowID As Long)
        Try
            Dim fileLocation As String = String.Empty
            Dim row = gridInvoices.Rows(rowID)
            Dim invoiceID As Integer = row.Cells(0).Value
            Dim qr As String
            qr = "Select `LACFile`, LACFileName from InvoiceReports where InvoiceID=" & invoiceID
            Dim res As DBResult = cnnServerConnection.SelectTable(qr, True, False)
            If Not res.success Then
                If res.errorCode = 1 Then
                    Exit Sub
                Else
                    Throw New Exception(res.errorMessage)
                End If
            End If
            Dim dt As DataTable = res.result
            Dim dr As DataRow = dt.Rows(0)
            fileLocation = GetLateReportPath(dr.Item("LACFileName"))
            Using fs As New FileStream(fileLocation, FileMode.Create, FileAccess.Write)
                Dim in_file As Byte() = dr.Item("LACFile")
                fs.Write(in_file, 0, in_file.Length)
            End Using
            Process.Start(fileLocation)
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "ViewLACReport: System was unable to complete the operation", "ERROR IN ViewLACReport")
            End If
        End Try

    End Sub

    Private Sub ViewLateReport(ByVal rowID As Long)
        Try
            Dim fileLocation As String = String.Empty
            Dim row = gridInvoices.Rows(rowID)
            Dim invoiceID As Integer = row.Cells(0).Value
            Dim qr As String
            qr = "Select `LateFile`, LateFileName from InvoiceReports where InvoiceID=" & invoiceID
            Dim res As DBResult = cnnServerConnection.SelectTable(qr, True, False)
            If Not res.success Then
                If res.errorCode = 1 Then
                    Exit Sub
                Else
                    Throw New Exception(res.errorMessage)
                End If
            End If
            Dim dt As DataTable = res.result
            Dim dr As DataRow = dt.Rows(0)
            fileLocation = GetLateReportPath(dr.Item("LateFileName"))
            Using fs As New FileStream(fileLocation, FileMode.Create, FileAccess.Write)
                Dim in_file As Byte() = dr.Item("LateFile")
                fs.Write(in_file, 0, in_file.Length)
            End Using
            Process.Start(fileLocation)
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "ViewLACReport: System was unable to complete the operation", "ERROR IN ViewLACReport")
            End If
        End Try
    End Sub
    Private Sub ViewComplianceReport(ByVal rowID As Long)
        Try
            Dim fileLocation As String = String.Empty
            Dim row = gridInvoices.Rows(rowID)
            Dim invoiceID As Integer = row.Cells(0).Value
            Dim qr As String
            qr = "Select `ComplianceFile`, ComplianceFileName from InvoiceReports where InvoiceID=" & invoiceID
            Dim res As DBResult = cnnServerConnection.SelectTable(qr, True, False)
            If Not res.success Then
                If res.errorCode = 1 Then
                    Exit Sub
                Else
                    Throw New Exception(res.errorMessage)
                End If
            End If
            Dim dt As DataTable = res.result
            Dim dr As DataRow = dt.Rows(0)
            fileLocation = GetLateReportPath(dr.Item("ComplianceFileName"))
            Using fs As New FileStream(fileLocation, FileMode.Create, FileAccess.Write)
                Dim in_file As Byte() = dr.Item("ComplianceFile")
                fs.Write(in_file, 0, in_file.Length)
            End Using
            Process.Start(fileLocation)
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "ViewLACReport: System was unable to complete the operation", "ERROR IN ViewLACReport")
            End If
        End Try
    End Sub
    Private Sub ViewPopupReport(ByVal rowID As Long)
        Try
            Dim fileLocation As String = String.Empty
            Dim row = gridInvoices.Rows(rowID)
            Dim invoiceID As Integer = row.Cells(0).Value
            Dim qr As String
            qr = "Select `PopupFile`, PopupFileName from InvoiceReports where InvoiceID=" & invoiceID
            Dim res As DBResult = cnnServerConnection.SelectTable(qr, True, False)
            If Not res.success Then
                If res.errorCode = 1 Then
                    Exit Sub
                Else
                    Throw New Exception(res.errorMessage)
                End If
            End If
            Dim dt As DataTable = res.result
            Dim dr As DataRow = dt.Rows(0)
            fileLocation = GetLateReportPath(dr.Item("PopupFileName"))
            Using fs As New FileStream(fileLocation, FileMode.Create, FileAccess.Write)
                Dim in_file As Byte() = dr.Item("PopupFile")
                fs.Write(in_file, 0, in_file.Length)
            End Using
            Process.Start(fileLocation)
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "ViewLACReport: System was unable to complete the operation", "ERROR IN ViewLACReport")
            End If
        End Try
    End Sub

    Private Sub btnViewReport_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Function GetLateReportPath(ByVal fileName As Object) As String
        Dim baseDir As String = Path.GetFullPath(Path.Combine(Application.StartupPath, "LateReports"))
        Dim fullPath As String = Path.GetFullPath(Path.Combine(baseDir, Convert.ToString(fileName)))
        If Not fullPath.StartsWith(baseDir & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Invalid report file name.")
        End If
        Return fullPath
    End Function

    Private Sub ViewInvoice(ByVal RowID As Long)
        Try
            Dim frmCRVIewer As New frmCrystalReportView
            Dim report As Object = frmCRVIewer.CRReport
            Dim clearData As DataTable = frmCRVIewer.data
            Dim fileLocation As String = String.Empty
            Dim invoiceID As Integer = gridInvoices.Rows(RowID).Cells(0).Value
            Dim qr As String
            qr = "Select `InvoiceFile`, InvoiceFileName,Utilities from InvoiceReports where InvoiceID=" & invoiceID
            Dim res As DBResult = cnnServerConnection.SelectTable(qr, True, False)
            If Not res.success Then
                If res.errorCode = 1 Then
                    Exit Sub
                Else
                    Throw New Exception(res.errorMessage)
                End If
            End If
            Dim dt As DataTable = res.result
            Dim dr As DataRow = dt.Rows(0)
            Dim U As Utilities = dr.Item("Utilities")
            fileLocation = GetLateReportPath(dr.Item("InvoiceFileName"))
            Using fs As New FileStream(fileLocation, FileMode.Create, FileAccess.Write)
                Dim in_file As Byte() = dr.Item("InvoiceFile")
                fs.Write(in_file, 0, in_file.Length)
            End Using

            Dim clearData1 As New DataTable
            clearData1.ReadXml(fileLocation)
            frmCRVIewer.data = clearData1
            'Run the Invoice Report

            Select Case U
                Case Utilities.Cogeco, Utilities.StCatharinesHydroElectricCommission, Utilities.NiagaraFallsHydro, Utilities.HydroNOTL, Utilities.GrimsbyPower, Utilities.WellandHydro, Utilities.CityOfThorold, Utilities.TownofNOTL, Utilities.HamiltonHydro, Utilities.VinelandPower, Utilities.SoldaliaHydro, Utilities.TownOfSoldaliaTraffic, Utilities.TownOfSoldaliaBus, Utilities.TownOfSoldaliaStorm, Utilities.NRBN, Utilities.MountainCable, Utilities.BlinkCommunications
                    report.Load(Application.StartupPath & "\Reports\SummaryReport_Clear.rpt")
                Case Utilities.StCatharinesCityWatersDepartment, Utilities.PelhamWater
                    report.Load(Application.StartupPath & "\Reports\SummaryReport_CurbOnly.rpt")
                Case Utilities.SyroRen
                    report.Load(Application.StartupPath & "\Reports\BobSummaryReport_NoClear.rpt")
                Case Utilities.HaltonRegionWater, Utilities.HaltonRegionWaste
                    report.Load(Application.StartupPath & "\Reports\SummaryReport_Unassumed.rpt")
                Case Utilities.UnionGas, Utilities.EnbridgeGas, Utilities.HydroOne, Utilities.UnionGasALACritical, Utilities.HydroOneHaldimand
                    report.Load(Application.StartupPath & "\Reports\SummaryReport_Unmarked.rpt")

                Case Else
                    report.Load(Application.StartupPath & "\Reports\SummaryReport_ClearCurb.rpt")
            End Select

            frmCRVIewer.Show()
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "ViewInvoice: System was unable to complete the operation", "ERROR IN ViewInvoice")
            End If
        End Try
    End Sub
    Private Sub btnInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvoice.Click
        Try
            Dim answer As MsgBoxResult
            answer = MsgBox("Warning: This will mark all of these ticket as Invoiced!", MsgBoxStyle.OkCancel, "Caution")
            If answer <> vbOK Then
            Else
                lblLacDetails.Text = "Marking Tickets as Invoiced..."
                lblLacDetails.BackColor = Color.PaleGreen
                Refresh()
                Dim fileLocation As String = String.Empty
                Dim RowID As Long = gridInvoices.CurrentCell.RowIndex
                Dim invoiceID As Integer = gridInvoices.Rows(RowID).Cells(0).Value
                Dim qr As String
                qr = "Select `InvoiceFile`, InvoiceFileName,Utilities from InvoiceReports where InvoiceID=" & invoiceID
                Dim res As DBResult = cnnServerConnection.SelectTable(qr, True, False)
                If Not res.success Then
                    If res.errorCode = 1 Then
                        Exit Sub
                    Else
                        Throw New Exception(res.errorMessage)
                    End If
                End If
                Dim dt As DataTable = res.result
                Dim dr As DataRow = dt.Rows(0)
                fileLocation = GetLateReportPath(dr.Item("InvoiceFileName"))
                Using fs As New FileStream(fileLocation, FileMode.Create, FileAccess.Write)
                    Dim in_file As Byte() = dr.Item("InvoiceFile")
                    fs.Write(in_file, 0, in_file.Length)
                End Using

                Dim clearData As New DataTable
                clearData.ReadXml(fileLocation)
                Dim sql As New StringBuilder
                sql.Append("(")
                For Each r As DataRow In clearData.Rows
                    sql.Append(r.Item("Dash") & ",")
                Next
                If clearData.Rows.Count > 0 Then
                    sql.Remove(sql.Length - 1, 1)
                Else
                    sql.Append("NULL")
                End If
                sql.Append(")")
                Dim qrMark As String = "Update tbCompletions_AuxiliaryDetails set isInvoiced=1 where PrimaryID in " & sql.ToString & " and UtilityID=" & dr.Item("Utilities")
                cnnServerConnection.ExecuteNonQuery(qrMark)
                Dim qr2 As String = "update InvoiceReports set isInvoiced=1 where InvoiceID=" & invoiceID
                cnnServerConnection.ExecuteNonQuery(qr2)
                LoadInvoicesListing()
                lblLacDetails.Text = "Done"
                lblLacDetails.BackColor = SystemColors.Control
            End If
        Catch ex As Exception
            lblLacDetails.Text = "Marking failed"
            lblLacDetails.BackColor = SystemColors.Control
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "btnInvoice_Click: System was unable to complete the operation", "ERROR IN btnInvoice_Click")
            End If
        End Try
    End Sub
    Private Sub btnUndoInvoicing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndoInvoicing.Click
        Try
            Dim answer As MsgBoxResult
            answer = MsgBox("Warning: Are you sure you want to REMOVE INVOICING?", MsgBoxStyle.OkCancel, "Caution")
            If answer <> vbOK Then
            Else
                lblLacDetails.Text = "Unmarking Tickets as Invoiced..."
                lblLacDetails.BackColor = Color.IndianRed
                Refresh()
                Dim fileLocation As String = String.Empty
                Dim RowID As Long = gridInvoices.CurrentCell.RowIndex
                Dim invoiceID As Integer = gridInvoices.Rows(RowID).Cells(0).Value
                Dim qr As String
                qr = "Select `InvoiceFile`, InvoiceFileName,Utilities from InvoiceReports where InvoiceID=" & invoiceID
                Dim res As DBResult = cnnServerConnection.SelectTable(qr, True, False)
                If Not res.success Then
                    If res.errorCode = 1 Then
                        Exit Sub
                    Else
                        Throw New Exception(res.errorMessage)
                    End If
                End If
                Dim dt As DataTable = res.result
                Dim dr As DataRow = dt.Rows(0)
                fileLocation = GetLateReportPath(dr.Item("InvoiceFileName"))
                Using fs As New FileStream(fileLocation, FileMode.Create, FileAccess.Write)
                    Dim in_file As Byte() = dr.Item("InvoiceFile")
                    fs.Write(in_file, 0, in_file.Length)
                End Using

                Dim clearData As New DataTable
                clearData.ReadXml(fileLocation)
                Dim sql As New StringBuilder
                sql.Append("(")
                For Each r As DataRow In clearData.Rows
                    sql.Append(r.Item("Dash") & ",")
                Next
                If clearData.Rows.Count > 0 Then
                    sql.Remove(sql.Length - 1, 1)
                Else
                    sql.Append("NULL")
                End If
                sql.Append(")")
                Dim qrMark As String = "Update tbCompletions_AuxiliaryDetails set isInvoiced=0 where PrimaryID in " & sql.ToString & " and UtilityID=" & dr.Item("Utilities")
                cnnServerConnection.ExecuteNonQuery(qrMark)
                Dim qr2 As String = "update InvoiceReports set isInvoiced=0 where InvoiceID=" & invoiceID
                cnnServerConnection.ExecuteNonQuery(qr2)
                LoadInvoicesListing()
                lblLacDetails.Text = "Done"
                lblLacDetails.BackColor = SystemColors.Control
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "btnInvoice_Click: System was unable to complete the operation", "ERROR IN btnInvoice_Click")
            End If
        End Try
    End Sub
End Class
