' Builds and shows Crystal Reports for the utility chosen in cbUtility, plus a received-requests
' report limited to a GPS boundary. The billing handler checks the selection, picks a summary
' builder by utility, picks an .rpt template by utility ID, then binds the table to
' CrystalReportViewer1 after ReleaseViewerReport clears the viewer. The calendar controls
' calStartDate and calEndDate supply the date range for the Soldalia summary and the received
' report. Both report handlers finish by calling DeselectTab(0) on tcRouteSheets.
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    Private Enum RouteSheetTypes
        NiagraOnly = 1
        HamiltonOnly = 2
        SpecificLocator = 3
    End Enum

    ''' <summary>
    ''' Values start at 1, so a default Integer of 0 matches no member.
    ''' </summary>
    Private Enum RateType
        Units = 1
        Other = 2
        Curb = 3
        Reassign = 4
        UnmarkedClear = 5
    End Enum

    ''' <summary>
    ''' Stops early, with a message, when no utility is selected or the utility is Enbridge. Any
    ''' utility not named in the first Select falls back to CreateArea8Summary. If the chosen
    ''' builder returns Nothing, an ApplicationException with no message is raised, and nothing in
    ''' this method catches it.
    ''' </summary>
    Private Sub btnBillingArea8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBillingArea8.Click
        Dim reportData As DataTable
        Dim reportData2 As DataTable
        Dim reportDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim reportDoc2 As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim currentItem As New ComboItem
        Dim utilityID As Integer = -1
        currentItem = CType(cbUtility.SelectedItem, ComboItem)
        If currentItem Is Nothing Then
            MsgBox("You must select a specific utility from the list to" & vbCrLf & _
            "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, _
            "ERROR: NO UTILITY SELECTED")
            Exit Sub
        End If
        ' Enbridge is turned away before any report is loaded, so the viewers keep what they
        ' showed before.
        If currentItem.ID = Utilities.Enbridge Then
            MsgBox("Can't used this button to do enbridge billing")
            Exit Sub
        End If
        utilityID = currentItem.ID

        reportData = Nothing
        reportData2 = Nothing
        Select Case utilityID
            Case Utilities.Bell
                reportData = CreateArea8Summary(-1, utilityID, "")
            Case Utilities.Soldalia
                ' Only Soldalia's summary is built from the calendar range. The other builders
                ' take -1 and an empty string.
                reportData = CreateSoldaliaSummary(calStartDate.SelectedDate, calEndDate.SelectedDate, _
                                           -1, utilityID, "")
            Case Utilities.Rogers
                reportData = CreateSummaryTaltario(-1, utilityID, "")
            Case Utilities.BobMelritor
                reportData = CreateSummaryBobMelritor(-1, utilityID, "")
            Case Else
                reportData = CreateArea8Summary(-1, utilityID, "")
        End Select

        CrystalReportViewer1.Visible = True
        reportDoc = New ReportDocument
        ' Both documents load the same template, but reportDoc2 is only bound to a viewer on the
        ' Bell path.
        reportDoc2 = New ReportDocument

        ' Select Case takes the first matching branch. If Utilities.BobMelritor equals one of the
        ' numbers listed above it, that earlier template is used instead.
        Select Case utilityID
            Case 2, 5, 9, 13, 15, 16, 17, 21, 22, 24, 25, 26, 27, 28, 29, 30, 31
                reportDoc.Load(Application.StartupPath & "\Reports\SummaryReport_Clear.rpt")
                reportDoc2.Load(Application.StartupPath & "\Reports\SummaryReport_Clear.rpt")
            Case 3, 8
                reportDoc.Load(Application.StartupPath & "\Reports\SummaryReport_CurbOnly.rpt")
                reportDoc2.Load(Application.StartupPath & "\Reports\SummaryReport_CurbOnly.rpt")
            Case Utilities.BobMelritor
                reportDoc.Load(Application.StartupPath & "\Reports\BobSummaryReport_NoClear.rpt")
                reportDoc2.Load(Application.StartupPath & "\Reports\BobSummaryReport_NoClear.rpt")
            Case Else
                reportDoc.Load(Application.StartupPath & "\Reports\SummaryReport_ClearCurb.rpt")
                reportDoc2.Load(Application.StartupPath & "\Reports\SummaryReport_ClearCurb.rpt")
        End Select

        If Not IsNothing(reportData) Then
            reportDoc.SetDataSource(reportData)
            CrystalReportViewer1.DisplayGroupTree = True
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.GroupTree
            ' The viewer's current report is handed to ReleaseViewerReport before the new document
            ' replaces it.
            ReleaseViewerReport(CrystalReportViewer1)
            CrystalReportViewer1.ReportSource = reportDoc
        Else
            Throw New ApplicationException
        End If
        ' Only Bell touches the second viewer; for every other utility CrystalReportViewer2 keeps
        ' its previous content.
        If utilityID = Utilities.Bell Then
            If Not IsNothing(reportData2) Then
                reportDoc2.SetDataSource(reportData2)
                CrystalReportViewer2.DisplayGroupTree = True
                CrystalReportViewer2.DisplayToolbar = True
                CrystalReportViewer2.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.GroupTree
                ReleaseViewerReport(CrystalReportViewer2)
                CrystalReportViewer2.ReportSource = reportDoc2
            Else
                Throw New ApplicationException
            End If
        End If
        ' When tab 0 is the current tab, DeselectTab makes the following tab current.
        tcRouteSheets.DeselectTab(0)

    End Sub

    ''' <summary>
    ''' With one unit or fewer, the result is the first FieldValue of the Incentive_Project detail
    ''' for this PrimaryID, converted to Boolean on return. Any exception, including a value that
    ''' cannot be converted, yields False.
    ''' </summary>
    Private Function isTorontoProject(ByVal PrimaryID As Long, ByVal Units As Integer) As Boolean
        'This function tries to guess if the primaryID references a toronto project

        Try
            'If multiple units, then it is indeed a toronto project. Else, do a secondary test
            If Units > 1 Then
                Return True
            Else
                ' The using() clause joins the two tables on their shared PrimaryDetailsFieldID
                ' column, and limit 0,1 keeps at most one row.
                Dim sql As String = "Select FieldValue from tbCompletions_PrimaryDetails inner join tbAdmin_PrimaryDetailFields using(PrimaryDetailsFieldID) " & _
                "where PrimaryID=" & PrimaryID & " and XSDFieldName='Incentive_Project' limit 0,1"


                Return cnnServerConnection.SelectScalar(sql, True, False)

            End If
        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Shows assignments that have a latitude, were entered in the calendar range and lie inside
    ''' the polygon that GetGPSArea returns for 16. They are shown through the Area8Received
    ''' template.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try


            Dim endDate, startDate As Date
            startDate = calStartDate.SelectedDate
            endDate = calEndDate.SelectedDate
            ' The end date is exclusive. With start day 5 and end day 7 of the same month, entries
            ' from days 5 and 6 are kept and day 7 is left out. Month and day values are not
            ' zero-padded.
            Dim datesql As String = " EntryDate >= '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day & "  00:00:00' and EntryDate < '" & endDate.Year & "-" & endDate.Month & "-" & endDate.Day & "  00:00:00'"
            Dim sql As String = "Select MonthName(EntryDate) as NameOfMonth,RequestNumber,month(EntryDate) as MonthNumber, day(EntryDate) as DayNumber," & _
            "Latitude,Longitude from tbCompletions_Assignments where Latitude is not null and " & datesql


            Dim tb As DataTable = cnnServerConnection.SelectTable(sql, True, False)
            Dim boundaryArea As PointF()
            boundaryArea = GetGPSArea(16)
            ' The loop walks backward so that removing a row does not shift the rows still to be
            ' visited.
            For i = tb.Rows.Count - 1 To 0 Step -1
                Dim drow As DataRow = tb.Rows(i)
                ' Latitude becomes X and longitude becomes Y, so the boundary points must use that
                ' same order.
                If Not IsPointInPolygon(boundaryArea, New PointF(CType(drow.Item("Latitude"), Single), CType(drow.Item("Longitude"), Single))) Then
                    tb.Rows.Remove(drow)
                End If
            Next
            ' Commits the removals so the report receives only the rows that were kept, in an
            ' unchanged state.
            tb.AcceptChanges()
            CrystalReportViewer1.Visible = True
            Dim reportDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument

            reportDoc = New ReportDocument
            reportDoc.Load(Application.StartupPath & "\Reports\Area8Received.rpt")

            If Not IsNothing(tb) Then
                reportDoc.SetDataSource(tb)
                CrystalReportViewer1.DisplayToolbar = True

                CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.GroupTree

                ReleaseViewerReport(CrystalReportViewer1)
                CrystalReportViewer1.ReportSource = reportDoc
            Else
                Throw New ApplicationException
            End If
            tcRouteSheets.DeselectTab(0)
        Catch ex As Exception
            ' The error is shown only in reportError debug mode; otherwise a failure ends the
            ' click silently.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "Button11_Click: System was unable to complete the operation", "ERROR IN ChangeMarks")


        End Try

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim frm As New frmEVBENORInvoicing
        ' Each click opens a new, non-modal invoicing form.
        frm.Show()
    End Sub
End Class
