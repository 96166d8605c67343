' Builds report data on ticket completions by running SQL against the completion tables, then
' hands the resulting DataTables to a Crystal Reports viewer or writes them to a CSV file. The
' lateness button checks that a utility is chosen, gets a one-row table of day-range counts from
' DegreeOfLateness, and binds it to DegreeOfLateness.rpt. CompletedTicketsReport builds a similar
' one-row table of created and completed counts. A BackgroundWorker exports zero-unit tickets to
' CSV while its progress handler updates a bar, a label and a grid on the UI thread. Another
' button merges per-utility summary tables into one report source.
Option Explicit On
Imports VelviDex.CodeConstructionTools
Imports Torrivex.modReports
Imports VelviDex.GUIConstructionTools
Imports Torrivex.modExcel
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a single-row table with two counts of distinct request numbers for the period, one
    ''' by entry date and one by completion date, plus a subtitle and the utility name. Both counts
    ''' leave out any request that has a billing row with category 21 and field value 1. On any
    ''' exception it returns Nothing and reports the error only when the debug mode asks for it, so
    ''' callers must test for Nothing.
    ''' </summary>
    Private Function CompletedTicketsReport(ByVal UtilityID As Integer, ByVal UtilityName As String, ByVal StartDate As Date, ByVal EndDate As Date) As DataTable
        Dim dt As DataTable
        Try

            Dim strTicketSQL As String
            ' The range is half-open. For StartDate June 3 2014 and EndDate June 10 2014 the text
            ' is DateCompleted >= '2014-6-3 00:00:00' and DateCompleted < '2014-6-10 00:00:00', so
            ' nothing completed on the end date itself is counted. Month and day are written
            ' without zero padding.
            Dim dcstr As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 00:00:00'"
            strTicketSQL = "SELECT count(distinct RequestNumber) as Requests FROM `tbCompletions_Assignments` inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID where DateCompleted is not null and UtilityID=" & UtilityID & " and RequestNumber not in  (SELECT RequestNumber FROM `tbCompletions_Assignments` inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID inner join tbCompletions_Billing on tbCompletions_Billing.AuxiliaryDetailID = tbCompletions_AuxiliaryDetails.AuxiliaryDetailID where  UtilityBillingCatID=21 and FieldValue=1) and " & dcstr
            modStartup_ConnectToServerDatabase()
            Dim dtTickets As DataTable
            dtTickets = cnn.SelectTable(strTicketSQL, True, False)

            ' The same half-open range is rebuilt on EntryDate, so this second count is by when
            ' requests were entered, not completed. Unlike the first query, it does not require
            ' DateCompleted to be non-null.
            dcstr = " EntryDate >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and EntryDate < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 00:00:00'"
            Dim strCompTicketSQL As String = "SELECT count(distinct RequestNumber) as Requests FROM `tbCompletions_Assignments` inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID where UtilityID=" & UtilityID & " and RequestNumber not in  (SELECT RequestNumber FROM `tbCompletions_Assignments` inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID inner join tbCompletions_Billing on tbCompletions_Billing.AuxiliaryDetailID = tbCompletions_AuxiliaryDetails.AuxiliaryDetailID where  UtilityBillingCatID=21 and FieldValue=1) and " & dcstr
            Dim MainTable As DataTable
            MainTable = cnn.SelectTable(strCompTicketSQL, True, False)
            Dim CompTickets As DataTable
            CompTickets = New DataTable
            CompTickets.Columns.Add("Created", System.Type.GetType("System.Int32"))
            CompTickets.Columns.Add("Completed", System.Type.GetType("System.Int32"))
            CompTickets.Columns.Add("SubTitle", System.Type.GetType("System.String"))
            CompTickets.Columns.Add("UtilityName", System.Type.GetType("System.String"))
            Dim dr As DataRow
            dr = CompTickets.NewRow
            ' An aggregate query without GROUP BY yields exactly one row, so Rows(0) is read
            ' directly. The EntryDate count goes into Created and the DateCompleted count into
            ' Completed.
            dr(0) = MainTable.Rows(0)("Requests")
            dr(1) = dtTickets.Rows(0)("Requests")
            ' Gives a subtitle such as "June 3 2014 to June 10 2014".
            dr(2) = StartDate.ToString("MMMM d yyyy") & " to " & EndDate.ToString("MMMM d yyyy")
            dr(3) = UtilityName
            CompTickets.Rows.Add(dr)
            dt = CompTickets
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CompletedTicketsReport: System was unable to complete the operation", "ERROR IN CompletedTicketsReport")
            dt = Nothing
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Checks that a utility is selected, builds the lateness table for the calendar range and
    ''' shows it in the viewer. A Nothing table is turned into an ApplicationException so the catch
    ''' below handles it, and errors surface only through ReportError in the matching debug mode.
    ''' </summary>
    Private Sub btnDegreeLateness_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDegreeLateness.Click
        Try
            Dim dt As DataTable
            Dim ReportFile As String
            Dim UtilityID As Integer
            Dim objUtility As ComboItem
            objUtility = New ComboItem
            UtilityID = -1
            objUtility = cbUtility.SelectedItem
            ' With no selection the handler warns and exits before any query runs, so the -1
            ' default for UtilityID is never passed on.
            If objUtility Is Nothing Then
                MsgBox("You must select a specific utility from the list to" & vbNewLine & _
                       "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
                Exit Sub
            Else
                UtilityID = objUtility.ID
            End If

            dt = DegreeOfLateness(UtilityID, objUtility.name, calStartDate.SelectedDate, calEndDate.SelectedDate)
            ' The report definition is looked up in a Reports folder under the application's
            ' startup path.
            ReportFile = Application.StartupPath & "\Reports\DegreeOfLateness.rpt"
            If Not IsNothing(dt) Then
                CrystalReportViewer1.Visible = True
                Dim oRpt As New ReportDocument
                oRpt.Load(ReportFile)
                oRpt.SetDataSource(dt)
                CrystalReportViewer1.DisplayGroupTree = True
                CrystalReportViewer1.DisplayToolbar = True
                CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                ' The viewer's previous report is released before the new document is assigned as
                ' its source.
                ReleaseViewerReport(CrystalReportViewer1)
                CrystalReportViewer1.ReportSource = oRpt

            Else
                Throw New ApplicationException
            End If
            ' DeselectTab(0) makes the tab after the first one current.
            tcRouteSheets.DeselectTab(0)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "Button5_Click: System was unable to complete the operation", "ERROR IN Button5_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a one-row table of counts per lateness band, where lateness is the number of days
    ''' between ExcavationDate and DateCompleted. It covers requests completed in the half-open date
    ''' range, with the same billing-category exclusion as CompletedTicketsReport. On any exception
    ''' it returns Nothing after optional error reporting.
    ''' </summary>
    Private Function DegreeOfLateness(ByVal UtilityID As Integer, ByVal UtilityName As String, ByVal StartDate As Date, ByVal EndDate As Date) As DataTable
        Dim dt As DataTable
        Try
            Dim dcstr As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 00:00:00'"
            ' Grouping by the day difference yields one row per distinct NumOfDays value, in
            ' ascending order. DATEDIFF(DateCompleted, ExcavationDate) is positive when completion
            ' comes after the excavation date, zero on the same day and negative when it comes
            ' earlier.
            Dim strSQL As String = "SELECT count(distinct RequestNumber), DateCompleted, ExcavationDate, DATEDIFF(DateCompleted,ExcavationDate) as NumOfDays FROM `tbCompletions_Assignments` inner join tbCompletions_Primary on  tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID where DateCompleted is not null and UtilityID =" & UtilityID & " and RequestNumber not in  (SELECT RequestNumber FROM `tbCompletions_Assignments` inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID =  tbCompletions_Assignments.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID inner join tbCompletions_Billing on tbCompletions_Billing.AuxiliaryDetailID = tbCompletions_AuxiliaryDetails.AuxiliaryDetailID where  UtilityBillingCatID=21 and FieldValue=1) and " & dcstr & " group by DATEDIFF(DateCompleted,ExcavationDate) order by DATEDIFF(DateCompleted,ExcavationDate)"
            modStartup_ConnectToServerDatabase()

            Dim dtTickets As DataTable
            dtTickets = cnn.SelectTable(strSQL, True, False)

            Dim intLessThanOne As Integer, intOneTwo As Integer, intThreeFive As Integer, intSixTen As Integer, intElevenSixteen As Integer, intSixteenPlus As Integer
            Dim i As Integer

            intLessThanOne = 0
            intOneTwo = 0
            intThreeFive = 0
            intSixTen = 0
            intElevenSixteen = 0
            intSixteenPlus = 0
            i = 0

            ' Each result row adds one to exactly one band. For example, NumOfDays -2 or 0 goes to
            ' intLessThanOne, 2 to intOneTwo, 7 to intSixTen, 16 to intElevenSixteen, and 17 or
            ' more to Case Else. A null NumOfDays, as when ExcavationDate is null, cannot convert
            ' to Integer, so control jumps to the catch and the whole method returns Nothing.
            For Each drTicket As DataRow In dtTickets.Rows
                i = drTicket("NumOfDays")

                ' Select Case takes the first matching case, so a value is never counted in two
                ' bands.
                Select Case i
                    Case Is < 1
                        intLessThanOne = intLessThanOne + 1
                    Case 1, 2
                        intOneTwo = intOneTwo + 1
                    Case 3, 4, 5
                        intThreeFive = intThreeFive + 1
                    Case 6, 7, 8, 9, 10
                        intSixTen = intSixTen + 1
                    Case 11, 12, 13, 14, 15, 16
                        intElevenSixteen = intElevenSixteen + 1
                    Case Else
                        intSixteenPlus = intSixteenPlus + 1
                End Select

            Next

            ' The numeric indices set below depend on this column order.
            Dim CompTickets As DataTable
            CompTickets = New DataTable
            CompTickets.Columns.Add("OneTwo", System.Type.GetType("System.Int32"))
            CompTickets.Columns.Add("ThreeFive", System.Type.GetType("System.Int32"))
            CompTickets.Columns.Add("SixTen", System.Type.GetType("System.Int32"))
            CompTickets.Columns.Add("ElevenSixteen", System.Type.GetType("System.Int32"))
            CompTickets.Columns.Add("SixteenPlus", System.Type.GetType("System.Int32"))
            CompTickets.Columns.Add("SubTitle", System.Type.GetType("System.String"))
            CompTickets.Columns.Add("UtilityName", System.Type.GetType("System.String"))
            Dim dr As DataRow
            dr = CompTickets.NewRow

            dr(0) = intOneTwo
            dr(1) = intThreeFive
            dr(2) = intSixTen
            dr(3) = intElevenSixteen
            dr(4) = intSixteenPlus


            dr(5) = StartDate.ToString("MMMM d yyyy") & " to " & EndDate.ToString("MMMM d yyyy")
            dr(6) = UtilityName
            CompTickets.Rows.Add(dr)
            dt = CompTickets
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CompletedTicketsReport: System was unable to complete the operation", "ERROR IN CompletedTicketsReport")
            dt = Nothing
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' The dialog is shown modally, so this form waits until it closes.
    ''' </summary>
    Private Sub btnSoldaliaOEB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoldaliaOEB.Click
        Dim ofrm As New frmSoldaliaOEBDate
        ofrm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies the selected grid rows into utilities (ID from the first cell, name from the second),
    ''' resets the bar and label, and starts the background worker with those utilities and the
    ''' calendar dates. Results come back through the ProgressChanged handler.
    ''' </summary>
    Private Sub btnZeroes_Click(sender As System.Object, e As System.EventArgs) Handles btnZeroes.Click
        ' A press while the previous zeroes run is still under way is ignored.
        If threadZeroes.IsBusy Then Return
        ProgressBarZeroes.Value = 0
        ProgressBarZeroes.MarqueeAnimationSpeed = 20
        lblZeroes.Text = "Running Zeroes reports"
        lblZeroes.ForeColor = Color.SkyBlue
        Dim objRTA As ReportThreadArguments
        Dim locCol As New Collection
        For Each dr As DataGridViewRow In fgLateUtilities.SelectedRows
            Dim addUti As New ComboItem
            addUti.ID = dr.Cells(0).Value
            addUti.name = dr.Cells(1).Value
            locCol.Add(addUti)
        Next
        ' The bar's maximum is the number of selected utilities, matching one Increment(1) for
        ' each progress report other than 100.
        ProgressBarZeroes.Maximum = locCol.Count
        ProgressBarZeroes.Step = 1

        ' Resets the second column's background in every row, not only the selected ones, before
        ' the new run.
        For Each row As DataGridViewRow In fgLateUtilities.Rows
            row.Cells(1).Style.BackColor = Color.White
        Next
        objRTA = New ReportThreadArguments(locCol, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        threadZeroes.RunWorkerAsync(objRTA)
        ' The selection is cleared only after the rows were copied into locCol, so the worker's
        ' argument is unaffected.
        fgLateUtilities.ClearSelection()


    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It reads the utilities and dates from the argument, builds the
    ''' same half-open DateCompleted range used above, and writes the zero-unit ticket list to
    ''' Zeroes.csv. A final ReportProgress(100) tells the progress handler to show completion.
    ''' </summary>
    Private Sub threadZeroes_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles threadZeroes.DoWork
        Dim objRTA As ReportThreadArguments
        objRTA = DirectCast(e.Argument, ReportThreadArguments)

        Dim dt As DataTable
        Dim ReportFile As String
        Dim dtStart As Date = objRTA.StartDate
        Dim dtEnd As Date = objRTA.EndDate
        Dim NumberOfUtilities As Integer

        Dim dcstr As String = " DateCompleted >= '" & dtStart.Year & "-" & dtStart.Month & "-" & dtStart.Day & " 00:00:00' and DateCompleted < '" & dtEnd.Year & "-" & dtEnd.Month & "-" & dtEnd.Day & " 00:00:00'"

        ' Runs once per utility, counting down from the collection's size to 1.
        For NumberOfUtilities = objRTA.Utilities.Count To 1 Step -1
            'mysql aggregation
            Dim strZeroUnitSQL As String
            ' The inner query sums FieldValue per primary record and utility. The outer query
            ' keeps only groups whose total is zero, ordered by ticket number.
            strZeroUnitSQL = "Select * from (select RequestNumber as Ticket,UtilityName as StationCode,LocateTypeDesc,LocateStatusDesc as 'Status',tbCompletions_Primary.PrimaryID, sum(FieldValue) as Units,DateCompleted from tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID inner join tbCompletions_Billing on tbCompletions_Billing.AuxiliaryDetailID = tbCompletions_AuxiliaryDetails.AuxiliaryDetailID inner join tbAdmin_Utilities on tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID     inner join tbAdmin_LocateStatus on tbCompletions_Assignments.LocateStatusID = tbAdmin_LocateStatus.LocateStatusID                where " & dcstr & " group by tbCompletions_Primary.PrimaryID,tbAdmin_Utilities.UtilityID) t where Units =0 order by Ticket"
            ' This query runs on cnnServerConnection rather than on cnn.
            Dim dtTickets As DataTable = cnnServerConnection.SelectTable(strZeroUnitSQL, True, False)


            ' The LateReports folder under the startup path is created on first use.
            If Not Directory.Exists(Application.StartupPath & "\LateReports\") Then
                Directory.CreateDirectory(Application.StartupPath & "\LateReports\")
            End If
            If Not IsNothing(dtTickets) Then
                ' Written comma-separated to the same file name each time, so each write replaces
                ' the file's earlier contents.
                DataTable2CSV(dtTickets, Application.StartupPath & "\LateReports\" & "Zeroes.csv", ",")
            Else
                MsgBox("No Zero Billing Tickets")
            End If

        Next
        ' 100 is the completion signal for the progress handler, not a percentage of utilities
        ' done.
        threadZeroes.ReportProgress(100)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A value of 100 stops the marquee and marks the run complete. Any
    ''' other value advances the bar by one and marks the sixth cell of the grid row found through
    ''' UtilityPosition with green and the current time.
    ''' </summary>
    Private Sub threadZeroes_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles threadZeroes.ProgressChanged
        Try

            If e.ProgressPercentage = 100 Then
                ProgressBarZeroes.MarqueeAnimationSpeed = 0
                lblZeroes.Text = "Reports complete"
                lblZeroes.ForeColor = Color.LightGreen
            Else
                ProgressBarZeroes.Increment(1)
                fgLateUtilities.Rows(UtilityPosition(e.ProgressPercentage)).Cells(5).Style.BackColor = Color.LightGreen
                fgLateUtilities.Rows(UtilityPosition(e.ProgressPercentage)).Cells(5).Value = Now
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Tab-separated overload that forwards to the three-argument version.
    ''' </summary>
    Public Sub DataTable2CSV(table As DataTable, filename As String)
        DataTable2CSV(table, filename, vbTab)
    End Sub
    ''' <summary>
    ''' Writes a header line of column names, then one line per row, joining each value's string
    ''' form with sepChar. The writer is closed in Finally whether or not writing fails, and any
    ''' exception still reaches the caller. StreamWriter(filename) creates the file or overwrites an
    ''' existing one.
    ''' </summary>
    Public Sub DataTable2CSV(table As DataTable, filename As String, sepChar As String)
        Dim writer As System.IO.StreamWriter = Nothing
        Try
            writer = New System.IO.StreamWriter(filename)

            ' first write a line with the columns name
            Dim sep As String = ""
            Dim builder As New System.Text.StringBuilder
            For Each col As DataColumn In table.Columns
                builder.Append(sep).Append(col.ColumnName)
                ' Setting sep only after the first append puts the separator between values and
                ' never before the first. For example, columns A, B, C with a comma give "A,B,C".
                sep = sepChar
            Next
            writer.WriteLine(builder.ToString())

            ' then write all the rows
            For Each row As DataRow In table.Rows
                sep = ""
                builder = New System.Text.StringBuilder

                For Each col As DataColumn In table.Columns
                    ' A DBNull value appends as empty text, leaving an empty field between two
                    ' separators.
                    builder.Append(sep).Append(row(col.ColumnName))
                    sep = sepChar
                Next
                writer.WriteLine(builder.ToString())
            Next
        Finally
            If writer IsNot Nothing Then writer.Close()
        End Try
    End Sub

    Private Sub btnAuditClears_Click(sender As System.Object, e As System.EventArgs) Handles btnAuditClears.Click
        '*************
        '* Audit 57
        '* Explained Clear Audit
        '* Goal: review inspectors changes of tickets to a clear from WC or Hydo
        Dim strSQL As String
        strSQL = "SELECT RequestNumber,UtilityName,Explaination,concat(LastName,', ',FirstName) as Locator,LocateStatusDesc " & _
        " FROM `tbCompletions_Assignments` inner join tbCompletions_Autolog on tbCompletions_Assignments.AssignmentID = tbCompletions_Autolog.AssignmentID" & _
        " inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID" & _
        " inner join tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID" & _
        " inner join tbAdmin_LocateStatus on tbCompletions_Assignments.LocateStatusID = tbAdmin_LocateStatus.LocateStatusID" & _
        " inner join tbCompletions_AuxiliaryDetails on tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID" & _
        " inner join tbAdmin_Utilities on tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID" & _
        " inner join tbCompletions_AutologToUtility on tbCompletions_AutologToUtility.AutologID = tbCompletions_Autolog.AutologID" & _
        " where DescID=49 and month(DateCompleted)=6 and year(DateCompleted)=2014 and tbAdmin_Utilities.UtilityID=4" '''last part for soldalia audit

    End Sub

    ''' <summary>
    ''' The form is shown modeless, so this form stays usable while the reports window is open.
    ''' </summary>
    Private Sub btnAlroniaReports_Click(sender As System.Object, e As System.EventArgs) Handles btnAlroniaReports.Click
        Dim oAlroniaReports As New frmAlroniaReports
        oAlroniaReports.Show()
    End Sub


    ''' <summary>
    ''' The form is shown modeless, like the reports window above.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Dim ofrm As New frmAlroniaEVBENORReports
        ofrm.Show()
    End Sub

    ''' <summary>
    ''' Builds one merged summary over a fixed list of utility IDs, using the chosen locator's ID or
    ''' -1 when no specific locator is taken, and shows it with SubContractors_ClearCurb.rpt.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Dim ReportFile As String
        Dim LocatorID As Integer
        Dim objLocator As New ComboItem
        LocatorID = -1
        Dim dt As DataTable
        'VERIFY INSPECTOR NAME IS NOT EMPTY....
        If rbSelectedLocator.Checked = True And cbSpecificLocator.SelectedText = String.Empty Then
            objLocator = cbSpecificLocator.SelectedItem
            If objLocator Is Nothing Then
                MsgBox("You must select a specific locator from the list to" & vbNewLine & _
                       "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO LOCATOR SELECTED")
                Exit Sub
            Else
                LocatorID = objLocator.ID
            End If
        End If
        Dim UtilityIDs As Object = {4, 11, 26, 12, 28, 29, 30, 38, 39, 40, 41, 42, 43, 44, 45, 46, 47, 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 58, 59, 67}
        Dim dtUser As DataTable = cnn.SelectTable("Select UserID from tbLogin_Users where UserCategoryID=1", True, False)
        Dim utilitySummary As DataTable = Nothing
        Dim FinalSummaryTable As DataTable = Nothing
        ' Select Case takes the first match, so a named Utilities constant wins over the numeric
        ' ranges if its value falls in one. IDs 56 to 59 go to CreateBHSummary, 38 to 55 to
        ' CreateMitatorRegionSummary, and any other ID to CreateSummary. Only the Soldalia summary
        ' receives the calendar dates.
        For Each c As Integer In UtilityIDs
            Select Case c
                Case Utilities.Soldalia
                    utilitySummary = CreateSoldaliaSummary(calStartDate.SelectedDate, calEndDate.SelectedDate, LocatorID, c, "")
                Case Utilities.Rogers
                    utilitySummary = CreateSummaryTaltario(LocatorID, c, "")
                Case Utilities.BobMelritor
                    utilitySummary = CreateSummaryBobMelritor(LocatorID, c, "")
                Case 56, 57, 58, 59
                    utilitySummary = CreateBHSummary(LocatorID, c, "")
                Case 38 To 55
                    utilitySummary = CreateMitatorRegionSummary(LocatorID, c, "")
                Case Else
                    utilitySummary = CreateSummary(LocatorID, c, "")
            End Select
            ' The first summary becomes the result table itself, and each later one is merged into
            ' it with DataTable.Merge, so every utility ends up in one data source.
            If IsNothing(FinalSummaryTable) Then
                FinalSummaryTable = utilitySummary
            Else
                FinalSummaryTable.Merge(utilitySummary)

            End If
        Next
        CrystalReportViewer1.Visible = True
        Dim oRpt As New ReportDocument
        oRpt.Load(Application.StartupPath & "\Reports\SubContractors_ClearCurb.rpt")

        ' The report is bound only when the merged table is not Nothing. Otherwise an
        ' ApplicationException is thrown.
        If Not IsNothing(FinalSummaryTable) Then
            oRpt.SetDataSource(FinalSummaryTable)
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ReleaseViewerReport(CrystalReportViewer1)
            CrystalReportViewer1.ReportSource = oRpt

        Else
            Throw New ApplicationException
        End If
        ' As in the lateness handler, this makes the tab after the first one current.
        tcRouteSheets.DeselectTab(0)

    End Sub

End Class
