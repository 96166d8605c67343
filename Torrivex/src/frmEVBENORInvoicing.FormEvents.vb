' Builds and exports the invoicing form's reports, and holds the helpers that feed them. Report
' buttons disable Panel2, start a marquee progress bar and hand a ReportThreadArguments to the
' threadRunLacDetails background worker. The worker's ProgressChanged handler restores the panel
' and reloads the invoice grid once it reports 100 percent. Billing rates are loaded lazily into
' BillingRates and picked by locate type, rate type and utility count. The compliance PDF export
' and the CSV writer turn DataTables into files on disk.
#Region "Imports"
Imports VelviDex
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.IO.Path
Imports System.Drawing.Color
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Threading
Imports System.Text
#End Region

Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the summary table, renders it through ComplianceSummary.rpt to a PDF under
    ''' LateReports, then records that file against the invoice row. The export must finish before
    ''' SaveComplianceReport runs, because that call is given the path of the file just written.
    ''' </summary>
    Private Sub GenerateComplianceReport(ByVal LACData As DataTable, ByVal utilityid As Integer, ByVal EndDate As Date, ByVal InvoiceRecordID As Long)
        Dim ComplianceData As DataTable = CreateComplianceSummary(LACData, EndDate, utilityid, 6)
        Dim ComplianceSummaryReportFileName As String
        ' The name joins a 12-hour hhmmss stamp with the Utilities enum name for the ID. An ID
        ' with no enum member adds nothing to the name, since Enum.GetName returns Nothing. Two
        ' runs for the same utility in the same second on the clock would produce the same name.
        Dim pdfName = "Compliance" & Now.ToString("hhmmss") & [Enum].GetName(GetType(Utilities), utilityid) & ".pdf"

        ComplianceSummaryReportFileName = Application.StartupPath & "\LateReports\" & pdfName
        Dim rptdoc As CrystalDecisions.CrystalReports.Engine.ReportDocument
        rptdoc = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        rptdoc.Load(Application.StartupPath & "\Reports\ComplianceSummary.rpt")
        rptdoc.SetDataSource(ComplianceData)
        rptdoc.ExportToDisk(ExportFormatType.PortableDocFormat, ComplianceSummaryReportFileName)
        ' The report document is closed only after ExportToDisk returns, so the PDF is complete
        ' before it is saved.
        rptdoc.Close()
        SaveComplianceReport(InvoiceRecordID, ComplianceSummaryReportFileName, pdfName)
    End Sub

    ''' <summary>
    ''' Only the 100 percent report is acted on; other progress values leave the marquee running.
    ''' Any exception raised here is swallowed.
    ''' </summary>
    Private Sub threadRunLacDetails_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles threadRunLacDetails.ProgressChanged
        Try
            If e.ProgressPercentage = 100 Then
                ProgressBarLacDetails.Style = ProgressBarStyle.Blocks
                ProgressBarLacDetails.Value = 100
                lblLacDetails.Text = "Reports complete"
                ' Panel2 was disabled by the button that started the worker and stays disabled
                ' until this point.
                Me.Panel2.Enabled = True
                ' Reloads the grid so that invoice rows written by the finished run appear.
                LoadInvoicesListing()
                Exit Sub
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes a header line of unquoted column names, then one line per row with every value
    ''' quoted. Any exception propagates to the caller after the Finally closes the writer.
    ''' </summary>
    Public Sub DataTable2CSV(ByVal table As DataTable, ByVal filename As String, ByVal sepChar As String)
        Dim writer As StreamWriter = Nothing
        Try
            writer = New StreamWriter(filename)

            ' first write a line with the columns name
            Dim sep As String = ""
            Dim builder As New System.Text.StringBuilder
            For Each col As DataColumn In table.Columns
                builder.Append(sep).Append(col.ColumnName)
                sep = sepChar
            Next
            writer.WriteLine(builder.ToString())

            ' then write all the rows
            For Each row As DataRow In table.Rows
                sep = ""
                builder = New System.Text.StringBuilder

                For Each col As DataColumn In table.Columns
                    ' Each value is rendered with ToString and its newlines become spaces. CRLF is
                    ' replaced first so that it collapses to one space rather than two. Embedded
                    ' quotes are doubled, so the value He said "hi" is written as "He said
                    ' ""hi""".
                    builder.Append(sep).Append("""" & row(col.ColumnName).ToString.Replace(vbCrLf, " ").Replace(vbLf, " ").Replace("""", """""") & """")
                    sep = sepChar
                Next
                writer.WriteLine(builder.ToString())
            Next
        Finally
            If Not writer Is Nothing Then writer.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the earliest non-null DateCompleted across the request's assignments, taking the
    ''' first row of an ascending sort. On an exception it exits without a value, so the caller gets
    ''' the default Date.
    ''' </summary>
    Private Function getFirstCompleteDate(ByVal RequestNumber As Long) As Date
        Try
            Dim firstCompleteDate As Object
            Dim SQL As String = "Select DateCompleted from tbCompletions_Assignments INNER JOIN" & _
            " tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID where" & _
            " RequestNumber=" & RequestNumber.ToString & " and DateCompleted is not null order by DateCompleted asc limit 0,1"

            ' The scalar comes back as an Object and is converted to Date on return.
            firstCompleteDate = Torrivex.cnnServerConnection.SelectScalar(SQL)

            Return firstCompleteDate
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "getFirstCompleteDate: System was unable to complete the operation", "ERROR IN getFirstCompleteDate")
                Exit Function
            Else
                Exit Function
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns hours on site as a decimal, or 0 when either time is DBNull. Only the span's Hours
    ''' and Minutes parts are used, so seconds are dropped. For example, 08:00 to 10:30 gives 2 +
    ''' 30/60 = 2.5. On an exception it exits and returns 0.
    ''' </summary>
    Private Function getOnPremise(ByVal TimeIn As Object, ByVal TimeOut As Object) As Decimal
        Try
            Dim onPremise As Decimal
            If Not IsDBNull(TimeIn) And Not IsDBNull(TimeOut) Then
                Dim timeIn2 As Date = TimeIn
                Dim TimeOut2 As Date = TimeOut
                Dim bigSpan As TimeSpan = TimeOut2.Subtract(timeIn2) 'get difference in time in terms of hours/min/seconds.
                onPremise = CDec(bigSpan.Hours + (bigSpan.Minutes / 60)) 'convert this to hours alone.
            Else
                onPremise = 0
            End If
            Return onPremise
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "getOnPremise: System was unable to complete the operation", "ERROR IN getOnPremise")
                Exit Function
            Else
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' Starts the Bell clears report over the selected date range with no utility collection.
    ''' </summary>
    Private Sub btnBellClears_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'reset the progress bar and run the report.
        Me.Panel2.Enabled = False
        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Bell report"
        ProgressBarLacDetails.Step = 1

        ' The Report member chosen after construction tells the worker which report to build from
        ' these dates.
        Dim arguments As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = frmAlroniaReports.Report.BellClears
        threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' Same start-up as the other report buttons, but selects the Zero Units report.
    ''' </summary>
    Private Sub btnZeroUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Panel2.Enabled = False
        'reset the progress bar and run the report.
        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Zero Units report"
        ProgressBarLacDetails.Step = 1
        Dim arguments As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = frmAlroniaReports.Report.ZeroUnits
        threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' Same start-up as the other report buttons, but selects the Workforce Super Outstanding
    ''' report.
    ''' </summary>
    Private Sub btnSuperOutstanding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Panel2.Enabled = False
        'reset the progress bar and run the report.
        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Super Outstanding report"
        ProgressBarLacDetails.Step = 1
        Dim arguments As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = frmAlroniaReports.Report.WorkForceSuperOutstanding
        threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    Private Sub frmEVBENORInvoicing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stores one more than the highest UtilityID, so IDs up to 17 give 18.
        _EVBENORTotalUtilities = Torrivex.cnnServerConnection.SelectScalar("Select max(UtilityID) +1 from tbAdmin_Utilities")

        calStartDate.SelectedDate = Date.Now
        calEndDate.SelectedDate = Date.Now
        ' The invoice grid loads before the utility grid; neither depends on the other.
        LoadInvoicesListing()
        PopulateUtilityGrid()
    End Sub

    ''' <summary>
    ''' Rebuilds both LateUtilities and the grid from tbAdmin_Utilities, sorted by name. Archived
    ''' utilities are left out unless cbArchivedUtilities is checked. Both are cleared first, so
    ''' repeated calls do not add duplicates.
    ''' </summary>
    Private Sub PopulateUtilityGrid()
        Me.fgLateUtilities.Rows.Clear()
        Me.LateUtilities.Clear()

        Dim mySQLWhere As String = ""
        If cbArchivedUtilities.Checked = False Then
            mySQLWhere = mySQLWhere & " Where Archived = 0 "
        End If

        Dim myresult As DBResult = Torrivex.cnnServerConnection.SelectTable("Select UtilityID, UtilityName from tbAdmin_Utilities " & mySQLWhere & " order by UtilityName ASC")
        Dim mydt As DataTable = myresult.result

        For Each drutilities As DataRow In mydt.Rows
            ' LateUtilities is keyed by UtilityName with the ID as its value.
            LateUtilities.Add(CStr(drutilities("UtilityName")), CInt(drutilities("UtilityID")))
        Next

        For Each utilitys As KeyValuePair(Of String, Integer) In LateUtilities
            ' Cell 0 holds the ID and cell 1 the name; Button2_Click reads the selected IDs from
            ' cell 0.
            Me.fgLateUtilities.Rows.Add(utilitys.Value, utilitys.Key)
        Next

    End Sub

    ''' <summary>
    ''' Binds the grid to every InvoiceReports row joined to its creating user, newest first, with
    ''' file-name columns for each generated report. Errors are reported only in reportError debug
    ''' mode and otherwise leave the grid unchanged.
    ''' </summary>
    Private Sub LoadInvoicesListing()
        Try
            Dim sql As String = "Select InvoiceID as `#`,InvoiceFileName,LACFileName,LateFileName,PopupFileName,ComplianceFileName,DateCreated as `Date Created`," & _
                                " ConCat(FirstName,' ',LastName) as User, Utilities as Utility,EndDate as `To Date`," & _
                                "isInvoiced from InvoiceReports  inner join tbLogin_Users using(UserID) order by DateCreated Desc"
            Dim myresult As DBResult = Torrivex.cnnServerConnection.SelectTable(sql)

            Dim dtInvoices As DataTable = myresult.result

            Me.gridInvoices.DataSource = dtInvoices

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "LoadInvoicesListing: System was unable to complete the operation", "ERROR IN LoadInvoicesListing")
                Exit Sub
            Else
                Exit Sub
            End If
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Starts the weekly LAC received report over the selected dates without a utility filter.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Panel2.Enabled = False
        'reset the progress bar and run the report.
        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running LAC Received Report"
        ProgressBarLacDetails.Step = 1

        Dim arguments As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = frmAlroniaReports.Report.WeeklyLACReceived
        threadRunLacDetails.RunWorkerAsync(arguments)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Runs the private audit report for the single utility ID 17, which is added as both the item
    ''' and the key of the collection.
    ''' </summary>
    Private Sub btnPrivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim selUtilities As New Collection

        selUtilities.Add(17, 17)

        Me.Panel2.Enabled = False
        'reset the progress bar and run the report.
        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Super Invoice report - Private Version"
        ProgressBarLacDetails.Step = 1

        Dim arguments As New ReportThreadArguments(selUtilities, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = frmAlroniaReports.Report.AuditPrivate
        threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' Sends the IDs of the selected utility rows to the worker for the billing report.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim selUtilities As New Collection
        Dim rowUtility As DataGridViewRow
        For Each rowUtility In Me.fgLateUtilities.SelectedRows
            selUtilities.Add(rowUtility.Cells(0).Value)
        Next
        ' With nothing selected it warns and returns before the panel or progress bar are touched,
        ' so the form stays usable.
        If selUtilities.Count = 0 Then
            MsgBox("You must select a specific utility from the list to" & vbCrLf & "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
            Exit Sub
        End If
        Me.Panel2.Enabled = False
        'reset the progress bar and run the report.
        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Billing Report"
        ProgressBarLacDetails.Step = 1

        Dim arguments As New ReportThreadArguments(selUtilities, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = frmAlroniaReports.Report.RunsInvoiceLac
        threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' Returns the per-locate rate for a utility from BillingRates, loading the table on first use.
    ''' It returns -1.0 for an unknown locate type, for a rate type not handled below, and for any
    ''' failure. A missing rate row for the utility and type makes index 0 throw, which is caught
    ''' and also gives -1.0.
    ''' </summary>
    Private Function GetBillingRate(ByVal utilityID As Integer, ByVal totalUtilities As Integer, ByVal locateType As String, ByVal rateType As RateType, Optional ByVal isProject As Boolean = False) As Double
        Try

            'Function to return billing rate to a class that doesn't have access to find it otherwise
            Dim billingRate As Double = -1.0
            Dim billingRateStr As String = String.Empty

            'get our billing rates again if we haven't yet

            If IsNothing(BillingRates) Then LoadBillingRates()

            Dim lookupLType As String
            ' Locate types map to rate-row types: NORMAL to Standard, EMERGENCY and SEWER LATERAL
            ' to E, after-hours emergency to AE, and PRIORITY to itself.
            If locateType = "NORMAL" Then
                lookupLType = "Standard"
            ElseIf locateType = "AFTER HOURS EMERGENCY" Then
                lookupLType = "AE"
            ElseIf locateType = "EMERGENCY" Then
                lookupLType = "E"
            ElseIf locateType = "AFTER HOURS EMERGENCY" Then
                lookupLType = "AE"
            ElseIf locateType = "SEWER LATERAL" Then
                lookupLType = "E"
            ElseIf locateType = "PRIORITY" Then
                lookupLType = "PRIORITY"
            Else
                MsgBox("Cannot compute billing rate, unknown type")
                Return -1.0
            End If

            ' The filter matches the rate row by its type text and utility ID; only the first
            ' match is read below.
            Dim utilityTypeBillingRates() As DataRow = BillingRates.Select("type ='" & lookupLType & "' and utilityID = " & utilityID)

            If (rateType = frmEVBENORInvoicing.RateType.Units Or rateType = frmEVBENORInvoicing.RateType.UnmarkedClear) Then
                If isProject = True Then

                    ' The number of utilities picks the column: 0 gives a rate of 0.0, 1 to 6 pick
                    ' the One to Six column, and any other value, including a negative one, uses
                    ' the Six column. For example, 3 on a project reads ProjectThreeRate.
                    Select Case totalUtilities
                        Case 0
                            billingRate = 0.0

                        Case 1
                            billingRate = CDbl(utilityTypeBillingRates(0)("ProjectOneRate"))
                        Case 2
                            billingRate = CDbl(utilityTypeBillingRates(0)("ProjectTwoRate"))
                        Case 3
                            billingRate = CDbl(utilityTypeBillingRates(0)("ProjectThreeRate"))
                        Case 4
                            billingRate = CDbl(utilityTypeBillingRates(0)("ProjectFourRate"))
                        Case 5
                            billingRate = CDbl(utilityTypeBillingRates(0)("ProjectFiveRate"))
                        Case 6
                            billingRate = CDbl(utilityTypeBillingRates(0)("ProjectSixRate"))
                        Case Else
                            billingRate = CDbl(utilityTypeBillingRates(0)("ProjectSixRate"))
                    End Select
                Else

                    ' Same count-to-column mapping as the project branch, but on the non-project
                    ' columns, so 3 reads ThreeRate.
                    Select Case totalUtilities
                        Case 0
                            billingRate = 0.0

                        Case 1
                            billingRate = CDbl(utilityTypeBillingRates(0)("OneRate"))
                        Case 2
                            billingRate = CDbl(utilityTypeBillingRates(0)("TwoRate"))
                        Case 3
                            billingRate = CDbl(utilityTypeBillingRates(0)("ThreeRate"))
                        Case 4
                            billingRate = CDbl(utilityTypeBillingRates(0)("FourRate"))
                        Case 5
                            billingRate = CDbl(utilityTypeBillingRates(0)("FiveRate"))
                        Case 6
                            billingRate = CDbl(utilityTypeBillingRates(0)("SixRate"))
                        Case Else
                            billingRate = CDbl(utilityTypeBillingRates(0)("SixRate"))
                    End Select
                End If
            ElseIf rateType = frmEVBENORInvoicing.RateType.Other Then
                'Is Alternate ONE Locate
                billingRate = CDbl(utilityTypeBillingRates(0)("OneOtherRate"))

            ElseIf rateType = frmEVBENORInvoicing.RateType.Curb Then
                'CURB STOP OR BOX
                billingRate = CDbl(utilityTypeBillingRates(0)("CurbStopORBox"))
            ElseIf rateType = frmEVBENORInvoicing.RateType.Reassign Then
                'REASSIGN
                billingRate = CDbl(utilityTypeBillingRates(0)("Reassign"))

            End If

            Return billingRate
        Catch ex As Exception
            ' In both debug modes the result is -1.0; reportError mode also shows the error.
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "GetBillingRate: System was unable to complete the operation", "ERROR IN GetBillingRate")
                Return -1.0
            End If
            Return -1.0
        Finally
        End Try

    End Function
    ''' <summary>
    ''' Replaces the whole cached rate table with every row of tbBilling_Rates.
    ''' </summary>
    Private Sub LoadBillingRates()
        BillingRates = Torrivex.cnnServerConnection.SelectTable("Select * from tbBilling_Rates")

    End Sub
    ''' <summary>
    ''' Returns False for the listed billing statuses and True for any other value, including values
    ''' outside BillingStatus.
    ''' </summary>
    Friend Shared Function DoesCountToIncreaseBillingRate(ByVal billingCat As Integer) As Boolean
        If billingCat = BillingStatus.NONBILLABLE_AO Or billingCat = BillingStatus.Administrative Or _
        billingCat = BillingStatus.BillingLocate_Overtime_General Or billingCat = BillingStatus.BillingLocate_Overtime_TimeOfCheck Or billingCat = BillingStatus.PRIVATELOCATE Or billingCat = BillingStatus.WIRE_TO_WIRE Or _
        billingCat = BillingStatus.REASSIGN Or billingCat = BillingStatus.Emergency_Projects Or _
        billingCat = BillingStatus.MANUAL Or billingCat = BillingStatus.BILLINGLOCATE_MULTIPLECREWS Then
            Return False
        Else : Return True
        End If
    End Function
End Class
