' Builds the summary table for one utility's invoice. A first query finds uninvoiced completions
' for that utility finished before the end date. A second query fetches every utility's rows for
' those same completions, ordered by completion date and request number. A loop then walks the
' ordered rows in runs that share locator, completion time and request number, tallying the
' invoiced utility's quantities by billing category and flagging which of a fixed set of utility
' IDs appear. Each finished run becomes one summary row, priced by GetBillingRate at a tier set by
' the number of flagged utilities, capped at six.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text
Partial Public Class frmEVBENORInvoicing 'REALLY DISGUSTING CODE I WILL MANY TIMES OVER REGRET WRITING!!
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns rows for utilityID covering completions before enddate. whereClause is pasted
    ''' straight after the date test, so it must be empty or begin with a connector such as " and ".
    ''' When no ticket matches, the empty first-query table is returned instead of the summary
    ''' table. When a needed rate comes back as -1, Nothing is returned. Otherwise the result is
    ''' SumTable, with one row per billable run.
    ''' </summary>
    Private Function CreateBHSummary(ByVal enddate As Date, ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable
        Dim SummaryReportSet As New DataSet

        ' Every column written below must exist in this schema, or the Item assignments fail.
        ' Tables(0) is taken as the summary table, and Clear drops any rows the file carried.
        SummaryReportSet.ReadXml(Application.StartupPath & "\Reports\XSD\SummaryReport.xsd")
        Dim SumTable As DataTable = SummaryReportSet.Tables(0)
        SumTable.Clear()

        Dim strSQL As String = String.Empty
        Dim startDate As Date = calStartDate.SelectedDate

        ' The test is strictly less than midnight at the start of enddate, so the whole end day is
        ' excluded. For an end date of the 5th, a ticket finished on the 4th at 23:59 is kept and
        ' one finished on the 5th at 08:00 is not.
        Dim bhDate As String = " DateCompleted < '" & enddate.Year & "-" & enddate.Month & "-" & enddate.Day & "  00:00:00'"

        'Main sql string is comprised into two additive parts.  One to grab the evbenor tickets based on where clause of calling function and time period
        Dim i As Integer

        ' First pass: distinct rows for completions that are not yet invoiced and that carry a
        ' detail row for utilityID. Only their PrimaryID values are used afterwards. Because the
        ' polygon join is an inner join, assignments without a polygon row never appear.
        strSQL = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " &
                 " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " &
                 " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " &
                 " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " &
                 " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " &
                 " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " &
                 " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " &
                 " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " &
                 " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " &
                 " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" &
                 " FROM " &
                 " (tbLogin_Users INNER JOIN ((((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " &
                 " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " &
                 " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " &
                 " tbCompletions_AuxiliaryDetails.PrimaryID) " &
                 " INNER JOIN tbCompletions_AssignmentPolygons ON tbCompletions_AssignmentPolygons.AssignmentID = tbCompletions_Assignments.AssignmentID) " &
                 " INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " &
                 " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " &
                 " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " &
                 " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " &
                 " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " &
                 " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
        " WHERE DateCompleted is not null and isInvoiced=0 and" & bhDate & whereClause & " and tbCompletions_AuxiliaryDetails.UtilityID = " & utilityID

        ' The second query below runs on a different connection object, cnn, using the IDs
        ' gathered from this result.
        Dim dtTickets As DataTable = cnnServerConnection.SelectTable(strSQL, True, False)

        ' Returning here also keeps the trimming step from running on an empty list, where it
        ' would remove the opening parenthesis and leave just ")".
        If dtTickets.Rows.Count = 0 Then
            Return dtTickets
        End If
        ' Builds an IN list from each ticket row's PrimaryID, keeping repeats. Rows with PrimaryID
        ' 10, 10, 12 give "(10,10,12)", which IN treats the same as "(10,12)".
        Dim stBuilder As New StringBuilder
        stBuilder.Append("(")
        Dim dr As DataRow
        For Each dr In dtTickets.Rows
            stBuilder.Append(dr("PrimaryID") & ",")
        Next
        stBuilder.Remove(stBuilder.Length - 1, 1) 'remove trailing comma
        stBuilder.Append(")")


        ' Second pass: same columns and joins, but without the isInvoiced and utility filters. It
        ' therefore returns every utility's billing rows on the selected completions, and the loop
        ' needs those other utilities' rows to count how many utilities a completion covered.
        strSQL = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " &
                 " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " &
                 " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " &
                 " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " &
                 " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " &
                 " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " &
                 " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " &
                 " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " &
                 " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " &
                 " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" &
                 " FROM " &
                 " (tbLogin_Users INNER JOIN ((((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " &
                 " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " &
                 " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " &
                 " tbCompletions_AuxiliaryDetails.PrimaryID) " &
                 " INNER JOIN tbCompletions_AssignmentPolygons ON tbCompletions_AssignmentPolygons.AssignmentID = tbCompletions_Assignments.AssignmentID) " &
                 " INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " &
                 " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " &
                 " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " &
                 " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " &
                 " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " &
                 " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
        " WHERE DateCompleted is not null and" & bhDate & whereClause & " and tbCompletions_Primary.PrimaryID in " & stBuilder.ToString

        'get all evbenor tickets that have not yet been invoiced and completed before the invoice period
        Dim dtblData As DataTable = cnn.SelectTableOrdered(strSQL, "DateCompleted,RequestNumber")
        Dim row As DataRow
        ' cdCurrent stays Nothing until the first run starts, and the outer loop uses that to skip
        ' finalizing on its first pass.
        Dim cdCurrent As DataRow = Nothing   'current record for storing locate counts
        ' These three hold the key of the run being read. Each run sets them from its first row
        ' before the inner loop compares against them, so the starting values are never actually
        ' compared.
        Dim nNumber As String = "-1"     'prevous request number
        Dim nWorker As Integer = -1    'pevious worker, random number, large enough so it cant be a normal worker num
        Dim tComplete As Date           'previous date completed
        ' These tallies cover the invoiced utility within one run and are reset at each new run.
        ' numUtilAdded takes categories not handled elsewhere; otherNum takes FC, OC, FieldClear
        ' and V; curbNum takes CB; reassignNum takes Reassign; unmarkedClear takes UnmarkedClear.
        ' otherCount counts other utilities' nonzero category 3 or 4 rows.
        Dim numUtilAdded As Integer = 0         'number of utilities added for circle of time
        ' Indexed directly by UtilityID, with _EVBENORTotalUtilities + 1 slots.
        Dim utilitiesAdded(_EVBENORTotalUtilities) As Integer       'utilities that were added and create security issues when more are added than removed
        Dim descNum As Integer = 0
        Dim otherNum As Integer = 0
        Dim curbNum As Integer = 0
        Dim reassignNum As Integer = 0
        Dim unmarkedClear As Integer = 0
        Dim otherCount As Integer = 0
        Dim utilCount As Integer = 0
        ' Set to False by a NotApplicable or PreviouslyCharged row with value 1 for the invoiced
        ' utility; the run then yields no summary row whatever its tallies.
        Dim billable As Boolean = True
        Dim i2 As Integer = 0
        For i2 = 0 To utilitiesAdded.Length - 1
            utilitiesAdded(i2) = 0
        Next
        '**********READ ME BEFORE EDITING THIS CODE******************
        'diagram of code flow
        'if first request of batch-> add data, else
        'if currency is good
        'else if record that was added is good then remove record from datatable
        'else if record added isn't good and nworker<>rows.item(j).item("completingLocatorID") or ndate<>rows.item(j).item("datecompleted") or nnumber<>rows.item(j).item("requestnumber") 'new work command
        'add data from original time and do the above
        If dtblData.Rows.Count > 0 Then
            ' row always points at the next unconsumed row. The inner loop advances it, and the
            ' outer loop reads it to start each run.
            row = dtblData.Rows(0)
        End If
        ' Each outer pass first finalizes the run just read, then starts a new run from row. The
        ' last run is finalized after this loop because no further pass comes.
        While i < dtblData.Rows.Count 'loop all incomplete work commands
            If Not (cdCurrent Is Nothing) Then  'checks for first record in datatable, if not then store data in datatable

                '**********************if current record has more than 6 utilities, reduce it to 6 utilities******************
                'get current number of locates processed
                Dim utilityCount As Integer = 0
                ' Sums the 0/1 flags for IDs 42, 46, 50, 54 and 56 to 59, so the total is at most
                ' 8. For example, flags at 42, 56 and 57 give 3, which selects the three-utility
                ' tier.
                For i2 = 56 To 59
                    utilityCount += utilitiesAdded(i2) 'increment number of locates that should be in circle of time
                Next
                utilityCount += utilitiesAdded(42)
                utilityCount += utilitiesAdded(46)
                utilityCount += utilitiesAdded(50)
                utilityCount += utilitiesAdded(54)
                ' The cap folds seven and eight into the six-utility tier, so Case 6 To 9 below
                ' only ever receives 6.
                If (utilityCount > 6) Then
                    utilityCount = 6
                End If
                'add current data to datatable    
                If (((numUtilAdded <> 0) = True Or otherNum <> 0 Or curbNum <> 0 Or reassignNum <> 0 Or unmarkedClear <> 0) And billable = True) Then
                    ' Every quantity and bill column is zeroed first, so the tiers not chosen
                    ' below read 0 rather than DBNull.
                    cdCurrent.Item("OneUtility") = 0
                    cdCurrent.Item("TwoUtility") = 0
                    cdCurrent.Item("ThreeUtility") = 0
                    cdCurrent.Item("FourUtility") = 0
                    cdCurrent.Item("FiveUtility") = 0
                    cdCurrent.Item("SixUtility") = 0
                    cdCurrent.Item("OneBill") = 0
                    cdCurrent.Item("TwoBill") = 0
                    cdCurrent.Item("ThreeBill") = 0
                    cdCurrent.Item("FourBill") = 0
                    cdCurrent.Item("FiveBill") = 0
                    cdCurrent.Item("SixBill") = 0
                    cdCurrent.Item("ClearNum") = 0
                    cdCurrent.Item("ClearBill") = 0
                    cdCurrent.Item("CurbNum") = 0
                    cdCurrent.Item("CurbBill") = 0
                    cdCurrent.Item("ReassignNum") = 0
                    cdCurrent.Item("ReassignBill") = 0
                    cdCurrent.Item("UnmarkedNum") = 0
                    cdCurrent.Item("UnmarkedBill") = 0
                    ' All five rates are looked up for the same tier and Type. A -1 from the unit
                    ' or other rate stops the whole summary; a -1 from the curb, reassign or
                    ' unmarked-clear rate does not.
                    Dim rateUnit As Double = GetBillingRate(utilityID, utilityCount, cdCurrent.Item("Type"), RateType.Units, False)
                    Dim rateDesc As Double = GetBillingRate(utilityID, utilityCount, cdCurrent.Item("Type"), RateType.Other, False)
                    Dim rateCurb As Double = GetBillingRate(utilityID, utilityCount, cdCurrent.Item("Type"), RateType.Curb, False)
                    Dim rateReassign As Double = GetBillingRate(utilityID, utilityCount, cdCurrent.Item("Type"), RateType.Reassign, False)
                    Dim rateUnmarkedClear As Double = GetBillingRate(utilityID, utilityCount, cdCurrent.Item("Type"), RateType.UnmarkedClear, False)
                    'check billing errors
                    If rateUnit = -1 Or rateDesc = -1 Then
                        MsgBox("Error in computing rate. Unable to complete request")
                        ' Returning Nothing discards SumTable together with rows already added, so
                        ' callers must handle Nothing.
                        Return Nothing
                    End If
                    ' Clear quantities are priced only in the one-utility tier and are divided
                    ' among other utilities' clears. With otherNum 4 and otherCount 1, ClearNum is
                    ' 2 and ClearBill is 2 × rateDesc; with otherCount 0, the full 4 counts. "/"
                    ' yields a Double, so an uneven split keeps its fraction.
                    If (utilityCount = 1) Then
                        cdCurrent.Item("ClearNum") = otherNum / (otherCount + 1)
                        cdCurrent.Item("ClearBill") = (otherNum / (otherCount + 1)) * rateDesc
                    Else
                        cdCurrent.Item("ClearNum") = 0
                        cdCurrent.Item("ClearBill") = 0
                    End If
                    cdCurrent.Item("CurbNum") = curbNum
                    cdCurrent.Item("CurbBill") = curbNum * rateCurb
                    cdCurrent.Item("ReassignNum") = reassignNum
                    cdCurrent.Item("ReassignBill") = reassignNum * rateReassign
                    cdCurrent.Item("UnmarkedNum") = unmarkedClear
                    cdCurrent.Item("UnmarkedBill") = unmarkedClear * rateUnmarkedClear
                    ' numUtilAdded goes into exactly one tier column. A count of 0 arises when
                    ' none of the fixed IDs is flagged; it lands in Case Else, the message is
                    ' shown, and the row is still added with every tier column at zero.
                    Select Case (utilityCount) 'set the values according to number of utilities covered
                        Case 1
                            cdCurrent.Item("OneUtility") = numUtilAdded
                            cdCurrent.Item("OneBill") = numUtilAdded * rateUnit
                        Case 2
                            cdCurrent.Item("TwoUtility") = numUtilAdded
                            cdCurrent.Item("TwoBill") = numUtilAdded * rateUnit
                        Case 3
                            cdCurrent.Item("ThreeUtility") = numUtilAdded
                            cdCurrent.Item("ThreeBill") = numUtilAdded * rateUnit
                        Case 4
                            cdCurrent.Item("FourUtility") = numUtilAdded
                            cdCurrent.Item("FourBill") = numUtilAdded * rateUnit
                        Case 5
                            cdCurrent.Item("FiveUtility") = numUtilAdded
                            cdCurrent.Item("FiveBill") = numUtilAdded * rateUnit
                        Case 6 To 9
                            cdCurrent.Item("SixUtility") = numUtilAdded
                            cdCurrent.Item("SixBill") = numUtilAdded * rateUnit
                        Case Else
                            MsgBox("Error, invalid number of utilities:" & utilityCount & " units:" & numUtilAdded & " other:" & otherNum & " bill:" & billable)
                    End Select
                    ' Adds the row built for the previous run. cdCurrent is replaced on the next
                    ' line, so the added row is not touched again.
                    SumTable.Rows.Add(cdCurrent)    'add summary information on non-matching utility to datatable
                End If
            End If
            ' Start of a new run: a fresh row, reset tallies and flags, and header fields taken
            ' from the run's first row.
            cdCurrent = SumTable.NewRow()   'create new cdcurrent data

            'reset variables
            numUtilAdded = 0
            otherNum = 0
            otherCount = 0
            curbNum = 0
            reassignNum = 0
            unmarkedClear = 0
            billable = True
            For i2 = 0 To utilitiesAdded.Length - 1
                utilitiesAdded(i2) = 0
            Next
            'go ahead and add data if this is the first data in datatable
            cdCurrent.Item("Address") = row.Item("LocateAddress")
            cdCurrent.Item("CompletionDate") = row.Item("DateCompleted")
            cdCurrent.Item("Name") = row.Item("FirstName") & " " & row.Item("LastName")
            cdCurrent.Item("RequestNumber") = row.Item("RequestNumber")
            cdCurrent.Item("Dash") = row.Item("PrimaryID")

            'add values to temp storage variables
            nWorker = row.Item("CompletingLocatorID")       'worker
            tComplete = row.Item("DateCompleted")           'date
            nNumber = row.Item("RequestNumber")             'request number
            Dim transmitDate As Date = row.Item("TransmitDate")     'transmit Date
            Dim dateCompleted As Date = row.Item("DateCompleted")   'date completed
            Dim callType As modGV.CallType = CType(row.Item("CallTypeID"), modGV.CallType)   'calltype
            cdCurrent.Item("Type") = "ERROR"   'Add Emergency/Normal Display to Datatable, NOTE That this is always done!
            ' Emergency and SewerLateral calls are typed the same way: IsAfterHours on the
            ' transmit time picks AFTER HOURS EMERGENCY or EMERGENCY. Every other call type
            ' becomes NORMAL, so the placeholder above is always overwritten. This text is the
            ' Type argument later passed to GetBillingRate.
            If (callType = modGV.CallType.Emergency) Then
                'calculate if locate is after hours
                Dim afterHours As Boolean = IsAfterHours(transmitDate)
                If afterHours Then
                    cdCurrent.Item("Type") = "AFTER HOURS EMERGENCY"
                Else
                    cdCurrent.Item("Type") = "EMERGENCY"
                End If
            ElseIf callType = modGV.CallType.SewerLateral Then
                Dim afterHours As Boolean = IsAfterHours(transmitDate)
                If afterHours Then
                    cdCurrent.Item("Type") = "AFTER HOURS EMERGENCY"
                Else
                    cdCurrent.Item("Type") = "EMERGENCY"
                End If
            Else
                cdCurrent.Item("Type") = "NORMAL"
            End If
            'start loop that simulate looping through locates in abit, read ME
            While i < dtblData.Rows.Count AndAlso row.Item("CompletingLocatorID") = nWorker AndAlso row.Item("DateCompleted") = tComplete AndAlso row.Item("RequestNumber") = nNumber
                'check if billing info doesn't increase, if doesn't increase billing info value and fieldvalue
                Dim notCountsForBilling As Integer
                ' Rows join the run only while they are adjacent and equal on locator, completion
                ' time and request number. The query orders by completion time and request number
                ' only, so rows that differ just by locator split into separate runs wherever the
                ' locator changes between neighbours. notCountsForBilling is 0 only when
                ' DoesCountToIncreaseBillingRate accepts the category and FieldValue is present.
                If DoesCountToIncreaseBillingRate(CInt(row.Item("UtilityBillingCatID"))) AndAlso Not (IsDBNull(row.Item("FieldValue"))) Then
                    notCountsForBilling = 0 'fieldvalue increases billing
                Else
                    notCountsForBilling = 1
                End If
                ' For another utility, a row that does not count, or has value 0, leaves its
                ' utility unflagged. It only raises otherCount when it is a nonzero category 3 or
                ' 4 row for one of the fixed IDs. Any row of the invoiced utility, and any
                ' counting nonzero row of another, sets its UtilityID flag. Flags are set to 1
                ' rather than added, so several rows for one utility count once. UtilityID must
                ' lie within the array bounds.
                If ((notCountsForBilling <> 0 OrElse row.Item("FieldValue") = 0) And row.Item("UtilityID") <> utilityID) Then '*******************experimental
                    If (row.Item("FieldValue") <> 0) And (row.Item("UtilityBillingCatID") = 3 Or row.Item("UtilityBillingCatID") = 4) Then 'added fieldvalue not equal to zero to fix certain over 200 foot clears
                        Dim currentutility As Integer = CType(row.Item("UtilityID"), Integer)
                        'add to array
                        If (currentutility = 42 Or currentutility = 46 Or currentutility = 50 Or currentutility = 54 Or (currentutility >= 56 And currentutility <= 59)) Then
                            otherCount += 1
                        End If
                    End If
                Else
                    utilitiesAdded(row.Item("UtilityID")) = 1 'increment number of utilities set for currently processed locate
                End If
                'the below code processes individual locates if they pertain to the utility that is currently not counted as billable when locate is marked
                If (row.Item("UtilityID") = utilityID And Not IsDBNull(row.Item("FieldValue"))) Then
                    cdCurrent.Item("Utility") = row.Item("UtilityName")
                    ' A NotApplicable or PreviouslyCharged row with value exactly 1 makes the
                    ' whole run unbillable. With any other value, that row falls through to the
                    ' final Else and its value is added to numUtilAdded.
                    If (row.Item("UtilityBillingCatID") = modGV.BillingCategories.NotApplicable Or row.Item("UtilityBillingCatID") = modGV.BillingCategories.PreviouslyCharged) And (Not IsDBNull(row.Item("FieldValue")) AndAlso row.Item("FieldValue") = 1) Then
                        billable = False
                    ElseIf (row.Item("UtilityBillingCatID") = modGV.BillingCategories.MARKED Or row.Item("UtilityBillingCatID") = modGV.BillingCategories.CLEARED) Then
                        'Do Not Count
                    ElseIf (row.Item("UtilityBillingCatID") = modGV.BillingCategories.FC Or row.Item("UtilityBillingCatID") = modGV.BillingCategories.OC Or row.Item("UtilityBillingCatID") = modGV.BillingCategories.FieldClear Or row.Item("UtilityBillingCatID") = modGV.BillingCategories.V) Then
                        ' FieldValue is added as is, so a value of 3 raises otherNum by 3 before
                        ' the one-utility split above divides it.
                        otherNum += row.Item("FieldValue")
                    ElseIf (row.Item("UtilityBillingCatID") = modGV.BillingCategories.CB) Then
                        curbNum += (row.Item("FieldValue"))
                    ElseIf (row.Item("UtilityBillingCatID") = modGV.BillingCategories.Reassign) Then
                        reassignNum += (row.Item("FieldValue"))
                    ElseIf row.Item("UtilityBIllingCatID") = modGV.BillingCategories.UnmarkedClear Then
                        unmarkedClear += (row.Item("FieldValue"))
                    Else
                        ' Any category not named above counts as located units, which are priced
                        ' at rateUnit in the chosen tier column.
                        numUtilAdded += row.Item("FieldValue")
                    End If
                End If
                ' At the end of the table, row keeps the last row. The i bound in both loop
                ' conditions then ends the run and the outer loop together.
                i += 1
                If i < dtblData.Rows.Count Then
                    row = dtblData.Rows(i)
                End If
            End While
        End While
        ' Finalizes the last run, which no outer pass reaches; this block mirrors the one inside
        ' the loop, and the two must change together. cdCurrent is Nothing here only when the
        ' second query returned no rows, and SumTable is then returned empty.
        If (Not (cdCurrent Is Nothing)) Then
            '**********************if current record has more than 6 utilities, reduce it to 6 utilities******************
            'get current number of locates processed
            Dim utilityCount As Integer = 0
            For i2 = 56 To 59
                utilityCount += utilitiesAdded(i2) 'increment number of locates that should be in circle of time
            Next
            utilityCount += utilitiesAdded(42)
            utilityCount += utilitiesAdded(46)
            utilityCount += utilitiesAdded(50)
            utilityCount += utilitiesAdded(54)
            If (utilityCount > 6) Then
                utilityCount = 6
            End If
            'add current data to datatable    
            If (((numUtilAdded <> 0) = True Or otherNum <> 0 Or curbNum <> 0 Or reassignNum <> 0 Or unmarkedClear <> 0) And billable = True) Then
                cdCurrent.Item("OneUtility") = 0
                cdCurrent.Item("TwoUtility") = 0
                cdCurrent.Item("ThreeUtility") = 0
                cdCurrent.Item("FourUtility") = 0
                cdCurrent.Item("FiveUtility") = 0
                cdCurrent.Item("SixUtility") = 0
                cdCurrent.Item("OneBill") = 0
                cdCurrent.Item("TwoBill") = 0
                cdCurrent.Item("ThreeBill") = 0
                cdCurrent.Item("FourBill") = 0
                cdCurrent.Item("FiveBill") = 0
                cdCurrent.Item("SixBill") = 0
                cdCurrent.Item("ClearNum") = 0
                cdCurrent.Item("ClearBill") = 0
                cdCurrent.Item("CurbNum") = 0
                cdCurrent.Item("CurbBill") = 0
                cdCurrent.Item("ReassignNum") = 0
                cdCurrent.Item("ReassignBill") = 0
                cdCurrent.Item("UnmarkedNum") = 0
                cdCurrent.Item("UnmarkedBill") = 0
                Dim rateUnit As Double = GetBillingRate(utilityID, utilityCount, cdCurrent.Item("Type"), RateType.Units, False)
                Dim rateDesc As Double = GetBillingRate(utilityID, utilityCount, cdCurrent.Item("Type"), RateType.Other, False)
                Dim rateCurb As Double = GetBillingRate(utilityID, utilityCount, cdCurrent.Item("Type"), RateType.Curb, False)
                Dim rateReassign As Double = GetBillingRate(utilityID, utilityCount, cdCurrent.Item("Type"), RateType.Reassign, False)
                Dim rateUnmarkedClear As Double = GetBillingRate(utilityID, utilityCount, cdCurrent.Item("Type"), RateType.UnmarkedClear, False)
                'check billing errors
                If rateUnit = -1 Or rateDesc = -1 Then
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                End If
                If (utilityCount = 1) Then
                    cdCurrent.Item("ClearNum") = otherNum / (otherCount + 1)
                    cdCurrent.Item("ClearBill") = (otherNum / (otherCount + 1)) * rateDesc
                Else
                    cdCurrent.Item("ClearNum") = 0
                    cdCurrent.Item("ClearBill") = 0
                End If
                cdCurrent.Item("CurbNum") = curbNum
                cdCurrent.Item("CurbBill") = curbNum * rateCurb
                cdCurrent.Item("ReassignNum") = reassignNum
                cdCurrent.Item("ReassignBill") = reassignNum * rateReassign
                cdCurrent.Item("UnmarkedNum") = unmarkedClear
                cdCurrent.Item("UnmarkedBill") = unmarkedClear * rateUnmarkedClear
                Select Case (utilityCount) 'set the values according to number of utilities covered
                    Case 1
                        cdCurrent.Item("OneUtility") = numUtilAdded
                        cdCurrent.Item("OneBill") = numUtilAdded * rateUnit
                    Case 2
                        cdCurrent.Item("TwoUtility") = numUtilAdded
                        cdCurrent.Item("TwoBill") = numUtilAdded * rateUnit
                    Case 3
                        cdCurrent.Item("ThreeUtility") = numUtilAdded
                        cdCurrent.Item("ThreeBill") = numUtilAdded * rateUnit
                    Case 4
                        cdCurrent.Item("FourUtility") = numUtilAdded
                        cdCurrent.Item("FourBill") = numUtilAdded * rateUnit
                    Case 5
                        cdCurrent.Item("FiveUtility") = numUtilAdded
                        cdCurrent.Item("FiveBill") = numUtilAdded * rateUnit
                    Case 6 To 9
                        cdCurrent.Item("SixUtility") = numUtilAdded
                        cdCurrent.Item("SixBill") = numUtilAdded * rateUnit
                    Case Else
                        ' This message omits the tallies shown by the copy inside the loop; the
                        ' row is still added with zeroed tier columns.
                        MsgBox("Error, invalid number of utilities")
                End Select
                SumTable.Rows.Add(cdCurrent)    'add summary information on non-matching utility to datatable
            End If

        End If
        ' Holds one row per billable run, in the order of the second query.
        Return SumTable
    End Function

End Class
