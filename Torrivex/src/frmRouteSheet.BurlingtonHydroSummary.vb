' Builds a per-completion billing summary for one utility from completion records whose completion
' date falls between the two form calendars. CreateBHSummary queries joined assignment,
' completion, billing and utility data, then walks the rows in order. Consecutive rows that share
' locator, completion date and request number are grouped into one completion. While a group is
' read, the billed utility's values are summed by billing category and the other utilities present
' are flagged in an array. When the group ends, the flags set a rate tier, GetBillingRate supplies
' prices, and one row is added to the table loaded from SummaryReport.xsd; the last group is
' flushed after the loop, and a failed rate lookup abandons the result with Nothing.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine



Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' A locatorid of -1 includes every completing locator. utilityID is the utility being billed
    ''' and is the one passed to GetBillingRate. A non-empty whereClause is appended straight after
    ''' the date condition, so it must begin with its own connective such as " and ". The function
    ''' returns Nothing when a unit or other rate cannot be found. Otherwise it returns the summary
    ''' table, which is empty when the query finds no rows.
    ''' </summary>
    Private Function CreateBHSummary(ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable
        Dim Summary As New DataSet

        ' Every column name written to prevrow below (Address, Type, OneUtility through SixBill,
        ' ClearNum and the rest) has to exist in this schema, or the assignment fails at run time.
        Summary.ReadXml(Application.StartupPath & "\Reports\XSD\SummaryReport.xsd")

        ' Starts the table with no rows, so only completions added by this call are returned.
        Summary.Tables(0).Clear()
        Dim currentRow As DataRow


        Dim sql As String = String.Empty

        Dim startDate As Date = calStartDate.SelectedDate
        Dim EndDate As Date = calEndDate.SelectedDate


        ' The start bound is inclusive and the end bound exclusive, both at midnight, so
        ' completions on the end calendar day itself fall outside the range. Month and day are
        ' written without zero padding.
        Dim whr As String = " DateCompleted >= '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day & "  00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & "  00:00:00'"


        Dim EVBENORUtilityCount As Integer = 0
        Dim EVBENORUtilityBilling As Integer = 0
        Dim EVBENORUtilityBillingOC As Integer = 0
        Dim EVBENORString As String = String.Empty

        Dim EVBENORBoolean As Integer = 0


        ' The inner joins need a polygon, a billing entry, a billing category, a utility, a user
        ' and an excavator for each row, so a completion missing any of these does not appear.
        ' DISTINCT drops rows that are identical in every selected column.
        sql = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
            " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
            " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
            " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
            " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
            " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
            " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
            " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
            " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
            " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" & _
            " FROM  (tbLogin_Users INNER JOIN ((((((tbCompletions_Assignments INNER JOIN " & _
            "tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
            " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
            " tbCompletions_AuxiliaryDetails.PrimaryID)  " & _
            "INNER JOIN tbCompletions_AssignmentPolygons ON tbCompletions_AssignmentPolygons.AssignmentID = tbCompletions_Assignments.AssignmentID) " & _
            " INNER JOIN tbCompletions_Billing ON " & _
            " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " & _
            " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =" & _
            " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " & _
            " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " & _
            " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " & _
            " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
            " WHERE tbCompletions_Primary.CompletingLocatorID is not null and " & whr & whereClause

        If locatorid <> -1 Then
            ' The locator filter follows whereClause and brings its own " and ".
            sql = sql & " and tbCompletions_Primary.CompletingLocatorID=" & locatorid
        End If

        ' The inner loop groups only adjacent rows with the same locator, completion date and
        ' request number, so the rows of one completion must come back next to each other. Rows
        ' that are split apart produce separate summary rows.
        Dim objtbl As DataTable = cnn.SelectTableOrdered(sql, "DateCompleted,RequestNumber")
        Dim prevrow As DataRow = Nothing
        ' lastprimaryid holds the RequestNumber of the current completion. Together with locid and
        ' lastcompdate it forms the grouping key, and all three are set from the first row of each
        ' group before the inner loop compares against them.
        Dim lastprimaryid As String = "-1"
        Dim locid As Integer = -1
        Dim lastcompdate As Date = Nothing
        Dim evbenorPrimaryID As Integer = 0

        Dim EVBENORAddress() As Integer
        ' ReDim (n) gives indices 0..n. UtilityID is used as an index below, so _EVBENORTotalUtilities
        ' must be at least the largest UtilityID and at least 59. Each slot holds 0 or 1, so
        ' summing slots counts distinct utilities.
        ReDim EVBENORAddress(_EVBENORTotalUtilities)
        Dim W As Integer

        ' Assigning False stores 0 in each Integer slot, so every utility starts unflagged.
        For W = 0 To EVBENORAddress.Length - 1
            EVBENORAddress(W) = False
        Next

        Dim numUnits As Integer = 0
        Dim numField As Integer = 0

        Dim UtilityCount As Integer = 0
        Dim UtilityBilling As Integer = 0
        Dim lastUtilities As Integer = 0
        Dim lastUtilitiesBillingOC As Integer = 0
        Dim numOC As Integer = 0

        ' incBill goes False when the billed utility reports NotApplicable or PreviouslyCharged
        ' with value 1. That suppresses the whole completion's row at flush time.
        Dim incBill As Boolean = True

        Dim J As Integer = 0

        'just keep on reading until we hit a new completion date or utility
        If (objtbl.Rows.Count > 0) Then

            ' Primes currentRow with the first row. On an empty result it stays unset, the loop
            ' never runs, and the empty table is returned.
            currentRow = objtbl.Rows(J)

        End If

        Dim rowUtilityID As Integer = 0
        Dim utilityTier As Integer = 0
        Dim lastUtilityTier As Integer = 0

        ' Each pass first flushes the previous completion, if there is one, then starts a new row
        ' and consumes every row of the next completion in the inner loop. A completion is written
        ' only when the next one begins, so the final one is handled after the loop.
        While J < objtbl.Rows.Count

            'if we just finished the last completion, copy over the stuff we just read in in
            If (Not prevrow Is Nothing) Then
                ' utilityTier is the number of distinct utilities flagged among IDs 42, 46, 50, 54 and
                ' 56-59, capped at 6. It picks the rate tier and the One..Six columns. Example:
                ' 42, 56 and 57 flagged gives utilityTier = 3, which fills ThreeUtility and ThreeBill.
                utilityTier = 0
                For r = 56 To 59
                    ' Slots hold 0 or 1, so this sum counts flagged utilities, not rows.
                    utilityTier = utilityTier + EVBENORAddress(r)
                Next

                utilityTier = utilityTier + EVBENORAddress(42)
                utilityTier = utilityTier + EVBENORAddress(46)
                utilityTier = utilityTier + EVBENORAddress(50)
                utilityTier = utilityTier + EVBENORAddress(54)

                If utilityTier > 6 Then
                    utilityTier = 6
                End If

                ' A completion with no positive count in any category, or with incBill False,
                ' produces no row, and its new DataRow is discarded.
                If ((UtilityBilling > 0) Or lastUtilities > 0 Or numField > 0 Or lastUtilitiesBillingOC > 0 Or numOC > 0) And incBill Then

                    ' Every amount column is zeroed first, so the tier columns not chosen below
                    ' hold 0 rather than null.
                    prevrow.Item("OneUtility") = 0
                    prevrow.Item("TwoUtility") = 0
                    prevrow.Item("ThreeUtility") = 0
                    prevrow.Item("FourUtility") = 0
                    prevrow.Item("FiveUtility") = 0
                    prevrow.Item("SixUtility") = 0

                    prevrow.Item("OneBill") = 0
                    prevrow.Item("TwoBill") = 0
                    prevrow.Item("ThreeBill") = 0
                    prevrow.Item("FourBill") = 0
                    prevrow.Item("FiveBill") = 0
                    prevrow.Item("SixBill") = 0

                    prevrow.Item("ClearNum") = 0
                    prevrow.Item("ClearBill") = 0
                    prevrow.Item("CurbNum") = 0
                    prevrow.Item("CurbBill") = 0
                    prevrow.Item("ReassignNum") = 0
                    prevrow.Item("ReassignBill") = 0
                    prevrow.Item("UnmarkedNum") = 0
                    prevrow.Item("UnmarkedBill") = 0

                    ' Rates are looked up for the billed utilityID, not for the utilities on the
                    ' rows, using the tier and the Type label set when the row was started.
                    Dim unitRate As Double = GetBillingRate(utilityID, utilityTier, prevrow("Type"), RateType.Units)
                    Dim otherRate As Double = GetBillingRate(utilityID, utilityTier, prevrow("Type"), RateType.Other)
                    Dim curbRate As Double = GetBillingRate(utilityID, utilityTier, prevrow("Type"), RateType.Curb)
                    Dim reassignRate As Double = GetBillingRate(utilityID, utilityTier, prevrow("Type"), RateType.Reassign)
                    Dim unmarkedClearRate As Double = GetBillingRate(utilityID, utilityTier, prevrow("Type"), RateType.UnmarkedClear)


                    ' Only the unit and other rates are checked. A -1 from either aborts the whole
                    ' summary with Nothing and drops the rows already added, while the curb,
                    ' reassign and unmarked rates are used as returned.
                    If (unitRate = -1 Or otherRate = -1) Then
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    End If

                    If utilityTier = 1 Then
                        ' The clear count is shared across numUnits + 1. Example: lastUtilities 4
                        ' and numUnits 1 give ClearNum 2 and ClearBill 2 * otherRate.
                        prevrow.Item("ClearNum") = lastUtilities / (numUnits + 1)
                        ' The / operator divides as floating point, so 5 clears over numUnits 1
                        ' gives 2.5, not 2.
                        prevrow.Item("ClearBill") = (lastUtilities / (numUnits + 1)) * otherRate
                    Else
                        prevrow.Item("ClearNum") = 0
                        prevrow.Item("ClearBill") = 0
                    End If

                    ' Curb, reassign and unmarked amounts are each a count times its own rate,
                    ' whatever the tier.
                    prevrow.Item("CurbNum") = numField
                    prevrow.Item("CurbBill") = numField * curbRate

                    prevrow.Item("ReassignNum") = lastUtilitiesBillingOC
                    prevrow.Item("ReassignBill") = lastUtilitiesBillingOC * reassignRate

                    prevrow.Item("UnmarkedNum") = numOC
                    prevrow.Item("UnmarkedBill") = numOC * unmarkedClearRate

                    ' Only the column pair matching utilityTier receives the unit count and bill.
                    ' For example, tier 2 with UtilityBilling 3 sets TwoUtility 3 and TwoBill 3 *
                    ' unitRate.
                    Select Case utilityTier

                        Case 1
                            prevrow.Item("OneUtility") = UtilityBilling
                            prevrow.Item("OneBill") = UtilityBilling * unitRate

                        Case 2
                            prevrow.Item("TwoUtility") = UtilityBilling
                            prevrow.Item("TwoBill") = UtilityBilling * unitRate

                        Case 3
                            prevrow.Item("ThreeUtility") = UtilityBilling
                            prevrow.Item("ThreeBill") = UtilityBilling * unitRate

                        Case 4
                            prevrow.Item("FourUtility") = UtilityBilling
                            prevrow.Item("FourBill") = UtilityBilling * unitRate

                        Case 5
                            prevrow.Item("FiveUtility") = UtilityBilling
                            prevrow.Item("FiveBill") = UtilityBilling * unitRate

                        ' utilityTier is capped at 6 above, so only 6 reaches this branch.
                        Case 6, 7, 8, 9
                            prevrow.Item("SixUtility") = UtilityBilling
                            prevrow.Item("SixBill") = UtilityBilling * unitRate

                        ' When utilityTier is 0 no tier column is filled, but the row is still added below
                        ' with the other amounts.
                        Case Else
                            MsgBox("Error, invalid number of utilities:" & utilityTier & " units:" & UtilityBilling & " other:" & lastUtilities & " bill:" & incBill)
                    End Select

                    Summary.Tables(0).Rows.Add(prevrow)
                End If
            End If

            ' A fresh row is made for every completion, but it joins the table only if the flush
            ' condition passes.
            prevrow = Summary.Tables(0).NewRow

            'begin to read in the completion record
            UtilityBilling = 0
            ' The accumulators and utility flags are reset so that nothing carries over from the
            ' previous completion.
            lastUtilities = 0
            numUnits = 0
            numField = 0
            lastUtilitiesBillingOC = 0
            numOC = 0
            incBill = True
            For r = 0 To EVBENORAddress.Length - 1
                EVBENORAddress(r) = False
            Next


            prevrow.Item("Address") = currentRow.Item("LocateAddress")
            prevrow.Item("CompletionDate") = currentRow.Item("DateCompleted")

            ' Name joins FirstName and LastName with a space, and Dash receives the PrimaryID.
            prevrow.Item("Name") = currentRow.Item("FirstName") & " " & currentRow.Item("LastName")
            prevrow.Item("RequestNumber") = currentRow.Item("RequestNumber")
            prevrow.Item("Dash") = currentRow.Item("PrimaryID")

            ' These three values form the grouping key that the inner loop compares each following
            ' row against.
            locid = CInt(currentRow.Item("CompletingLocatorID"))
            lastcompdate = CDate(currentRow.Item("DateCompleted"))
            lastprimaryid = CStr(currentRow.Item("RequestNumber"))

            ' Transmit time, not completion time, decides after-hours for emergency-type calls.
            Dim xDate As DateTime = currentRow.Item("TransmitDate")
            Dim compDate As Date = currentRow.Item("DateCompleted")

            Dim locateCallType As modGV.CallType = CType(currentRow.Item("CallTypeID"), modGV.CallType)

            ' The If chain below always overwrites this, so every row ends as NORMAL, EMERGENCY or
            ' AFTER HOURS EMERGENCY. That label selects the rate in GetBillingRate.
            prevrow.Item("Type") = "ERROR"


            If locateCallType = modGV.CallType.Emergency Then
                Dim b As Boolean
                b = IsAfterHours(xDate)

                If b = True Then
                    prevrow.Item("Type") = "AFTER HOURS EMERGENCY"

                Else
                    prevrow.Item("Type") = "EMERGENCY"
                End If
            ElseIf locateCallType = modGV.CallType.SewerLateral Then
                Dim b As Boolean
                b = IsAfterHours(xDate)

                If b = True Then
                    prevrow.Item("Type") = "AFTER HOURS EMERGENCY"

                Else
                    prevrow.Item("Type") = "EMERGENCY"
                End If
            Else
                prevrow.Item("Type") = "NORMAL"

            End If
            ' AndAlso checks J first, so once the last row is consumed the stale currentRow is
            ' never compared.
            While J < objtbl.Rows.Count AndAlso currentRow.Item("CompletingLocatorID") = locid AndAlso currentRow.Item("DateCompleted") = lastcompdate AndAlso currentRow.Item("RequestNumber") = lastprimaryid

                Dim doesNotCount As Integer

                ' doesNotCount is 0 only for a category that counts toward the rate and has a value.
                ' Otherwise it is 1.
                If DoesCountToIncreaseBillingRate(currentRow.Item("UtilityBillingCatID")) Then
                    If IsDBNull(currentRow.Item("FieldValue")) = False Then
                        doesNotCount = 0
                    Else
                        doesNotCount = 1
                    End If
                Else
                    doesNotCount = 1
                End If

                ' doesNotCount acts as a Boolean here (nonzero is True). OrElse skips the
                ' FieldValue = 0 test when doesNotCount is 1, which is the case where FieldValue
                ' may be DBNull. Rows of the billed utility never enter this branch, so they
                ' always fall to the Else and flag their own slot.
                If (doesNotCount OrElse (currentRow.Item("FieldValue") = 0)) And (currentRow.Item("UtilityID") <> utilityID) Then
                    'this utility does not affect billing for the utility we are doing billing for

                    If currentRow.Item("FieldValue") <> 0 And (currentRow.Item("UtilityBillingCatID") = 3 Or currentRow.Item("UtilityBillingCatID") = 4) Then
                        ' numUnits counts other-utility rows in categories 3 or 4 with nonzero
                        ' values, and only for utility IDs 42, 46, 50, 54 and 56 to 59. It later
                        ' divides the clear count. For example, two such rows make numUnits 2, so
                        ' a clear count of 6 gives ClearNum 2.
                        rowUtilityID = CInt(currentRow.Item("UtilityID"))
                        If rowUtilityID = 42 Or rowUtilityID = 46 Or rowUtilityID = 50 Or rowUtilityID = 54 Or (rowUtilityID >= 56 And rowUtilityID <= 59) Then
                            numUnits = numUnits + 1
                        End If
                    End If

                Else

                    ' This is reached for a counting, nonzero row of another utility, or for any
                    ' row of the billed utility. Setting 1 again on a later row leaves the flag
                    ' unchanged, so a utility with several rows still adds only 1 to the tier.
                    EVBENORAddress(CInt(currentRow.Item("UtilityID"))) = 1
                End If

                ' Only non-null values of the billed utility feed the counters, and the Utility
                ' column takes that utility's name.
                If (currentRow.Item("UtilityID") = utilityID And (Not IsDBNull(currentRow.Item("FieldValue")))) Then
                    prevrow.Item("Utility") = currentRow.Item("UtilityName")

                    ' A NotApplicable or PreviouslyCharged value other than 1 is not matched here
                    ' and is judged by the ElseIf tests that follow.
                    If (currentRow.Item("UtilityBillingCatID") = BillingCategories.NotApplicable Or currentRow.Item("UtilityBillingCatID") = BillingCategories.PreviouslyCharged) And (Not IsDBNull(currentRow.Item("FieldValue")) AndAlso currentRow.Item("FieldValue") = 1) Then
                        incBill = False
                    ElseIf (currentRow.Item("UtilityBillingCatID") = BillingCategories.MARKED Or currentRow.Item("UtilityBillingCatID") = BillingCategories.CLEARED) Then
                        'No source for this info.

                    ElseIf currentRow.Item("UtilityBillingCatID") = BillingCategories.FC Or currentRow.Item("UtilityBillingCatID") = BillingCategories.OC Or currentRow.Item("UtilityBillingCatID") = BillingCategories.FieldClear Or currentRow.Item("UtilityBillingCatID") = BillingCategories.V Then
                        'if no utility or field clear, just count it
                        lastUtilities = lastUtilities + currentRow.Item("FieldValue")
                    ElseIf currentRow.Item("UtilityBillingCatID") = BillingCategories.CB Then
                        ' CB values feed the curb count, which is billed at curbRate.
                        numField = numField + currentRow.Item("FieldValue")


                        'If we have over billed, add it
                    ElseIf currentRow.Item("UtilityBillingCatID") = BillingCategories.Reassign Then
                        ' Reassign values are billed at reassignRate at flush.
                        lastUtilitiesBillingOC = lastUtilitiesBillingOC + currentRow.Item("FieldValue")

                    ElseIf currentRow.Item("UtilityBIllingCatID") = BillingCategories.UnmarkedClear Then
                        'unmarked clear have different utility prices, so keep track
                        numOC = numOC + currentRow.Item("FieldValue")
                    Else
                        ' Any other category counts as units, priced at the tier rate unitRate.
                        UtilityBilling = UtilityBilling + currentRow.Item("FieldValue")
                    End If
                End If

                ' currentRow is reloaded only while J is in range. After the last row it keeps
                ' pointing at that row, and the J guard ends both loops.
                J = J + 1
                If J < objtbl.Rows.Count Then
                    currentRow = objtbl.Rows(J)
                End If
            End While
        End While

        ' Flushes the final completion, which the loop never writes because flushing happens only
        ' when a new completion starts. The tier is computed the same way here. However, ClearNum
        ' and ClearBill are derived only when lastUtilityTier is 0, whereas the in-loop flush
        ' derives them at tier 1.
        If (Not prevrow Is Nothing) Then
            'need to count up EVBENOR from last locate

            lastUtilityTier = 0
            For r = 56 To 59
                lastUtilityTier = lastUtilityTier + EVBENORAddress(r)
            Next

            lastUtilityTier = lastUtilityTier + EVBENORAddress(42)
            lastUtilityTier = lastUtilityTier + EVBENORAddress(46)
            lastUtilityTier = lastUtilityTier + EVBENORAddress(50)
            lastUtilityTier = lastUtilityTier + EVBENORAddress(54)

            If lastUtilityTier > 6 Then
                lastUtilityTier = 6
            End If

            If ((UtilityBilling > 0) Or lastUtilities > 0 Or numField > 0 Or lastUtilitiesBillingOC > 0 Or numOC > 0) And incBill Then

                prevrow.Item("OneUtility") = 0
                prevrow.Item("TwoUtility") = 0
                prevrow.Item("ThreeUtility") = 0
                prevrow.Item("FourUtility") = 0
                prevrow.Item("FiveUtility") = 0
                prevrow.Item("SixUtility") = 0

                prevrow.Item("OneBill") = 0
                prevrow.Item("TwoBill") = 0
                prevrow.Item("ThreeBill") = 0
                prevrow.Item("FourBill") = 0
                prevrow.Item("FiveBill") = 0
                prevrow.Item("SixBill") = 0

                prevrow.Item("ClearNum") = 0
                prevrow.Item("ClearBill") = 0
                prevrow.Item("CurbNum") = 0
                prevrow.Item("CurbBill") = 0
                prevrow.Item("ReassignNum") = 0
                prevrow.Item("ReassignBill") = 0
                prevrow.Item("UnmarkedNum") = 0
                prevrow.Item("UnmarkedBill") = 0

                Dim unitRate As Double = GetBillingRate(utilityID, lastUtilityTier, prevrow("Type"), RateType.Units)
                Dim otherRate As Double = GetBillingRate(utilityID, lastUtilityTier, prevrow("Type"), RateType.Other)
                Dim curbRate As Double = GetBillingRate(utilityID, lastUtilityTier, prevrow("Type"), RateType.Curb)
                Dim reassignRate As Double = GetBillingRate(utilityID, lastUtilityTier, prevrow("Type"), RateType.Reassign)
                Dim unmarkedClearRate As Double = GetBillingRate(utilityID, lastUtilityTier, prevrow("Type"), RateType.UnmarkedClear)

                If (unitRate = -1 Or otherRate = -1) Then
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                End If

                If (lastUtilityTier = 0) Then
                    prevrow.Item("ClearNum") = lastUtilities / (numUnits + 1)
                    prevrow.Item("ClearBill") = (lastUtilities / (numUnits + 1)) * otherRate
                Else
                    prevrow.Item("ClearNum") = 0
                    prevrow.Item("ClearBill") = 0
                End If

                ' This replaces the divided ClearNum with the raw lastUtilities, while ClearBill
                ' keeps the value set by the If above. For example, lastUtilities 4, numUnits 1
                ' and tier 0 give ClearNum 4 and ClearBill 2 * otherRate.
                prevrow.Item("ClearNum") = lastUtilities

                prevrow.Item("CurbNum") = numField
                prevrow.Item("CurbBill") = numField * curbRate

                prevrow.Item("ReassignNum") = lastUtilitiesBillingOC
                prevrow.Item("ReassignBill") = lastUtilitiesBillingOC * reassignRate

                prevrow.Item("UnmarkedNum") = numOC
                prevrow.Item("UnmarkedBill") = numOC * unmarkedClearRate

                Select Case lastUtilityTier

                    Case 1
                        prevrow.Item("OneUtility") = UtilityBilling
                        prevrow.Item("OneBill") = UtilityBilling * unitRate

                    Case 2
                        prevrow.Item("TwoUtility") = UtilityBilling
                        prevrow.Item("TwoBill") = UtilityBilling * unitRate

                    Case 3
                        prevrow.Item("ThreeUtility") = UtilityBilling
                        prevrow.Item("ThreeBill") = UtilityBilling * unitRate

                    Case 4
                        prevrow.Item("FourUtility") = UtilityBilling
                        prevrow.Item("FourBill") = UtilityBilling * unitRate

                    Case 5
                        prevrow.Item("FiveUtility") = UtilityBilling
                        prevrow.Item("FiveBill") = UtilityBilling * unitRate

                    Case 6, 7, 8, 9
                        prevrow.Item("SixUtility") = UtilityBilling
                        prevrow.Item("SixBill") = UtilityBilling * unitRate

                    ' With lastUtilityTier 0 this message shows, but the row is still added below
                    ' without any tier amounts.
                    Case Else
                        MsgBox("Error, invalid number of utilities")
                End Select

                Summary.Tables(0).Rows.Add(prevrow)
            End If
        End If

        ' The returned table still belongs to the Summary DataSet created in this call.
        Return Summary.Tables(0)

    End Function

End Class
