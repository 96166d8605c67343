' Builds the data table behind the incentive route-sheet report, with one billing row for each
' completed locate request. It queries completed assignments in the chosen date range, joined to
' their billing entries, utilities, locator and excavator, and orders them so that rows of one
' completion sit next to each other. It then walks these rows in groups that share locator,
' completion time and request number. Within each group it tallies footage, main-flush hours and
' clear quantities per utility. When a group ends, the number of distinct qualifying utilities
' (capped at five) picks both the rate tier passed to GetIncentiveRate and which One-to-Five
' column receives the totals, while the map-reference rural flag and the call-type label also feed
' the rate lookup.
Imports Torrivex.DataNavigator
Imports Torrivex.modGV
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.Odbc
Imports VelviDex.CodeConstructionTools
Imports System.Data.OleDb


Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passing -1 as locatorid reports every locator. whereClause is appended raw after the date
    ''' condition, so it must begin with " and ". Any exception makes the function return Nothing
    ''' instead of a table.
    ''' </summary>
    Private Function CreateIncentiveReport2(ByVal locatorid As Integer, _
                                            Optional ByVal whereClause As String = "") As DataTable
        ' Declared outside the loop, so the value carries from group to group; each group sets it
        ' before the group is priced.
        Dim CheckRural As Boolean
        ' Cursor into incomingdata: it points at the next row not yet consumed, or stays on the
        ' last row once all rows are used.
        Dim incomingRow As DataRow = Nothing
        Try
            If locatorid <> -1 Then
                ' Appended to the caller's clause, so the locator filter is ANDed with any filter
                ' already there.
                whereClause &= " and CompletingLocatorID=" & locatorid & " "
            End If

            Dim xsdFile As New DataSet
            ' Only the structure of the first table is used; clearing it ensures the returned
            ' table holds just the rows added below.
            xsdFile.ReadXml(Application.StartupPath & "\Reports\XSD\Incentive3.xsd")
            xsdFile.Tables(0).Clear()

            Dim evbenor As String

            Dim sql As String = String.Empty

            Dim fromDate As Date = calStartDate.SelectedDate
            Dim toDate As Date = calEndDate.SelectedDate

            ' The start date is inclusive and the end date exclusive, both at midnight, with date
            ' parts joined without zero padding. Because the end day is excluded, EndDate is later
            ' shown one day earlier.
            Dim datecommand As String = " DateCompleted >= '" & fromDate.Year & "-" & fromDate.Month & "-" & fromDate.Day & "  00:00:00'" & _
                " and DateCompleted < '" & toDate.Year & "-" & toDate.Month & "-" & toDate.Day & "  00:00:00'"

            Dim dpitotalnum As Integer = 0
            Dim dpitotalfeet As Integer = 0
            Dim DIGnum As Integer = 0
            Dim perm As String = String.Empty
            Dim dpihoursnum As Integer = 0


            ' DISTINCT folds the repeats that the polygon join creates when an assignment has
            ' several polygon rows, since no polygon column is selected; that join therefore only
            ' limits results to assignments that have polygons. The ORDER BY keeps the rows of one
            ' completion adjacent, which the grouping loop depends on.
            sql = " SELECT distinct tbCompletions_Assignments.LocateSubRegionName,tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
                " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
                " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
                " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
                " tbCompletions_Assignments.TransmitDate,tbCompletions_Assignments.MapReference, tbCompletions_Primary.CompletingLocatorID, " & _
                " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
                " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
                " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" & _
                " FROM  (tbLogin_Users INNER JOIN ((((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " & _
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
                " WHERE tbCompletions_Primary.CompletingLocatorID is not null and " & datecommand & whereClause & " ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"

            Dim incomingdata As DataTable
            incomingdata = cnn.SelectTable(sql, True, False)
            Dim mapreferencesql As String = "Select MapReference, isRural from IncentiveMapReferences "
            Dim dtmapreference As DataTable
            dtmapreference = cnn.SelectTable(mapreferencesql, True, False)
            ' Rural flags keyed by MapReference text. Collection keys are case-insensitive and Add
            ' throws on a repeated key, which would send the whole report to the Catch block.
            Dim pcharmapref As Collection = New Collection
            For Each mapr As DataRow In dtmapreference.Rows
                pcharmapref.Add(mapr.Item("isRural"), mapr.Item("MapReference"))
            Next

            Dim rawsql As String = "select * from tbBilling_IncentiveRates"
            Dim rawrates As DataTable
            rawrates = cnn.SelectTable(rawsql, True, False)
            Dim dcPk(1) As DataColumn
            dcPk(0) = rawrates.Columns("UtilityID")
            ' Keys the rate table on UtilityID. Setting the key throws if any UtilityID repeats in
            ' tbBilling_IncentiveRates.
            rawrates.PrimaryKey = dcPk

            Dim billingRow As DataRow = Nothing
            ' reqnum, lid and completiondate together hold the key of the group being built.
            Dim reqnum As String = "-1"
            Dim ishourly As Boolean = False
            Dim streetmap As String = String.Empty
            Dim map As String = String.Empty
            Dim subdivision As String = String.Empty
            Dim lid As Integer = -1
            Dim completiondate As Date = Nothing
            Dim DIGhours As Integer = 0
            ' UtilityID is used directly as an index into these arrays, which run from 0 to
            ' _EVBENORTotalUtilities. A larger UtilityID throws, and the whole report then comes back
            ' as Nothing.
            Dim numUtilities(_EVBENORTotalUtilities) As Integer
            ' Utilities seen on at least one non-qualifying row; their clear quantities are priced
            ' into ClearBill.
            Dim utilitytypecollection As Collection = New Collection
            ' Utilities with at least one qualifying row; their footage is priced into the tier
            ' bill. A utility can sit in both collections.
            Dim oneutilitycollection As Collection = New Collection
            Dim numSumUtilityAll(_EVBENORTotalUtilities) As Integer
            ' Holds a 0/1 flag per utility, so its sum is the count of distinct qualifying
            ' utilities, not a count of rows.
            Dim typeUtilitiesCount(_EVBENORTotalUtilities) As Integer
            For j As Integer = 0 To typeUtilitiesCount.Length - 1
                typeUtilitiesCount(j) = 0
            Next
            Dim evbenorCount As Integer = 0
            Dim locatelines As Integer = 0
            Dim totalUtilities As Integer = 0
            Dim totalfootage As Integer = 0
            Dim sumEVBENOR As Integer = 0
            Dim sumFeet As Integer = 0
            Dim tempsum As Integer = 0
            ' Set True again for every new group, so the finalize test depends only on whether the
            ' group has hours, footage or clear quantity.
            Dim firstRowDataRow As Boolean = True
            Dim mainflushhours As Double = 0
            Dim locateCallType As CallType
            Dim i As Integer = 0

            ' With no rows the While loop never runs, billingRow stays Nothing, and an empty table
            ' is returned.
            If incomingdata.Rows.Count > 0 Then
                incomingRow = incomingdata.Rows(0)
            End If

            ' Each pass first finalizes the previous group's row, then starts one new row and lets
            ' the inner loop consume every row of that group.
            While (i < incomingdata.Rows.Count)
                ' Nothing to finalize on the first pass.
                If Not billingRow Is Nothing Then
                    Dim sumutilities As Integer = 0
                    For j As Integer = 0 To typeUtilitiesCount.Length - 1
                        sumutilities += typeUtilitiesCount(j)
                    Next
                    'IF SUM OF UTILITIES IS MORE THAN 5, WE IGNORE UTILITIES MORE THAN 5, SO RESET COUNT TO 5
                    If sumutilities > 5 Then
                        sumutilities = 5
                    End If
                    ' A group with no hours, footage or clear quantity is dropped instead of being
                    ' added as an empty row.
                    If (mainflushhours > 0 Or sumFeet > 0 Or sumEVBENOR > 0) And firstRowDataRow = True Then
                        ' Zeroing every tier first makes the unused tier columns show 0 instead of
                        ' null.
                        billingRow("OneUtility") = 0
                        billingRow("TwoUtility") = 0
                        billingRow("ThreeUtility") = 0
                        billingRow("FourUtility") = 0
                        billingRow("FiveUtility") = 0
                        billingRow("OneBill") = 0
                        billingRow("TwoBill") = 0
                        billingRow("ThreeBill") = 0
                        billingRow("FourBill") = 0
                        billingRow("FiveBill") = 0
                        billingRow("ClearNum") = 0
                        billingRow("ClearBill") = 0


                        Dim totalbilling As Double = 0
                        ' Example: a group qualifies for utility 3 with 100 feet and utility 5
                        ' with 50 feet, so sumutilities is 2. totalbilling is then the 2-utility
                        ' rate for utility 3 times 100 plus the 2-utility rate for utility 5 times
                        ' 50, and the 150 total feet go to TwoUtility.
                        For Each uti As Integer In oneutilitycollection
                            ' The hourly flag is recomputed for each qualifying utility, and the
                            ' value from the last pass is also handed to the clear-rate loop
                            ' below.
                            ishourly = isIncentiveProject(incomingRow.Item("PrimaryID"), incomingRow.Item("UtilityID"), numUtilities(uti))
                            totalbilling += GetIncentiveRate(rawrates, uti, sumutilities, CheckRural, False, billingRow("Type"), ishourly) * numUtilities(uti)
                            ' The flush hours are added once per qualifying utility, at each
                            ' utility's hourly rate. With two qualifying utilities and 3 hours,
                            ' both hourly rates are multiplied by 3 and added.
                            totalbilling += GetHourlyIncentiveRate(uti) * mainflushhours
                        Next
                        Dim totalclearbilling As Double = 0
                        For Each utiIn As Integer In utilitytypecollection
                            ' Passing True asks for the clear rate. Only utilities in
                            ' utilitytypecollection contribute, each times its own clear quantity
                            ' from numSumUtilityAll.
                            totalclearbilling += GetIncentiveRate(rawrates, utiIn, sumutilities, CheckRural, True, billingRow("Type"), ishourly) * numSumUtilityAll(utiIn)
                        Next

                        billingRow("ClearNum") = sumEVBENOR
                        billingRow("ClearBill") = totalclearbilling
                        ' When sumutilities is 0 (only clear quantities), no tier column is
                        ' filled; only ClearNum and ClearBill carry values.
                        Select Case sumutilities
                            Case 1
                                ' For a single qualifying utility, flush hours take the place of
                                ' footage in OneUtility.
                                If mainflushhours > 0 Then
                                    billingRow("OneUtility") = mainflushhours
                                    billingRow("OneBill") = totalbilling
                                Else
                                    billingRow("OneUtility") = sumFeet
                                    billingRow("OneBill") = totalbilling
                                    billingRow("OneClearBill") = totalclearbilling
                                End If
                            Case 2
                                billingRow("TwoUtility") = sumFeet
                                billingRow("TwoBill") = totalbilling
                                billingRow("TwoClearBill") = totalclearbilling
                            Case 3
                                billingRow("ThreeUtility") = sumFeet
                                billingRow("ThreeBill") = totalbilling
                                billingRow("ThreeClearBill") = totalclearbilling
                            Case 4
                                billingRow("FourUtility") = sumFeet
                                billingRow("FourBill") = totalbilling
                                billingRow("FourClearBill") = totalclearbilling
                            Case 5, 6, 7, 8, 9
                                billingRow("FiveUtility") = sumFeet
                                billingRow("FiveBill") = totalbilling
                        End Select
                        ' Only rows that pass the test above are added to the table; NewRow alone
                        ' does not attach them.
                        xsdFile.Tables(0).Rows.Add(billingRow)
                    End If
                End If
                'END OF ROW

                'BEGIN NEW ROW
                billingRow = xsdFile.Tables(0).NewRow
                ' All per-group accumulators restart here, so no quantity leaks from one request
                ' into the next.
                mainflushhours = 0
                sumFeet = 0
                sumEVBENOR = 0
                oneutilitycollection.Clear()
                For j As Integer = 1 To _EVBENORTotalUtilities
                    numUtilities(j) = 0
                Next
                For j As Integer = 1 To _EVBENORTotalUtilities
                    numSumUtilityAll(j) = 0
                Next
                utilitytypecollection.Clear()
                firstRowDataRow = True
                For j As Integer = 0 To typeUtilitiesCount.Length - 1
                    typeUtilitiesCount(j) = 0
                Next

                'START POPULATION OF ROW
                billingRow("Address") = incomingRow("LocateAddress")
                ' Header fields come from the group's first row; later rows of the group only add
                ' quantities.
                billingRow("CompletionDate") = incomingRow("DateCompleted")

                billingRow("FirstName") = incomingRow("FirstName")
                billingRow("LastName") = incomingRow("LastName")
                billingRow("Name") = incomingRow("FirstName") & " " & incomingRow("LastName")
                billingRow("StartDate") = calStartDate.SelectedDate
                ' Shown one day before the end calendar date to match the exclusive upper bound in
                ' the query.
                billingRow("EndDate") = DateAdd(DateInterval.Day, -1, calEndDate.SelectedDate)
                billingRow("RequestNumber") = incomingRow("RequestNumber")
                billingRow("Dash") = incomingRow("PrimaryID")
                ' These three values form the key that the inner loop compares to find where the
                ' group ends.
                lid = incomingRow("CompletingLocatorID")
                completiondate = incomingRow("DateCompleted")
                reqnum = incomingRow("RequestNumber")

                'GETTING THE SUBDIVISION: IF NULL -> STRING.EMPTY
                subdivision = incomingRow("LocateSubRegionName")
                ' A null subdivision becomes an empty string.
                If Not IsDBNull(incomingRow("LocateSubDivision")) Then
                    streetmap = incomingRow("LocateSubDivision")
                Else
                    streetmap = String.Empty
                End If

                'GETTING THE MAPREFERENCE
                If Not IsDBNull(incomingRow("MapReference")) Then
                    ' A null or empty map reference makes the group non-rural.
                    If Not incomingRow("MapReference") = String.Empty Then
                        map = incomingRow("MapReference")
                        ' The lookup uses at most the first 7 characters, so a 10-character
                        ' reference is looked up by its first 7 characters, and a shorter one by
                        ' its whole text.
                        If pcharmapref.Contains((map.Substring(0, Math.Min(map.Length, 7)))) Then
                            CheckRural = pcharmapref.Item(map.Substring(0, Math.Min(map.Length, 7)))
                        Else
                            CheckRural = False
                        End If
                    Else
                        CheckRural = False
                    End If
                Else
                    CheckRural = False
                    map = String.Empty
                End If

                'GET CALLTYPE (e.g. Normal, Emergency, Priority, After Hours)
                Dim transmitdate As Date = incomingRow("TransmitDate")
                Dim completeDate As Date = incomingRow("DateCompleted")
                locateCallType = incomingRow("CallTypeID")
                billingRow("Type") = "ERROR"
                ' The label chosen here is both shown on the report and passed to
                ' GetIncentiveRate, so it changes the rate.
                If locateCallType = CallType.Emergency Then
                    If IsLocatorAfterHours(transmitdate) Then
                        billingRow("Type") = "AFTER HOURS EMERGENCY"
                    Else
                        billingRow("Type") = "EMERGENCY"
                    End If
                ElseIf locateCallType = CallType.SewerLateral And IsLocatorAfterHours(transmitdate) Then
                    billingRow("Type") = "AFTER HOURS EMERGENCY"
                ElseIf locateCallType = CallType.Priority0 Or locateCallType = CallType.Priority1 Or locateCallType = CallType.Priority2 Or _
                    locateCallType = CallType.Priority3 Or locateCallType = CallType.Priority4 Then
                    billingRow("Type") = "PRIORITY"
                Else
                    billingRow("Type") = "NORMAL"
                End If


                ' The row-count test comes first so that OrElse skips the key comparison once the
                ' rows are exhausted. DateCompleted must match exactly for rows to stay in one
                ' group.
                Do Until i >= incomingdata.Rows.Count OrElse Not (incomingRow.Item("CompletingLocatorID") = lid AndAlso incomingRow.Item("DateCompleted") = completiondate AndAlso incomingRow.Item("RequestNumber") = reqnum)

                    ' A row qualifies only if DoesCountToIncreaseIncentiveRate accepts its
                    ' category and utility and FieldValue is non-null and non-zero; AndAlso keeps
                    ' DBNull from reaching the <> comparison.
                    If DoesCountToIncreaseIncentiveRate(incomingRow.Item("UtilityBillingCatID"), incomingRow.Item("UtilityID")) = True AndAlso Not IsDBNull(incomingRow.Item("FieldValue")) AndAlso incomingRow.Item("FieldValue") <> 0 Then
                        ' Assigning 1 instead of adding means several qualifying rows for one
                        ' utility still count as one utility.
                        typeUtilitiesCount(incomingRow.Item("UtilityID")) = 1
                        If Not oneutilitycollection.Contains(CInt(incomingRow.Item("UtilityID"))) Then
                            oneutilitycollection.Add(CInt(incomingRow.Item("UtilityID")), CInt(incomingRow.Item("UtilityID")))
                        End If
                    Else
                        ' Collection membership is keyed by the utility id text, so each utility
                        ' appears once.
                        If Not utilitytypecollection.Contains(CInt(incomingRow.Item("UtilityID"))) Then
                            utilitytypecollection.Add(CInt(incomingRow.Item("UtilityID")), CInt(incomingRow.Item("UtilityID")))
                        End If
                    End If

                    ' Rows with a null FieldValue only affect collection membership above and add
                    ' no quantity.
                    If Not IsDBNull(incomingRow.Item("FieldValue")) Then
                        ' The Utility column ends up holding the name from the group's last row
                        ' that has a value.
                        billingRow("Utility") = incomingRow.Item("UtilityName")
                        ' Not-applicable and previously-charged entries are skipped only when
                        ' FieldValue is exactly 1; any other value falls through to the footage
                        ' branch at the end.
                        If (incomingRow.Item("UtilityBillingCatID") = BillingCategories.NotApplicable Or incomingRow.Item("UtilityBillingCatID") = BillingCategories.PreviouslyCharged) And (Not IsDBNull(incomingRow.Item("FieldValue")) AndAlso incomingRow.Item("FieldValue") = 1) Then
                        ElseIf incomingRow.Item("UtilityBillingCatID") = BillingCategories.MARKED Or incomingRow.Item("UtilityBillingCatID") = BillingCategories.CLEARED Then
                            'do nothing
                        ElseIf (incomingRow.Item("UtilityBillingCatID") = BillingCategories.FC And incomingRow.Item("UtilityID") <> 73) Or incomingRow.Item("UtilityBillingCatID") = BillingCategories.OC Or incomingRow.Item("UtilityBillingCatID") = BillingCategories.V Or incomingRow.Item("UtilityBillingCatID") = BillingCategories.CB Or incomingRow.Item("UtilityBillingCatID") = BillingCategories.UnassumedFC Then
                            ' These categories go to the clear total (sumEVBENOR) and to that
                            ' utility's clear quantity.
                            sumEVBENOR += incomingRow.Item("FieldValue")
                            numSumUtilityAll(incomingRow.Item("UtilityID")) += incomingRow.Item("FieldValue")

                        ElseIf incomingRow.Item("UtilityBillingCatID") = BillingCategories.MainFlush Then
                            ' Flush hours are kept apart from footage and priced by
                            ' GetHourlyIncentiveRate during finalization.
                            mainflushhours += incomingRow.Item("FieldValue")
                        Else
                            ' Every category not matched above counts as footage, both in the
                            ' group total and in that utility's own quantity.
                            sumFeet += incomingRow.Item("FieldValue")
                            numUtilities(incomingRow.Item("UtilityID")) += incomingRow.Item("FieldValue")
                        End If
                    End If

                    ' The cursor is advanced only while rows remain, so after the last row
                    ' incomingRow stays on it and the loop exits on the count test.
                    i += 1
                    If i < incomingdata.Rows.Count Then
                        incomingRow = incomingdata.Rows(i)
                    End If
                Loop

            End While
            ' The While loop only finalizes a group when the next one starts, so the last group is
            ' priced and added here with the same steps.
            If Not billingRow Is Nothing Then
                Dim sumutilities As Integer = 0
                For j As Integer = 0 To typeUtilitiesCount.Length - 1
                    sumutilities += typeUtilitiesCount(j)
                Next
                'IF SUM OF UTILITIES IS MORE THAN 5, WE IGNORE UTILITIES MORE THAN 5, SO RESET COUNT TO 5
                If sumutilities > 5 Then
                    sumutilities = 5
                End If
                If (mainflushhours > 0 Or sumFeet > 0 Or sumEVBENOR > 0) And firstRowDataRow = True Then
                    billingRow("OneUtility") = 0
                    billingRow("TwoUtility") = 0
                    billingRow("ThreeUtility") = 0
                    billingRow("FourUtility") = 0
                    billingRow("FiveUtility") = 0
                    billingRow("OneBill") = 0
                    billingRow("TwoBill") = 0
                    billingRow("ThreeBill") = 0
                    billingRow("FourBill") = 0
                    billingRow("FiveBill") = 0
                    billingRow("ClearNum") = 0
                    billingRow("ClearBill") = 0

                    Dim totalbilling As Double = 0
                    For Each uti As Integer In oneutilitycollection
                        ' ishourly is not recomputed here; it keeps the value last set during the
                        ' loop.
                        totalbilling += GetIncentiveRate(rawrates, uti, sumutilities, CheckRural, False, billingRow("Type"), ishourly) * numUtilities(uti)
                        totalbilling += GetHourlyIncentiveRate(uti) * mainflushhours
                    Next
                    Dim totalclearbilling As Double = 0
                    For Each utiIn As Integer In utilitytypecollection
                        totalclearbilling += GetIncentiveRate(rawrates, utiIn, sumutilities, CheckRural, True, billingRow("Type"), ishourly) * numSumUtilityAll(utiIn)
                    Next


                    billingRow("ClearNum") = sumEVBENOR
                    billingRow("ClearBill") = totalclearbilling
                    Select Case sumutilities
                        Case 1
                            If mainflushhours > 0 Then
                                billingRow("OneUtility") = mainflushhours
                                billingRow("OneBill") = totalbilling
                            Else
                                billingRow("OneUtility") = sumFeet
                                billingRow("OneBill") = totalbilling
                                billingRow("OneClearBill") = totalclearbilling
                            End If
                        Case 2
                            billingRow("TwoUtility") = sumFeet
                            billingRow("TwoBill") = totalbilling
                            billingRow("TwoClearBill") = totalclearbilling
                        Case 3
                            billingRow("ThreeUtility") = sumFeet
                            billingRow("ThreeBill") = totalbilling
                            billingRow("ThreeClearBill") = totalclearbilling
                        Case 4
                            billingRow("FourUtility") = sumFeet
                            billingRow("FourBill") = totalbilling
                            billingRow("FourClearBill") = totalclearbilling
                        Case 5, 6, 7, 8, 9
                            billingRow("FiveUtility") = sumFeet
                            billingRow("FiveBill") = totalbilling
                    End Select
                    xsdFile.Tables(0).Rows.Add(billingRow)
                End If
            End If
            ' The table belongs to the DataSet built above and carries the schema from
            ' Incentive3.xsd.
            Return xsdFile.Tables(0)

        Catch ex As Exception
            ' The error is shown only in reportError debug mode; otherwise it is silent, and
            ' callers must handle the Nothing result.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CreateIncentiveReport2: System was unable to complete the operation", "ERROR IN CreateIncentiveReport2")

            Return Nothing
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the utility is in the fixed list and more than one unit was billed.
    ''' Otherwise the answer comes from the completion's Incentive_Project detail field, which must
    ''' equal 1.
    ''' </summary>
    Private Function isIncentiveProject(ByVal PrimaryID As Long, ByVal UtilityID As Integer, ByVal Units As Integer) As Boolean
        Dim EVBENORUtilities As New List(Of Integer)
        EVBENORUtilities.Add(111)
        EVBENORUtilities.Add(110)
        EVBENORUtilities.Add(109)
        EVBENORUtilities.Add(108)
        EVBENORUtilities.Add(107)
        EVBENORUtilities.Add(106)
        EVBENORUtilities.Add(105)
        EVBENORUtilities.Add(104)
        EVBENORUtilities.Add(103)
        EVBENORUtilities.Add(102)
        EVBENORUtilities.Add(97)
        Try
            Dim isProject As Boolean = False
            ' A listed utility with Units of 1 or less still goes on to the detail-field lookup.
            If EVBENORUtilities.Contains(UtilityID) And Units > 1 Then
                isProject = True
            End If
            If Not isProject Then 'Check for Yes or no in fieldvalue
                ' Backtick quoting and the USING join are MySQL-style syntax; PrimaryID is numeric
                ' and concatenated directly.
                Dim sql As String = "SELECT FieldValue " & _
                " FROM `tbAdmin_PrimaryDetailFields` " & _
                " inner join tbCompletions_PrimaryDetails using(PrimaryDetailsFieldID)" & _
                " WHERE XSDFieldName='Incentive_Project' and PrimaryID=" & PrimaryID

                ' This query runs on cnnServerConnection, not on the cnn connection used by the
                ' report query.
                Dim ds As DataTable = cnnServerConnection.SelectTable(sql, True, False)

                ' A missing row or a null value counts as not an incentive project.
                If ds.Rows.Count > 0 AndAlso Not IsDBNull(ds.Rows(0)("FieldValue")) Then
                    Dim truefalse As Integer = ds.Rows(0)("FieldValue")
                    If truefalse <> 1 Then 'No
                        Return False
                    Else
                        Return True
                    End If
                Else 'NO INCENTIVE ROW
                    Return False
                End If
            End If
            ' Reached only when the utility-list test already set isProject.
            Return True

        Catch ex As Exception
            ' After the message box the function ends without a Return, so it yields False, the
            ' Boolean default.
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Function

End Class
