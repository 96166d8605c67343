' Builds the per-ticket incentive report and shows it in the Crystal viewer. The button handler
' works out an optional locator filter, calls the report builder, binds the resulting table to the
' clear-curb summary report and replaces the viewer's source. The builder queries completed locate
' billing lines for the calendar date range, sorted by completion date and request number, and
' reads them in one pass. Each run of consecutive rows with the same locator, completion date and
' request number counts as one ticket. For each ticket it adds up quantities per utility and
' billing category, prices them through the rate lookups and writes one row into a table shaped by
' Incentive3.xsd.
Imports Torrivex.modGV
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

#Region "Incentive 3"
    ''' <summary>
    ''' Returns one row per ticket that has a billable quantity. A locatorid of -1 means every
    ''' locator. whereClause is appended directly after the date filter, so a non-empty clause must
    ''' begin with its own "and". Dates come from the form's calStartDate and calEndDate, which must
    ''' already be set.
    ''' </summary>
    Private Function CreateIncentivePerTicketReport(ByVal locatorid As Integer, Optional ByVal whereClause As String = "") As DataTable
        ' For example, locatorid 12 appends " and CompletingLocatorID=12 ", which limits the query
        ' to that completing locator.
        If locatorid <> -1 Then whereClause += " and CompletingLocatorID=" & locatorid & " "

        Dim returnTable As New DataSet
        ' The schema file sets the columns of the result table, and Clear empties it so the only
        ' rows returned are the ones built below.
        returnTable.ReadXml(Application.StartupPath & "\Reports\XSD\Incentive3.xsd")
        returnTable.Tables(0).Clear()
        Dim dtLocates, dtMapReference As DataTable
        Dim strMapRef As String
        Dim Ifirst As Boolean
        Dim intRow As Integer
        Dim dtIncentiveRates As DataTable
        Dim lookupColumns(1) As DataColumn
        Dim drIncentive, drTemp As DataRow
        Dim dtStartDate As Date
        Dim dtEndDate As Date
        Dim sqlstring As String = String.Empty
        dtStartDate = calStartDate.SelectedDate
        dtEndDate = calEndDate.SelectedDate

        Dim strSDate, strSubRegionName As String
        Dim strRequestNumber, strMapReference As String
        Dim UtilityBilling, intPrimaryCompletingLocatorID, intClearCurbBill As Integer
        Dim arrUtilitiesMarking() As Integer
        Dim intTroubleMarked As Integer
        Dim dblIncentiveBill As Double
        Dim UtilityCount As Integer
        Dim c1TransmitDate As Date
        Dim c1DateCompleted As Date
        Dim intcallTypeID As CallType
        Dim bAfterHoursEmergency As Boolean
        Dim bIncreaseIncentiveRate As Boolean

        Dim TroubleUtilityID As Integer
        Dim TroubleBoolean As Boolean
        Dim CLU As Integer
        Dim arrHourlyUtility() As Integer
        Dim arrValidLocate() As Integer
        Dim ticketDateCompleted As Date
        Dim intCounter As Integer
        Dim isPiggyBack As Boolean
        Dim intObjectCounter As Integer

        ' The start date is inclusive and the end date exclusive, both at midnight, which is why
        ' the EndDate column later shows the end calendar minus one day. Date parts are not zero
        ' padded, so a month of 3 is written as -3-.
        strSDate = " DateCompleted >= '" & dtStartDate.Year & "-" & dtStartDate.Month & "-" & dtStartDate.Day & "  00:00:00' and DateCompleted < '" & dtEndDate.Year & "-" & dtEndDate.Month & "-" & dtEndDate.Day & "  00:00:00'"

        intTroubleMarked = 0
        UtilityBilling = 0
        UtilityCount = 0
        strMapRef = String.Empty
        Dim intPrio As Integer = 0

        ' The grouping below depends on this ORDER BY. A ticket ends at the first row whose
        ' locator, completion date or request number differs, so all rows of one ticket must sit
        ' next to each other. No polygon columns are selected, so DISTINCT collapses the repeated
        ' rows that the polygon join would otherwise produce.
        sqlstring = " SELECT distinct tbCompletions_Assignments.LocateSubRegionName," & _
                    "tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
                    " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
                    " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
                    " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
                    " tbCompletions_Assignments.TransmitDate,tbCompletions_Assignments.MapReference, tbCompletions_Primary.CompletingLocatorID, " & _
                    " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                    " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                    " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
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
                    " WHERE tbCompletions_Primary.CompletingLocatorID is not null and " & strSDate & whereClause & _
                    " ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"

        dtLocates = cnn.SelectTable(sqlstring, True, False)
        'Need dt for Map Refernce
        sqlstring = "Select MapReference, isRural from IncentiveMapReferences "
        ' Rural flags per map reference; the flag for a ticket is passed to the rate lookup as
        ' bIncreaseIncentiveRate.
        dtMapReference = cnn.SelectTable(sqlstring, True, False)

        Dim RuralHash As New Collection
        With RuralHash
            For Each dr As DataRow In dtMapReference.Rows
                ' The key is the map reference text and the value is isRural. Collection.Add
                ' throws on a repeated key, so each map reference may appear only once in
                ' IncentiveMapReferences.
                .Add(dr("isRural"), CStr(dr("MapReference")))
            Next
        End With

        Dim sqlStatement As String
        sqlStatement = "select * from tbBilling_IncentiveRates"
        dtIncentiveRates = cnn.SelectTable(sqlStatement, True, False)
        lookupColumns(0) = dtIncentiveRates.Columns("UtilityID")
        ' Sets UtilityID as the rate table's key so rates can be found per utility; setting the
        ' key requires UtilityID values to be unique in that table.
        dtIncentiveRates.PrimaryKey = lookupColumns

        drIncentive = Nothing
        ' Per-ticket state that survives across passes of the loop; each value is refilled from a
        ' ticket's first row before that ticket's lines are read.
        strRequestNumber = "-1"
        isPiggyBack = False
        strMapRef = String.Empty
        strMapReference = String.Empty
        strSubRegionName = String.Empty
        intPrimaryCompletingLocatorID = -1
        ticketDateCompleted = Nothing

        intClearCurbBill = 0
        Dim BillingDictionary As New Collection
        Dim HourlyUtilityDictionary As New Collection
        ' These arrays are indexed directly by UtilityID, so _EVBENORTotalUtilities must be at least
        ' the highest UtilityID returned by the query.
        ReDim arrUtilitiesMarking(_EVBENORTotalUtilities)
        ReDim arrHourlyUtility(_EVBENORTotalUtilities)
        ReDim arrValidLocate(_EVBENORTotalUtilities)
        For intObjectCounter = 0 To arrValidLocate.Length - 1
            arrValidLocate(intObjectCounter) = 0
        Next

        TroubleUtilityID = 0
        TroubleBoolean = 0
        CLU = 0
        intcallTypeID = 0
        intCounter = 0
        UtilityBilling = 0
        dblIncentiveBill = 0
        intClearCurbBill = 0
        Ifirst = True
        intRow = 0


        ' drTemp always points at the first row of the ticket about to start. With no rows it
        ' stays Nothing, the loop is skipped and an empty table is returned.
        If dtLocates.Rows.Count > 0 Then
            drTemp = dtLocates.Rows(0)
        End If
        ' Each pass first finishes the previous ticket, then starts a new output row and reads
        ' every row of the next ticket in the inner loop, which leaves intRow at the first row of
        ' the ticket after it.
        While intRow < dtLocates.Rows.Count

            ' drIncentive is Nothing only on the first pass, before any ticket has been read.
            If drIncentive IsNot Nothing Then
                Dim utilityTier As Integer = 0
                ' The tier is the number of distinct utilities with a counting line on the ticket.
                ' arrValidLocate holds 0 or 1 per UtilityID, so repeated lines for one utility
                ' count once.
                For i As Integer = 0 To arrValidLocate.Length - 1
                    utilityTier += arrValidLocate(i)
                Next
                ' Caps the tier at 5, so a ticket with 7 counting utilities is priced and reported
                ' in the five-utility columns.
                If utilityTier > 5 Then utilityTier = 5

                ' A ticket whose lines added nothing to the main-flush, marked or clear-curb
                ' totals gets no output row. Ifirst is reset to True for every ticket and never
                ' cleared, so only the totals decide.
                If (dblIncentiveBill > 0 Or UtilityBilling > 0 Or intClearCurbBill > 0) And Ifirst = True Then

                    drIncentive("OneUtility") = 0
                    drIncentive("TwoUtility") = 0
                    drIncentive("ThreeUtility") = 0
                    drIncentive("FourUtility") = 0
                    drIncentive("FiveUtility") = 0
                    drIncentive("OneBill") = 0
                    drIncentive("TwoBill") = 0
                    drIncentive("ThreeBill") = 0
                    drIncentive("FourBill") = 0
                    drIncentive("FiveBill") = 0
                    drIncentive("ClearNum") = 0
                    drIncentive("ClearBill") = 0

                    Dim tmpIncentiveRate As Double = 0
                    ' Each billing utility is priced per unit by tier, ticket type and rural flag.
                    ' Example: utilities 3 and 8 with marked quantities 2 and 1 give tier 2 and
                    ' tmpIncentiveRate = rate(3)*2 + rate(8)*1, plus each utility's hourly rate
                    ' times any main-flush quantity.
                    For Each Utility As Integer In BillingDictionary
                        ' The isPiggyBack value left when this loop ends is the one passed to the
                        ' clear-curb pricing below.
                        isPiggyBack = isIncentiveProject(drTemp("PrimaryID"), drTemp("UtilityID"), arrUtilitiesMarking(Utility))
                        tmpIncentiveRate += GetIncentiveRate(dtIncentiveRates, Utility, utilityTier, bIncreaseIncentiveRate, False, CStr(drIncentive("Type")), isPiggyBack) * arrUtilitiesMarking(Utility)

                        'Now pay the hourly guys.
                        tmpIncentiveRate += (GetHourlyIncentiveRate(CType(Utility, Utilities)) * dblIncentiveBill)
                    Next

                    Dim clearBill As Double = 0
                    ' Hourly utilities are those with at least one line that did not count toward
                    ' the tier. Each one is multiplied by its accumulated clear-curb quantity, so
                    ' a utility with no clear-curb quantity adds 0.
                    For Each Utility As Integer In HourlyUtilityDictionary
                        'Now Lets Deal With The Hourly Utility Markouts
                        'in our incentivePerTicket we are going to bill 1 for each Hourly Utility Marked.  As long as the hourly utility was marked only once
                        'this is essentially correct.  It appears that incentive is only interested in the FIRST Hourly Utility marked on the ticket anyways.
                        'If the hourly utility was marked 3 times it should be billed at 3 x the single rate.
                        clearBill += (GetIncentiveRate(dtIncentiveRates, Utility, utilityTier, bIncreaseIncentiveRate, True, CStr(drIncentive("Type")), isPiggyBack) * arrHourlyUtility(Utility))
                    Next
                    drIncentive("ClearNum") = intClearCurbBill
                    drIncentive("ClearBill") = clearBill

                    ' A tier of 0, which happens when only non-counting lines carried quantities,
                    ' matches no case. The row then keeps zeroed tier columns and carries only the
                    ' clear-curb figures.
                    Select Case utilityTier
                        Case 1
                            ' On a one-utility ticket with a main-flush quantity, OneUtility shows
                            ' that quantity instead of the marked count, and OneClearBill is left
                            ' unset.
                            If dblIncentiveBill > 0 Then
                                drIncentive("OneUtility") = dblIncentiveBill
                                drIncentive("OneBill") = tmpIncentiveRate
                            Else
                                drIncentive("OneUtility") = UtilityBilling
                                drIncentive("OneBill") = tmpIncentiveRate
                                drIncentive("OneClearBill") = clearBill
                            End If

                        Case 2
                            drIncentive("TwoUtility") = UtilityBilling
                            drIncentive("TwoBill") = tmpIncentiveRate
                            drIncentive("TwoClearBill") = clearBill
                        Case 3
                            drIncentive("ThreeUtility") = UtilityBilling
                            drIncentive("ThreeBill") = tmpIncentiveRate
                            drIncentive("ThreeClearBill") = clearBill
                        Case 4
                            drIncentive("FourUtility") = UtilityBilling
                            drIncentive("FourBill") = tmpIncentiveRate
                            drIncentive("FourClearBill") = clearBill
                        Case 5, 6, 7, 8, 9
                            drIncentive("FiveUtility") = UtilityBilling
                            drIncentive("FiveBill") = tmpIncentiveRate
                    End Select
                    ' NewRow alone does not put the row in the table; it is added here only after
                    ' all its columns are filled.
                    Call returnTable.Tables(0).Rows.Add(drIncentive)

                End If
            End If 'first time through
            ' Starts the next ticket with a new row and cleared totals, dictionaries and arrays,
            ' so nothing carries over from the previous ticket.
            drIncentive = returnTable.Tables(0).NewRow
            dblIncentiveBill = 0
            UtilityBilling = 0
            intClearCurbBill = 0

            BillingDictionary.Clear()

            ' These two arrays are cleared from index 1, while arrValidLocate is cleared from
            ' index 0.
            For intCounter = 1 To _EVBENORTotalUtilities
                arrUtilitiesMarking(intCounter) = 0
            Next

            For intCounter = 1 To _EVBENORTotalUtilities
                arrHourlyUtility(intCounter) = 0
            Next


            HourlyUtilityDictionary.Clear()
            Ifirst = True
            For intCounter = 0 To arrValidLocate.Length - 1
                arrValidLocate(intCounter) = 0
            Next

            'get the common info here
            drIncentive("Address") = drTemp("LocateAddress")
            ' Header fields are copied from drTemp, the ticket's first row.
            drIncentive("CompletionDate") = drTemp.Item("DateCompleted")
            drIncentive("FirstName") = drTemp.Item("FirstName")
            drIncentive("LastName") = drTemp.Item("LastName")
            drIncentive("Name") = drTemp.Item("FirstName") & " " & drTemp.Item("LastName")
            drIncentive("StartDate") = calStartDate.SelectedDate
            ' The query excludes the end date itself, so the date shown is the last day included.
            drIncentive("EndDate") = DateAdd(DateInterval.Day, -1, calEndDate.SelectedDate)
            drIncentive("RequestNumber") = drTemp.Item("RequestNumber")
            drIncentive("Dash") = drTemp.Item("PrimaryID")


            ' These three values form the ticket key that the inner loop compares each following
            ' row against.
            intPrimaryCompletingLocatorID = CInt(drTemp("CompletingLocatorID"))
            ticketDateCompleted = drTemp("DateCompleted")
            strRequestNumber = drTemp("RequestNumber")
            strSubRegionName = drTemp("LocateSubRegionName")
            If Not IsDBNull(drTemp("LocateSubDivision")) Then
                strMapRef = drTemp("LocateSubDivision")
            Else
                strMapRef = String.Empty
            End If

            If Not IsDBNull(drTemp("MapReference")) Then
                If Not drTemp("MapReference") = String.Empty Then
                    strMapReference = drTemp.Item("MapReference")
                    ' The rural lookup uses at most the first 7 characters, so "ABC12345X" is
                    ' looked up as "ABC1234". A reference missing from IncentiveMapReferences
                    ' makes Collection.Item throw, which stops the report.
                    bIncreaseIncentiveRate = CBool(RuralHash.Item((strMapReference.Substring(0, Math.Min(strMapReference.Length, 7)))))
                Else
                    bIncreaseIncentiveRate = False
                End If
            Else
                bIncreaseIncentiveRate = False
                strMapReference = String.Empty
            End If

            c1TransmitDate = drTemp("TransmitDate")
            c1DateCompleted = drTemp("DateCompleted")
            intcallTypeID = drTemp("CallTypeID")


            ' A placeholder only: the final Else below catches every remaining call type, so one
            ' branch always overwrites it.
            drIncentive("Type") = "ERROR"

            ' Emergency tickets are split by whether the transmit time falls inside the locator's
            ' after-hours window.
            If intcallTypeID = CallType.Emergency Then
                bAfterHoursEmergency = IsLocatorAfterHours(c1TransmitDate)
                If bAfterHoursEmergency Then
                    drIncentive("Type") = "AFTER HOURS EMERGENCY"
                Else
                    drIncentive("Type") = "EMERGENCY"
                End If

            ElseIf intcallTypeID = CallType.SewerLateral And IsLocatorAfterHours(c1TransmitDate) Then
                ' Sewer lateral tickets sent after hours join the after-hours emergencies; sent in
                ' hours they fall through and become NORMAL. Because And does not short-circuit,
                ' IsLocatorAfterHours is called for every non-emergency ticket.
                drIncentive("Type") = "AFTER HOURS EMERGENCY"

            ElseIf (intcallTypeID = CallType.Priority0 Or intcallTypeID = CallType.Priority1 Or intcallTypeID = CallType.Priority2 Or _
            intcallTypeID = CallType.Priority3 Or intcallTypeID = CallType.Priority4) Then

                ' Any of the five priority call types is reported as PRIORITY.
                drIncentive("Type") = "PRIORITY"
            Else
                drIncentive("Type") = "NORMAL"

            End If

            ' Reads rows while they belong to the current ticket. The intRow bound is checked
            ' first, so Rows(intRow) is never read past the end.
            While intRow < dtLocates.Rows.Count AndAlso dtLocates.Rows(intRow)("CompletingLocatorID") = intPrimaryCompletingLocatorID AndAlso _
            dtLocates.Rows(intRow)("DateCompleted") = ticketDateCompleted AndAlso _
            dtLocates.Rows(intRow)("RequestNumber") = strRequestNumber

                ' A line counts toward the tier only when DoesCountToIncreaseIncentiveRate accepts
                ' its category and utility and its quantity is neither null nor zero; otherwise
                ' its utility is recorded as hourly. OrElse skips the comparison when FieldValue
                ' is DBNull.
                If Not DoesCountToIncreaseIncentiveRate(dtLocates.Rows(intRow)("UtilityBillingCatID"), dtLocates.Rows(intRow)("UtilityID")) OrElse _
                IsDBNull(dtLocates.Rows(intRow)("FieldValue")) OrElse dtLocates.Rows(intRow)("FieldValue") = 0 Then
                    ' Keys are the UtilityID as text and values are the integer, so Contains
                    ' removes duplicates and For Each returns the IDs. A utility can land in both
                    ' collections if its lines fall on both sides of the test above.
                    If Not (HourlyUtilityDictionary.Contains(CStr(CInt(dtLocates.Rows(intRow)("UtilityID"))))) Then
                        HourlyUtilityDictionary.Add(CInt(dtLocates.Rows(intRow)("UtilityID")), CStr(CInt(dtLocates.Rows(intRow)("UtilityID"))))
                    End If
                Else
                    arrValidLocate(dtLocates.Rows(intRow)("UtilityID")) = 1
                    If Not (BillingDictionary.Contains(CStr(CInt(dtLocates.Rows(intRow)("UtilityID"))))) Then
                        BillingDictionary.Add(CInt(dtLocates.Rows(intRow)("UtilityID")), CStr(CInt(dtLocates.Rows(intRow)("UtilityID"))))
                    End If
                End If

                ' Quantities are added only for non-null lines, and the Utility column ends up
                ' holding the name from the last such line of the ticket.
                If Not IsDBNull(dtLocates.Rows(intRow)("FieldValue")) Then
                    drIncentive("Utility") = dtLocates.Rows(intRow)("UtilityName")

                    ' NotApplicable or PreviouslyCharged lines with quantity 1, and MARKED or
                    ' CLEARED lines, add nothing. NotApplicable or PreviouslyCharged lines with
                    ' any other quantity fall through to the last branch and count as marked
                    ' units.
                    If (dtLocates.Rows(intRow)("UtilityBillingCatID") = BillingCategories.NotApplicable Or dtLocates.Rows(intRow)("UtilityBillingCatID") = BillingCategories.PreviouslyCharged) _
                    And (Not IsDBNull(dtLocates.Rows(intRow)("FieldValue")) AndAlso dtLocates.Rows(intRow)("FieldValue") = 1) Then

                        'Do Nothing -- Have to keep this code because more if's will be added later!
                    ElseIf dtLocates.Rows(intRow)("UtilityBillingCatID") = BillingCategories.MARKED Or dtLocates.Rows(intRow)("UtilityBillingCatID") = BillingCategories.CLEARED Then
                        'Do Nothing -- Have to keep this code because more if's will be added later!
                    ElseIf (dtLocates.Rows(intRow)("UtilityBillingCatID") = BillingCategories.FC And dtLocates.Rows(intRow)("UtilityID") <> 73) Or dtLocates.Rows(intRow)("UtilityBillingCatID") = BillingCategories.OC Or _
                    dtLocates.Rows(intRow)("UtilityBillingCatID") = BillingCategories.V Or dtLocates.Rows(intRow)("UtilityBillingCatID") = BillingCategories.CB Or dtLocates.Rows(intRow)("UtilityBillingCatID") = BillingCategories.UnassumedFC Then
                        ' FC lines (except utility 73), together with OC, V, CB and UnassumedFC
                        ' lines, add to the ticket's clear-curb count and to that utility's hourly
                        ' quantity.
                        intClearCurbBill += dtLocates.Rows(intRow)("FieldValue")
                        arrHourlyUtility(dtLocates.Rows(intRow)("UtilityID")) = arrHourlyUtility(dtLocates.Rows(intRow)("UtilityID")) + dtLocates.Rows(intRow)("FieldValue")
                    Else
                        ' Main-flush quantities go to dblIncentiveBill, which is priced through
                        ' each billing utility's hourly rate. Every other category counts as
                        ' marked units for its utility.
                        If dtLocates.Rows(intRow)("UtilityBillingCatID") = BillingCategories.MainFlush Then
                            dblIncentiveBill += dtLocates.Rows(intRow)("FieldValue")
                        Else
                            UtilityBilling += dtLocates.Rows(intRow)("FieldValue")
                            arrUtilitiesMarking(dtLocates.Rows(intRow)("UtilityID")) = arrUtilitiesMarking(dtLocates.Rows(intRow)("UtilityID")) + dtLocates.Rows(intRow)("FieldValue")
                        End If
                    End If
                End If

                ' Moving drTemp along with intRow leaves it on the next ticket's first row when
                ' this loop exits. On the last row it stays put, which does no harm because the
                ' outer loop then ends.
                intRow += 1
                If intRow < dtLocates.Rows.Count Then
                    drTemp = dtLocates.Rows(intRow)
                End If

            End While
        End While

        ' Finishes the last ticket. Inside the loop a ticket is closed only at the top of a
        ' following pass, so the last one is never closed there. It uses the same pricing as the
        ' block inside the loop.
        If drIncentive IsNot Nothing Then
            Dim utilityTier As Integer = 0
            For i As Integer = 0 To arrValidLocate.Length - 1
                utilityTier += arrValidLocate(i)
            Next
            If utilityTier > 5 Then utilityTier = 5

            If (dblIncentiveBill > 0 Or UtilityBilling > 0 Or intClearCurbBill > 0) And Ifirst = True Then

                drIncentive("OneUtility") = 0
                drIncentive("TwoUtility") = 0
                drIncentive("ThreeUtility") = 0
                drIncentive("FourUtility") = 0
                drIncentive("FiveUtility") = 0
                drIncentive("OneBill") = 0
                drIncentive("TwoBill") = 0
                drIncentive("ThreeBill") = 0
                drIncentive("FourBill") = 0
                drIncentive("FiveBill") = 0
                drIncentive("ClearNum") = 0
                drIncentive("ClearBill") = 0

                Dim tmpIncentiveRate As Double = 0
                For Each Utility As Integer In BillingDictionary
                    tmpIncentiveRate += GetIncentiveRate(dtIncentiveRates, Utility, utilityTier, bIncreaseIncentiveRate, False, CStr(drIncentive("Type")), isPiggyBack) * arrUtilitiesMarking(Utility)

                    'Now pay the hourly guys.
                    tmpIncentiveRate += (GetHourlyIncentiveRate(CType(Utility, Utilities)) * dblIncentiveBill)
                Next
                Dim clearBill As Double = 0
                For Each Utility As Integer In HourlyUtilityDictionary
                    'Now Lets Deal With The Hourly Utility Markouts
                    'in our incentivePerTicket we are going to bill 1 for each Hourly Utility Marked.  As long as the hourly utility was marked only once
                    'this is essentially correct.  It appears that incentive is only interested in the FIRST Hourly Utility marked on the ticket anyways.
                    'If the hourly utility was marked 3 times it should be billed at 3 x the single rate.
                    clearBill += (GetIncentiveRate(dtIncentiveRates, Utility, utilityTier, bIncreaseIncentiveRate, True, CStr(drIncentive("Type")), isPiggyBack) * arrHourlyUtility(Utility))
                Next
                drIncentive("ClearNum") = intClearCurbBill
                drIncentive("ClearBill") = clearBill

                Select Case utilityTier
                    Case 1
                        If dblIncentiveBill > 0 Then
                            drIncentive("OneUtility") = dblIncentiveBill
                            drIncentive("OneBill") = tmpIncentiveRate
                        Else
                            drIncentive("OneUtility") = UtilityBilling
                            drIncentive("OneBill") = tmpIncentiveRate
                            drIncentive("OneClearBill") = clearBill
                        End If

                    Case 2
                        drIncentive("TwoUtility") = UtilityBilling
                        drIncentive("TwoBill") = tmpIncentiveRate
                        drIncentive("TwoClearBill") = clearBill
                    Case 3
                        drIncentive("ThreeUtility") = UtilityBilling
                        drIncentive("ThreeBill") = tmpIncentiveRate
                        drIncentive("ThreeClearBill") = clearBill
                    Case 4
                        drIncentive("FourUtility") = UtilityBilling
                        drIncentive("FourBill") = tmpIncentiveRate
                        drIncentive("FourClearBill") = clearBill
                    Case 5, 6, 7, 8, 9
                        drIncentive("FiveUtility") = UtilityBilling
                        drIncentive("FiveBill") = tmpIncentiveRate
                End Select
                Call returnTable.Tables(0).Rows.Add(drIncentive)

            End If
        End If 'first time through

        ' Rows appear in query order, one per ticket with a billable quantity.
        Return returnTable.Tables(0)
    End Function

    ''' <summary>
    ''' Runs the report for all locators unless the specific-locator option is checked and a locator
    ''' is chosen.
    ''' </summary>
    Private Sub btnIncentivePerTicket_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIncentivePerTicket.Click
        Dim CR1 As ReportDocument
        Dim CR2 As ReportDocument

        Dim LocID As Integer
        Dim dtLocators As DataTable
        Dim dtLocate As DataTable
        Dim combo As New ComboItem

        LocID = -1

        combo = CType(cbUtility.SelectedItem, ComboItem)

        dtLocators = Nothing
        dtLocate = Nothing

        Dim intCompletingLocatorID As Integer = -1
        ' If the option is checked but no locator is selected, the report still covers all
        ' locators (-1).
        If rbSelectedLocator.Checked = True Then
            Dim combo2 As New ComboItem
            combo2 = CType(cbSpecificLocator.SelectedItem, ComboItem)
            If Not IsNothing(combo2) Then
                intCompletingLocatorID = combo2.ID
            Else
                intCompletingLocatorID = -1
            End If
        End If

        ' An empty whereClause leaves only the date range and the optional locator filter.
        dtLocators = CreateIncentivePerTicketReport(intCompletingLocatorID, "")

        CrystalReportViewer1.Visible = True
        CR1 = New ReportDocument
        CR2 = New ReportDocument

        ' The report file is found relative to the application folder, like the schema the builder
        ' reads.
        CR1.Load(Application.StartupPath & "\Reports\SummaryReport_ClearCurb.rpt")

        If Not IsNothing(dtLocators) Then
            CR1.SetDataSource(dtLocators)

            CrystalReportViewer1.DisplayGroupTree = True
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            ' Called before ReportSource is replaced, so it acts on the report that is still being
            ' shown.
            ReleaseViewerReport(CrystalReportViewer1)
            CrystalReportViewer1.ReportSource = CR1

        Else
            Throw New ApplicationException
        End If

        tcRouteSheets.DeselectTab(0)
    End Sub
#End Region


End Class
