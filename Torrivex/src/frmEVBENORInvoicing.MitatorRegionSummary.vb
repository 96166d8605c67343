' Builds a per-request billing summary for one utility and returns it as the first table of a
' DataSet whose columns come from the SummaryReport schema file. A first query finds the
' uninvoiced completions of that utility finished before enddate. Their PrimaryIDs then drive a
' second query that returns every utility's billing rows for those same completions, sorted by
' completion date and request number. Consecutive rows sharing locator, completion date and
' request number form one request: the billed utility's field values are summed into units, clear,
' curb, reassign and unmarked-clear totals, while every utility present sets a flag in the utils
' array. When the next group starts, and once more after the loop, the pending row is priced
' through GetBillingRate from the count of flagged utilities and the request type, then added to
' the table.
Imports ComponentGo
Imports ComponentGo.Calendars

Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the summary table, or the first query's own empty table when nothing matches, or
    ''' Nothing when a unit or clear rate is missing. whereClause is pasted straight after the date
    ''' condition and before another " and", so it must be empty or begin with a space and a
    ''' connective such as and.
    ''' </summary>
    Private Function CreateMitatorRegionSummary(ByVal enddate As Date, ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable
        Dim datDateTransmitted As DateTime
        Dim datDateHistoric As DateTime

        Dim lngTotalRequests As Integer '# of AFHE/EMER/SEWERLAT requests for that day
        Dim lngTotalUtilities As Integer '# of utilities for each requests
        Dim primaryIdList As System.Text.StringBuilder
        Dim lngCallTypeID As CallType
        Dim strLastAddress As String

        'array for a call
        Dim utils() As Integer
        ' Always the row currently being read from nextd; between groups it already holds the
        ' first row of the next request, which is why each new summary row copies its header
        ' fields from it.
        Dim rowLast As DataRow

        ' Counts, within one request, rows of other utilities in the rate set that did not raise
        ' the rate but carry a non-zero value in category 3 or 4; it divides the clear count when
        ' only one utility is flagged.
        Dim counter As Integer

        Dim totalEVBENOR As Integer
        Dim evbenorCount As Integer

        Dim lngTotalUnits As Integer
        Dim dblUnitBillingRate As Double

        Dim lngTotalClear As Integer
        Dim dblClearBillingRate As Double

        Dim lngTotalCurb As Integer
        Dim dblCurbBillingRingRate As Double

        Dim lngTotalReassign As Integer
        Dim dblReassignBillingRate As Double

        Dim lngTotalUnmarkedClear As Integer
        Dim dblUnmarkedClearBillingRate As Double

        ' Table 0 takes its columns from the SummaryReport file read here; Clear drops any rows so
        ' that only rows added below are returned.
        Dim ds As New DataSet
        ds.ReadXml(Application.StartupPath & "\Reports\XSD\SummaryReport.xsd")
        ds.Tables(0).Clear()

        Dim strSQLnotDateCompleted As String
        Dim nextd As DataTable
        Dim strSQL As String = String.Empty
        Dim dtRequests As DataTable
        Dim datStartDate As Date = calStartDate.SelectedDate

        ' The upper bound is midnight at the start of enddate, so work completed on enddate itself
        ' falls outside; month and day are written without zero padding, and both queries reuse
        ' this clause.
        strSQLnotDateCompleted = " DateCompleted < '" & enddate.Year & "-" & enddate.Month & "-" & enddate.Day & "  00:00:00'"

        totalEVBENOR = 0
        evbenorCount = 0
        counter = 0
        strLastAddress = String.Empty
        lngTotalRequests = 0

        '/////////////////////////////////
        '// first I pull all the Whole Day Requests 
        strSQL = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
            " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
            " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
            " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
            " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
            " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
            " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
            " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
            " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
            " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName FROM " & _
            " (tbLogin_Users INNER JOIN ((((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " & _
            " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
            " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
            " tbCompletions_AuxiliaryDetails.PrimaryID) " & _
            " INNER JOIN tbCompletions_AssignmentPolygons ON tbCompletions_AssignmentPolygons.AssignmentID = tbCompletions_Assignments.AssignmentID) " & _
            " INNER JOIN tbCompletions_Billing ON " & _
            " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " & _
            " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " & _
            " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " & _
            " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " & _
            " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " & _
            " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
            " WHERE DateCompleted is not null and isInvoiced=0 and" & strSQLnotDateCompleted & whereClause _
            & " and tbCompletions_AuxiliaryDetails.UtilityID = " & utilityID 'skip records with no completion date

        dtRequests = cnnServerConnection.SelectTable(strSQL, True, False)
        ' The first query selects only uninvoiced rows of the billed utility; when there are none
        ' this empty result is returned as is, so the caller gets a zero-row table with the
        ' query's columns rather than the summary schema.
        If dtRequests.Rows.Count = 0 Then
            Return dtRequests
        End If


        ' Turns the PrimaryIDs into an SQL IN list: values 7, 7 and 12 give "(7,7,12," and the
        ' Remove below drops the trailing comma to leave "(7,7,12)"; duplicates do no harm inside
        ' IN, and the early return guarantees at least one entry.
        primaryIdList = New Text.StringBuilder
        primaryIdList.Append("(")
        For Each dr As DataRow In dtRequests.Rows
            primaryIdList.Append(dr.Item("PrimaryID") & ",")
        Next dr
        primaryIdList.Remove(primaryIdList.Length - 1, 1)
        primaryIdList.Append(")")

        ' Same joins again, but without the isInvoiced and utility filters and limited to the
        ' completions found above, so every utility recorded on those completions comes back;
        ' those other utilities are what raise the utility count used for pricing.
        strSQL = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
            " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
            " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
            " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
            " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
            " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
            " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
            " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
            " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
            " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName FROM " & _
            " (tbLogin_Users INNER JOIN ((((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " & _
            " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
            " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
            " tbCompletions_AuxiliaryDetails.PrimaryID) " & _
            " INNER JOIN tbCompletions_AssignmentPolygons ON tbCompletions_AssignmentPolygons.AssignmentID = tbCompletions_Assignments.AssignmentID) " & _
            " INNER JOIN tbCompletions_Billing ON " & _
            " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " & _
            " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " & _
            " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " & _
            " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " & _
            " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " & _
            " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
            " WHERE DateCompleted is not null and" & strSQLnotDateCompleted & whereClause _
            & " and tbCompletions_Primary.PrimaryID in " & primaryIdList.ToString 'skip records with no completion date

        ' The grouping below depends on this order: all rows of one request must be adjacent,
        ' because a group ends at the first row whose locator, completion date or request number
        ' differs.
        nextd = cnn.SelectTableOrdered(strSQL, "DateCompleted,RequestNumber")


        ' rowFirst is the summary row being built for the current request; it stays Nothing until
        ' the first group starts, so the first pass of the outer loop has nothing to price.
        Dim rowFirst As DataRow = Nothing
        Dim datCompareCompleted As Date
        Dim lngCompareCompltngLocatorID As Integer
        Dim strCompareReqNmbr As String
        ' Placeholder key values; they are replaced from rowLast before any comparison is made.
        strCompareReqNmbr = "-1"
        lngCompareCompltngLocatorID = -1
        datCompareCompleted = Nothing


        Dim iUtilityCount As Integer
        iUtilityCount = 0

        Dim count As Integer

        ' utils is indexed directly by UtilityID and holds 1 for each utility seen in the current
        ' request, so several rows for one utility still count once; ReDim gives it
        ' _EVBENORTotalUtilities + 1 slots, and a UtilityID above that bound throws.
        ReDim utils(_EVBENORTotalUtilities)
        counter = 0
        For count = 0 To utils.Length - 1
            utils(count) = 0
        Next

        Dim iUtility As Integer
        iUtility = 0

        Dim errorType As Integer
        errorType = 0

        Dim TotalRange As Integer
        TotalRange = 0

        lngTotalUtilities = 0

        lngTotalUnits = 0
        lngTotalClear = 0
        lngTotalCurb = 0
        lngTotalReassign = 0
        lngTotalUnmarkedClear = 0

        'works only if there is at least 1 rows
        Dim billable As Boolean
        billable = True

        'instead of i
        Dim currentRow As Integer
        currentRow = 0

        ' With no rows rowLast stays unset, the outer loop is skipped and the empty schema table
        ' is returned.
        If nextd.Rows.Count > 0 Then

            'initialize the variables (rowLast)
            rowLast = nextd.Rows(0)
        End If

        ' Each pass first prices and stores the previous request, then starts a new row and
        ' consumes every row of the next request in the inner loop.
        While currentRow < nextd.Rows.Count


            ' TotalRange counts how many of the nine utilities 38 to 41, 44, 45, 48, 49 and 53
            ' were flagged for the request; flags at 38, 44 and 53 give 3, so the units land in
            ' ThreeUtility and are priced at the three-utility rate.
            If rowFirst IsNot Nothing Then
                TotalRange = 0
                TotalRange = TotalRange + utils(38)
                TotalRange = TotalRange + utils(39)
                TotalRange = TotalRange + utils(40)
                TotalRange = TotalRange + utils(41)
                TotalRange = TotalRange + utils(44)
                TotalRange = TotalRange + utils(45)
                TotalRange = TotalRange + utils(48)
                TotalRange = TotalRange + utils(49)
                TotalRange = TotalRange + utils(53)

                ' With this cap, seven or more flagged utilities are priced and reported as six.
                If TotalRange > 6 Then TotalRange = 6

                ' A request whose five totals are all zero adds no row, so a request where the
                ' billed utility had only marked, cleared or not-applicable entries is left out of
                ' the summary.
                If ((lngTotalUnits <> 0) Or (lngTotalClear <> 0) Or (lngTotalCurb <> 0) Or (lngTotalReassign <> 0) Or (lngTotalUnmarkedClear <> 0)) And billable Then
                    ' Every count and bill column is zeroed first, so only the columns chosen
                    ' below carry values and the rest read 0.
                    rowFirst("OneUtility") = 0
                    rowFirst("TwoUtility") = 0
                    rowFirst("ThreeUtility") = 0
                    rowFirst("FourUtility") = 0
                    rowFirst("FiveUtility") = 0
                    rowFirst("SixUtility") = 0

                    rowFirst("OneBill") = 0
                    rowFirst("TwoBill") = 0
                    rowFirst("ThreeBill") = 0
                    rowFirst("FourBill") = 0
                    rowFirst("FiveBill") = 0
                    rowFirst("SixBill") = 0

                    rowFirst("ClearNum") = 0
                    rowFirst("ClearBill") = 0
                    rowFirst("CurbNum") = 0
                    rowFirst("CurbBill") = 0
                    rowFirst("ReassignNum") = 0
                    rowFirst("ReassignBill") = 0
                    rowFirst("UnmarkedNum") = 0
                    rowFirst("UnmarkedBill") = 0

                    ' All five rates are looked up for the same utility, utility count and request
                    ' type, differing only in RateType.
                    dblUnitBillingRate = GetBillingRate(utilityID, TotalRange, rowFirst("Type"), RateType.Units, False)
                    dblClearBillingRate = GetBillingRate(utilityID, TotalRange, rowFirst("Type"), RateType.Other, False)
                    dblCurbBillingRingRate = GetBillingRate(utilityID, TotalRange, rowFirst("Type"), RateType.Curb, False)
                    dblReassignBillingRate = GetBillingRate(utilityID, TotalRange, rowFirst("Type"), RateType.Reassign, False)
                    dblUnmarkedClearBillingRate = GetBillingRate(utilityID, TotalRange, rowFirst("Type"), RateType.UnmarkedClear, False)

                    ' Only the unit and clear rates are checked for -1; on failure the whole
                    ' report is abandoned and Nothing is returned, discarding rows already added.
                    If (dblUnitBillingRate = -1) Or (dblClearBillingRate = -1) Then
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    End If

                    'clearExcavationRate = rate for clear exsposure
                    If TotalRange = 1 Then
                        ' Clear is counted only when exactly one utility is flagged, and it is
                        ' shared with the utilities tallied in counter: lngTotalClear 1 with
                        ' counter 1 gives ClearNum 0.5 and a ClearBill of half the clear rate.
                        rowFirst("ClearNum") = lngTotalClear / (counter + 1)
                        rowFirst("ClearBill") = (lngTotalClear / (counter + 1)) * dblClearBillingRate
                    Else
                        rowFirst("ClearNum") = 0
                        rowFirst("ClearBill") = 0
                    End If

                    ' Curb, reassign and unmarked-clear totals are billed at their own rates
                    ' whatever the utility count.
                    rowFirst("CurbNum") = lngTotalCurb
                    rowFirst("CurbBill") = lngTotalCurb * dblCurbBillingRingRate
                    rowFirst("ReassignNum") = lngTotalReassign
                    rowFirst("ReassignBill") = lngTotalReassign * dblReassignBillingRate
                    rowFirst("UnmarkedNum") = lngTotalUnmarkedClear
                    rowFirst("UnmarkedBill") = lngTotalUnmarkedClear * dblUnmarkedClearBillingRate

                    ' Units go into exactly one column pair chosen by TotalRange; with TotalRange
                    ' 0 no unit column is filled, though the amounts set above remain.
                    Select Case TotalRange
                        Case 1
                            rowFirst("OneUtility") = lngTotalUnits
                            rowFirst("OneBill") = lngTotalUnits * dblUnitBillingRate
                        Case 2
                            rowFirst("TwoUtility") = lngTotalUnits
                            rowFirst("TwoBill") = lngTotalUnits * dblUnitBillingRate
                        Case 3
                            rowFirst("ThreeUtility") = lngTotalUnits
                            rowFirst("ThreeBill") = lngTotalUnits * dblUnitBillingRate
                        Case 4
                            rowFirst("FourUtility") = lngTotalUnits
                            rowFirst("FourBill") = lngTotalUnits * dblUnitBillingRate
                        Case 5
                            rowFirst("FiveUtility") = lngTotalUnits
                            rowFirst("FiveBill") = lngTotalUnits * dblUnitBillingRate
                        Case 6, 7, 8, 9
                            rowFirst("SixUtility") = lngTotalUnits
                            rowFirst("SixBill") = lngTotalUnits * dblUnitBillingRate
                        Case 0
                        Case Else ' Error
                            MsgBox("Error, invalid number of utilities:" & TotalRange & " units:" & lngTotalUnits & " other:" & lngTotalClear & " bill:" & billable)
                    End Select

                    ' The row is added only after pricing, so each request appears once.
                    ds.Tables(0).Rows.Add(rowFirst)
                End If
            End If

            ' Starts the next request with a fresh row from the schema table, and resets the
            ' per-request totals, counter and utility flags.
            rowFirst = ds.Tables(0).NewRow
            lngTotalUnits = 0
            lngTotalClear = 0
            counter = 0
            lngTotalCurb = 0
            lngTotalReassign = 0
            lngTotalUnmarkedClear = 0
            billable = True
            For count = 0 To utils.Length - 1
                utils(count) = 0
            Next

            ' Header fields come from the first row of the group, which rowLast already points at;
            ' Dash receives the PrimaryID.
            rowFirst("Address") = rowLast("LocateAddress")
            rowFirst("CompletionDate") = rowLast("DateCompleted")
            rowFirst("Name") = rowLast("FirstName") & " " & rowLast("LastName")
            rowFirst("RequestNumber") = rowLast("RequestNumber")
            rowFirst("Dash") = rowLast("PrimaryID")

            ' These three values form the group key that the inner loop compares each following
            ' row against.
            lngCompareCompltngLocatorID = rowLast("CompletingLocatorID")
            datCompareCompleted = rowLast("DateCompleted")
            strCompareReqNmbr = rowLast("RequestNumber")
            datDateTransmitted = rowLast("TransmitDate")
            datDateHistoric = rowLast("DateCompleted")
            lngCallTypeID = rowLast("CallTypeID")
            rowFirst("Type") = "ERROR"
            ' Emergency and sewer-lateral calls share the same two labels, split by whether the
            ' transmit time is after hours; every other call type is NORMAL, so the ERROR default
            ' is always overwritten before Type reaches GetBillingRate.
            If lngCallTypeID = CallType.Emergency Then 'EMER

                If IsAfterHours(datDateTransmitted) Then
                    rowFirst("Type") = "AFTER HOURS EMERGENCY"
                Else
                    rowFirst("Type") = "EMERGENCY"
                End If
            ElseIf lngCallTypeID = CallType.SewerLateral Then
                If IsAfterHours(datDateTransmitted) Then
                    rowFirst("Type") = "AFTER HOURS EMERGENCY"
                Else
                    rowFirst("Type") = "EMERGENCY"
                End If
            Else
                rowFirst("Type") = "NORMAL"
            End If

            ' Reads rows until the key changes or the table ends; the currentRow test comes first
            ' because rowLast stops advancing at the last row and would otherwise still match the
            ' key.
            While (currentRow < nextd.Rows.Count) AndAlso rowLast("CompletingLocatorID") = lngCompareCompltngLocatorID AndAlso rowLast("DateCompleted") = datCompareCompleted AndAlso rowLast("RequestNumber") = strCompareReqNmbr

                ' A row from another utility is flagged only if DoesCountToIncreaseBillingRate
                ' accepts its category and its FieldValue is present and non-zero; other rows from
                ' other utilities can only feed counter. Rows of the billed utility always take
                ' the Else branch, so its own flag is set whenever any row of it appears.
                If ((Not DoesCountToIncreaseBillingRate(rowLast("UtilityBillingCatID")) OrElse IsDBNull(rowLast("FieldValue"))) _
                    OrElse rowLast("FieldValue") = 0) _
                    And rowLast("UtilityID") <> utilityID Then

                    'we have a utility we are not billing the client for - only count rates
                    If rowLast("FieldValue") <> 0 And (rowLast("UtilityBillingCatID") = 3 Or rowLast("UtilityBillingCatID") = 4) Then

                        ' Only the nine utilities that make up TotalRange are counted here; any
                        ' other utility is ignored.
                        Select Case CInt(rowLast("UtilityID"))
                            Case 44, 45, 48, 49, 38 To 41, 53
                                [counter] += 1
                        End Select
                    End If
                Else
                    ' Flags the utility for this request; the slot is set to 1 rather than
                    ' incremented.
                    utils(rowLast("UtilityID")) = 1
                End If

                ' Only the billed utility's non-null values build the totals, and its name is
                ' written to the row from any such entry.
                If rowLast("UtilityID") = utilityID And Not IsDBNull(rowLast("FieldValue")) Then

                    rowFirst("Utility") = rowLast("UtilityName")

                    ' Not-applicable or previously-charged entries with value 1 add nothing, and
                    ' neither do marked or cleared entries below.
                    If (rowLast("UtilityBillingCatID") = BillingCategories.NotApplicable Or rowLast("UtilityBillingCatID") = BillingCategories.PreviouslyCharged) And (Not IsDBNull(rowLast("FieldValue")) AndAlso rowLast("FieldValue") = 1) Then

                    ElseIf rowLast("UtilityBillingCatID") = BillingCategories.MARKED Or rowLast("UtilityBillingCatID") = BillingCategories.CLEARED Then
                        'do not count these

                    ElseIf rowLast("UtilityBillingCatID") = BillingCategories.FC Or rowLast("UtilityBillingCatID") = BillingCategories.OC Or rowLast("UtilityBillingCatID") = BillingCategories.FieldClear Or rowLast("UtilityBillingCatID") = BillingCategories.V Then
                        ' Clear-type categories act as a yes/no flag: Math.Min keeps lngTotalClear
                        ' at 0 or 1, so two FC rows of 1 still give 1.
                        lngTotalClear = Math.Min(1, lngTotalClear + rowLast("FieldValue"))
                    ElseIf rowLast("UtilityBillingCatID") = BillingCategories.CB Then
                        ' Curb, reassign and unmarked-clear values are summed without a cap.
                        lngTotalCurb = lngTotalCurb + rowLast("FieldValue")
                    ElseIf rowLast("UtilityBillingCatID") = BillingCategories.Reassign Then
                        lngTotalReassign = lngTotalReassign + rowLast("FieldValue")
                    ElseIf rowLast("UtilityBIllingCatID") = BillingCategories.UnmarkedClear Then
                        lngTotalUnmarkedClear = lngTotalUnmarkedClear + rowLast("FieldValue")
                    Else
                        ' Any category not matched above is treated as units and summed.
                        lngTotalUnits = lngTotalUnits + rowLast("FieldValue")
                    End If

                End If
                ' Advancing before loading the next row means that at the end of the table
                ' currentRow equals the row count and rowLast is left on the last row.
                currentRow = currentRow + 1


                'ENDOF << WHILE LOOP to sum up units for a call >>
                If currentRow < nextd.Rows.Count Then
                    rowLast = nextd.Rows(currentRow)
                End If
            End While

        End While

        'END WHILE LOOp to sum up all units for all calls
        If rowFirst IsNot Nothing Then

            ' No later group triggers pricing for the last request, so it is finished here with
            ' the same steps.
            TotalRange = 0
            TotalRange = TotalRange + utils(38)
            TotalRange = TotalRange + utils(39)
            TotalRange = TotalRange + utils(40)
            TotalRange = TotalRange + utils(41)
            TotalRange = TotalRange + utils(44)
            TotalRange = TotalRange + utils(45)
            TotalRange = TotalRange + utils(48)
            TotalRange = TotalRange + utils(49)
            TotalRange = TotalRange + utils(53)

            ' Here the cap is 5 and only the One to Five columns are zeroed, so the last request
            ' never fills SixUtility or SixBill and is priced at a rate for at most five
            ' utilities.
            If TotalRange > 5 Then TotalRange = 5

            If ((lngTotalUnits <> 0) Or (lngTotalClear <> 0) Or (lngTotalCurb <> 0) Or (lngTotalReassign <> 0) Or (lngTotalUnmarkedClear <> 0)) And billable Then
                rowFirst("OneUtility") = 0
                rowFirst("TwoUtility") = 0
                rowFirst("ThreeUtility") = 0
                rowFirst("FourUtility") = 0
                rowFirst("FiveUtility") = 0

                rowFirst("OneBill") = 0
                rowFirst("TwoBill") = 0
                rowFirst("ThreeBill") = 0
                rowFirst("FourBill") = 0
                rowFirst("FiveBill") = 0

                rowFirst("ClearNum") = 0
                rowFirst("ClearBill") = 0
                rowFirst("CurbNum") = 0
                rowFirst("CurbBill") = 0
                rowFirst("ReassignNum") = 0
                rowFirst("ReassignBill") = 0
                rowFirst("UnmarkedNum") = 0
                rowFirst("UnmarkedBill") = 0


                dblUnitBillingRate = GetBillingRate(utilityID, TotalRange, rowFirst("Type"), RateType.Units, False)
                dblClearBillingRate = GetBillingRate(utilityID, TotalRange, rowFirst("Type"), RateType.Other, False)
                dblCurbBillingRingRate = GetBillingRate(utilityID, TotalRange, rowFirst("Type"), RateType.Curb, False)
                dblReassignBillingRate = GetBillingRate(utilityID, TotalRange, rowFirst("Type"), RateType.Reassign, False)
                dblUnmarkedClearBillingRate = GetBillingRate(utilityID, TotalRange, rowFirst("Type"), RateType.UnmarkedClear, False)

                ' As in the loop, a missing unit or clear rate returns Nothing and drops every row
                ' built so far.
                If (dblUnitBillingRate = -1) Or (dblClearBillingRate = -1) Then
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                End If

                'clearExcavationRate = rate for clear exsposure
                If TotalRange = 1 Then
                    ' The same sharing rule applies: the clear flag is divided by counter + 1 and
                    ' billed only when one utility is flagged.
                    rowFirst("ClearNum") = lngTotalClear / (counter + 1)
                    rowFirst("ClearBill") = (lngTotalClear / (counter + 1)) * dblClearBillingRate
                Else
                    rowFirst("ClearNum") = 0
                    rowFirst("ClearBill") = 0
                End If


                rowFirst("CurbNum") = lngTotalCurb
                rowFirst("CurbBill") = lngTotalCurb * dblCurbBillingRingRate
                rowFirst("ReassignNum") = lngTotalReassign
                rowFirst("ReassignBill") = lngTotalReassign * dblReassignBillingRate
                rowFirst("UnmarkedNum") = lngTotalUnmarkedClear
                rowFirst("UnmarkedBill") = lngTotalUnmarkedClear * dblUnmarkedClearBillingRate

                Select Case TotalRange
                    Case 1
                        rowFirst("OneUtility") = lngTotalUnits
                        rowFirst("OneBill") = lngTotalUnits * dblUnitBillingRate
                    Case 2
                        rowFirst("TwoUtility") = lngTotalUnits
                        rowFirst("TwoBill") = lngTotalUnits * dblUnitBillingRate
                    Case 3
                        rowFirst("ThreeUtility") = lngTotalUnits
                        rowFirst("ThreeBill") = lngTotalUnits * dblUnitBillingRate
                    Case 4
                        rowFirst("FourUtility") = lngTotalUnits
                        rowFirst("FourBill") = lngTotalUnits * dblUnitBillingRate
                    Case 5
                        rowFirst("FiveUtility") = lngTotalUnits
                        rowFirst("FiveBill") = lngTotalUnits * dblUnitBillingRate
                    Case 6, 7, 8, 9
                        rowFirst("SixUtility") = lngTotalUnits
                        rowFirst("SixBill") = lngTotalUnits * dblUnitBillingRate
                    Case 0
                    Case Else ' Error
                        MsgBox("Error, invalid number of utilities")
                End Select


                ds.Tables(0).Rows.Add(rowFirst)
            End If

        End If
        ' The schema table holds one row per priced request, in completion-date and request-number
        ' order.
        Return ds.Tables(0)
    End Function


End Class
