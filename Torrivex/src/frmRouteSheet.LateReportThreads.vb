' Builds Crystal Reports from DataTables returned by the class's Create… functions, and either
' shows them in CrystalReportViewer1 or exports them to files under the LateReports folder. Each
' single-report click handler builds a table and throws ApplicationException when the table is
' Nothing; otherwise it loads an .rpt from the Reports folder beside the executable, calls
' ReleaseViewerReport on the viewer and assigns the new source. The late and billing runs copy the
' grid's selected utilities into a ReportThreadArguments and hand it to a BackgroundWorker. Each
' worker reports a finished utility by passing its ID as the progress value. The ProgressChanged
' handlers look that ID up in UtilityPosition, which PopulateUtilityGrid fills with each utility's
' grid row index, and stamp that row; a progress value of 100 marks the end of the run.
Imports VelviDex
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the Town of Soldalia street-lighting table and shows it. A Nothing table raises
    ''' ApplicationException before Visible or ReportSource are touched, so the viewer keeps
    ''' whatever it showed before.
    ''' </summary>
    Private Sub btnTownSoldaliaSt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTownSoldaliaSt.Click
        Dim utility As Integer = Utilities.Soldalia
        Dim reporter As New ReportDocument
        Dim tblReport As DataTable
        tblReport = CreateStreetLighting_SoldaliaTown(utility, "Town of Soldalia")

        If Not IsNothing(tblReport) Then
            Me.CrystalReportViewer1.Visible = True
            ' Report paths are built from Application.StartupPath, so the Reports folder has to
            ' sit beside the executable, whatever the working directory is.
            reporter.Load(Application.StartupPath & "\Reports\StreetLighting_SoldaliaTown.rpt")
            reporter.SetDataSource(tblReport)
        Else
            Throw New ApplicationException
        End If

        Me.CrystalReportViewer1.DisplayGroupTree = True
        Me.CrystalReportViewer1.DisplayToolbar = True
        Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        ' ReleaseViewerReport is called while the old report is still the viewer's source, and the
        ' new one is assigned afterwards; every handler here keeps that order.
        ReleaseViewerReport(Me.CrystalReportViewer1)
        Me.CrystalReportViewer1.ReportSource = reporter
        ' DeselectTab(0) moves the selection to the tab after the first one once the report is in
        ' place.
        Me.tcRouteSheets.DeselectTab(0)
    End Sub

    ''' <summary>
    ''' Same flow as the town handler but with the Region of Mitator builder and layout. It is wired
    ''' to btnRegHaltonSt.Click, whatever the handler's own name says.
    ''' </summary>
    Private Sub btnRegMitatorSt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegHaltonSt.Click
        Dim utility As Integer = Utilities.Soldalia
        Dim reporter As New ReportDocument
        Dim tblReport As DataTable
        tblReport = CreateStreetLighting_RegionMitator(utility, "Region of Mitator")

        If Not IsNothing(tblReport) Then
            Me.CrystalReportViewer1.Visible = True
            reporter.Load(Application.StartupPath & "\Reports\StreetLighting_RegionMitator.rpt")
            reporter.SetDataSource(tblReport)
        Else
            Throw New ApplicationException
        End If

        Me.CrystalReportViewer1.DisplayGroupTree = True
        Me.CrystalReportViewer1.DisplayToolbar = True
        Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        ReleaseViewerReport(Me.CrystalReportViewer1)
        Me.CrystalReportViewer1.ReportSource = reporter
        Me.tcRouteSheets.DeselectTab(0)
    End Sub


    ''' <summary>
    ''' Shows the utility 1 summary limited to one excavator in the unmarked summary layout. Only
    ''' oBrateroReport receives the data and goes to the viewer.
    ''' </summary>
    Private Sub btnBrateroBilling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrateroBilling.Click

        Dim BrateroPlaceHolderTable As DataTable = Nothing
        Dim oBrateroReport As ReportDocument
        Dim oCalvilixReport As ReportDocument

        ' Utility 1 is split by the same excavator filter. This button keeps ExcavatorID=28092 and
        ' btnCalvilix takes the rest with <>28092, so the two literals must stay identical.
        BrateroPlaceHolderTable = CreateSummary(-1, Utilities.CalvilixGas, " and tbCompletions_Assignments.ExcavatorID=28092 ")

        Me.CrystalReportViewer1.Visible = True
        oBrateroReport = New ReportDocument
        oCalvilixReport = New ReportDocument
        oBrateroReport.Load(Application.StartupPath & "\Reports\SummaryReport_Unmarked.rpt")
        oCalvilixReport.Load(Application.StartupPath & "\Reports\SummaryReport_Unmarked.rpt")

        If Not IsNothing(BrateroPlaceHolderTable) Then
            oBrateroReport.SetDataSource(BrateroPlaceHolderTable)
            Me.CrystalReportViewer1.DisplayGroupTree = True
            Me.CrystalReportViewer1.DisplayToolbar = True
            Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(Me.CrystalReportViewer1)
            Me.CrystalReportViewer1.ReportSource = oBrateroReport
        Else
            Throw New ApplicationException
        End If

        tcRouteSheets.DeselectTab(0)
    End Sub

    ''' <summary>
    ''' Complement of btnBrateroBilling_Click. With the &lt;&gt;28092 condition, each utility 1
    ''' assignment whose ExcavatorID is not null lands in exactly one of the two reports.
    ''' </summary>
    Private Sub btnCalvilix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalvilix.Click

        Dim CalvilixPlaceHolderTable As DataTable = Nothing
        Dim oBrateroReport As ReportDocument
        Dim oCalvilixReport As ReportDocument

        CalvilixPlaceHolderTable = CreateSummary(-1, Utilities.CalvilixGas, " and tbCompletions_Assignments.ExcavatorID<>28092 ")

        Me.CrystalReportViewer1.Visible = True
        oBrateroReport = New ReportDocument
        oCalvilixReport = New ReportDocument
        oBrateroReport.Load(Application.StartupPath & "\Reports\SummaryReport_Unmarked.rpt")
        oCalvilixReport.Load(Application.StartupPath & "\Reports\SummaryReport_Unmarked.rpt")

        If Not IsNothing(CalvilixPlaceHolderTable) Then
            ' The Calvilix table is bound to the document named oBrateroReport. Both documents
            ' load the same .rpt, so the layout is identical either way.
            oBrateroReport.SetDataSource(CalvilixPlaceHolderTable)
            Me.CrystalReportViewer1.DisplayGroupTree = True
            Me.CrystalReportViewer1.DisplayToolbar = True
            Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(Me.CrystalReportViewer1)
            Me.CrystalReportViewer1.ReportSource = oBrateroReport
        Else
            Throw New ApplicationException
        End If

        tcRouteSheets.DeselectTab(0)
    End Sub

    ''' <summary>
    ''' Shows the BobMelritor summary from CreateSummarySyroRenMainFlush, with an empty third
    ''' argument, in the BobSummaryReport_NoClear layout. The variable names mentioning Soldalia and
    ''' Bratero do not describe what is built here.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim SoldaliaTownPlaceHolderTable As DataTable = Nothing
        Dim RegionOfMitatorPlaceHolderTable As DataTable = Nothing
        Dim oBrateroReport As ReportDocument
        Dim oCalvilixReport As ReportDocument

        SoldaliaTownPlaceHolderTable = CreateSummarySyroRenMainFlush(-1, Utilities.BobMelritor, "")

        Me.CrystalReportViewer1.Visible = True
        oBrateroReport = New ReportDocument
        oCalvilixReport = New ReportDocument
        oBrateroReport.Load(Application.StartupPath & "\Reports\BobSummaryReport_NoClear.rpt")
        oCalvilixReport.Load(Application.StartupPath & "\Reports\BobSummaryReport_NoClear.rpt")

        If Not IsNothing(SoldaliaTownPlaceHolderTable) Then
            oBrateroReport.SetDataSource(SoldaliaTownPlaceHolderTable)
            Me.CrystalReportViewer1.DisplayGroupTree = True
            Me.CrystalReportViewer1.DisplayToolbar = True
            Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(Me.CrystalReportViewer1)
            Me.CrystalReportViewer1.ReportSource = oBrateroReport
        Else
            Throw New ApplicationException
        End If

        tcRouteSheets.DeselectTab(0)
    End Sub

    ''' <summary>
    ''' Show opens the compliance form modelessly, so this form stays usable and each click opens
    ''' another instance.
    ''' </summary>
    Private Sub btnDamagesCompliance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDamagesCompliance.Click

        Dim frm As New frmDamageComplianceReport


        frm.Show()


    End Sub

    ''' <summary>
    ''' Builds the clear-curb summary for the utility chosen in cbUtility. The Nothing check has to
    ''' come before utility.ID is read, because SelectedItem is Nothing when the combo has no
    ''' selection.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim ClearCurbPlaceHolderTable As DataTable = Nothing
        Dim secondTable As DataTable = Nothing
        Dim oReport As ReportDocument
        Dim oSecondReport As ReportDocument

        Dim utility As New ComboItem
        Dim selectedUtility As Integer = -1
        utility = cbUtility.SelectedItem

        'VERIFY: utility was selected
        If utility Is Nothing Then
            MsgBox("You must select a specific utility from the list to" + ControlChars.NewLine + "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR: NO UTILITY SELECTED")
            Exit Sub
        End If

        ' Utility 1 is refused here; its summaries come from btnBrateroBilling and btnCalvilix.
        If utility.ID = Utilities.CalvilixGas Then
            MsgBox("Can't use this button to do calvilix billing")
            Exit Sub
        End If

        selectedUtility = CInt(utility.ID)

        ClearCurbPlaceHolderTable = Nothing
        secondTable = Nothing

        ' Passes an empty string as the third argument, where the utility 1 buttons pass an
        ' excavator condition.
        ClearCurbPlaceHolderTable = CreateBHSummary(-1, selectedUtility, "")
        Me.CrystalReportViewer1.Visible = True
        oReport = New ReportDocument
        oSecondReport = New ReportDocument
        oReport.Load(Application.StartupPath & "\Reports\SummaryReport_ClearCurb.rpt")
        oSecondReport.Load(Application.StartupPath & "\Reports\SummaryReport_ClearCurb.rpt")

        If Not IsNothing(ClearCurbPlaceHolderTable) Then
            oReport.SetDataSource(ClearCurbPlaceHolderTable)
            Me.CrystalReportViewer1.DisplayGroupTree = True
            Me.CrystalReportViewer1.DisplayToolbar = True
            Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(Me.CrystalReportViewer1)
            Me.CrystalReportViewer1.ReportSource = oReport
        Else
            Throw New ApplicationException
        End If

        If selectedUtility = Utilities.Cogeco Then
            If Not IsNothing(secondTable) Then
                oSecondReport.SetDataSource(secondTable)
                Me.CrystalReportViewer2.DisplayGroupTree = True
                Me.CrystalReportViewer2.DisplayToolbar = True
                Me.CrystalReportViewer2.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                ReleaseViewerReport(Me.CrystalReportViewer2)
                Me.CrystalReportViewer2.ReportSource = oSecondReport
            Else
                Throw New ApplicationException
            End If
        End If

        tcRouteSheets.DeselectTab(0)
    End Sub


    ''' <summary>
    ''' Matches Button1_Click except that the table comes from CreateMitatorRegionSummary. Both
    ''' handlers share SummaryReport_ClearCurb.rpt, so the tables from both builders have to fit
    ''' that one layout.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim ClearCurbPlaceHolderTable As DataTable = Nothing
        Dim secondTable As DataTable = Nothing
        Dim oReport As ReportDocument
        Dim oSecondReport As ReportDocument

        Dim utility As New ComboItem
        Dim selectedUtility As Integer = -1
        utility = cbUtility.SelectedItem

        'VERIFY: utility was selected
        If utility Is Nothing Then
            MsgBox("You must select a specific utility from the list to" + ControlChars.NewLine + "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR: NO UTILITY SELECTED")
            Exit Sub
        End If

        If utility.ID = Utilities.CalvilixGas Then
            MsgBox("Can't used this button to do calvilix billing")
            Exit Sub
        End If

        selectedUtility = CInt(utility.ID)

        ClearCurbPlaceHolderTable = Nothing
        secondTable = Nothing

        ClearCurbPlaceHolderTable = CreateMitatorRegionSummary(-1, selectedUtility, "")
        Me.CrystalReportViewer1.Visible = True
        oReport = New ReportDocument
        oSecondReport = New ReportDocument
        oReport.Load(Application.StartupPath & "\Reports\SummaryReport_ClearCurb.rpt")
        oSecondReport.Load(Application.StartupPath & "\Reports\SummaryReport_ClearCurb.rpt")

        If Not IsNothing(ClearCurbPlaceHolderTable) Then
            oReport.SetDataSource(ClearCurbPlaceHolderTable)
            Me.CrystalReportViewer1.DisplayGroupTree = True
            Me.CrystalReportViewer1.DisplayToolbar = True
            Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(Me.CrystalReportViewer1)
            Me.CrystalReportViewer1.ReportSource = oReport
        Else
            Throw New ApplicationException
        End If

        If selectedUtility = Utilities.Cogeco Then
            If Not IsNothing(secondTable) Then
                oSecondReport.SetDataSource(secondTable)
                Me.CrystalReportViewer2.DisplayGroupTree = True
                Me.CrystalReportViewer2.DisplayToolbar = True
                Me.CrystalReportViewer2.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                ReleaseViewerReport(Me.CrystalReportViewer2)
                Me.CrystalReportViewer2.ReportSource = oSecondReport
            Else
                Throw New ApplicationException
            End If
        End If

        tcRouteSheets.DeselectTab(0)
    End Sub

    ''' <summary>
    ''' Starts the late-report run on threadRunLates for the utilities selected in fgLateUtilities,
    ''' over the calendar date range.
    ''' </summary>
    Private Sub btnStartReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLatetReportThread.Click
        ' A press while the previous late run is still under way is ignored.
        If threadRunLates.IsBusy Then Return
        ProgressBarLates.Value = 0
        lblLates.Text = "Running Late reports"
        lblLates.ForeColor = Color.SkyBlue
        Dim threadArgs As ReportThreadArguments
        Dim utilities As New Collection
        ' ID and name are copied out of columns 0 and 1 here on the UI thread. The worker cannot
        ' touch the grid, and the selection is cleared right after the run starts.
        For Each row As DataGridViewRow In fgLateUtilities.SelectedRows
            Dim tempUtility As New ComboItem
            tempUtility.ID = row.Cells(0).Value
            tempUtility.name = row.Cells(1).Value
            utilities.Add(tempUtility)
        Next
        ' The bar counts finished utilities, not percent: Maximum is the number of selected rows
        ' and each progress report adds one, so 3 selected rows give Maximum 3 and three steps.
        ProgressBarLates.Maximum = utilities.Count
        ProgressBarLates.Step = 1
        For Each row As DataGridViewRow In fgLateUtilities.Rows

            row.Cells(1).Style.BackColor = Color.White
        Next
        ' Both dates are read once, here, so changing the calendars during a run has no effect on
        ' it. With no rows selected the collection is empty, and the worker goes straight to the
        ' completion signal.
        threadArgs = New ReportThreadArguments(utilities, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        ' ReportProgress in DoWork needs WorkerReportsProgress set on this worker.
        threadRunLates.RunWorkerAsync(threadArgs)
        ' Clearing the selection after RunWorkerAsync does not change the run, because the worker
        ' only sees the copied collection.
        fgLateUtilities.ClearSelection()

    End Sub
    ''' <summary>
    ''' Fills fgLateUtilities with every row of tbAdmin_Utilities in name order and records each
    ''' ID's row index in UtilityPosition for the progress handlers.
    ''' </summary>
    Private Sub PopulateUtilityGrid()
        Try
            Dim query As String = "Select * from tbAdmin_Utilities order by UtilityName ASC"
            Dim utilitiesTable As DataTable = cnnServerConnection.SelectTable(query, True, False)
            ' i counts the rows added by this loop, so UtilityPosition matches the grid index only
            ' if the grid starts empty. For example, the third utility read gets index 2 and is
            ' added as row 2.
            Dim i As Integer = 0
            For Each row As DataRow In utilitiesTable.Rows
                ' Both values are converted implicitly; a NULL UtilityName fails the String
                ' conversion and ends the fill through the Catch.
                Dim UtilityID As Integer = row("UtilityID")
                Dim UtilityName As String = row("UtilityName")
                UtilityPosition.Add(UtilityID, i)
                i += 1
                fgLateUtilities.Rows.Add(UtilityID, UtilityName)

                ' Columns 2, 3 and 4 show the last write times of the Late PDF, Details XLS and
                ' Popup TXT files named after the utility. A missing file leaves its cell unset.
                If IO.File.Exists(Application.StartupPath & "\LateReports\Late_" & UtilityName & ".pdf") Then
                    Dim lmodify As Date = IO.File.GetLastWriteTime(Application.StartupPath & "\LateReports\Late_" & UtilityName & ".pdf")

                    fgLateUtilities.Rows(fgLateUtilities.Rows.Count - 1).Cells(2).Value = lmodify

                End If
                If IO.File.Exists(Application.StartupPath & "\LateReports\Details_" & UtilityName & ".xls") Then
                    Dim lmodify As Date = IO.File.GetLastWriteTime(Application.StartupPath & "\LateReports\Details_" & UtilityName & ".xls")
                    fgLateUtilities.Rows(fgLateUtilities.Rows.Count - 1).Cells(3).Value = lmodify

                End If
                If IO.File.Exists(Application.StartupPath & "\LateReports\Popup_" & UtilityName & ".txt") Then
                    Dim lmodify As Date = IO.File.GetLastWriteTime(Application.StartupPath & "\LateReports\Popup_" & UtilityName & ".txt")
                    fgLateUtilities.Rows(fgLateUtilities.Rows.Count - 1).Cells(4).Value = lmodify

                End If

            Next
        Catch ex As Exception
            ' A failure stops the fill at the row where it happens, and rows already added stay.
            ' It is reported only when the debug mode is reportError.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateUtilityGrid: System was unable to complete the operation", "ERROR IN PopulateUtilityGrid")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Sorts in place by each entry's ToString text and returns the same array. Example: texts
    ''' "Cogeco", "Soldalia", "CalvilixGas". At j=1, "Cogeco" is not greater than "Soldalia", so
    ''' nothing moves. At j=2, the key "CalvilixGas" shifts past "Soldalia" and then past "Cogeco",
    ''' since "o" &gt; "a", giving "CalvilixGas", "Cogeco", "Soldalia". Arrays of length 0 or 1 skip
    ''' the loop.
    ''' </summary>
    Private Function InsertionSort(ByVal utilityList() As Utilities) As Utilities()
        Dim j As Integer = 0
        Dim i As Integer = 0
        Dim key As Utilities
        For j = 1 To utilityList.Length - 1
            key = utilityList(j)
            i = j
            ' The strict > stops at equal text, so entries whose text matches keep their original
            ' relative order.
            While i > 0 AndAlso utilityList(i - 1).ToString() > key.ToString()
                utilityList(i) = utilityList(i - 1)
                i -= 1
            End While
            utilityList(i) = key
        Next j
        Return utilityList
    End Function
    ''' <summary>
    ''' Resets the name-column back color to white for the selected rows only; the run buttons reset
    ''' every row.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        For Each row As DataGridViewRow In fgLateUtilities.SelectedRows

            row.Cells(1).Style.BackColor = Color.White
        Next

    End Sub
    ''' <summary>
    ''' Runs on the worker thread. For each utility it builds the late summary, writes utilityName
    ''' and numTickets into every row, exports LatesReportNew.rpt to
    ''' LateReports\Late_&lt;name&gt;.pdf and reports the utility ID as progress.
    ''' </summary>
    Private Sub threadRunLates_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles threadRunLates.DoWork
        Dim args As ReportThreadArguments = CType(e.Argument, ReportThreadArguments)

        ' Collection is 1-based, so the loop goes from Count down to 1 and handles the utilities
        ' in the reverse of the order they were added.
        For index As Integer = args.Utilities.Count To 1 Step -1

            Dim utility As ComboItem = CType(args.Utilities.Item(index), ComboItem)

            Dim reportTable As DataTable
            ' Checked on every pass so the folder exists before the builder writes its popup file.
            If Not IO.Directory.Exists(Application.StartupPath & "\LateReports\") Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\LateReports\")

            End If

            If utility.ID = Utilities.Soldalia Then
                ' ID 26 uses the Soldalia variant. The late export passes True as the fifth
                ' argument, where the detail export passes False.
                reportTable = CreateLacSummarySoldalia(args.StartDate, args.EndDate, -1, utility.ID, True, True, utility.name)
            Else
                reportTable = CreateLacSummary(args.StartDate, args.EndDate, -1, utility.ID, True, True, utility.name)
            End If
            If Not IsNothing(reportTable) Then
                For Each row As DataRow In reportTable.Rows
                    row.Item("utilityName") = utility.name
                    ' Every row gets the same numRecords value, read at the moment the row is
                    ' written.
                    row.Item("numTickets") = numRecords
                Next

                Dim PDFreporter As New ReportDocument
                PDFreporter.Load(Application.StartupPath & "\Reports\LatesReportNew.rpt")
                PDFreporter.SetDataSource(reportTable)
                PDFreporter.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, Application.StartupPath & "\LateReports\" & "Late_" & utility.name & ".pdf")
                ' Close releases the document before the next utility loads its own. The Late_
                ' prefix matches the name PopulateUtilityGrid and the cell-click handler look for.
                PDFreporter.Close()
            Else
                ' A throw here leaves DoWork and ends the run: later utilities are not exported
                ' and the 100 signal is never sent, so lblLates keeps its running text.
                Throw New ApplicationException
            End If

            ' The progress value carries the utility ID, not a percentage; ProgressChanged maps it
            ' to a grid row through UtilityPosition.
            threadRunLates.ReportProgress(CInt(utility.ID))
        Next
        ' 100 is the end marker, so ProgressChanged would take a utility whose ID is 100 as
        ' completion instead of stamping its row.
        threadRunLates.ReportProgress(100)

    End Sub
    ''' <summary>
    ''' Runs on the UI thread. A finished utility increments the bar by one and stamps column 2 of
    ''' its row in light green.
    ''' </summary>
    Private Sub threadRunLates_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles threadRunLates.ProgressChanged
        ' Any error here, such as an ID that is not in UtilityPosition, is swallowed, so later
        ' progress reports are still handled.
        Try

            If e.ProgressPercentage = 100 Then
                lblLates.Text = "Reports complete"
                lblLates.ForeColor = Color.LightGreen
            Else

                ProgressBarLates.Increment(1)
                fgLateUtilities.Rows(UtilityPosition(e.ProgressPercentage)).Cells(2).Style.BackColor = Color.LightGreen

                ' The cell gets Now, the time the report arrived, not the PDF's write time that
                ' PopulateUtilityGrid shows.
                fgLateUtilities.Rows(UtilityPosition(e.ProgressPercentage)).Cells(2).Value = Now
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A click on column 2, 3 or 4 with text opens the row's Late PDF, Details XLS or Popup TXT
    ''' through Process.Start, which uses the program associated with the file type. Clicks on other
    ''' columns do nothing.
    ''' </summary>
    Private Sub fgLateUtilities_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles fgLateUtilities.CellContentClick
        If e.ColumnIndex = 2 And fgLateUtilities.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString <> String.Empty Then


            Dim utility As String = fgLateUtilities.Rows(e.RowIndex).Cells(1).Value
            System.Diagnostics.Process.Start(Application.StartupPath & "\LateReports\Late_" & utility & ".pdf")
        ElseIf e.ColumnIndex = 3 And fgLateUtilities.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString <> String.Empty Then


            Dim utility As String = fgLateUtilities.Rows(e.RowIndex).Cells(1).Value
            System.Diagnostics.Process.Start(Application.StartupPath & "\LateReports\Details_" & utility & ".xls")
        ElseIf e.ColumnIndex = 4 And fgLateUtilities.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString <> String.Empty Then

            Dim utility As String = fgLateUtilities.Rows(e.RowIndex).Cells(1).Value
            System.Diagnostics.Process.Start(Application.StartupPath & "\LateReports\Popup_" & utility & ".txt")
        End If
    End Sub

    ''' <summary>
    ''' Billing run: same setup as btnStartReport_Click but on threadRunLacDetails, with its own bar
    ''' and label. Each worker has its own IsBusy guard, so a late run and a billing run can overlap
    ''' on the same grid selection and dates.
    ''' </summary>
    Private Sub btnLacDetailsThread_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLacDetailsThread.Click
        ' A press while the previous billing run is still under way is ignored.
        If threadRunLacDetails.IsBusy Then Return
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Billing reports"
        lblLacDetails.ForeColor = Color.SkyBlue
        Dim threadArgs As ReportThreadArguments
        Dim utilities As New Collection
        For Each row As DataGridViewRow In fgLateUtilities.SelectedRows
            Dim tempUtility As New ComboItem
            tempUtility.ID = row.Cells(0).Value
            tempUtility.name = row.Cells(1).Value
            utilities.Add(tempUtility)
        Next
        ProgressBarLacDetails.Maximum = utilities.Count
        ProgressBarLacDetails.Step = 1
        For Each row As DataGridViewRow In fgLateUtilities.Rows

            row.Cells(1).Style.BackColor = Color.White
        Next
        threadArgs = New ReportThreadArguments(utilities, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        threadRunLacDetails.RunWorkerAsync(threadArgs)
        fgLateUtilities.ClearSelection()

    End Sub

    ''' <summary>
    ''' Worker for the billing run. It builds the same summaries with False as the fifth argument
    ''' and exports LacReport.rpt as an Excel record file to LateReports\Details_&lt;name&gt;.xls,
    ''' reporting each utility ID when it finishes.
    ''' </summary>
    Private Sub threadRunLacDetails_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles threadRunLacDetails.DoWork
        Dim args As ReportThreadArguments = CType(e.Argument, ReportThreadArguments)

        For index As Integer = args.Utilities.Count To 1 Step -1

            Dim utility As ComboItem = CType(args.Utilities.Item(index), ComboItem)

            Dim reportTable As DataTable
            If Not IO.Directory.Exists(Application.StartupPath & "\LateReports\") Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\LateReports\")

            End If

            If utility.ID = Utilities.Soldalia Then
                reportTable = CreateLacSummarySoldalia(args.StartDate, args.EndDate, -1, utility.ID, False, True, utility.name)

            Else

                reportTable = CreateLacSummary(args.StartDate, args.EndDate, -1, utility.ID, False, True, utility.name)
            End If
            If Not IsNothing(reportTable) Then
                For Each row As DataRow In reportTable.Rows
                    row.Item("utilityName") = utility.name
                    row.Item("numTickets") = numRecords
                Next

                Dim EXCELreporter As New ReportDocument
                EXCELreporter.Load(Application.StartupPath & "\Reports\LacReport.rpt")
                EXCELreporter.SetDataSource(reportTable)
                EXCELreporter.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.ExcelRecord, Application.StartupPath & "\LateReports\" & "Details_" & utility.name & ".xls")
                EXCELreporter.Close()
            Else
                ' As in the late worker, this throw ends the run and skips both the remaining
                ' utilities and the completion signal.
                Throw New ApplicationException
            End If

            threadRunLacDetails.ReportProgress(CInt(utility.ID))
        Next
        threadRunLacDetails.ReportProgress(100)

    End Sub

    ''' <summary>
    ''' Stamps column 3 and column 4 with the same time, so the popup column is refreshed by the
    ''' billing run and never by the late run.
    ''' </summary>
    Private Sub threadRunLacDetails_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles threadRunLacDetails.ProgressChanged
        Try

            If e.ProgressPercentage = 100 Then
                lblLacDetails.Text = "Reports complete"
                lblLacDetails.ForeColor = Color.LightGreen
            Else

                ProgressBarLacDetails.Increment(1)
                fgLateUtilities.Rows(UtilityPosition(e.ProgressPercentage)).Cells(3).Style.BackColor = Color.LightGreen

                fgLateUtilities.Rows(UtilityPosition(e.ProgressPercentage)).Cells(3).Value = Now
                fgLateUtilities.Rows(UtilityPosition(e.ProgressPercentage)).Cells(4).Style.BackColor = Color.LightGreen

                fgLateUtilities.Rows(UtilityPosition(e.ProgressPercentage)).Cells(4).Value = Now
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Shows the created/completed tickets report for the cbUtility choice over the calendar range.
    ''' Unlike the clear-curb buttons it accepts utility 1. Every failure, including the
    ''' ApplicationException for a Nothing table, is caught and shown only when the debug mode is
    ''' reportError.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Try



            Dim completedTicketsTable As DataTable

            Dim strCreatedCompleted As String

            Dim utility As New ComboItem
            Dim selectedUtility As Integer = -1
            utility = cbUtility.SelectedItem

            'VERIFY: utility was selected
            If utility Is Nothing Then
                MsgBox("You must select a specific utility from the list to" + ControlChars.NewLine + "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR: NO UTILITY SELECTED")
                Exit Sub
            End If

            selectedUtility = utility.ID

            completedTicketsTable = CompletedTicketsReport(selectedUtility, utility.name, calStartDate.SelectedDate, calEndDate.SelectedDate)
            ' The layout path is built before the Nothing check, but the file is only loaded when
            ' a table came back.
            strCreatedCompleted = Application.StartupPath & "\Reports\CreatedCompleted.rpt"
            If Not IsNothing(completedTicketsTable) Then
                Me.CrystalReportViewer1.Visible = True
                Dim oReport As New ReportDocument
                oReport.Load(strCreatedCompleted)
                oReport.SetDataSource(completedTicketsTable)
                Me.CrystalReportViewer1.DisplayGroupTree = True
                Me.CrystalReportViewer1.DisplayToolbar = True
                Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                ReleaseViewerReport(Me.CrystalReportViewer1)
                Me.CrystalReportViewer1.ReportSource = oReport
            Else
                Throw New ApplicationException
            End If

            tcRouteSheets.DeselectTab(0)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "Button5_Click: System was unable to complete the operation", "ERROR IN Button5_Click")
            End If
        End Try
    End Sub

End Class
