' Builds the summary report table for one utility from completed locates that have not been
' invoiced. A first query finds this utility's completion records before the end date. A second
' query reloads every utility's billing rows on those same completions, ordered so that one
' completion's rows sit together. The rows are then walked in groups keyed by completing locator,
' completion date and request number, and each group becomes at most one report row, priced by the
' number of utilities on the job and the locate type. A group's row is written when the next group
' starts, and the last group is written after the loop ends.
Imports System.Text

Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

#Region "CreateSummaryTaltario"

    'Creates the Taltario Summary Report
    Private Function CreateSummaryTaltario(ByVal enddate As Date, ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable

        '----CRYSTAL REPORTS
        'LOAD CORRECT DATASET
        Dim ds As DataSet = New DataSet()
        ' The report's table layout comes from the schema file in the application's Reports
        ' folder. Clearing table 0 leaves an empty table with the report columns, which the loop
        ' fills through NewRow.
        ds.ReadXml(Application.StartupPath + "\Reports\XSD\SummaryReport.xsd")
        ds.Tables(0).Clear()


        'DECLARE LOCAL VARIABLES
        Dim dateCondition As String = " DateCompleted < '" & enddate.Year & "-" & enddate.Month & "-" & enddate.Day & "  00:00:00'"

        Dim dtTable As DataTable

        Dim row As DataRow

        Dim currentCompletionDate As DateTime
        Dim currentCompletionLocId As Integer
        Dim currentRequest As String = "-1"
        Dim currentDateCompleted As Date
        Dim command As String = String.Empty

        Dim countUnit As Integer

        Dim count As Integer

        Dim isComplete As Boolean

        Dim taskSelect As DataTable

        Dim countOther As Integer

        Dim unitInOtherThanFirst As Integer

        Dim otherCount As Integer

        Dim UtilityTracker() As Integer

        Dim count1 As Integer

        Dim count2 As Integer

        Dim subUnits As Integer

        Dim purgedOtherCount As Integer

        Dim counter As Integer
        Dim tempRow As DataRow
        Dim primaryIdList As StringBuilder
        Dim idcount As Integer
        Dim temp As String
        Dim tempTable As DataTable

        Dim emergencyAfterHours As Boolean
        Dim sewerAfterHours As Boolean
        Dim soloequal As Boolean

        Dim NumUtilities As Integer
        Dim UnitToBill As Double
        Dim OtherToBill As Double
        Dim UnitType As Integer
        Dim MustBill As Boolean

        Dim OtherQuantity As Integer
        Dim ClearedQuantity As Integer


        Dim lastNumUtilities As Integer
        Dim scenarioA As Boolean
        Dim scenarioB As Boolean
        Dim scenarioC As Boolean
        Dim idx As Integer

        Dim IsMUNI As Integer
        Dim transmitDate As Date

        'DECODE DELIMITER
        temp = ""

        'POPULATE LOCALS
        purgedOtherCount = 0
        unitInOtherThanFirst = 0
        countOther = 0
        otherCount = 0
        tempRow = Nothing


        'STRSELECT QUERY
        command = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
        " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
        " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
        " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
        " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
        " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
        " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
        " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
        " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID, " & _
        " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
        " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" & _
        " FROM " & _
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
        " WHERE DateCompleted is not null and isInvoiced=0 and " & dateCondition & whereClause & " and tbCompletions_AuxiliaryDetails.UtilityID = " & utilityID


        'EXECUTE QUERY
        taskSelect = modGV.cnnServerConnection.SelectTable(command, True, False)

        ' The first query keeps only rows of this utility that are not invoiced and were completed
        ' before midnight at the start of enddate. whereClause is appended straight after that
        ' condition, so a non-empty value must begin with its own connector such as ' and'. When
        ' nothing matches, the query's own empty table is returned, which has the query columns
        ' rather than the report columns.
        If (taskSelect.Rows.Count = 0) Then
            Return taskSelect
        End If

        'CLEANSE QUERY OF DUPLICATE PRIMARIES
        primaryIdList = New StringBuilder
        ' Builds an SQL IN list such as (12,12,40) from every PrimaryID found. A primary with
        ' several billing rows appears more than once, which IN tolerates. The early return above
        ' makes the list non-empty, so removing the last character drops a trailing comma.
        primaryIdList.Append("(")
        For Each selectedRow As DataRow In taskSelect.Rows
            primaryIdList.Append(selectedRow("PrimaryID") & ",")
        Next
        primaryIdList.Remove(primaryIdList.Length - 1, 1)
        primaryIdList.Append(")")
        ' Repeats the same joins but drops the isInvoiced and utility filters, so it returns the
        ' rows of every utility on each found completion. The grouping loop needs those other
        ' utilities to count how many share the job.
        command = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
       " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
       " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
       " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
       " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
       " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
       " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
       " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
       " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID, " & _
       " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
       " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" & _
       " FROM " & _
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
       " WHERE DateCompleted is not null and " & dateCondition & whereClause & " and tbCompletions_Primary.PrimaryID in " & primaryIdList.ToString()

        ' Ordering by DateCompleted then RequestNumber places one completion's rows next to each
        ' other, which the grouping depends on: each row is only compared with the current group's
        ' key, never with earlier rows. This call goes through modGV.cnn, not the connection used
        ' for the first query.
        dtTable = modGV.cnn.SelectTableOrdered(command, "DateCompleted,RequestNumber")

        ' row stays Nothing until the first group starts, so the outer loop writes nothing on its
        ' first pass.
        row = Nothing
        currentRequest = "-1"
        currentCompletionLocId = -1
        currentCompletionDate = New DateTime
        counter = 0
        ' ReDim (n) gives slots 0..n, indexed directly by UtilityID. An id above
        ' _EVBENORTotalUtilities throws. Each slot holds 0 or 1, so the sum is the number of distinct
        ' utilities on the job.
        ReDim UtilityTracker(_EVBENORTotalUtilities)
        For idx = 0 To UtilityTracker.Length - 1
            UtilityTracker(idx) = 0
        Next idx
        countUnit = 0
        count1 = 0
        count2 = 0
        subUnits = 0
        OtherQuantity = 0
        ClearedQuantity = 0
        ' MustBill starts true for each group, and only the NotApplicable or PreviouslyCharged
        ' case below turns it off.
        MustBill = True
        count = 0

        ' tempRow is a look-ahead pointer to the row at index count, which the inner loop compares
        ' with the current group key. On an empty result it stays Nothing, and the outer loop
        ' never runs.
        If (dtTable.Rows.Count > 0) Then
            tempRow = dtTable.Rows(0)
        End If

        'for purposes of this report then Cmoney and mab and cleared busted will be treated as other //due to software complications
        'other= an extra charge in addition to the unit
        'unit = the cost of a standard locate
        'busted = a locate started in the field but unable to be completed due to uncollectible issues (Full= requires full clear, reduced=partial clear)
        'clear= a locate started in office which under office control can not be completed //cleared= full control, cleared reduced = partial control
        'cancel = a locate not completed

        Do While count < dtTable.Rows.Count


            ' Reaching here with a row means the previous group has just ended, so it is priced
            ' and written before the new group replaces row. NumUtilities is the sum of the
            ' tracker slots, capped at 5. For example, the report's utility plus two others with
            ' counted values gives 3 and fills the Three columns.
            If (Not row Is Nothing) Then

                NumUtilities = 0
                For idx = 0 To UtilityTracker.Length - 1
                    NumUtilities = NumUtilities + UtilityTracker(idx)
                Next idx
                If NumUtilities > 5 Then NumUtilities = 5


                ' A group is written only when it has some cleared or other quantity and is still
                ' billable. Groups holding only MARKED or CLEARED entries, or only zero values,
                ' produce no report row.
                If (((OtherQuantity <> 0) Or (ClearedQuantity <> 0)) And MustBill) Then

                    row("OneUtility") = 0
                    row("TwoUtility") = 0
                    row("ThreeUtility") = 0
                    row("FourUtility") = 0
                    row("FiveUtility") = 0

                    row("OneBill") = 0
                    row("TwoBill") = 0
                    row("ThreeBill") = 0
                    row("FourBill") = 0
                    row("FiveBill") = 0

                    row("ClearNum") = 0
                    row("ClearBill") = 0

                    ' Both rates depend on the utility, the capped utility count and the Type
                    ' label. A -1 from either aborts the whole report with a message and returns
                    ' Nothing.
                    UnitToBill = GetBillingRate(utilityID, NumUtilities, row("Type"), RateType.Units, False)
                    OtherToBill = GetBillingRate(utilityID, NumUtilities, row("Type"), RateType.Other, False)
                    If ((UnitToBill = -1) Or (OtherToBill = -1)) Then
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    End If

                    ' Other quantity is priced at the unit rate and cleared quantity at the other
                    ' rate. With OtherQuantity 2, ClearedQuantity 1, a unit rate of 30 and an
                    ' other rate of 10, the tier's Bill column gets 60, its ClearBill column gets
                    ' 10, and ClearBill here also gets 10.
                    row("ClearNum") = ClearedQuantity
                    row("ClearBill") = ClearedQuantity * OtherToBill

                    Select Case NumUtilities
                        Case 1
                            row("OneUtility") = OtherQuantity
                            row("OneClearNum") = ClearedQuantity
                            row("OneBill") = OtherQuantity * UnitToBill
                            row("OneClearBill") = ClearedQuantity * OtherToBill
                        Case 2
                            row("TwoUtility") = OtherQuantity
                            row("TwoClearNum") = ClearedQuantity
                            row("TwoBill") = OtherQuantity * UnitToBill
                            row("TwoClearBill") = ClearedQuantity * OtherToBill
                        Case 3
                            row("ThreeUtility") = OtherQuantity
                            row("ThreeClearNum") = ClearedQuantity
                            row("ThreeBill") = OtherQuantity * UnitToBill
                            row("ThreeClearBill") = ClearedQuantity * OtherToBill
                        Case 4
                            row("FourUtility") = OtherQuantity
                            row("FourClearNum") = ClearedQuantity
                            row("FourBill") = OtherQuantity * UnitToBill
                            row("FourClearBill") = ClearedQuantity * OtherToBill
                        ' Because of the cap, 5 is the only value that reaches this case. A count
                        ' of 0 falls to Case Else, which shows a message but still adds the row
                        ' with only ClearNum and ClearBill filled.
                        Case 5, 6, 7, 8, 9
                            row("FiveUtility") = OtherQuantity
                            row("FiveClearNum") = ClearedQuantity
                            row("FiveBill") = OtherQuantity * UnitToBill
                            row("FiveClearBill") = ClearedQuantity * OtherToBill
                        Case Else
                            MsgBox("Error, invalid number of utilities:" & NumUtilities & " units:" & OtherQuantity & " other:" & ClearedQuantity & " bill:" & MustBill)
                    End Select

                    'If count = .count, AddRow was hit via END IF, write row to table
                    ds.Tables(0).Rows.Add(row)
                End If
            End If
            ' Starts the next group with a fresh report row, zeroed quantities and an emptied
            ' utility tracker. The row is not in the table yet; Rows.Add happens only when the
            ' group is written.
            row = ds.Tables(0).NewRow
            OtherQuantity = 0
            ClearedQuantity = 0
            MustBill = True


            For idx = 0 To UtilityTracker.Length - 1
                UtilityTracker(idx) = 0
            Next idx

            'POPULATE REPORT VARIABLES
            row("Address") = dtTable.Rows(count)("LocateAddress")
            ' Descriptive columns come from the group's first source row. Later rows of the group
            ' only add to the quantities and may set Utility.
            row("CompletionDate") = dtTable.Rows(count)("DateCompleted")
            row("Name") = dtTable.Rows(count)("FirstName") & " " & dtTable.Rows(count)("LastName")
            row("RequestNumber") = dtTable.Rows(count)("RequestNumber")
            row("AuxiliaryDetailID") = dtTable.Rows(count)("AuxiliaryDetailID")
            row("Dash") = dtTable.Rows(count)("PrimaryID")

            'POPULATE PROGRAM HISTORY VARIABLES
            currentCompletionLocId = CType(dtTable.Rows(count)("CompletingLocatorID"), Integer)
            ' The locator, completion date and request number read here form the group key the
            ' inner loop compares against; transmitDate decides the after-hours split.
            currentCompletionDate = CType(dtTable.Rows(count)("DateCompleted"), Date)
            currentRequest = dtTable.Rows(count)("RequestNumber")
            transmitDate = CType(dtTable.Rows(count)("TransmitDate"), Date)
            currentDateCompleted = CType(dtTable.Rows(count)("DateCompleted"), Date)
            Dim eCallType As CallType = CType(dtTable.Rows(count)("CallTypeID"), CallType)


            'Specify type of locate
            row("Type") = "ERROR"
            ' The Type label is passed to GetBillingRate, so it selects the rate. Emergency and
            ' sewer lateral calls share the same two labels, split by IsAfterHours on the transmit
            ' date. The five priority call types map to PRIORITY and everything else to NORMAL, so
            ' the ERROR placeholder is always replaced.
            If eCallType = CallType.Emergency Then
                emergencyAfterHours = IsAfterHours(transmitDate)
                If emergencyAfterHours = True Then
                    row("Type") = "AFTER HOURS EMERGENCY"
                Else
                    row("Type") = "EMERGENCY"
                End If
            ElseIf eCallType = CallType.SewerLateral Then
                sewerAfterHours = IsAfterHours(transmitDate)
                If sewerAfterHours = True Then
                    row("Type") = "AFTER HOURS EMERGENCY"
                Else
                    row("Type") = "EMERGENCY"
                End If
            ElseIf (eCallType = CallType.Priority0 Or eCallType = CallType.Priority1 Or _
                  eCallType = CallType.Priority2 Or eCallType = CallType.Priority3 Or _
                  eCallType = CallType.Priority4) Then
                row("Type") = "PRIORITY"
            Else
                row("Type") = "NORMAL"
            End If


            ' Consumes consecutive rows while the look-ahead row matches the current locator,
            ' completion date and request number. The first pass always matches, because the key
            ' was just read from this same row. The count test comes first, so a stale tempRow
            ' left at the last row is not compared once the table is exhausted.
            Do While (count < dtTable.Rows.Count AndAlso tempRow("CompletingLocatorID") = currentCompletionLocId AndAlso tempRow("DateCompleted") = currentCompletionDate AndAlso tempRow("RequestNumber") = currentRequest)

                ' UnitType 0 marks a row whose billing category raises the rate tier and whose
                ' FieldValue is present; every other row gets 1.
                If (DoesCountToIncreaseBillingRate(CType(dtTable.Rows(count)("UtilityBillingCatID"), Integer)) AndAlso _
                    Not IsDBNull(dtTable.Rows(count)("FieldValue"))) Then
                    UnitType = 0
                Else
                    UnitType = 1
                End If

                ' A row of another utility counts toward the tier only when it is UnitType 0 with
                ' a non-zero value. A row of the report's own utility always sets its slot. OrElse
                ' keeps the FieldValue = 0 test off rows with a null value, since UnitType 0
                ' already implies a value is present. Repeated rows of one utility leave its slot
                ' at 1.
                If (((UnitType <> 0) OrElse (dtTable.Rows(count)("FieldValue") = 0)) And _
                    (dtTable.Rows(count)("UtilityID") <> utilityID)) Then
                Else
                    UtilityTracker(dtTable.Rows(count)("UtilityID")) = 1
                End If

                ' Only the report's own utility contributes quantities and the Utility name, and
                ' only from rows that have a value.
                If (dtTable.Rows(count)("UtilityID") = utilityID) And Not IsDBNull(dtTable.Rows(count)("FieldValue")) Then
                    'keep utility record
                    row("Utility") = dtTable.Rows(count)("UtilityName")

                    ' A value of 1 in the NotApplicable or PreviouslyCharged category suppresses
                    ' the whole group, whatever else it accumulates.
                    If (((dtTable.Rows(count)("UtilityBillingCatID") = modGV.BillingCategories.NotApplicable Or dtTable.Rows(count)("UtilityBillingCatID") = modGV.BillingCategories.PreviouslyCharged))) And _
                        ((Not IsDBNull(dtTable.Rows(count)("FieldValue"))) AndAlso dtTable.Rows(count)("FieldValue") = 1) Then
                        MustBill = False
                    ElseIf (dtTable.Rows(count)("UtilityBillingCatID") = modGV.BillingCategories.MARKED Or dtTable.Rows(count)("UtilityBillingCatID") = modGV.BillingCategories.CLEARED) Then
                    ElseIf (dtTable.Rows(count)("UtilityBillingCatID") = modGV.BillingCategories.FC Or dtTable.Rows(count)("UtilityBillingCatID") = modGV.BillingCategories.OC Or dtTable.Rows(count)("UtilityBillingCatID") = modGV.BillingCategories.FieldClear Or dtTable.Rows(count)("UtilityBillingCatID") = modGV.BillingCategories.V Or dtTable.Rows(count)("UtilityBillingCatID") = modGV.BillingCategories.CB) Then
                        ' MARKED and CLEARED add nothing. FC, OC, FieldClear, V and CB accumulate
                        ' into ClearedQuantity, and every remaining category accumulates into
                        ' OtherQuantity.
                        ClearedQuantity += dtTable.Rows(count)("FieldValue")
                    Else
                        'reduced and full busted
                        OtherQuantity += dtTable.Rows(count)("FieldValue")
                    End If
                End If

                ' tempRow moves only while count is in range. The outer loop shares the same
                ' count, so a key change ends the inner loop and the next group starts at that
                ' row.
                count += 1
                If (count < dtTable.Rows.Count) Then
                    tempRow = dtTable.Rows(count)
                End If

            Loop

        Loop

        ' The last group has no following group to trigger its write, so it is priced and written
        ' here under the same rules as inside the loop.
        If (Not row Is Nothing) Then
            lastNumUtilities = 0
            For idx = 0 To UtilityTracker.Length - 1
                lastNumUtilities = lastNumUtilities + UtilityTracker(idx)
            Next idx
            If lastNumUtilities > 5 Then lastNumUtilities = 5


            If (((OtherQuantity <> 0) Or (ClearedQuantity <> 0)) And MustBill) Then

                row("OneUtility") = 0
                row("TwoUtility") = 0
                row("ThreeUtility") = 0
                row("FourUtility") = 0
                row("FiveUtility") = 0

                row("OneBill") = 0
                row("TwoBill") = 0
                row("ThreeBill") = 0
                row("FourBill") = 0
                row("FiveBill") = 0

                row("ClearNum") = 0
                row("ClearBill") = 0

                ' A -1 rate here also abandons the report and returns Nothing.
                UnitToBill = GetBillingRate(utilityID, lastNumUtilities, row("Type"), RateType.Units, False)
                OtherToBill = GetBillingRate(utilityID, lastNumUtilities, row("Type"), RateType.Other, False)
                If ((UnitToBill = -1) Or (OtherToBill = -1)) Then
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                End If

                row("ClearNum") = ClearedQuantity
                row("ClearBill") = ClearedQuantity * OtherToBill


                Select Case lastNumUtilities

                    Case 1
                        row("OneUtility") = OtherQuantity
                        row("OneClearNum") = ClearedQuantity
                        row("OneBill") = OtherQuantity * UnitToBill
                        row("OneClearBill") = ClearedQuantity * OtherToBill
                    Case 2
                        row("TwoUtility") = OtherQuantity
                        row("TwoClearNum") = ClearedQuantity
                        row("TwoBill") = OtherQuantity * UnitToBill
                        row("TwoClearBill") = ClearedQuantity * OtherToBill
                    Case 3
                        row("ThreeUtility") = OtherQuantity
                        row("ThreeClearNum") = ClearedQuantity
                        row("ThreeBill") = OtherQuantity * UnitToBill
                        row("ThreeClearBill") = ClearedQuantity * OtherToBill
                    Case 4
                        row("FourUtility") = OtherQuantity
                        row("FourClearNum") = ClearedQuantity
                        row("FourBill") = OtherQuantity * UnitToBill
                        row("FourClearBill") = ClearedQuantity * OtherToBill
                    Case 5, 6, 7, 8, 9
                        row("FiveUtility") = OtherQuantity
                        row("FiveClearNum") = ClearedQuantity
                        row("FiveBill") = OtherQuantity * UnitToBill
                        row("FiveClearBill") = ClearedQuantity * OtherToBill

                    ' A utility count of 0 lands here; the row is still added with only ClearNum
                    ' and ClearBill filled.
                    Case Else
                        MsgBox("Error, invalid number of utilities")
                End Select

                'If count = .count, AddRow was hit via END IF, write row to table
                ds.Tables(0).Rows.Add(row)
            End If
        End If

        'RETURN VARIABLES
        Return ds.Tables(0)

    End Function

#End Region

End Class
