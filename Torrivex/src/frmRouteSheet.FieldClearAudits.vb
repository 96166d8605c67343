' Runs two audit reports and a weekly backlog report, each shown in one shared Crystal viewer.
' Each audit report finds completed work for a single utility ID whose details match set criteria
' and whose category-1 billing is positive. If the user confirms, ChangeMarks moves those rows'
' billing to category 3 before the report is bound. Each report handler reads calStartDate and
' calEndDate, fetches a DataTable, loads a report file from the Reports folder under the startup
' path and assigns it to the viewer.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine.ReportDocument
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports ComponentGo
Imports System.Text.RegularExpressions
Imports System.Math
Imports System.IO.Compression
Imports VelviDex.CodeConstructionTools
Imports Torrivex.modGV
Imports System.Globalization
Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All three handlers share this viewer and each replaces its ReportSource, so only the most
    ''' recent report stays visible.
    ''' </summary>
    Private WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer

    Private Sub Button9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.Click
        'start button9_click sub
        Dim query As String
        Dim dateRange As String
        Dim Changes As System.Data.DataTable
        Dim Report As ReportDocument
        Try
            Dim StartDate As DateTime = calStartDate.SelectedDate
            Dim EndDate As DateTime = calEndDate.SelectedDate
            ' The end date is exclusive and the start date inclusive, both at midnight, so
            ' choosing the same day for both returns no rows, and choosing consecutive days
            ' returns exactly the start day.
            dateRange = " DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & "  00:00:00'  and DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & "  00:00:00'"
            ' Selects utility 38 completions with positive category-1 billing where the work was
            ' private property only, had a depth that is nonzero and under 1, or was hand digging
            ' without machine or directional drilling. Group by PrimaryID keeps one row per
            ' primary completion, so ChangeMarks later touches only the AuxiliaryDetailID returned
            ' on that row.
            query = "SELECT AssignmentID,AuxiliaryDetailID,RequestNumber, PrimaryID,LocateAddress,DateCompleted, UtilityID, bPrivateProperty,bPublicProperty,bDirectionalDrilling, DepthOfWork, bHandDig,bMachineDig,TypeOfWork, FieldValue as Units, concat(FirstName,' ',LastName) as Locator FROM `tbCompletions_Assignments` " & _
                    " inner join tbCompletions_Primary using(AssignmentID) inner join tbCompletions_AuxiliaryDetails using(PrimaryID) inner join tbCompletions_Billing using(AuxiliaryDetailID) inner join tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID WHERE tbCompletions_AuxiliaryDetails.UtilityID = 38 and ((bPrivateProperty = true and bPublicProperty=false) or (DepthOfWork <1 and DepthOfWork<>0) or (bHandDig=true and bMachineDig=false and bDirectionalDrilling=false)) and FieldValue>0 and UtilityBillingCatID=1 and " & dateRange & " group by PrimaryID"
            Changes = cnnServerConnection.SelectTable(query, True, False)
            ' The table is copied before the updates run, so the report still shows the values the
            ' query read; answering No skips ChangeMarks and only the report is produced.
            If MsgBox("Attention:: Do you wish to change the billing information for these tickets?" & vbNewLine & vbNewLine & " This will affect data.  Press 'No' to only get the report, Press 'Yes' to get the report and have the data changed.", vbYesNo) = vbYes Then ChangeMarks(Changes.Copy, "Water")
            If IsNothing(Changes) = False Then
                CrystalReportViewer1.Visible = True
                Report = New ReportDocument
                Report.Load(Application.StartupPath & "\Reports\MitatorChangeMarks.rpt")
                Report.SetDataSource(Changes)
                CrystalReportViewer1.DisplayToolbar = True
                CrystalReportViewer1.ToolPanelView = ToolPanelViewType.None
                ' ReleaseViewerReport is called on the viewer before the new report is assigned to
                ' it.
                ReleaseViewerReport(CrystalReportViewer1)
                CrystalReportViewer1.ReportSource = Report
            Else
                ' This exception is caught by the Catch below, so when no table comes back nothing
                ' is displayed unless debug mode reports the error.
                Throw New ApplicationException
            End If
            ' DeselectTab(0) moves selection off the first tab, so the tab after it becomes
            ' current.
            tcRouteSheets.DeselectTab(0)
        Catch ex As Exception
            ' The error is shown only in reportError debug mode; otherwise the click ends with no
            ' message.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "btnAuditFixMitator_Click: System was unable to complete the operation", "ERROR IN btnAuditFixMitator_Click")
        End Try
        'end button9_click sub
    End Sub

    Private Sub btnAuditFixMitator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuditFixHalton.Click
        'start btnAuditFixMitator_click sub
        Dim query As String
        Dim dateRange As String
        Dim Changes As System.Data.DataTable
        Dim Report As ReportDocument
        Try
            Dim StartDate As DateTime = calStartDate.SelectedDate
            Dim EndDate As DateTime = calEndDate.SelectedDate
            dateRange = " DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & "  00:00:00'  and DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & "  00:00:00'"
            ' Same selection as the utility 38 query but for utility 39, with one more qualifying
            ' case: any TypeOfWork containing "vacuum".
            query = "SELECT AssignmentID,AuxiliaryDetailID,RequestNumber, PrimaryID,LocateAddress,DateCompleted, UtilityID, bPrivateProperty,bPublicProperty,bDirectionalDrilling, DepthOfWork, bHandDig,bMachineDig,TypeOfWork, FieldValue as Units, concat(FirstName,' ',LastName) as Locator FROM `tbCompletions_Assignments` " & _
                    " inner join tbCompletions_Primary using(AssignmentID) inner join tbCompletions_AuxiliaryDetails using(PrimaryID) inner join tbCompletions_Billing using(AuxiliaryDetailID) inner join tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID WHERE tbCompletions_AuxiliaryDetails.UtilityID = 39 and ((bPrivateProperty = true and bPublicProperty=false) or (DepthOfWork <1 and DepthOfWork<>0) or (bHandDig=true and bMachineDig=false and bDirectionalDrilling=false) or TypeOfWork like '%vacuum%') " & _
                    " and FieldValue>0 and UtilityBillingCatID=1 and " & dateRange & " group by PrimaryID"
            Changes = cnnServerConnection.SelectTable(query, True, False)
            ' Same confirm-then-change step, with "Waste Water" placed in the log text.
            If MsgBox("Attention:: Do you wish to change the billing information for these tickets?" & vbNewLine & vbNewLine & " This will affect data.  Press 'No' to only get the report, Press 'Yes' to get the report and have the data changed.", vbYesNo) = vbYes Then ChangeMarks(Changes.Copy, "Waste Water")
            If IsNothing(Changes) = False Then
                CrystalReportViewer1.Visible = True
                Report = New ReportDocument
                Report.Load(Application.StartupPath & "\Reports\MitatorChangeMarks.rpt")
                Report.SetDataSource(Changes)
                CrystalReportViewer1.DisplayToolbar = True
                CrystalReportViewer1.ToolPanelView = ToolPanelViewType.None
                ReleaseViewerReport(CrystalReportViewer1)
                CrystalReportViewer1.ReportSource = Report
            Else
                Throw New ApplicationException
            End If
            tcRouteSheets.DeselectTab(0)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "btnAuditFixMitator_Click: System was unable to complete the operation", "ERROR IN btnAuditFixMitator_Click")
        End Try
        'end btnAuditFixMitator_click sub
    End Sub
    ''' <summary>
    ''' For each row, sets the category-1 FieldValue to zero and the category-3 FieldValue to 1 for
    ''' that auxiliary detail. It then writes an autolog against the row's AssignmentID that names
    ''' the utility string passed in.
    ''' </summary>
    Private Sub ChangeMarks(ByVal data As DataTable, ByVal UtilityString As String)
        'start ChangeMarks sub
        Dim aID As Long
        Dim FCquery As String
        Dim zeroQuery As String
        Try
            ' Rows are updated one at a time with nothing tying their statements together, so an
            ' error partway through leaves earlier rows changed and skips the rest. The single
            ' Catch reports once for the whole loop.
            For Each r As DataRow In data.Rows
                aID = r.Item("AuxiliaryDetailID")
                ' Category 1 is zeroed first and category 3 set next, so once both succeed the
                ' detail is billed only under category 3.
                zeroQuery = "Update tbCompletions_Billing set FieldValue=0 where UtilityBillingCatID=1 and AuxiliaryDetailID=" & aID
                cnnServerConnection.ExecuteNonQuery(zeroQuery)
                FCquery = "Update tbCompletions_Billing set FieldValue=1 where UtilityBillingCatID=3 and AuxiliaryDetailID=" & aID
                cnnServerConnection.ExecuteNonQuery(FCquery)
                ' The log entry is written after both updates, so a row whose update throws gets
                ' no log entry.
                CreateNewAutolog(CInt(r.Item("AssignmentID")), 848779, 59, "Changed Mitator " & UtilityString & " main to Field Clear", Now, False)
            Next
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "ChangeMarks: System was unable to complete the operation", "ERROR IN ChangeMarks")
        End Try
        'end ChangeMarks sub
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' WeeklyBacklog supplies the rows for the same date pickers, and the report file is loaded
        ' before the table is checked for Nothing.
        Dim DataRows As DataTable = WeeklyBacklog(4, Me.calStartDate.SelectedDate, Me.calEndDate.SelectedDate)
        Me.CrystalReportViewer1.Visible = True
        Dim Report As New ReportDocument
        Report.Load(Application.StartupPath & "\Reports\LACWeeklyBacklog.rpt")
        If IsNothing(DataRows) = False Then
            Report.SetDataSource(DataRows)
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ToolPanelView = ToolPanelViewType.None
            ReleaseViewerReport(CrystalReportViewer1)
            CrystalReportViewer1.ReportSource = Report

        Else
            ' This handler has no Try block, so the exception leaves the click handler instead of
            ' going through ReportError.
            Throw New ApplicationException
        End If
        Me.tcRouteSheets.DeselectTab(0)
    End Sub


End Class
