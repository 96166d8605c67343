' Button handlers on the route sheet form that build a DataTable through a helper chosen by the
' selected utility, locator or region option, and show it as a report. Each handler loads a
' Crystal Reports layout from the Reports folder under the startup path, binds the table to it and
' assigns it to a viewer. ReleaseViewerReport runs just before each new ReportSource is assigned,
' so the document shown before is closed and disposed. When a helper returns Nothing, the report
' handlers throw ApplicationException; only the incentive program handler catches it. After a
' report is shown, the first tab of tcRouteSheets is deselected.
Imports System.xml.serialization
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports VelviDex
Imports VelviDex.CodeConstructionTools

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Requires a selected utility and refuses CalvilixGas. It builds the summary data with a
    ''' builder chosen by utility, then picks a layout by utility ID. Cogeco is the only utility
    ''' that gets a second table and a second viewer, so it fills both CrystalReportViewer1 and
    ''' CrystalReportViewer2.
    ''' </summary>
    Private Sub cmdCreateBillingSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateBillingSummary.Click
        Dim intUtilityID As Integer
        Dim myItem As New ComboItem
        intUtilityID = -1
        myItem = cbUtility.SelectedItem
        If myItem Is Nothing Then
            MsgBox("You must select a specific utility from the list to" & vbCrLf & "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
            Return
        End If
        ' This check runs before any data is built, so choosing CalvilixGas ends with a plain
        ' message box and leaves both viewers unchanged.
        If CDbl(myItem.ID) = Utilities.CalvilixGas Then
            MsgBox("Can't used this button to do calvilix billing")
            Return
        End If
        intUtilityID = CInt(myItem.ID)

        Dim myData As DataTable
        Dim myData2 As DataTable
        myData = Nothing
        myData2 = Nothing

        ' Soldalia is the only builder that receives the calendar date range. The string argument
        ' is a condition fragment beginning with "and"; Cogeco calls the same builder twice with
        ' polygonCode CPVS1 and CPVS2 to get its two tables. Other utilities pass an empty
        ' fragment.
        Select Case intUtilityID
            Case Utilities.Cogeco
                myData = CreateSummary(-1, intUtilityID, "  and polygonCode = 'CPVS1'")
                myData2 = CreateSummary(-1, intUtilityID, "  and polygonCode = 'CPVS2'")

            Case Utilities.Soldalia
                myData = CreateSoldaliaSummary(calStartDate.SelectedDate, calEndDate.SelectedDate, -1, intUtilityID, "")

            Case Utilities.Rogers
                myData = CreateSummaryTaltario(-1, intUtilityID, "")

            Case Utilities.BobMelritor
                myData = CreateSummaryBobMelritor(-1, intUtilityID, "")


            Case Else

                myData = CreateSummary(-1, intUtilityID, "")
        End Select

        CrystalReportViewer1.Visible = True
        Dim myReport As New ReportDocument


        Dim myReport2 As New ReportDocument

        ' Select Case takes the first clause that matches, so a utility ID listed in an earlier
        ' clause never reaches a later one. For example, ID 8 loads SummaryReport_CurbOnly, and an
        ' ID not listed anywhere, such as 4, falls through to SummaryReport_ClearCurb. myReport2
        ' is loaded with the same layout for every utility, but it only gets data and a viewer in
        ' the Cogeco branch further down.
        Select Case intUtilityID

            Case 17, 13, 9, 5, 2, 21, 22, 24, 25, 26, 27, 28, 29, 30, 31, 16, 15
                myReport.Load(Application.StartupPath & "\Reports\SummaryReport_Clear.rpt")


                myReport2.Load(Application.StartupPath & "\Reports\SummaryReport_Clear.rpt")
            Case 8, 3
                myReport.Load(Application.StartupPath & "\Reports\SummaryReport_CurbOnly.rpt")

                myReport2.Load(Application.StartupPath & "\Reports\SummaryReport_CurbOnly.rpt")
            Case Utilities.BobMelritor
                myReport.Load(Application.StartupPath & "\Reports\BobSummaryReport_NoClear.rpt")

                myReport2.Load(Application.StartupPath & "\Reports\BobSummaryReport_NoClear.rpt")

            Case 11, 72, 73, 94
                myReport.Load(Application.StartupPath & "\Reports\SummaryReport_Unmarked.rpt")

                myReport2.Load(Application.StartupPath & "\Reports\SummaryReport_Unmarked.rpt")

            Case 38, 39
                myReport.Load(Application.StartupPath & "\Reports\SummaryReport_Unassumed.rpt")

                myReport2.Load(Application.StartupPath & "\Reports\SummaryReport_Unassumed.rpt")
            Case Else
                myReport.Load(Application.StartupPath & "\Reports\SummaryReport_ClearCurb.rpt")

                myReport2.Load(Application.StartupPath & "\Reports\SummaryReport_ClearCurb.rpt")
        End Select

        ' The viewer has already been made visible at this point. A Nothing table therefore leaves
        ' it showing the earlier report, and the ApplicationException is not caught in this
        ' handler.
        If Not IsNothing(myData) Then

            myReport.SetDataSource(myData)

            CrystalReportViewer1.DisplayGroupTree = True
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(CrystalReportViewer1)
            CrystalReportViewer1.ReportSource = myReport
        Else
            Throw New ApplicationException
        End If

        ' The second table is checked only for Cogeco; for any other utility myData2 stays Nothing
        ' and CrystalReportViewer2 keeps whatever it held.
        If intUtilityID = Utilities.Cogeco Then

            If Not IsNothing(myData2) Then

                myReport2.SetDataSource(myData2)

                CrystalReportViewer2.DisplayGroupTree = True
                CrystalReportViewer2.DisplayToolbar = True
                CrystalReportViewer2.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                ReleaseViewerReport(CrystalReportViewer2)
                CrystalReportViewer2.ReportSource = myReport2
            Else
                Throw New ApplicationException
            End If
        End If

        ' Done only after the viewers are set, so a thrown exception above leaves the tab
        ' selection as it was.
        tcRouteSheets.DeselectTab(0)

    End Sub

    ''' <summary>
    ''' The selected date is converted implicitly to text when it is mirrored into the EndDate box.
    ''' </summary>
    Private Sub calEndDate_AfterUpdate() Handles calEndDate.SelectedDateChanged

        EndDate.Text = calEndDate.SelectedDate
    End Sub

    ''' <summary>
    ''' Late report. Both builders receive the calendar date range, -1 and two True flags; Soldalia
    ''' has its own builder. Before binding, every row is stamped with the selected utility's name
    ''' and with numRecords. This handler reads numRecords as it stands and does not set it.
    ''' </summary>
    Private Sub cmdLateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLateReport.Click
        Dim myData As DataTable
        Dim reportRow As DataRow
        Dim intUtilityID As Integer
        Dim myItem As New ComboItem
        Dim strUtility As String

        intUtilityID = -1
        myItem = cbUtility.SelectedItem

        If myItem Is Nothing Then
            MsgBox("You must select a specific utility from the list to" & vbCrLf & "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
            Return
        End If
        intUtilityID = CInt(myItem.ID)
        ' The wait cursor is reset on both paths. On the failure path it is reset before the
        ' throw, because nothing later in this handler runs after the exception.
        Me.Cursor = Cursors.WaitCursor
        If intUtilityID = Utilities.Soldalia Then
            myData = CreateLacSummarySoldalia(calStartDate.SelectedDate, calEndDate.SelectedDate, -1, intUtilityID, True, True, "")
        Else
            myData = CreateLacSummary(calStartDate.SelectedDate, calEndDate.SelectedDate, -1, intUtilityID, True, True, "")
        End If

        strUtility = myItem.name
        If Not IsNothing(myData) Then
            For Each reportRow In myData.Rows

                reportRow.Item("utilityName") = strUtility
                reportRow.Item("numTickets") = numRecords
            Next
            CrystalReportViewer1.Visible = True
            Dim myReport As New ReportDocument
            myReport.Load(Application.StartupPath & "\Reports\LatesReportNew.rpt")
            myReport.SetDataSource(myData)

            CrystalReportViewer1.DisplayGroupTree = True
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(CrystalReportViewer1)
            CrystalReportViewer1.ReportSource = myReport


        Else
            Me.Cursor = Cursors.Default
            Throw New ApplicationException
        End If

        tcRouteSheets.DeselectTab(0)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Unlike the other report buttons, no selection is allowed here: it means all utilities. The
    ''' ID stays -1 and the report label becomes "ALL".
    ''' </summary>
    Private Sub cmdOutstandingReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutstandingReport.Click
        Dim myData As DataTable
        Dim reportRow As DataRow
        Dim intUtilityID As Integer
        Dim myItem As New ComboItem
        Dim strUtility As String

        intUtilityID = -1
        myItem = cbUtility.SelectedItem

        If myItem Is Nothing Then


            intUtilityID = -1

        Else
            intUtilityID = CInt(myItem.ID)
        End If

        Me.Cursor = Cursors.WaitCursor
        myData = CreateOutstandingReport(-1, intUtilityID)
        strUtility = String.Empty
        ' The label comes from the ID, not from myItem. With no selection, myItem is Nothing and
        ' the ID is -1, so the "ALL" branch is taken and myItem.name is never read.
        If intUtilityID = -1 Then
            strUtility = "ALL"
        Else
            strUtility = myItem.name
        End If
        If Not IsNothing(myData) Then
            For Each reportRow In myData.Rows

                reportRow.Item("utilityName") = strUtility
            Next
            CrystalReportViewer1.Visible = True
            Dim myReport As New ReportDocument
            myReport.Load(Application.StartupPath & "\Reports\Outstanding.rpt")
            myReport.SetDataSource(myData)

            CrystalReportViewer1.DisplayGroupTree = True
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(CrystalReportViewer1)
            CrystalReportViewer1.ReportSource = myReport

        Else
            Me.Cursor = Cursors.Default
            Throw New ApplicationException
        End If

        tcRouteSheets.DeselectTab(0)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Weekly LAC report. The region option adds a RegionID filter: Hamilton excludes region 17,
    ''' Niagara keeps only region 17, and with neither option checked a blank fragment leaves
    ''' regions unfiltered. The utility name is passed to the builder rather than stamped on rows
    ''' here.
    ''' </summary>
    Private Sub cmdLACWeeklyReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLACWeeklyReport.Click
        Dim myData As DataTable
        Dim intUtilityID As Integer
        Dim myItem As New ComboItem
        Dim strUtility As String

        intUtilityID = -1
        myItem = cbUtility.SelectedItem

        If myItem Is Nothing Then
            MsgBox("You must select a specific utility from the list to" & vbCrLf & "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
            Return
        End If
        intUtilityID = CInt(myItem.ID)
        Me.Cursor = Cursors.WaitCursor
        strUtility = myItem.name
        If rbHamiliton.Checked = True Then
            myData = CreateLacWeekly(intUtilityID, strUtility, " and RegionID <> 17 ")

        ElseIf rbNiagram.Checked = True Then
            myData = CreateLacWeekly(intUtilityID, strUtility, " and RegionID = 17 ")
        Else

            myData = CreateLacWeekly(intUtilityID, strUtility, "  ")
        End If
        If Not IsNothing(myData) Then
            CrystalReportViewer1.Visible = True
            Dim myReport As New ReportDocument
            myReport.Load(Application.StartupPath & "\Reports\LACWeekly.rpt")
            myReport.SetDataSource(myData)

            CrystalReportViewer1.DisplayGroupTree = True
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(CrystalReportViewer1)
            CrystalReportViewer1.ReportSource = myReport
        Else
            Me.Cursor = Cursors.Default
            Throw New ApplicationException
        End If

        tcRouteSheets.DeselectTab(0)
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' MiltonHydro and Soldalia use the Alnodor builder and the Milton layout; every other utility
    ''' uses the general builder and StreetLighting.rpt. The viewer setup after the branches is
    ''' shared, so both paths must have loaded and bound myReport before reaching it.
    ''' </summary>
    Private Sub cmdStreetLighting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStreetLighting.Click
        Dim intUtilityID As Integer
        Dim myItem As New ComboItem

        intUtilityID = -1
        myItem = cbUtility.SelectedItem

        If myItem Is Nothing Then
            MsgBox("You must select a specific utility from the list to" & vbCrLf & "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
            Return
        End If
        Dim myReport As New ReportDocument

        If myItem.ID = Utilities.MiltonHydro Or myItem.ID = Utilities.Soldalia Then

            Dim myDataTable As DataTable
            myDataTable = CreateStreetLighting_Alnodor(myItem.ID, myItem.name)

            If Not IsNothing(myDataTable) Then

                CrystalReportViewer1.Visible = True

                myReport.Load(Application.StartupPath & "\Reports\StreetLighting_Milton.rpt")

                myReport.SetDataSource(myDataTable)

            Else
                Throw New ApplicationException
            End If
        Else
            Dim myData As DataTable
            myData = CreateStreetLighting(myItem.ID, myItem.name)

            If Not IsNothing(myData) Then
                CrystalReportViewer1.Visible = True

                myReport.Load(Application.StartupPath & "\Reports\StreetLighting.rpt")

                myReport.SetDataSource(myData)

            Else
                Throw New ApplicationException
            End If
        End If
        CrystalReportViewer1.DisplayGroupTree = True
        CrystalReportViewer1.DisplayToolbar = True
        CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        ReleaseViewerReport(CrystalReportViewer1)
        CrystalReportViewer1.ReportSource = myReport
        tcRouteSheets.DeselectTab(0)

    End Sub

    ''' <summary>
    ''' The viewer is detached from its report before that report is closed and disposed, so it
    ''' never points at a disposed document. TryCast yields Nothing for an empty source or one that
    ''' is not a ReportDocument; in that case the viewer is only cleared and nothing is disposed.
    ''' </summary>
    Private Sub ReleaseViewerReport(ByVal viewer As CrystalReportViewer)
        Dim oldReport As ReportDocument = TryCast(viewer.ReportSource, ReportDocument)
        viewer.ReportSource = Nothing
        If oldReport IsNot Nothing Then
            oldReport.Close()
            oldReport.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Incentive program report. It resolves an optional locator ID, records the route sheet type
    ''' from the region options, builds the route sheet data and picks a Hamilton or Niagara layout.
    ''' Every exception is caught, including the ApplicationException for missing data. It is shown
    ''' only when debug mode is reportError; otherwise the click ends silently.
    ''' </summary>
    Private Sub cmdIncentiveProgramReport_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIncentiveProgramReport.Click

        Try

            Dim intLocID As Integer = -1
            Dim myItem As New ComboItem
            ' The locator is looked up only when the specific-locator option is checked and the
            ' combo's SelectedText is empty. If text is selected in the combo, intLocID stays -1
            ' even with that option checked.
            If rbSelectedLocator.Checked = True And cbSpecificLocator.SelectedText = String.Empty Then

                myItem = cbSpecificLocator.SelectedItem

                If myItem Is Nothing Then

                    MsgBox("You must select a specific locator from the list to" & vbCrLf & "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO LOCATOR SELECTED")
                    Return
                End If

                intLocID = CInt(myItem.ID)
            End If


            ' If none of the three options is checked, routeSheetType keeps the value it had
            ' before this click.
            If rbSelectedLocator.Checked = True Then

                routeSheetType = RouteSheetTypes.SpecificLocator

            ElseIf rbHamiliton.Checked = True Then

                routeSheetType = RouteSheetTypes.HamiltonOnly

            ElseIf rbNiagram.Checked = True Then

                routeSheetType = RouteSheetTypes.NiagraOnly
            End If
            Dim myDataTable As DataTable

            ' The locator ID resolved above, or -1, is the only varying argument; the other two
            ' arguments are fixed.
            myDataTable = CreateRouteSheet(intLocID, "", True)

            If Not IsNothing(myDataTable) Then

                CrystalReportViewer1.Visible = True
                Dim myReport As New ReportDocument

                ' The layout is the region the data was built for: Niagara's for the Niagara option or
                ' a specific locator with Niagara chosen beside the list, Hamilton's otherwise.
                If Not IsNiagaraRouteSheet() Then

                    myReport.Load(Application.StartupPath & "\Reports\Route\IncentiveHamilton.rpt")

                Else

                    myReport.Load(Application.StartupPath & "\Reports\Route\IncentiveNiagara.rpt")

                End If

                myReport.SetDataSource(myDataTable)

                CrystalReportViewer1.DisplayGroupTree = True
                CrystalReportViewer1.DisplayToolbar = True
                CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                ReleaseViewerReport(CrystalReportViewer1)
                CrystalReportViewer1.ReportSource = myReport

            Else
                Throw New ApplicationException
            End If

            tcRouteSheets.DeselectTab(0)

            Return
        Catch ex As Exception

            ' Because the Catch is inside this handler, any failure in loading, binding or
            ' deselecting the tab is turned into this report or into nothing, and never reaches
            ' the caller.
            If GetDebugMode() = DebugModeTypes.reportError Then

                ReportError(ex, "cmdIncentiveProgramReport_click: System was unable to complete the operation", "ERROR IN cmdIncentiveProgramReport_click")

            End If

        Finally

        End Try

    End Sub


    ''' <summary>
    ''' Closing the form is wrapped so that any exception raised while it closes is reported only in
    ''' reportError debug mode and is otherwise swallowed.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        Try
            Me.Close()
            Return
        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then

                ReportError(ex, " cmdExit_Click: System was unable to complete the operation", "ERROR IN cmdExit_Click")

            End If

        Finally

        End Try

    End Sub


    ''' <summary>
    ''' Second incentive report. The locator ID is taken from the locator combo only when the
    ''' specific-locator option is checked, and it falls back to -1 when nothing is chosen there.
    ''' The utility combo's item is read into myItem, but it does not feed the data or layout choice
    ''' below.
    ''' </summary>
    Private Sub btnIncentive2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIncentive2.Click
        Dim intcase As Integer
        Dim myItem As New ComboItem
        intcase = -1
        myItem = CType(cbUtility.SelectedItem, ComboItem)
        Dim myData As DataTable = Nothing
        Dim myData2 As DataTable = Nothing
        Dim SelectedLocator As Integer = -1

        If rbSelectedLocator.Checked = True Then

            Dim SelItem As New ComboItem

            SelItem = CType(cbSpecificLocator.SelectedItem, ComboItem)
            If Not IsNothing(SelItem) Then

                SelectedLocator = CType(SelItem.ID, Integer)
            Else
                SelectedLocator = -1
            End If

        End If

        ' The empty second argument adds no extra condition, so the locator ID alone decides the
        ' data.
        myData = CreateIncentiveReport2(SelectedLocator, "")


        CrystalReportViewer1.Visible = True

        Dim myReport As New ReportDocument


        Dim myReport2 As New ReportDocument

        ' The layout is loaded before the null check, so a Nothing table still leaves the viewer
        ' visible with its previous report when the exception is thrown.
        myReport.Load(Application.StartupPath & "\Reports\SummaryReport_Clear5.rpt")

        If Not IsNothing(myData) Then

            myReport.SetDataSource(myData)

            CrystalReportViewer1.DisplayGroupTree = True
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(CrystalReportViewer1)
            CrystalReportViewer1.ReportSource = myReport
        Else
            Throw New ApplicationException
        End If



        ' Reached only when the report was bound, since the Else branch throws and this handler
        ' has no Catch.
        tcRouteSheets.DeselectTab(0)
    End Sub


End Class
