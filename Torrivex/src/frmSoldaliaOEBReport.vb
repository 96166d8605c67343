' Builds a one-month summary of completed requests for utility 26 and shows it in a Crystal report
' viewer when the form loads. Load calls GetStandardTable to get request counts grouped by days
' between excavation and completion, then CalculateTotals to fold them into fixed day buckets.
' CalculateTotals also calls GetEmergencyCount, which shares the form's Month and Year fields. The
' caller must set Month, StrMonth and Year before the form loads. GetStandardTable adds one to
' Month before either query runs, and GetEmergencyCount relies on that.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports VelviDex.CodeConstructionTools
Public Class frmSoldaliaOEBReport
    ''' <summary>
    ''' Set by the caller as a list index. GetStandardTable adds one to it in place, so index 0 is
    ''' compared as month 1 by MySQL month() in both queries.
    ''' </summary>
    Public Month As Integer
    ''' <summary>
    ''' Combined with Year as StrMonth &amp; "-" &amp; Year to fill the report's Month column.
    ''' </summary>
    Public StrMonth As String
    Public Year As Integer

    Public StartDate As DateTime
    Public endDate As DateTime
    ''' <summary>
    ''' If either query step fails, CalculateTotals returns Nothing and no report is loaded. A
    ''' Nothing DataSet from GetStandardTable makes data.Tables throw inside CalculateTotals, and
    ''' that exception is caught there.
    ''' </summary>
    Private Sub frmOEBReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dt As DataSet = GetStandardTable()
        Dim oebTotals As DataTable = CalculateTotals(dt)
        If Not IsNothing(oebTotals) Then
            oebTotals.TableName = "OEB"
            CrystalReportViewer1.Visible = True
            Dim oReport As New ReportDocument
            ' The layout is read from a Reports folder next to the executable, so the form fails
            ' if that file is not deployed.
            oReport.Load(Application.StartupPath & "\Reports\SoldaliaOEBReport.rpt")
            oReport.SetDataSource(oebTotals)
            CrystalReportViewer1.DisplayGroupTree = True
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None

            CrystalReportViewer1.ReportSource = oReport
            ' Writes the table's XML schema to the export folder on every load, overwriting any
            ' earlier file of that name.
            oebTotals.WriteXmlSchema(IO.Path.Combine(LocalSettings.ReportExportFolder, "OEBReport.xsl"))
        End If


    End Sub

    Private Function GetStandardTable() As DataSet

        Dim conStandardsReport As New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString(ConnectionType.Server))
        Try
            conStandardsReport.Open()
            ' Changes the shared field in place, so this method must run before GetEmergencyCount,
            ' which reuses the incremented value.
            Month = Month + 1
            endDate = DateAdd(DateInterval.Day, 1, endDate)


            ' The inner query returns one row per RequestNumber with Difference = days from
            ' ExcavationDate to DateCompleted. It keeps only non-emergency calls (CallTypeID <> 1)
            ' with a completing locator, an excavator, a positive FieldValue and a billing
            ' category outside the listed IDs. The outer query groups by Difference, so each row
            ' holds one distinct day count and the number of requests with it. For example, three
            ' requests each completed 2 days after excavation give one row with Difference 2 and
            ' NumRequests 3.
            Dim strSql As String = "select *,count(DATEDIFF(DateCompleted,ExcavationDate)) as NumRequests" & _
                                   " from (SELECT UtilityBillingCatID,FieldValue,tbCompletions_Assignments.AssignmentID," & _
                                   " RequestNumber ,  DateCompleted,ExcavationDate,  DATEDIFF(DateCompleted,DATE_ADD(ExcavationDate,INTERVAL 0 Day)) as Difference" & _
                                   " FROM(tbCompletions_Assignments)" & _
                                   " inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID" & _
                                   " inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID " & _
                                   " inner join tbCompletions_Billing on tbCompletions_Billing.AuxiliaryDetailID= tbCompletions_AuxiliaryDetails.AuxiliaryDetailID" & _
                                   " where (CHAR_LENGTH(RequestNumber) > 6 And DateCompleted Is Not null)" & _
                                   " and CallTypeID <> 1  and UtilityID=26" & _
                                   " and month(DateCompleted) = " & Month & _
                                   " and year(DateCompleted) = " & Year & _
                                    " and CompletingLocatorID is not null" & _
                                  " and ExcavatorID<>0 and ExcavatorID is not null" & _
                                    " and FieldValue>0 and UtilityBillingCatID not in (15,17,0,12)" & _
                                    " group by RequestNumber)as t" & _
                                    " group by Difference"
            Dim cmdCommand As New MySql.Data.MySqlClient.MySqlCommand(strSql, conStandardsReport)
            Dim daResults As New MySql.Data.MySqlClient.MySqlDataAdapter(cmdCommand)
            Dim dsData As New DataSet
            ' Fill puts the result in the first table, which is the table CalculateTotals reads.
            daResults.Fill(dsData)
            Return dsData

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetStandardTable: System was unable to complete the operation", "ERROR IN GetStandardTable" & ex.StackTrace)
            End If
            ' Errors are reported only in the reportError debug mode. Otherwise the failure is
            ' silent, and the caller gets Nothing.
            Return Nothing
        Finally
            conStandardsReport.Close()
        End Try

    End Function

    Private Function CalculateTotals(data As DataSet) As DataTable
        Try
            Dim totalZero As Integer = 0
            Dim totalOne As Integer = 0
            Dim totalTwo As Integer = 0
            Dim totalThree As Integer = 0
            Dim totalFour As Integer = 0
            Dim totalFive As Integer = 0
            Dim totalSix As Integer = 0
            Dim totalSeven As Integer = 0
            Dim totalAbove8 As Integer = 0
            Dim totalNumberOfEmergencies As Long
            For Each differenceRow As DataRow In data.Tables(0).Rows
                Dim diff As Integer = 0
                Dim numRequests As Long = 0
                numRequests = CLng(differenceRow.Item("NumRequests"))
                diff = CInt(differenceRow.Item("Difference"))
                ' Buckets are shifted by one day: Difference 0 goes to One and 6 goes to Seven.
                ' Negatives add into Zero and anything above 6 adds into EightPlus. Exact cases
                ' assign instead of add because each Difference appears in only one row. For
                ' example, rows (-2,4), (-1,1), (0,10), (9,3), (12,2) give Zero=5, One=10,
                ' EightPlus=5, with the rest left at 0.
                Select Case diff
                    Case Is < 0 'Add up the negative days into day 0.  If there are problems with completions, this is the only way to handle them.
                        totalZero = totalZero + numRequests
                    Case 0
                        totalOne = numRequests
                    Case 1
                        totalTwo = numRequests
                    Case 2
                        totalThree = numRequests
                    Case 3
                        totalFour = numRequests
                    Case 4
                        totalFive = numRequests
                    Case 5
                        totalSix = numRequests
                    Case 6
                        totalSeven = numRequests
                    Case Is > 6
                        totalAbove8 = totalAbove8 + numRequests
                End Select

            Next
            Dim newtotals As DataTable = New DataTable
            ' Every count column is Int32, and the Long totals are converted when stored. A
            ' conversion failure lands in the Catch below.
            newtotals.Columns.Add("Emergencies", System.Type.GetType("System.Int32"))
            newtotals.Columns.Add("Zero", System.Type.GetType("System.Int32"))
            newtotals.Columns.Add("One", System.Type.GetType("System.Int32"))
            newtotals.Columns.Add("Two", System.Type.GetType("System.Int32"))
            newtotals.Columns.Add("Three", System.Type.GetType("System.Int32"))
            newtotals.Columns.Add("Four", System.Type.GetType("System.Int32"))
            newtotals.Columns.Add("Five", System.Type.GetType("System.Int32"))
            newtotals.Columns.Add("Six", System.Type.GetType("System.Int32"))
            newtotals.Columns.Add("Seven", System.Type.GetType("System.Int32"))
            newtotals.Columns.Add("EightPlus", System.Type.GetType("System.Int32"))
            newtotals.Columns.Add("Month", System.Type.GetType("System.String"))
            ' Runs a second query that uses the Month value already incremented by
            ' GetStandardTable.
            totalNumberOfEmergencies = GetEmergencyCount()
            Dim row As DataRow = newtotals.NewRow
            row.Item("Emergencies") = totalNumberOfEmergencies
            row.Item("Zero") = totalZero
            row.Item("One") = totalOne
            row.Item("Two") = totalTwo
            row.Item("Three") = totalThree
            row.Item("Four") = totalFour
            row.Item("Five") = totalFive
            row.Item("Six") = totalSix
            row.Item("Seven") = totalSeven
            row.Item("EightPlus") = totalAbove8
            row.Item("Month") = StrMonth & "-" & Year.ToString()
            newtotals.Rows.Add(row)
            Return newtotals

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "CalculateTotals: System was unable to complete the operation", "ERROR IN CalculateTotals" & ex.StackTrace)
            End If
            ' Returning Nothing makes the Load handler skip showing the report.
            Return Nothing
        Finally

        End Try
    End Function

    Private Function GetEmergencyCount() As Long
        Dim con As New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString(ConnectionType.Server))
        Dim standardCount As Long
        Try
            con.Open()
            endDate = DateAdd(DateInterval.Day, 1, endDate)

            ' Counts emergency calls (CallTypeID = 1) for the same utility and month. It does not
            ' join billing or apply the locator, excavator and FieldValue filters, so this count
            ' is independent of the day buckets.
            Dim strSql As String = "SELECT count(RequestNumber)" & _
                                  " FROM(tbCompletions_Assignments)" & _
                                  " inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID" & _
                                  " inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID" & _
                                  " where(CHAR_LENGTH(RequestNumber) > 6 And DateCompleted Is Not null)" & _
                                  " and CallTypeID = 1 and UtilityID = 26" & _
                                  " and month(DateCompleted) = " & Month & _
                                  " and year(DateCompleted) = " & Year

            Dim cmdCount As New MySql.Data.MySqlClient.MySqlCommand(strSql, con)
            standardCount = 0
            ' ExecuteScalar returns the single count value, which is converted to Long.
            standardCount = cmdCount.ExecuteScalar()
            Return standardCount

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetStandardTable: System was unable to complete the operation", "ERROR IN GetStandardTable" & ex.StackTrace)
            End If
            ' A failed query yields 0, so the report still shows, with zero emergencies, rather
            ' than aborting.
            Return 0
        Finally
            con.Close()
        End Try

    End Function

End Class
