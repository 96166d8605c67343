' Builds a billing summary table for one utility from completed locate records whose completion
' falls in the range picked on the form's two calendar controls. One joined query returns a row
' per completion, utility and billing category. Rows that share the completing locator, completion
' date and request number are merged into one report row. While merging, values for the chosen
' utility are tallied by billing category, and a marker array records which listed utilities took
' part; that count picks the pricing tier passed to GetBillingRate together with the ticket type.
' Totals reset when each group starts, and a group is only priced when the next one begins, so a
' second copy of the pricing block after the loop handles the last group.
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports System.Media
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Torrivex.modGV
Imports Torrivex.clsAddress
Imports ComponentGo.Calendars

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns table 0 of the summary dataset with one priced row per ticket group. The table is
    ''' empty when the query finds nothing, and the result is Nothing when a required rate lookup
    ''' gives -1. A locatorid of -1 includes every completing locator. whereClause is appended
    ''' straight after the date test, so it must be empty or start with its own " and ".
    ''' </summary>
    Private Function CreateMitatorRegionSummary(ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable

        Dim Summary_report As New DataSet
        ' The table layout comes from this file, and Clear makes sure table 0 holds no rows before
        ' grouping starts.
        Summary_report.ReadXml(Application.StartupPath & "\Reports\XSD\SummaryReport.xsd")
        Summary_report.Tables(0).Clear()
        Dim startDate As DateTime = calStartDate.SelectedDate
        Dim endDate As DateTime = calEndDate.SelectedDate
        ' The range runs from midnight of the start day up to, but not including, midnight of the
        ' end day, so picking the same day for both returns no rows. Month and day are written
        ' without zero padding.
        Dim dateClause As String = " DateCompleted >= '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day & "  00:00:00' and DateCompleted < '" & endDate.Year & "-" & endDate.Month & "-" & endDate.Day & "  00:00:00'"
        Dim i As Integer

        Dim localCmd As String = String.Empty
        localCmd = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
                " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
                " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
                " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
                " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
                " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
                " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
                " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName"
        ' Every join is INNER, so a completion with no auxiliary detail, billing row, polygon,
        ' excavator or user record is left out. Polygon columns are not selected, so extra polygon
        ' matches produce identical rows that DISTINCT collapses.
        localCmd += " FROM " & _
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
                " WHERE tbCompletions_Primary.CompletingLocatorID is not null and " & dateClause & whereClause
        ' A value of -1 means no locator filter; any other value limits the rows to completions by
        ' that locator.
        If locatorid <> -1 Then
            localCmd &= " and tbCompletions_Primary.CompletingLocatorID=" & locatorid
        End If

        ' The merging loop only joins neighbouring rows, so all rows of one ticket must come back
        ' next to each other. The second argument names DateCompleted and RequestNumber as the
        ' order keys.
        Dim ClientTable As DataTable = cnn.SelectTableOrdered(localCmd, "DateCompleted,RequestNumber")

        'Fill Report Dataset with regional data
        Dim ClientRow As DataRow = Nothing
        ' These running values identify the group being built: a row belongs to it while its
        ' CompletingLocatorID, DateCompleted and RequestNumber all equal them. runningRegion holds
        ' the request number despite its name.
        Dim runningRegion As String = "-1"
        Dim runningLocatorID As Integer = -1
        Dim runningDate As DateTime
        ' Indexed directly by UtilityID, with slots 0 through _EVBENORTotalUtilities inclusive. A
        ' slot is set to 1 when that utility took part in the current group. Only slots 38 to 41,
        ' 44, 45, 48, 49 and 53 are ever summed.
        Dim utilinvolved(0 To _EVBENORTotalUtilities) As Integer
        Dim utilcounter As Integer
        Dim numUtili As Integer = 0
        For clearIndex As Integer = 0 To utilinvolved.Length - 1
            utilinvolved(clearIndex) = 0
        Next

        ' Per-group tallies for the chosen utility. runningBillCleari sums unit values,
        ' runnningCleari is held at 0 or 1 for clear categories, and the next three sum curb,
        ' reassign and unmarked clear values. numUtili counts other listed utilities that have a
        ' nonzero category 3 or 4 row.
        Dim runningBillCleari As Integer = 0
        Dim runnningCleari As Integer = 0
        Dim runnningCurbi As Integer = 0
        Dim runnningReassigni As Integer = 0
        Dim runnningDupCcleari As Integer = 0
        Dim billinvolved As Boolean = True
        i = 0

        Dim curRowU2 As DataRow = Nothing
        ' curRowU2 is the look-ahead row: at the top of each outer pass it is the next unused row.
        ' With no rows it stays Nothing, the loop is skipped, and the empty table is returned.
        If ClientTable.Rows.Count > 0 Then
            curRowU2 = ClientTable.Rows.Item(0)
        End If
        ' Each outer pass first prices and stores the group finished by the previous pass, then
        ' starts a new group from curRowU2. The inner loop always uses at least the row that
        ' started the group, so i grows on every pass and the loop ends.
        While i < ClientTable.Rows.Count

            ' ClientRow is Nothing only on the first pass, before any group has been built.
            If ClientRow IsNot Nothing Then

                ' The number of listed utilities marked in the group sets the price tier, capped
                ' at 6. For example, if the chosen utility is 40 and the group also has a counting
                ' row for 48 with a nonzero value, slots 40 and 48 are 1 and the tier is 2.
                utilcounter = 0
                utilcounter = utilcounter + utilinvolved(38)
                utilcounter = utilcounter + utilinvolved(39)
                utilcounter = utilcounter + utilinvolved(40)
                utilcounter = utilcounter + utilinvolved(41)
                utilcounter = utilcounter + utilinvolved(44)
                utilcounter = utilcounter + utilinvolved(45)
                utilcounter = utilcounter + utilinvolved(48)
                utilcounter = utilcounter + utilinvolved(49)
                utilcounter = utilcounter + utilinvolved(53)
                If utilcounter > 6 Then utilcounter = 6
                ' if bill count is >0 we need to insert record into report
                If ((runningBillCleari > 0) Or (runnningCleari > 0) Or (runnningCurbi > 0) Or (runnningReassigni > 0) Or (runnningDupCcleari > 0)) And _
                    billinvolved = True Then
                    ' A group is stored only if some tally is positive; otherwise its row is
                    ' discarded when the next NewRow replaces it. All amount columns are zeroed
                    ' first, so the columns not filled below hold 0 rather than null.
                    ClientRow.Item("OneUtility") = 0
                    ClientRow.Item("TwoUtility") = 0
                    ClientRow.Item("ThreeUtility") = 0
                    ClientRow.Item("FourUtility") = 0
                    ClientRow.Item("FiveUtility") = 0
                    ClientRow.Item("SixUtility") = 0

                    ClientRow.Item("OneBill") = 0
                    ClientRow.Item("TwoBill") = 0
                    ClientRow.Item("ThreeBill") = 0
                    ClientRow.Item("FourBill") = 0
                    ClientRow.Item("FiveBill") = 0
                    ClientRow.Item("SixBill") = 0

                    ' change 08/2006 ' populate leftover amounts

                    ClientRow.Item("ClearNum") = 0
                    ClientRow.Item("ClearBill") = 0
                    ClientRow.Item("CurbNum") = 0
                    ClientRow.Item("CurbBill") = 0
                    ClientRow.Item("ReassignNum") = 0
                    ClientRow.Item("ReassignBill") = 0
                    ClientRow.Item("UnmarkedNum") = 0
                    ClientRow.Item("UnmarkedBill") = 0

                    ' Each rate depends on the chosen utility, the tier, and the ticket type
                    ' string set when the group started.
                    Dim rateUnits As Double = GetBillingRate(utilityID, utilcounter, ClientRow("Type"), RateType.Units)
                    Dim rateOthers As Double = GetBillingRate(utilityID, utilcounter, ClientRow("Type"), RateType.Other)
                    Dim rateCurbs As Double = GetBillingRate(utilityID, utilcounter, ClientRow("Type"), RateType.Curb)
                    Dim rateReassign As Double = GetBillingRate(utilityID, utilcounter, ClientRow("Type"), RateType.Reassign)

                    Dim rateUnmarkedClear As Double = GetBillingRate(utilityID, utilcounter, ClientRow("Type"), RateType.UnmarkedClear)


                    ' A -1 from the units or other lookup stops the whole report and returns
                    ' Nothing, so rows already added are not returned. The curb, reassign and
                    ' unmarked rates are not checked this way.
                    If rateUnits = -1.0 Or rateOthers = -1.0 Then
                        ' This never should happen
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    Else
                        ' Clears are billed only in tier 1 and are split across numUtili + 1
                        ' utilities. With runnningCleari 1 and numUtili 1, ClearNum is 0.5 and
                        ' ClearBill is half of rateOthers.
                        If utilcounter = 1 Then
                            ClientRow.Item("ClearNum") = runnningCleari / (numUtili + 1)
                            ClientRow.Item("ClearBill") = runnningCleari / (numUtili + 1) * rateOthers
                        Else ' We cannot allow a 2 ticket instance if there is more than 1 utility to bill 
                            ClientRow.Item("ClearNum") = 0
                            ClientRow.Item("ClearBill") = 0
                        End If

                        ' Curb, reassign and unmarked values are priced at their own rates in
                        ' every tier, including tier 0.
                        ClientRow.Item("CurbNum") = runnningCurbi
                        ClientRow.Item("CurbBill") = runnningCurbi * rateCurbs

                        ClientRow.Item("ReassignNum") = runnningReassigni
                        ClientRow.Item("ReassignBill") = runnningReassigni * rateReassign

                        ClientRow.Item("UnmarkedNum") = runnningDupCcleari
                        ClientRow.Item("UnmarkedBill") = runnningDupCcleari * rateUnmarkedClear

                        ' Units go into the one column pair that matches the tier; because of the
                        ' cap above, tier 6 covers six or more utilities. In tier 0 no units
                        ' column is filled, but the row is still stored with its other amounts.
                        Select Case utilcounter
                            ' updated based on daily notes from 05/19/2006
                            Case 1
                                ClientRow.Item("OneUtility") = runningBillCleari
                                ClientRow.Item("OneBill") = runningBillCleari * rateUnits
                            Case 2
                                ClientRow.Item("TwoUtility") = runningBillCleari
                                ClientRow.Item("TwoBill") = runningBillCleari * rateUnits
                            Case 3
                                ClientRow.Item("ThreeUtility") = runningBillCleari
                                ClientRow.Item("ThreeBill") = runningBillCleari * rateUnits
                            Case 4
                                ClientRow.Item("FourUtility") = runningBillCleari
                                ClientRow.Item("FourBill") = runningBillCleari * rateUnits
                            Case 5
                                ClientRow.Item("FiveUtility") = runningBillCleari
                                ClientRow.Item("FiveBill") = runningBillCleari * rateUnits
                            Case 6, 7, 8, 9
                                ClientRow.Item("SixUtility") = runningBillCleari
                                ClientRow.Item("SixBill") = runningBillCleari * rateUnits
                            Case 0
                                'nothing
                            Case Else
                                MsgBox("Error, invalid number of utilities:" & utilcounter & " units:" & runningBillCleari & " other:" & runnningCleari & " bill:" & billinvolved)

                        End Select

                        ' The row was made by NewRow on this same table, so it can be added here.
                        ' It is added at most once, because a fresh row replaces it right after.
                        Summary_report.Tables(0).Rows.Add(ClientRow)
                    End If

                End If
            End If


            ' A new group starts here: a new detached row is made, and every tally and marker is
            ' reset so nothing from the previous ticket carries over.
            ClientRow = Summary_report.Tables(0).NewRow()

            runningBillCleari = 0


            runnningCleari = 0
            numUtili = 0
            runnningCurbi = 0

            runnningReassigni = 0
            runnningDupCcleari = 0
            billinvolved = True


            For resetIndex As Integer = 0 To utilinvolved.Length - 1
                utilinvolved(resetIndex) = 0
            Next
            ' The descriptive columns come only from the first row of the group; later rows of the
            ' same group do not change them. Dash holds that row's PrimaryID.
            ClientRow("Address") = curRowU2.Item("LocateAddress")
            ClientRow("CompletionDate") = curRowU2.Item("DateCompleted")
            ClientRow("Name") = curRowU2.Item("FirstName") & " " & curRowU2.Item("LastName")

            ClientRow("RequestNumber") = curRowU2.Item("RequestNumber")
            ClientRow("Dash") = curRowU2.Item("PrimaryID")
            ' These copies are what the inner loop compares against to decide whether a row
            ' belongs to the group.
            runningLocatorID = curRowU2.Item("CompletingLocatorID")
            runningDate = curRowU2.Item("DateCompleted")
            runningRegion = curRowU2.Item("RequestNumber")

            ' TransmitDate, not DateCompleted, decides after-hours pricing. TransmitDate and
            ' CallTypeID must be non-null here, since DBNull cannot be converted to Date or
            ' Integer.
            Dim drtodate As Date = curRowU2("TransmitDate")
            Dim [ctype] As CallType = CInt(curRowU2("CallTypeID"))
            ClientRow("Type") = "ERROR"
            ' Emergency and SewerLateral calls both become emergency types, marked after hours
            ' when IsAfterHours says so for the transmit time. Every other call type is NORMAL, so
            ' the ERROR placeholder is always overwritten.
            Select Case [ctype]
                Case CallType.Emergency
                    Dim afterHours As Boolean = IsAfterHours(drtodate)
                    If afterHours = True Then
                        ClientRow("Type") = "AFTER HOURS EMERGENCY"
                    Else
                        ClientRow("Type") = "EMERGENCY"
                    End If
                Case CallType.SewerLateral
                    Dim afterHours As Boolean = IsAfterHours(drtodate)
                    If afterHours = True Then
                        ClientRow("Type") = "AFTER HOURS EMERGENCY"
                    Else
                        ClientRow("Type") = "EMERGENCY"
                    End If
                Case Else
                    ClientRow("Type") = "NORMAL"
            End Select

            ' Uses up consecutive rows of the same ticket. The i bound is tested first; once the
            ' last row has been used, curRowU2 still points at it, so only that bound ends both
            ' loops.
            While (i < ClientTable.Rows.Count) AndAlso (curRowU2.Item("CompletingLocatorID") = runningLocatorID) _
             AndAlso (curRowU2.Item("DateCompleted") = runningDate) _
             AndAlso (curRowU2.Item("RequestNumber") = runningRegion)

                Dim fieldValue As Integer
                ' fieldValue is 0 for a non-null row whose category DoesCountToIncreaseBillingRate
                ' accepts, and 1 otherwise.
                If DoesCountToIncreaseBillingRate(curRowU2("UtilityBillingCatID")) _
                    AndAlso Not IsDBNull(curRowU2("FieldValue")) Then
                    fieldValue = 0
                Else
                    fieldValue = 1
                End If
                ' Rows of other utilities that do not raise the tier only feed numUtili. Every
                ' other row marks its utility in utilinvolved: every row of the chosen utility,
                ' and rows of other utilities in a counting category with a nonzero value. For
                ' example, a row for utility 44 in a counting category with value 2 gets
                ' fieldValue 0 and fails the value-is-zero test, so slot 44 is set.
                If ((fieldValue <> 0) _
                OrElse (curRowU2("FieldValue") = 0)) _
                And (curRowU2("UtilityID") <> utilityID) Then
                    ' Only a nonzero value in category 3 or 4 for one of the nine listed utilities
                    ' adds to numUtili, which later divides the clear amount.
                    If ((curRowU2("FieldValue") <> 0) _
                            And ((curRowU2("UtilityBillingCatID") = 3) _
                            Or (curRowU2("UtilityBillingCatID") = 4))) Then
                        Select Case CInt(curRowU2("UtilityID"))
                            Case 44, 45, 48, 49, 38 To 41, 53
                                numUtili = numUtili + 1
                        End Select
                    End If
                Else
                    ' UtilityID is used directly as the array index, so it must be between 0 and
                    ' _EVBENORTotalUtilities or this throws.
                    utilinvolved(curRowU2("UtilityID")) = 1
                End If


                ' Only rows of the chosen utility that carry a value feed the tallies. The Utility
                ' column ends up with the name from the last such row, and a group with none
                ' leaves it unset.
                If (curRowU2("UtilityID") = utilityID) And (Not IsDBNull(curRowU2("FieldValue"))) Then

                    ClientRow("Utility") = curRowU2("UtilityName")

                    ' NotApplicable or PreviouslyCharged with value 1, and MARKED or CLEARED, add
                    ' nothing. A NotApplicable or PreviouslyCharged row with any other value fails
                    ' the first test and is checked against the later categories, ending in the
                    ' unit count if none match.
                    If ((curRowU2("UtilityBillingCatID") = BillingCategories.NotApplicable) Or (curRowU2("UtilityBillingCatID") = BillingCategories.PreviouslyCharged)) _
                    And ((Not IsDBNull(curRowU2("FieldValue"))) _
                    AndAlso (curRowU2("FieldValue") = 1)) Then
                    ElseIf (curRowU2("UtilityBillingCatID") = BillingCategories.MARKED) Or (curRowU2("UtilityBillingCatID") = BillingCategories.CLEARED) Then
                    ElseIf (curRowU2("UtilityBillingCatID") = BillingCategories.FC) Or (curRowU2("UtilityBillingCatID") = BillingCategories.OC) Or (curRowU2("UtilityBillingCatID") = BillingCategories.FieldClear) Or (curRowU2("UtilityBillingCatID") = BillingCategories.V) Then
                        ' Clear categories count at most once per group: two rows with value 1
                        ' still leave runnningCleari at 1.
                        runnningCleari = Math.Min(1, runnningCleari + curRowU2("FieldValue"))

                    ElseIf (curRowU2("UtilityBillingCatID") = BillingCategories.CB) Then
                        runnningCurbi = runnningCurbi + curRowU2("FieldValue")
                    ElseIf (curRowU2("UtilityBillingCatID") = BillingCategories.Reassign) Then
                        runnningReassigni = runnningReassigni + curRowU2("FieldValue")
                    ElseIf (curRowU2("UtilityBIllingCatID") = BillingCategories.UnmarkedClear) Then
                        runnningDupCcleari = runnningDupCcleari + curRowU2("FieldValue")
                    Else
                        ' Any category not matched above is treated as billable units and summed
                        ' by its value.
                        runningBillCleari = runningBillCleari + curRowU2("FieldValue")
                    End If

                End If

                'try to load next row
                i = i + 1
                ' When i reaches the row count, curRowU2 is not advanced, and the i test in both
                ' loop conditions stops further reads.
                If i < ClientTable.Rows.Count Then
                    curRowU2 = ClientTable.Rows.Item(i)
                End If
            End While
        End While

        ' Prices the final group, which the outer loop never reaches again. It repeats the pricing
        ' above with its own rate variables.
        If ClientRow IsNot Nothing Then
            Dim iSUtiltyInvolved As Integer
            iSUtiltyInvolved += utilinvolved(38)
            iSUtiltyInvolved += utilinvolved(39)
            iSUtiltyInvolved += utilinvolved(40)
            iSUtiltyInvolved += utilinvolved(41)
            iSUtiltyInvolved += utilinvolved(44)
            iSUtiltyInvolved += utilinvolved(45)
            iSUtiltyInvolved += utilinvolved(48)
            iSUtiltyInvolved += utilinvolved(49)
            iSUtiltyInvolved += utilinvolved(53)
            ' Same tier rule as above: the count of listed utilities marked in the last group,
            ' capped at 6.
            If iSUtiltyInvolved > 6 Then iSUtiltyInvolved = 6
            ' if bill count is >0 we need to insert record into report
            If ((runningBillCleari > 0) Or (runnningCleari > 0) Or (runnningCurbi > 0) Or runnningReassigni Or (runnningDupCcleari > 0)) And billinvolved = True Then
                ClientRow.Item("OneUtility") = 0
                ClientRow.Item("TwoUtility") = 0
                ClientRow.Item("ThreeUtility") = 0
                ClientRow.Item("FourUtility") = 0
                ClientRow.Item("FiveUtility") = 0
                ClientRow.Item("SixUtility") = 0

                ClientRow.Item("OneBill") = 0
                ClientRow.Item("TwoBill") = 0
                ClientRow.Item("ThreeBill") = 0
                ClientRow.Item("FourBill") = 0
                ClientRow.Item("FiveBill") = 0
                ClientRow.Item("SixBill") = 0

                ' change 08/2006 ' populate leftover amounts

                ClientRow.Item("ClearNum") = 0
                ClientRow.Item("ClearBill") = 0
                ClientRow.Item("CurbNum") = 0
                ClientRow.Item("CurbBill") = 0
                ClientRow.Item("ReassignNum") = 0
                ClientRow.Item("ReassignBill") = 0
                ClientRow.Item("UnmarkedNum") = 0
                ClientRow.Item("UnmarkedBill") = 0

                Dim rateUnitsU2 As Double = GetBillingRate(utilityID, iSUtiltyInvolved, ClientRow("Type"), RateType.Units)
                Dim rateOthersU2 As Double = GetBillingRate(utilityID, iSUtiltyInvolved, ClientRow("Type"), RateType.Other)
                Dim rateCurbsU2 As Double = GetBillingRate(utilityID, iSUtiltyInvolved, ClientRow("Type"), RateType.Curb)
                Dim rateReassignU2 As Double = GetBillingRate(utilityID, iSUtiltyInvolved, ClientRow("Type"), RateType.Reassign)

                Dim rateUnmarkedClearU2 As Double = GetBillingRate(utilityID, iSUtiltyInvolved, ClientRow("Type"), RateType.UnmarkedClear)


                ' As above, a -1 units or other rate returns Nothing instead of the table.
                If rateUnitsU2 = -1.0 Or rateOthersU2 = -1.0 Then
                    ' This never should happen
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                Else
                    ' Again, tier 1 is the only case where clears are billed, split over numUtili
                    ' + 1.
                    If iSUtiltyInvolved = 1 Then
                        ClientRow.Item("ClearNum") = runnningCleari / (numUtili + 1)
                        ClientRow.Item("ClearBill") = runnningCleari / (numUtili + 1) * rateOthersU2
                    Else ' We cannot allow a 2 ticket instance if there is more than 1 utility to bill 
                        ClientRow.Item("ClearNum") = 0
                        ClientRow.Item("ClearBill") = 0
                    End If

                    ClientRow.Item("CurbNum") = runnningCurbi
                    ClientRow.Item("CurbBill") = runnningCurbi * rateCurbsU2

                    ClientRow.Item("ReassignNum") = runnningReassigni
                    ClientRow.Item("ReassignBill") = runnningReassigni * rateReassignU2
                    ClientRow.Item("UnmarkedNum") = runnningDupCcleari
                    ClientRow.Item("UnmarkedBill") = runnningDupCcleari * rateUnmarkedClearU2

                    Select Case iSUtiltyInvolved
                        ' updated based on daily notes from 05/19/2006
                        Case 1
                            ClientRow.Item("OneUtility") = runningBillCleari
                            ClientRow.Item("OneBill") = runningBillCleari * rateUnitsU2
                        Case 2
                            ClientRow.Item("TwoUtility") = runningBillCleari
                            ClientRow.Item("TwoBill") = runningBillCleari * rateUnitsU2
                        Case 3
                            ClientRow.Item("ThreeUtility") = runningBillCleari
                            ClientRow.Item("ThreeBill") = runningBillCleari * rateUnitsU2
                        Case 4
                            ClientRow.Item("FourUtility") = runningBillCleari
                            ClientRow.Item("FourBill") = runningBillCleari * rateUnitsU2
                        Case 5
                            ClientRow.Item("FiveUtility") = runningBillCleari
                            ClientRow.Item("FiveBill") = runningBillCleari * rateUnitsU2
                        Case 6, 7, 8, 9
                            ClientRow.Item("SixUtility") = runningBillCleari
                            ClientRow.Item("SixBill") = runningBillCleari * rateUnitsU2
                        Case 0
                            'nothing
                        Case Else
                            MsgBox("Error, invalid number of utilities")
                    End Select

                    ' Added only if it passed the tally test; otherwise the last group does not
                    ' appear in the result.
                    Summary_report.Tables(0).Rows.Add(ClientRow)
                End If

            End If
        End If

        ' The caller gets table 0 itself, still belonging to the local dataset that defined its
        ' columns.
        Return Summary_report.Tables(0)

    End Function
End Class
