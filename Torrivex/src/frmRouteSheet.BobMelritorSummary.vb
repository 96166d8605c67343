' Builds a per-request billing summary for one utility from completion records whose completion
' date falls in the range chosen on the two calendars. One joined query returns one row per
' utility billing value, ordered by completion date and request number. The code then walks runs
' of adjacent rows that share locator, completion date and request number. For each run it totals
' units, clears and main-flush amounts for the chosen utility, and counts how many distinct
' utilities set the rate tier, capped at five. Each finished run is priced through GetBillingRate
' and GetHourlyRate into one output row, and the last run is priced after the loop.
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' locatorid of -1 means all locators. whereClause is appended directly after the date
    ''' condition, so a non-empty value must begin with its own connector such as " and ". utilityID
    ''' picks the utility whose amounts and rates are billed.
    ''' </summary>
    Private Function CreateSummaryBobMelritor(ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable

        Dim ds As New DataSet
        ' The output table is ds.Tables(0), loaded from the XSD under the startup folder; clearing
        ' it makes the result hold only rows added by this call.
        ds.ReadXml(Application.StartupPath & "\Reports\XSD\BobSummaryReport.xsd")
        ds.Tables(0).Clear()

        Dim PrevCompletion As String
        ' Start is inclusive and end exclusive, both at midnight, so completions on the end date
        ' itself fall outside the range. Month and day are not zero-padded, so a single-digit
        ' month appears as one digit in the literal.
        PrevCompletion = " DateCompleted >= '" & calStartDate.SelectedDate.Year & "-" & calStartDate.SelectedDate.Month & "-" & calStartDate.SelectedDate.Day & "  00:00:00' and DateCompleted < '" & calEndDate.SelectedDate.Year & "-" & calEndDate.SelectedDate.Month & "-" & calEndDate.SelectedDate.Day & "  00:00:00'"

        Dim rowChanged As DataRow
        Dim UtilityUnits As Integer = 0
        Dim UtilityClear As Integer = 0
        Dim UtilityCharges As Integer = 0
        Dim UtilityName As String = String.Empty
        Dim UtilityFlush As Integer = 0

        Dim strSql As String = String.Empty
        Dim ds2 As DataTable
        ' Each result row pairs one completion with one utility's billing category and field
        ' value; DISTINCT collapses identical rows produced by the joins. The WHERE clause ends
        ' with the date test plus whereClause, and the locator filter may be appended below.
        strSql = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
                 " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
                 " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
                 " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
                 " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
                 " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                 " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                 " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
                 " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
                 " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName " & _
                 "FROM  (tbLogin_Users INNER JOIN ((((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " & _
                 " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                 " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                 " tbCompletions_AuxiliaryDetails.PrimaryID) " & _
                 " INNER JOIN tbCompletions_AssignmentPolygons ON tbCompletions_AssignmentPolygons.AssignmentID = tbCompletions_Assignments.AssignmentID) " & _
                 " INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " & _
                 " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " & _
                 " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " & _
                 " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " & _
                 " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " & _
                 " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
                 " WHERE tbCompletions_Primary.CompletingLocatorID is not null and " & PrevCompletion & whereClause

        ' Any value other than -1 restricts the report to that completing locator.
        If locatorid <> -1 Then
            strSql = strSql & " and tbCompletions_Primary.CompletingLocatorID=" & locatorid
        End If

        ' The grouping below depends on this ordering, because a run ends at the first row whose
        ' key differs from the run's first row.
        ds2 = cnn.SelectTableOrdered(strSql, "DateCompleted,RequestNumber")

        Dim CallStrategy() As Integer

        Dim doesNotCount As Integer
        Dim NewRow As DataRow = Nothing
        ' These hold the key of the run being built, copied from the run's first row.
        Dim OldRequest As String = "-1"
        Dim OldLocator As Integer = -1
        Dim OldDate As Date = Nothing

        Dim CountOther As Integer = 0
        ' ReDim gives _EVBENORTotalUtilities + 1 slots, indexed by UtilityID. A slot holds 1 once that
        ' utility counts toward the tier, so duplicate rows for one utility still count it once.
        ReDim CallStrategy(_EVBENORTotalUtilities)
        ' The flag array is indexed directly by UtilityID, so every UtilityID returned must be no
        ' greater than _EVBENORTotalUtilities.
        For a As Integer = 0 To _EVBENORTotalUtilities - 1
            CallStrategy(a) = 0
        Next
        Dim TotalUtilities As Integer = 0
        Dim ClearOther As Integer = 0
        Dim CountUtilities As Integer = 0
        Dim Index As Integer = 0
        Dim Other As Integer = 0
        Dim Flush As Double = 0
        Dim ClearNums As Integer = 0
        Dim billable As Boolean = True
        Dim rowIndex As Integer = 0
        ' rowChanged is primed with the first row. With no rows, the loop never runs, NewRow stays
        ' Nothing, and an empty table is returned.
        If ds2.Rows.Count > 0 Then
            rowChanged = ds2.Rows(0)
        End If


        While rowIndex < ds2.Rows.Count  'Each row corresponds to a utility for a particular call on a explicit locator

            ' Each outer pass first prices the run just finished. NewRow is Nothing only on the
            ' first pass, so that pass only starts a run.
            If NewRow IsNot Nothing Then
                Dim totalUtils As Integer = 0
                ' The tier is the number of set flags, capped at five. Example: flags set for
                ' utilities 3 and 7 give a tier of 2, so the Two columns are filled.
                For multicad As Integer = 0 To CallStrategy.Length - 1
                    totalUtils += CallStrategy(multicad)
                Next

                If totalUtils > 5 Then
                    totalUtils = 5
                End If

                Dim otherUnitRate As Double
                Dim clearUnitRate As Double
                Dim HourlyRate As Double

                ' A run yields a row only if it has units or clears for the utility and nothing
                ' marked it non-billable. A run with main-flush hours alone, and no units or
                ' clears, produces no row.
                If ((Other > 0) Or (ClearNums > 0)) And billable Then

                    ' Zeroing every tier column first means that only the column for this run's
                    ' tier carries a value.
                    NewRow("OneUtility") = 0
                    NewRow("TwoUtility") = 0
                    NewRow("ThreeUtility") = 0
                    NewRow("FourUtility") = 0
                    NewRow("FiveUtility") = 0

                    NewRow("OneBill") = 0
                    NewRow("TwoBill") = 0
                    NewRow("ThreeBill") = 0
                    NewRow("FourBill") = 0
                    NewRow("FiveBill") = 0

                    NewRow("ClearNum") = 0
                    NewRow("ClearBill") = 0

                    ' Units are priced with the Units rate and clears with the Other rate, both
                    ' chosen by tier and the Type text. A -1 from either call aborts the whole
                    ' report and discards rows already added.
                    HourlyRate = GetHourlyRate(utilityID)
                    otherUnitRate = GetBillingRate(utilityID, totalUtils, NewRow("Type"), frmRouteSheet.RateType.Units)
                    clearUnitRate = GetBillingRate(utilityID, totalUtils, NewRow("Type"), frmRouteSheet.RateType.Other)


                    If otherUnitRate = -1 Or clearUnitRate = -1 Then
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    End If

                    ' ClearNum and ClearBill hold the clear totals for every tier. The
                    ' tier-specific clear columns repeat them in the matching tier.
                    NewRow("ClearNum") = ClearNums
                    NewRow("ClearBill") = ClearNums * clearUnitRate

                    Select Case totalUtils
                        Case 1

                            ' Only in tier one do flush hours replace units, priced at the hourly
                            ' rate. For example, Flush 1.5 at an hourly rate of 80 gives OneBill
                            ' 120. In higher tiers Flush is ignored.
                            If Flush > 0 Then
                                NewRow("OneUtility") = Flush
                                NewRow("OneBill") = Flush * HourlyRate
                            Else
                                NewRow("OneUtility") = Other
                                NewRow("OneBill") = Other * otherUnitRate
                            End If

                            NewRow("OneClearNum") = ClearNums
                            NewRow("OneClearBill") = ClearNums * clearUnitRate

                        Case 2

                            NewRow("TwoUtility") = Other
                            NewRow("TwoBill") = Other * otherUnitRate
                            NewRow("TwoClearNum") = ClearNums
                            NewRow("TwoClearBill") = ClearNums * clearUnitRate

                        Case 3

                            NewRow("ThreeUtility") = Other
                            NewRow("ThreeBill") = Other * otherUnitRate
                            NewRow("ThreeClearNum") = ClearNums
                            NewRow("ThreeClearBill") = ClearNums * clearUnitRate

                        Case 4

                            NewRow("FourUtility") = Other
                            NewRow("FourBill") = Other * otherUnitRate
                            NewRow("FourClearNum") = ClearNums
                            NewRow("FourClearBill") = ClearNums * clearUnitRate

                        ' Because the tier is capped at 5, the values 6 to 9 are never reached.
                        ' When Case Else fires, the row is still added, with all tier columns left
                        ' at zero.
                        Case 5, 6, 7, 8, 9

                            NewRow("FiveUtility") = Other
                            NewRow("FiveBill") = Other * otherUnitRate
                            NewRow("FiveClearNum") = ClearNums
                            NewRow("FiveClearBill") = ClearNums * clearUnitRate

                        Case Else

                            MsgBox("Error, invalid number of utilities:" & totalUtils & " units:" & Other & " other:" & ClearNums & " bill:" & billable)

                    End Select
                    ds.Tables(0).Rows.Add(NewRow)
                End If
            End If

            ' A new run starts here: fresh row, accumulators and flags reset, and header fields
            ' taken from the run's first row.
            NewRow = ds.Tables(0).NewRow
            Other = 0
            Flush = 0
            ClearNums = 0
            billable = True
            For multicad As Integer = 0 To CallStrategy.Length - 1
                CallStrategy(multicad) = 0
            Next
            NewRow("Address") = rowChanged("LocateAddress")
            NewRow("CompletionDate") = rowChanged("DateCompleted")
            NewRow("Name") = rowChanged("FirstName") & " " & rowChanged("LastName")
            NewRow("RequestNumber") = rowChanged("RequestNumber")
            NewRow("Dash") = rowChanged("PrimaryID")

            ' The key captured here bounds the inner loop below.
            OldLocator = CInt(rowChanged("CompletingLocatorID"))

            OldDate = CDate(rowChanged("DateCompleted"))
            OldRequest = rowChanged("RequestNumber")

            Dim TransmitDate As Date = CDate(rowChanged("TransmitDate"))
            Dim CompletionDate As Date = CDate(rowChanged("DateCompleted"))
            Dim CallType As modGV.CallType
            CallType = CInt(rowChanged("CallTypeID"))
            ' The Type text doubles as the rate selector passed to GetBillingRate. Emergency and
            ' sewer-lateral calls both map to emergency types, with after-hours judged from
            ' TransmitDate.
            NewRow("Type") = "ERROR"
            If CallType = modGV.CallType.Emergency Then
                Dim IsAfterHrs As Boolean
                IsAfterHrs = IsAfterHours(TransmitDate)
                If IsAfterHrs Then
                    NewRow("Type") = "AFTER HOURS EMERGENCY"
                Else
                    NewRow("Type") = "EMERGENCY"
                End If
            ElseIf CallType = modGV.CallType.SewerLateral Then
                Dim IsAfterHrs As Boolean
                IsAfterHrs = IsAfterHours(TransmitDate)
                If IsAfterHrs Then
                    NewRow("Type") = "AFTER HOURS EMERGENCY"
                Else
                    NewRow("Type") = "EMERGENCY"
                End If
            Else
                NewRow("Type") = "NORMAL"
            End If

            ' The rowIndex test comes first, so the loop stops at the last row. When the key
            ' changes, rowChanged already holds the next run's first row, which the outer loop
            ' uses to start that run.
            While (rowIndex < ds2.Rows.Count AndAlso (rowChanged("CompletingLocatorID") = OldLocator) AndAlso (rowChanged("DateCompleted") = OldDate) AndAlso (rowChanged("RequestNumber") = OldRequest))

                ' doesNotCount is 1 when the category does not raise the tier or the field value
                ' is null.
                If (DoesCountToIncreaseBillingRate(rowChanged("UtilityBillingCatID")) = True) AndAlso Not IsDBNull(rowChanged("FieldValue")) Then
                    doesNotCount = 0
                Else
                    doesNotCount = 1
                End If


                ' Another utility joins the tier only if its category counts and its value is
                ' non-zero. The chosen utility is always flagged. OrElse skips the comparison with
                ' zero when the value is null, since a null value forces doesNotCount to 1.
                If (doesNotCount OrElse (rowChanged("FieldValue") = 0)) And (rowChanged("UtilityID") <> utilityID) Then

                Else
                    CallStrategy(rowChanged("UtilityID")) = 1
                End If

                ' Only rows for the chosen utility with a non-null value feed the amounts.
                If ((rowChanged("UtilityID") = utilityID) And Not IsDBNull(rowChanged("FieldValue"))) Then

                    NewRow("Utility") = rowChanged("UtilityName")

                    ' A NotApplicable or PreviouslyCharged value of 1 makes the whole run
                    ' non-billable, even if other rows add amounts. billable stays False until the
                    ' next run starts.
                    If ((rowChanged("UtilityBillingCatID") = modGV.BillingCategories.NotApplicable) Or (rowChanged("UtilityBillingCatID") = modGV.BillingCategories.PreviouslyCharged)) And ((Not IsDBNull(rowChanged("FieldValue"))) AndAlso (rowChanged("FieldValue") = 1)) Then 'not billable
                        billable = False
                    Else

                        ' MARKED and CLEARED add no amount, although they can still set the tier
                        ' flag above.
                        If (rowChanged("UtilityBillingCatID") = modGV.BillingCategories.MARKED) Or (rowChanged("UtilityBillingCatID") = modGV.BillingCategories.CLEARED) Then

                        ElseIf (rowChanged("UtilityBillingCatID") = modGV.BillingCategories.FC) Or _
                            (rowChanged("UtilityBillingCatID") = modGV.BillingCategories.OC) Or _
                            (rowChanged("UtilityBillingCatID") = modGV.BillingCategories.FieldClear) Or _
                            (rowChanged("UtilityBillingCatID") = modGV.BillingCategories.V) Or _
                            (rowChanged("UtilityBillingCatID") = modGV.BillingCategories.CB) Then

                            ' Clear-type categories add into ClearNums, MainFlush adds into Flush,
                            ' and every other category adds into Other.
                            ClearNums += rowChanged("FieldValue")

                        Else

                            If rowChanged("UtilityBillingCatID") = modGV.BillingCategories.MainFlush Then

                                Flush += rowChanged("FieldValue")

                            Else

                                Other += rowChanged("FieldValue")

                            End If


                        End If
                    End If

                End If

                ' Advancing only while rows remain keeps rowChanged on the last row once the end
                ' is reached, and the rowIndex test ends both loops.
                rowIndex += 1
                If rowIndex < ds2.Rows.Count Then
                    rowChanged = ds2.Rows(rowIndex)
                End If
            End While

        End While

        ' The last group is billed here. Like the in-loop copy, this copy also fills the
        ' tier-specific clear columns (OneClearNum, OneClearBill and so on), so change both
        ' together.
        If NewRow IsNot Nothing Then


            ' The final run is priced by the same steps as inside the loop, except that its Case
            ' Else message omits the counts.
            Dim tots As Integer = 0
            For multicad As Integer = 0 To CallStrategy.Length - 1
                tots += CallStrategy(multicad)
            Next
            If tots > 5 Then
                tots = 5
            End If

            Dim otherUnitRate As Double
            Dim clearUnitRate As Double
            Dim HourlyRate As Double

            If ((Other > 0) Or (ClearNums > 0)) And billable Then

                NewRow("OneUtility") = 0
                NewRow("TwoUtility") = 0
                NewRow("ThreeUtility") = 0
                NewRow("FourUtility") = 0
                NewRow("FiveUtility") = 0

                NewRow("OneBill") = 0
                NewRow("TwoBill") = 0
                NewRow("ThreeBill") = 0
                NewRow("FourBill") = 0
                NewRow("FiveBill") = 0

                NewRow("ClearNum") = 0
                NewRow("ClearBill") = 0

                HourlyRate = GetHourlyRate(utilityID)
                otherUnitRate = GetBillingRate(utilityID, tots, NewRow("Type"), frmRouteSheet.RateType.Units)
                clearUnitRate = GetBillingRate(utilityID, tots, NewRow("Type"), frmRouteSheet.RateType.Other)


                If otherUnitRate = -1 Or clearUnitRate = -1 Then
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                End If

                NewRow("ClearNum") = ClearNums
                NewRow("ClearBill") = ClearNums * clearUnitRate

                Select Case tots
                    Case 1

                        If Flush > 0 Then
                            NewRow("OneUtility") = Flush
                            NewRow("OneBill") = Flush * HourlyRate
                        Else
                            NewRow("OneUtility") = Other
                            NewRow("OneBill") = Other * otherUnitRate
                        End If

                        NewRow("OneClearNum") = ClearNums
                        NewRow("OneClearBill") = ClearNums * clearUnitRate

                    Case 2
                        NewRow("TwoUtility") = Other
                        NewRow("TwoClearNum") = ClearNums
                        NewRow("TwoBill") = Other * otherUnitRate
                        NewRow("TwoClearBill") = ClearNums * clearUnitRate
                    Case 3
                        NewRow("ThreeUtility") = Other
                        NewRow("ThreeClearNum") = ClearNums
                        NewRow("ThreeBill") = Other * otherUnitRate
                        NewRow("ThreeClearBill") = ClearNums * clearUnitRate
                    Case 4
                        NewRow("FourUtility") = Other
                        NewRow("FourClearNum") = ClearNums
                        NewRow("FourBill") = Other * otherUnitRate
                        NewRow("FourClearBill") = ClearNums * clearUnitRate
                    Case 5, 6, 7, 8, 9
                        NewRow("FiveUtility") = Other
                        NewRow("FiveClearNum") = ClearNums
                        NewRow("FiveBill") = Other * otherUnitRate
                        NewRow("FiveClearBill") = ClearNums * clearUnitRate
                    Case Else
                        MsgBox("Error, invalid number of utilities")
                End Select
                ds.Tables(0).Rows.Add(NewRow)
            End If
        End If

        ' The caller gets the filled output table, or Nothing if a rate lookup failed.
        Return ds.Tables(0)

    End Function


End Class
