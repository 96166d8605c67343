' Builds a per-request billing summary for one utility's main flush work over the date range
' picked on the form's two calendars. The table layout comes from a report schema file, and the
' rows come from one joined completions query sorted by completion date and request number.
' Consecutive result lines that share a completing locator, completion date and request number
' form one group. Each group's quantities are summed, and one summary row is written only when the
' group has main flush quantity and billing is not suppressed. The tier depends on how many
' utilities the request touched, and rates come from the hourly and billing rate lookups.
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Globalization
Imports ComponentGo
Imports ComponentGo.Calendars

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

#Region "Methods Needed For Currently Unused Summary"
    ''' <summary>
    ''' Returns the filled summary table, or Nothing if a rate lookup reports -1 for any group, so
    ''' callers must handle Nothing. With no matching completions it returns the empty table.
    ''' </summary>
    Private Function CreateSummarySyroRenMainFlush(ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable
        Dim summarySet As DataSet = New DataSet
        ' The table's columns come from the schema file under the application's Reports\XSD
        ' folder. Clear makes sure the table starts with no rows before groups are added.
        summarySet.ReadXml(Application.StartupPath & "\Reports\XSD\MelvazoSummaryReport.xsd")
        summarySet.Tables(0).Clear()

        Dim bDate As String
        ' The start date is inclusive from midnight and the end date is exclusive at midnight, so
        ' completions on the end date itself fall outside the range. Month and day are written
        ' without zero padding.
        bDate = " DateCompleted >= '" & calStartDate.SelectedDate.Year & "-" & calStartDate.SelectedDate.Month & "-" & calStartDate.SelectedDate.Day & "  00:00:00' and DateCompleted < '" & calEndDate.SelectedDate.Year & "-" & calEndDate.SelectedDate.Month & "-" & calEndDate.SelectedDate.Day & "  00:00:00'"
        Dim row1, row3 As DataRow
        Dim lastRequestNumber As String = "-1"
        Dim lastLocatorid As Integer = -1
        Dim lastDateCompleted As Date

        Dim k As Integer = 0
        Dim unitBill As Integer = 0

        Dim command As String = ""

        Dim assignments As DataTable

        ' whereClause is appended straight after the date filter with no separator, so a non-empty
        ' value must begin with its own " and ...". The inner join to AssignmentPolygons keeps
        ' only assignments that have polygons and can repeat lines, which DISTINCT collapses.
        command = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " &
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
                   " INNER JOIN tbCompletions_Billing ON " &
                   " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " &
                   " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " &
                   " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " &
                   " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " &
                   " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " &
                   " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " &
                   " WHERE tbCompletions_Primary.CompletingLocatorID is not null and " & bDate & whereClause &
                   " ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"


        assignments = cnn.SelectTable(command, True, False)

        ' Nothing here means no group is pending, so the first pass of the outer loop writes
        ' nothing.
        row3 = Nothing

        ' This array holds _EVBENORTotalUtilities + 1 slots and is indexed directly by UtilityID, so
        ' every UtilityID in the result must be at most _EVBENORTotalUtilities or the assignment below
        ' throws.
        Dim appliedUtilities(_EVBENORTotalUtilities) As Integer

        For idx = 0 To appliedUtilities.Length - 1
            appliedUtilities(idx) = 0
        Next
        Dim doesBill As Boolean = True
        Dim numBill As Double = 0

        Dim counter As Integer = 0


        ' row1 is primed with the first line; after this only the inner loop advances it.
        If assignments.Rows.Count > 0 Then
            row1 = assignments.Rows(counter)
        End If


        While counter < assignments.Rows.Count
            ' A group is only written out when the next group begins, so this block finishes the
            ' previous group before row3 is replaced.
            If Not row3 Is Nothing Then

                Dim numUtil As Integer = 0
                For idx = 0 To appliedUtilities.Length - 1
                    numUtil += appliedUtilities(idx)
                Next

                ' Requests touching more than five utilities are billed at the five-utility tier.
                If numUtil > 5 Then
                    numUtil = 5
                End If
                ' Groups with no main flush quantity, or whose billing was suppressed by a
                ' not-applicable or previously-charged line, produce no summary row. Their row3 is
                ' discarded at the next NewRow.
                If numBill > 0 And doesBill Then

                    ' Zeroing the plain tier columns leaves 0 rather than DBNull in every tier the
                    ' group does not use.
                    row3("OneUtility") = 0
                    row3("TwoUtility") = 0
                    row3("ThreeUtility") = 0
                    row3("FourUtility") = 0
                    row3("FiveUtility") = 0
                    row3("OneBill") = 0
                    row3("TwoBill") = 0
                    row3("ThreeBill") = 0
                    row3("FourBill") = 0
                    row3("FiveBill") = 0
                    row3("ClearNum") = 0
                    row3("ClearBill") = 0
                    ' GetHourlyRate prices the main flush quantity in tier one. The unit and other
                    ' rates depend on the tier and on the call type label set when the group
                    ' began.
                    Dim hourlyRate As Double = GetHourlyRate(utilityID)
                    Dim unitRate As Double = GetBillingRate(utilityID, numUtil, row3("Type"), RateType.Units)
                    Dim otherRate As Double = GetBillingRate(utilityID, numUtil, row3("Type"), RateType.Other)

                    ' -1 from either rate lookup abandons the whole summary, including rows
                    ' already added.
                    If unitRate = -1 Or otherRate = -1 Then
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    End If
                    ' The clear quantity is priced with the other rate in every tier. For example,
                    ' k = 3 at an other rate of 15 gives ClearBill 45.
                    row3("ClearNum") = k
                    row3("ClearBill") = (k * otherRate)
                    Select Case numUtil
                        ' The single-utility tier bills main flush hours. For example, numBill 2.5
                        ' at an hourly rate of 80 gives OneBill 200. Tiers two and up bill
                        ' unitBill at the unit rate instead, for example 4 × 12 = 48, and numBill
                        ' is not priced there.
                        Case 1
                            If numBill > 0 Then
                                row3("OneUtility") = numBill
                                row3("OneBill") = (numBill * hourlyRate)
                            Else
                                row3("OneUtility") = unitBill
                                row3("OneBill") = (unitBill * unitRate)
                            End If
                            row3("OneClearNum") = k
                            row3("OneClearBill") = (k * otherRate)

                        Case 2
                            row3("TwoUtility") = unitBill
                            row3("TwoClearNum") = k
                            row3("TwoBill") = (unitBill * unitRate)
                            row3("TwoClearBill") = (k * otherRate)
                        Case 3
                            row3("ThreeUtility") = unitBill
                            row3("ThreeClearNum") = k
                            row3("ThreeBill") = (unitBill * unitRate)
                            row3("ThreeClearBill") = (k * otherRate)
                        Case 4
                            row3("FourUtility") = unitBill
                            row3("FourClearNum") = k
                            row3("FourBill") = (unitBill * unitRate)
                            row3("FourClearBill") = (k * otherRate)
                        Case 5, 6, 7, 8, 9
                            row3("FiveUtility") = unitBill
                            row3("FiveClearNum") = k
                            row3("FiveBill") = (unitBill * unitRate)
                            row3("FiveClearBill") = (k * otherRate)
                        Case Else
                            MsgBox("Error, invalid number of utilities:" & numUtil & " units:" & unitBill & " other:" & k & " bill:" & doesBill)
                    End Select
                    ' row3 was created with NewRow, and only this call attaches it to the table.
                    summarySet.Tables(0).Rows.Add(row3)
                End If
            End If
            ' A new group starts here. Every accumulator and utility mark is reset so nothing
            ' carries over from the previous request.
            row3 = summarySet.Tables(0).NewRow()

            unitBill = 0
            numBill = 0
            k = 0
            doesBill = True

            For idx = 0 To appliedUtilities.Length - 1
                appliedUtilities(idx) = 0
            Next


            ' Header fields come from the group's first line. The three last* values are the keys
            ' that decide where the group ends.
            row3.Item("Address") = row1.Item("LocateAddress") 'Address
            row3.Item("CompletionDate") = row1.Item("DateCompleted") 'Completion Date
            row3.Item("Name") = row1.Item("FirstName") & " " & row1.Item("LastName") 'Locator Name
            row3.Item("RequestNumber") = row1.Item("RequestNumber") 'Request Number
            row3.Item("Dash") = row1("PrimaryID") 'Dash
            lastLocatorid = row1.Item("CompletingLocatorID") 'locator id
            lastDateCompleted = row1.Item("DateCompleted") 'Date Completed
            lastRequestNumber = row1.Item("RequestNumber") 'RequestNumber
            Dim tDate As Date = row1.Item("TransmitDate") 'tbCompletions_Assignments.TransmitDate
            Dim calcDate As Date = row1.Item("DateCompleted") 'tbCompletions_Primary.DateCompleted
            Dim CallType As modGV.CallType = row1.Item("CallTypeID") 'tbCompletions_Assignments.CallTypeID
            row3("Type") = "ERROR"

            ' Emergency and sewer lateral calls share the same labels. Whether they are after
            ' hours is judged from TransmitDate, not from the completion date.
            If CallType = modGV.CallType.Emergency Then 'Is Emergency Type
                Dim isAH As Boolean = IsAfterHours(tDate)
                If (isAH) Then
                    row3("Type") = "AFTER HOURS EMERGENCY"
                Else
                    row3("Type") = "EMERGENCY"
                End If
            ElseIf CallType = modGV.CallType.SewerLateral Then 'Is Sewer Laterals Type
                Dim isAH As Boolean = IsAfterHours(tDate)
                If (isAH) Then
                    row3("Type") = "AFTER HOURS EMERGENCY"
                Else
                    row3("Type") = "EMERGENCY"
                End If
            Else
                row3("Type") = "NORMAL"
            End If

            ' The inner loop consumes consecutive lines with the same three keys. It relies on the
            ' ORDER BY to keep lines of one request adjacent.
            While counter < assignments.Rows.Count AndAlso row1.Item("CompletingLocatorID") = lastLocatorid _
            AndAlso row1.Item("DateCompleted") = lastDateCompleted AndAlso row1.Item("RequestNumber") = lastRequestNumber

                Dim doesNotCount As Integer
                ' A line counts toward the utility tier only if its billing category raises the
                ' rate and it has a value.
                If DoesCountToIncreaseBillingRate(row1("UtilityBillingCatID")) AndAlso Not IsDBNull(row1("FieldValue")) Then
                    doesNotCount = 0
                Else
                    doesNotCount = 1
                End If

                ' The billed utility is always marked. Another utility is marked only when its
                ' category counts and its value is nonzero. Note that doesNotCount is
                ' 0 exactly when the line does count.
                If ((doesNotCount OrElse row1("FieldValue") = 0) And (row1("UtilityID") <> utilityID)) Then

                Else
                    appliedUtilities(row1("UtilityID")) = 1
                End If

                ' Only the billed utility's lines with a value feed the quantities. Lines of other
                ' utilities affect only the tier count.
                If row1.Item("UtilityID") = utilityID And Not IsDBNull(row1.Item("FieldValue")) Then
                    row3.Item("Utility") = row1.Item("UtilityName") 'UtilityName
                    ' A not-applicable or previously-charged value of 1 suppresses the whole
                    ' group. Once doesBill is False, it stays False until the next group resets
                    ' it.
                    If (row1.Item("UtilityBillingCatID") = BillingCategories.NotApplicable Or row1.Item("UtilityBillingCatID") = BillingCategories.PreviouslyCharged) And ((Not IsDBNull(row1.Item("FieldValue"))) AndAlso row1.Item("FieldValue") = 1) Then
                        doesBill = False
                    Else
                        ' Marked and cleared lines add nothing to any quantity.
                        If row1.Item("UtilityBillingCatID") = BillingCategories.MARKED Or row1.Item("UtilityBillingCatID") = BillingCategories.CLEARED Then

                        ElseIf row1.Item("UtilityBillingCatID") = BillingCategories.FC Or row1.Item("UtilityBillingCatID") = BillingCategories.OC _
                            Or row1.Item("UtilityBillingCatID") = BillingCategories.FieldClear Or row1.Item("UtilityBillingCatID") = BillingCategories.V _
                            Or row1.Item("UtilityBillingCatID") = BillingCategories.CB Then
                            ' k collects the clearance-type quantities that are priced at the
                            ' other rate.
                            k += row1.Item("FieldValue")

                        ElseIf row1.Item("UtilityBillingCatID") = BillingCategories.MainFlush Then
                            ' numBill collects main flush quantity, and only groups where it ends
                            ' above zero are written.
                            numBill += row1.Item("FieldValue")
                        Else
                            ' Every remaining category counts as billable units for tiers two and
                            ' up.
                            unitBill += row1.Item("FieldValue")
                        End If
                    End If
                End If
                ' On the last line, counter reaches the row count while row1 stays on that line.
                ' The counter test is what stops both loops.
                counter += 1
                If counter < assignments.Rows.Count Then
                    row1 = assignments.Rows(counter)
                End If
            End While
        End While
        'append last record
        If Not row3 Is Nothing Then
            ' The last group is finished here because the loop only flushes a group when the next
            ' one begins. Like the loop, this also fills the tier's own clear columns.
            Dim numUtil As Integer = 0
            For idx = 0 To appliedUtilities.Length - 1
                numUtil += appliedUtilities(idx)
            Next
            If numUtil > 5 Then
                numUtil = 5
            End If
            ' The same conditions and pricing as the in-loop flush apply to the final group.
            If numBill > 0 And doesBill Then

                row3("OneUtility") = 0
                row3("TwoUtility") = 0
                row3("ThreeUtility") = 0
                row3("FourUtility") = 0
                row3("FiveUtility") = 0
                row3("OneBill") = 0
                row3("TwoBill") = 0
                row3("ThreeBill") = 0
                row3("FourBill") = 0
                row3("FiveBill") = 0
                row3("ClearNum") = 0
                row3("ClearBill") = 0
                Dim hourlyRate As Double = GetHourlyRate(utilityID)
                Dim unitRate As Double = GetBillingRate(utilityID, numUtil, row3("Type"), RateType.Units)
                Dim otherRate As Double = GetBillingRate(utilityID, numUtil, row3("Type"), RateType.Other)

                ' Here too, a -1 rate discards the whole summary rather than just the last group.
                If unitRate = -1 Or otherRate = -1 Then
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                End If

                row3("ClearNum") = k
                row3("ClearBill") = (k * otherRate)
                Select Case numUtil
                    Case 1
                        If numBill > 0 Then
                            row3("OneUtility") = numBill
                            row3("OneBill") = (numBill * hourlyRate)
                        Else
                            row3("OneUtility") = unitBill
                            row3("OneBill") = (unitBill * unitRate)
                        End If
                        row3("OneClearNum") = k
                        row3("OneClearBill") = (k * otherRate)
                    Case 2
                        row3("TwoUtility") = unitBill
                        row3("TwoClearNum") = k
                        row3("TwoBill") = (unitBill * unitRate)
                        row3("TwoClearBill") = (k * otherRate)
                    Case 3
                        row3("ThreeUtility") = unitBill
                        row3("ThreeClearNum") = k
                        row3("ThreeBill") = (unitBill * unitRate)
                        row3("ThreeClearBill") = (k * otherRate)
                    Case 4
                        row3("FourUtility") = unitBill
                        row3("FourClearNum") = k
                        row3("FourBill") = (unitBill * unitRate)
                        row3("FourClearBill") = (k * otherRate)
                    Case 5, 6, 7, 8, 9
                        row3("FiveUtility") = unitBill
                        row3("FiveClearNum") = k
                        row3("FiveBill") = (unitBill * unitRate)
                        row3("FiveClearBill") = (k * otherRate)
                    Case Else
                        MsgBox("Error, invalid number of utilities")
                End Select
                summarySet.Tables(0).Rows.Add(row3)
            End If
        End If
        ' The table holds one row per written group, in completion date and request number order.
        Return summarySet.Tables(0)

    End Function

    ''' <summary>
    ''' Returns the HourlyRate of the first matching row for the utility, converted to Integer, so
    ''' any fractional rate is rounded. With no row, or after an exception is shown, it returns 0.
    ''' </summary>
    Private Function GetHourlyRate(ByVal UtilityID As Utilities) As Integer
        Try
            Dim command As String = String.Empty
            command = "Select HourlyRate from tbBilling_HourlyRates where UtilityID=" & UtilityID
            Dim tbl As DataTable = cnn.SelectTable(command, True, False)
            Dim hourlyRate As Integer
            If tbl.Rows.Count > 0 Then
                hourlyRate = tbl.Rows(0)("HourlyRate")
            End If
            Return hourlyRate
        Catch es As Exception
            MsgBox(es.Message)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetHourlyRate but reads the incentive rate table. It returns 0 when no row
    ''' matches or after a failure is shown.
    ''' </summary>
    Private Function GetHourlyIncentiveRate(ByVal UtilityID As Utilities) As Integer
        Try
            Dim command As String = String.Empty
            command = "Select HourlyRate from tbBilling_HourlyIncentiveRates where UtilityID=" & UtilityID
            Dim tbl As DataTable = cnn.SelectTable(command, True, False)
            Dim hourlyRate As Integer
            If tbl.Rows.Count > 0 Then
                hourlyRate = tbl.Rows(0)("HourlyRate")
            End If
            Return hourlyRate
        Catch es As Exception
            MsgBox(es.Message)
        End Try
    End Function
#End Region

End Class
