' Builds a per-utility table of units, damages and a compliance rate for a chosen date range, then
' shows it as a Crystal report. Start fixes the dates, rebuilds the grid and runs the first
' background worker. That worker totals billed field values for six fixed utility IDs and records
' each assignment's value in GasTickets, then starts the second worker. The second worker credits
' every other utility with the GasTickets values of the assignments it shares. Both workers post
' totals through UpdateUtility, which runs on the form's thread; damages typed into the grid drive
' the compliance column, and Generate Report copies the grid rows into the report.
Imports VelviDex
Imports CrystalDecisions.CrystalReports.Engine
Public Class frmDamageComplianceReport
    ''' <summary>
    ''' Maps an assignment ID, as text key, to the summed field value the first worker found for it;
    ''' the second worker reads it to credit other utilities.
    ''' </summary>
    Dim GasTickets As Collection = New Collection
    ''' <summary>
    ''' Maps a utility's numeric value, as text key, to its row index in the grid. It is never
    ''' cleared, so it relies on the utility order staying the same between runs.
    ''' </summary>
    Dim UtilityRow As Collection = New Collection
    ''' <summary>
    ''' Running sum of every total posted through UpdateUtility during one run; the first worker
    ''' resets it.
    ''' </summary>
    Dim TotalUnits As Integer = 0
    ''' <summary>
    ''' True while PopulateGrid fills the grid, so the CellValueChanged handler ignores those
    ''' writes.
    ''' </summary>
    Dim isPopulating As Boolean = False
    ''' <summary>
    ''' Copied from the calendars when Start is pressed, so the workers read fixed dates rather than
    ''' the controls.
    ''' </summary>
    Dim StartDate As Date
    Dim EndDate As Date
    ''' <summary>
    ''' Distinct utility values in name order; this order decides the grid rows.
    ''' </summary>
    Dim Utilities As modGV.Utilities()
    Private Sub frmDamageComplianceReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Set Calendar Date to Current Date
        calStartDate.SelectedDate = Now
        calEndDate.SelectedDate = Now
        ' The enum values double as the UtilityID values used in the queries, because
        ' CalculateUnits receives them as integers. A value with several names is one utility.
        Utilities = CType(System.Enum.GetValues(GetType(modGV.Utilities)), modGV.Utilities()).Distinct().ToArray()
        ' Sorting by name puts the grid rows in alphabetical order, and every run uses this same
        ' order.
        Utilities = InsertionSort(Utilities)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with one zeroed row per utility (columns: blank, name, units, damages,
    ''' compliance) and a bold Total row last.
    ''' </summary>
    Private Sub PopulateGrid()
        isPopulating = True
        Dim rowPos As Integer = 0
        dgvReportDetails.Rows.Clear()
        For Each utilityItem As modGV.Utilities In Utilities
            dgvReportDetails.Rows.Add(New String() {"", utilityItem.ToString, 0, 0, 0})
            ' The key is the enum's numeric value as text, matching the UtilityID.ToString lookup
            ' in UpdateUtility. Because the utility order never changes, positions stored on the
            ' first run stay valid later.
            If Not UtilityRow.Contains(utilityItem) Then UtilityRow.Add(rowPos, utilityItem)
            rowPos = rowPos + 1
        Next
        dgvReportDetails.Rows.Add(New String() {"", "Total:", 0, 0, 0})
        dgvReportDetails.Rows(dgvReportDetails.Rows.Count - 1).DefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Bold)
        isPopulating = False
    End Sub

    ''' <summary>
    ''' Resets the per-run state, then runs the six fixed queries in turn, posting each utility's
    ''' total as soon as its query is read.
    ''' </summary>
    Private Sub threadCalculateGas_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles threadCalculateGas.DoWork
        GasTickets.Clear()
        TotalUnits = 0
        ' Covers whole days, from the start date at midnight to the end date at 23:59:59
        ' inclusive. Month and day are written without leading zeros.
        Dim whereCreteria As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & "  00:00:00' and DateCompleted <= '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & "  23:59:59'"
        Dim SQL As String
        Dim AssignmentID As Long
        ' If any query fails, the remaining queries and the second worker are skipped, and the
        ' error is reported as CalculateUnits reports its own.
        Try

            ' Returns one row per assignment: the sum of its nonzero billing field values in
            ' category 1 for this utility ID, completed in the range.
            SQL = "Select RequestNumber,tbCompletions_Assignments.AssignmentID, Sum(FieldValue) as FieldValue from " & _
                                " tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & _
                                "inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID " & _
                                "inner join tbCompletions_Billing on tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID " & _
                                "where " & whereCreteria & " and UtilityBillingCatID=1 and UtilityID=11 and DateCompleted is not null and FieldValue<>0 group by AssignmentID"

            Dim Obdetia As DataTable = cnn.SelectTable(SQL, True, False)
            Dim ObdetiaTotal As Integer = 0
            For Each row As DataRow In Obdetia.Rows
                AssignmentID = row.Item("AssignmentID")
                ' No Contains check is needed here, because GasTickets was just cleared and the
                ' grouping gives each assignment once.
                GasTickets.Add(row.Item("FieldValue"), AssignmentID)
                ObdetiaTotal = ObdetiaTotal + row.Item("FieldValue")
            Next
            UpdateUtility(11, ObdetiaTotal)
            SQL = "Select RequestNumber,tbCompletions_Assignments.AssignmentID, Sum(FieldValue) as FieldValue from " & _
                                " tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & _
                                "inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID " & _
                                "inner join tbCompletions_Billing on tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID " & _
                                "where " & whereCreteria & " and UtilityBillingCatID=1 and UtilityID=1 and DateCompleted is not null and FieldValue<>0 group by AssignmentID"

            Dim BellGas As DataTable = cnn.SelectTable(SQL, True, False)
            Dim BellTotal As Integer = 0
            For Each row As DataRow In BellGas.Rows
                AssignmentID = row.Item("AssignmentID")
                ' An assignment already recorded by an earlier query keeps that earlier value, yet
                ' it still counts in this utility's own total. For example, with 3 stored earlier
                ' and 5 here, GasTickets keeps 3 and BellTotal gains 5.
                If Not GasTickets.Contains(AssignmentID.ToString) Then GasTickets.Add(row.Item("FieldValue"), AssignmentID)
                BellTotal = BellTotal + row.Item("FieldValue")
            Next
            UpdateUtility(1, BellTotal)

            SQL = "Select RequestNumber,tbCompletions_Assignments.AssignmentID, Sum(FieldValue) as FieldValue from " & _
            " tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & _
            "inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID " & _
            "inner join tbCompletions_Billing on tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID " & _
            "where " & whereCreteria & " and UtilityBillingCatID=1 and UtilityID=97 and DateCompleted is not null and FieldValue<>0 group by AssignmentID"

            Dim Bell As DataTable = cnn.SelectTable(SQL, True, False)
            Dim BellTelephoneTotal As Integer = 0
            For Each row As DataRow In Bell.Rows
                AssignmentID = row.Item("AssignmentID")
                If Not GasTickets.Contains(AssignmentID.ToString) Then GasTickets.Add(row.Item("FieldValue"), AssignmentID)
                BellTelephoneTotal = BellTelephoneTotal + row.Item("FieldValue")
            Next
            UpdateUtility(97, BellTelephoneTotal)
            SQL = "Select RequestNumber,tbCompletions_Assignments.AssignmentID, Sum(FieldValue) as FieldValue from " & _
                                " tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & _
                                "inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID " & _
                                "inner join tbCompletions_Billing on tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID " & _
                                "where " & whereCreteria & " and UtilityBillingCatID=1 and UtilityID=96 and DateCompleted is not null and FieldValue<>0 group by AssignmentID"

            Dim AlreTia As DataTable = cnn.SelectTable(SQL, True, False)
            Dim AlreTiaTotal As Integer = 0
            For Each row As DataRow In AlreTia.Rows
                AssignmentID = row.Item("AssignmentID")
                If Not GasTickets.Contains(AssignmentID.ToString) Then GasTickets.Add(row.Item("FieldValue"), AssignmentID)
                AlreTiaTotal = AlreTiaTotal + row.Item("FieldValue")
            Next
            UpdateUtility(96, AlreTiaTotal)
            SQL = "Select RequestNumber,tbCompletions_Assignments.AssignmentID, Sum(FieldValue) as FieldValue from " & _
                                " tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & _
                                "inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID " & _
                                "inner join tbCompletions_Billing on tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID " & _
                                "where " & whereCreteria & " and UtilityBillingCatID=1 and UtilityID=23 and DateCompleted is not null and FieldValue<>0 group by AssignmentID"

            Dim Calvilix1 As DataTable = cnn.SelectTable(SQL, True, False)
            Dim CalvilixTotal As Integer = 0
            For Each row As DataRow In Calvilix1.Rows
                AssignmentID = row.Item("AssignmentID")
                If Not GasTickets.Contains(AssignmentID.ToString) Then GasTickets.Add(row.Item("FieldValue"), AssignmentID)
                CalvilixTotal = CalvilixTotal + row.Item("FieldValue")
            Next
            UpdateUtility(23, CalvilixTotal)
            SQL = "Select RequestNumber,tbCompletions_Assignments.AssignmentID, Sum(FieldValue) as FieldValue from " & _
                                " tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & _
                                "inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID " & _
                                "inner join tbCompletions_Billing on tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID " & _
                                "where " & whereCreteria & " and UtilityBillingCatID=1 and UtilityID=4 and DateCompleted is not null and FieldValue<>0 group by AssignmentID"

            Dim SolroVia As DataTable = cnn.SelectTable(SQL, True, False)
            Dim UnionTotal As Integer = 0
            For Each row As DataRow In SolroVia.Rows
                AssignmentID = row.Item("AssignmentID")
                If Not GasTickets.Contains(AssignmentID.ToString) Then GasTickets.Add(row.Item("FieldValue"), AssignmentID)
                UnionTotal = UnionTotal + row.Item("FieldValue")
            Next
            UpdateUtility(4, UnionTotal)
            ' Starting the second worker only here means it reads a complete GasTickets; after a
            ' failed query it never starts.
            threadGetLACUnits.RunWorkerAsync()
        Catch ex As Exception
            ' The error is reported only in the reportError debug mode; otherwise the grid just
            ' keeps whatever totals were already posted.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmDamageCompliance.threadCalculateGas_DoWork: System was unable to complete the operation", "ERROR IN frmDamageCompliance.threadCalculateGas_DoWork")
        End Try
    End Sub

    ''' <summary>
    ''' Writes one utility's total into column 2, highlights it and adds it to the Total row.
    ''' </summary>
    Private Sub UpdateUtility(ByVal UtilityID As Integer, ByVal number As Integer)
        ' The workers call this; the grid is changed on the form's own thread.
        If Me.InvokeRequired Then
            ' Invoke waits for the form thread, so TotalUnits is changed only there and the posted
            ' totals are applied in order.
            Me.Invoke(New Action(Of Integer, Integer)(AddressOf UpdateUtility), UtilityID, number)
            Return
        End If
        ' An ID with no grid row throws here, and the error ends in the calling worker's Catch.
        Dim GridPosition As Integer = UtilityRow.Item(UtilityID.ToString)
        ' This write raises CellValueChanged, which recomputes this row's compliance if damages
        ' were already entered.
        dgvReportDetails.Rows(GridPosition).Cells(2).Value = number
        dgvReportDetails.Rows(GridPosition).Cells(2).Style.BackColor = Color.LightBlue
        TotalUnits = TotalUnits + number
        dgvReportDetails.Rows(dgvReportDetails.Rows.Count - 1).Cells(2).Value = TotalUnits
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Recomputes compliance when units or damages change in a utility row. The Total row is
    ''' excluded, so the writes to it below don't set off another recalculation.
    ''' </summary>
    Private Sub dgvReportDetails_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvReportDetails.CellValueChanged
        ' Both values must be above zero; otherwise nothing is recomputed, and the row's
        ' compliance and the totals keep their previous values.
        If Not isPopulating And (e.ColumnIndex = 3 Or e.ColumnIndex = 2) And e.RowIndex >= 0 And e.RowIndex < dgvReportDetails.Rows.Count - 1 AndAlso (dgvReportDetails.Rows(e.RowIndex).Cells(2).Value > 0 And dgvReportDetails.Rows(e.RowIndex).Cells(3).Value > 0) Then
            ' Gives damages per 1000 units to two decimals: 3 damages on 2500 units give
            ' 3/2500*1000 = 1.2.
            dgvReportDetails.Rows(e.RowIndex).Cells(4).Value = Math.Round((dgvReportDetails.Rows(e.RowIndex).Cells(3).Value / dgvReportDetails.Rows(e.RowIndex).Cells(2).Value) * 1000, 2)
            Dim TotalDamages As Integer = 0
            ' Sums damages over all utility rows, leaving out the Total row.
            For j As Integer = 0 To dgvReportDetails.Rows.Count - 2
                TotalDamages = TotalDamages + CInt(dgvReportDetails.Rows(j).Cells(3).Value)
            Next
            dgvReportDetails.Rows(dgvReportDetails.Rows.Count - 1).Cells(3).Value = TotalDamages
            ' The overall rate uses the Total row's units, which is TotalUnits from UpdateUtility,
            ' not a sum of edited unit cells.
            dgvReportDetails.Rows(dgvReportDetails.Rows.Count - 1).Cells(4).Value = Math.Round((dgvReportDetails.Rows(dgvReportDetails.Rows.Count - 1).Cells(3).Value / dgvReportDetails.Rows(dgvReportDetails.Rows.Count - 1).Cells(2).Value) * 1000, 2)
        End If

    End Sub

    ''' <summary>
    ''' Runs only after the first worker has filled GasTickets.
    ''' </summary>
    Private Sub threadGetLACUnits_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles threadGetLACUnits.DoWork
        ' Utilities is already in name order, so this sort leaves it unchanged.
        Utilities = InsertionSort(Utilities)
        For Each utilityItem As modGV.Utilities In Utilities
            ' The six utilities the first worker counted are not counted here. Their rows keep
            ' what the first worker wrote.
            If utilityItem <> 11 And utilityItem <> 1 And utilityItem <> 97 And utilityItem <> 96 And utilityItem <> 23 And utilityItem <> 4 Then
                ' CalculateUnits catches its own errors, so one failing utility doesn't stop the
                ' rest.
                CalculateUnits(utilityItem)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sorts the array in place by enum name, ascending, and returns the same array. The comparison
    ''' is strict, so equal names keep their order. For example, names C, A, B: A moves ahead of C,
    ''' then B moves ahead of C, giving A, B, C.
    ''' </summary>
    Private Function InsertionSort(ByVal utilityList As modGV.Utilities()) As modGV.Utilities()
        Dim i As Integer = 0
        Dim j As Integer = 0

        For i = 1 To utilityList.Length - 1
            Dim key As modGV.Utilities = utilityList(i)
            j = i
            While (j > 0 AndAlso utilityList(j - 1).ToString > key.ToString)
                utilityList(j) = utilityList(j - 1)
                j -= 1
            End While
            utilityList(j) = key
        Next
        Return utilityList
    End Function
    ''' <summary>
    ''' Credits a utility with units from assignments it shares with the six fixed utilities. Its
    ''' own query finds the assignment IDs completed in the range, and each one found in GasTickets
    ''' adds that stored value. For example, with assignments 10 and 12 found and GasTickets holding
    ''' only 10 with 5, the utility gets 5.
    ''' </summary>
    Private Function CalculateUnits(ByVal UtilityID As Integer) As Integer
        Try
            Dim AssignmentID As Long
            Dim whereCreteria As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & "  00:00:00' and DateCompleted <= '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & "  23:59:59'"
            ' Unlike the first worker's queries, this one has no billing-category or nonzero
            ' filter; it only needs distinct assignment IDs.
            Dim SQL As String = "Select tbCompletions_Assignments.AssignmentID from " & _
                                " tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & _
                                "inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID " & _
                                "inner join tbCompletions_Billing on tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID " & _
                                "where " & whereCreteria & " and UtilityID=" & UtilityID & " and DateCompleted is not null group by AssignmentID"

            Dim Obdetia As DataTable = cnn.SelectTable(SQL, True, False)
            Dim ObdetiaTotal As Integer = 0
            For Each row As DataRow In Obdetia.Rows
                AssignmentID = row.Item("AssignmentID")
                If GasTickets.Contains(AssignmentID.ToString) Then
                    ObdetiaTotal = ObdetiaTotal + (GasTickets.Item(AssignmentID.ToString))
                End If
            Next
            ' The total is posted to the grid rather than returned.
            UpdateUtility(UtilityID, ObdetiaTotal)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmDamageCompliance.CalculateUnits: System was unable to complete the operation", "ERROR IN frmDamageCompliance.CalculateUnits")
        End Try
    End Function

    ''' <summary>
    ''' Copies every grid row except Total into table 0 of a dataset shaped by DamagesReport.xsd. It
    ''' then loads DamagesReport.rpt with that table and shows it in the viewer. Both files are read
    ''' from the Reports folder under the application's startup path.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            Dim Ds As DataSet = New DataSet
            Dim CrystalRep As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Ds.ReadXmlSchema(Application.StartupPath & "\Reports\XSD\" & "DamagesReport.xsd")

            ProgressBar1.Value = 0
            ' The increments 5, 2, 2 and 1 add up to this maximum of 10.
            ProgressBar1.Maximum = 10

            For i As Integer = 0 To dgvReportDetails.Rows.Count - 2
                Dim TempRow As DataRow = Ds.Tables(0).NewRow
                TempRow("UtilityName") = dgvReportDetails.Rows(i).Cells(1).Value
                TempRow("LACUnits") = dgvReportDetails.Rows(i).Cells(2).Value
                TempRow("Damages") = dgvReportDetails.Rows(i).Cells(3).Value
                TempRow("Compliance") = dgvReportDetails.Rows(i).Cells(4).Value
                Ds.Tables(0).Rows.Add(TempRow)
            Next
            ProgressBar1.Increment(5)
            CrystalRep = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
            CrystalRep.Load(Application.StartupPath & "\Reports\DamagesReport.rpt")
            ProgressBar1.Increment(2)
            CrystalRep.SetDataSource(Ds.Tables(0))
            ProgressBar1.Increment(2)
            CrystalReportViewer1.ReportSource = CrystalRep

            ProgressBar1.Increment(1)
            ' Leaves the first tab, so the next tab becomes current.
            TabControl1.DeselectTab(0)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmDamageCompliance.btnGenerateReport_Click: System was unable to complete the operation", "ERROR IN frmDamageCompliance.btnGenerateReport_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a run: fixes the dates, resets the grid and launches the first worker, which chains
    ''' the second.
    ''' </summary>
    Private Sub btnStartReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartReport.Click
        ' A press while a run is still under way is ignored; Start works again once both workers are done.
        If threadCalculateGas.IsBusy OrElse threadGetLACUnits.IsBusy Then Return
        ProgressBar1.Value = 0
        StartDate = calStartDate.SelectedDate
        EndDate = calEndDate.SelectedDate
        ' Resets every row to zero, so damages typed in before Start have to be entered again.
        PopulateGrid()

        threadCalculateGas.RunWorkerAsync()
    End Sub
End Class
