' Builds billing output for route sheets from completed locate records. The button handler asks
' CreateRouteSheet for a data table, picks one of two Crystal Reports layouts through
' IsNiagaraRouteSheet, and shows the result in the form's viewer. CreateSummary queries
' completions between the dates on calStartDate and calEndDate and folds consecutive rows that
' share a completing locator, completion date and request number into one billing line per
' request, priced through GetBillingRate. It loads its table layout from the SummaryReport file
' under the startup path and writes the finished table back to disk. A shared even-odd
' point-in-polygon test uses no form state.
Imports System.Data.sqlclient
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports VelviDex.CodeConstructionTools

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds and displays a route sheet. It takes the locator from the combo box, sets
    ''' routeSheetType from the radio buttons and loads the table into a report layout chosen by
    ''' IsNiagaraRouteSheet. Any failure, including an empty table, ends in the Catch block.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            Dim aitem As New ComboItem
            Dim LocatorID As Integer = -1
            ' The combo box is read only when its SelectedText is empty. In every other case
            ' LocatorID stays -1 when it is passed to CreateRouteSheet.
            If rbSelectedLocator.Checked And cbSpecificLocator.SelectedText = String.Empty Then
                ' The ComboItem created above is replaced by the selected item. A Nothing
                ' selection stops the handler before anything is built.
                aitem = cbSpecificLocator.SelectedItem
                If aitem Is Nothing Then
                    MsgBox("You must select a specific locator from the list to" & vbNewLine & "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO LOCATOR SELECTED")
                    Exit Sub
                End If
                LocatorID = aitem.ID
            End If

            ' Assigned before CreateRouteSheet and IsNiagaraRouteSheet run. If none of the three
            ' buttons is checked, the value from the previous click remains.
            If rbSelectedLocator.Checked Then
                routeSheetType = RouteSheetTypes.SpecificLocator
            ElseIf rbHamiliton.Checked Then
                routeSheetType = RouteSheetTypes.HamiltonOnly
            ElseIf rbNiagram.Checked Then
                routeSheetType = RouteSheetTypes.NiagraOnly
            End If


            ' A Nothing result is turned into an ApplicationException in the Else branch, so the
            ' report is built only from a real table.
            Dim rsDT As DataTable = CreateRouteSheet(LocatorID, "", True)
            If IsNothing(rsDT) = False Then
                Me.CrystalReportViewer1.Visible = True
                Dim cryRpt As New ReportDocument
                ' Any route sheet that IsNiagaraRouteSheet does not report as Niagara uses the
                ' Hamilton layout, so only one of the two .rpt files is loaded per click.
                If Not IsNiagaraRouteSheet() Then
                    cryRpt.Load(Application.StartupPath & "\Reports\Route\IncentiveHamilton8.rpt")
                Else
                    cryRpt.Load(Application.StartupPath & "\Reports\Route\IncentiveNiagara4.rpt")
                End If

                cryRpt.SetDataSource(rsDT)
                Me.CrystalReportViewer1.DisplayGroupTree = True
                Me.CrystalReportViewer1.DisplayToolbar = True
                Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.GroupTree

                ' The viewer's current report is released before the new ReportDocument is
                ' assigned as its source.
                ReleaseViewerReport(Me.CrystalReportViewer1)
                Me.CrystalReportViewer1.ReportSource = cryRpt
            Else
                ' Jumps straight to the Catch block, which skips DeselectTab. The error is shown
                ' only when the debug mode is reportError; otherwise the click silently does
                ' nothing.
                Throw New ApplicationException
            End If

            ' Reached only after the new report has been assigned to the viewer.
            tcRouteSheets.DeselectTab(0)

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "cmdIncentiveProgramReport_click: System was unable to complete the operation", "ERROR IN cmdIncentiveProgramReport_click")
            End If
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Returns one row per billable request or Nothing when a required rate lookup fails. locatorid
    ''' -1 means all locators. whereClause is appended directly after the date condition, so it must
    ''' start with its own " and ". utilityID selects both the utility whose rows are counted and
    ''' the rate table passed to GetBillingRate.
    ''' </summary>
    Private Function CreateSummary(ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable

        'CreateSummary constructs a data table to hold the billing information for a region
        'it returns the datatable with all of the required information in it. 

        'combination of variables used to control construction of the table.  
        'Number of Utilities.  The region charges a rate for number of utilities

        Dim ds As New DataSet
        ' The table's columns come from the SummaryReport file. Clear removes any rows the file
        ' carried, so the returned table holds only rows built below.
        ds.ReadXml(Application.StartupPath & "\Reports\XSD\SummaryReport.xsd")
        ds.Tables(0).Clear()

        ' currentDR stays Nothing until the first group is opened. The pending-group check in the
        ' main loop depends on this.
        Dim currentDR As DataRow 'current (row) of the dataset it is being constructed
        Dim activeDR As DataRow 'current (row) of the orginal dataset being used
        Dim currentLocatorID As Integer
        Dim currentDate As Date
        Dim currentRequestNumber As String

        Dim numberUtilities As Integer
        Dim whereClauseTime As String
        Dim activeDT As DataTable
        Dim index As Integer
        Dim billingRate, otherRate, curbRate, reassignRate, lookUpRate As Double
        Dim tmpUtility As Integer
        ' VB array bounds are inclusive, so this holds _EVBENORTotalUtilities + 1 slots and is indexed
        ' directly by UtilityID.
        Dim locatedUtilities(_EVBENORTotalUtilities) As Integer
        Dim utilities As Integer
        Dim lookupClears As Integer
        Dim boreRate As Integer
        Dim includesBore As Integer
        Dim unregisteredClears As Integer
        Dim unassumedFC As Integer
        ' When False, the whole current request is left out of the report whatever its counters
        ' hold. It is reset to True for each new request.
        Dim includesBoreOriginal As Boolean


        ' The start date is inclusive from midnight and the end date is exclusive at its midnight,
        ' so completions on the end date itself are not selected.
        whereClauseTime = " DateCompleted >= '" & calStartDate.SelectedDate.Year & "-" & calStartDate.SelectedDate.Month & "-" & calStartDate.SelectedDate.Day & "  00:00:00' and DateCompleted < '" & calEndDate.SelectedDate.Year & "-" & calEndDate.SelectedDate.Month & "-" & calEndDate.SelectedDate.Day & "  00:00:00'"

        'This is the standard select statement.  If additional joins are required, then change it, or use a custom select string
        Dim completionsSelectString As String = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision,  tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " _
                   & " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " _
                   & " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " _
                   & " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " _
                   & " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " _
                   & " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " _
                   & " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" _
                   & " FROM  (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " _
                   & " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " _
                   & " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " _
                   & " tbCompletions_AuxiliaryDetails.PrimaryID) " _
                   & " INNER JOIN tbCompletions_Billing ON " _
                   & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " _
                   & " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " _
                   & " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " _
                   & " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " _
                   & " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " _
                   & " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " _
                   & " inner join tbCompletions_AssignmentPolygons on tbCompletions_Assignments.AssignmentID = tbCompletions_AssignmentPolygons.AssignmentID" _
                   & " WHERE tbCompletions_Primary.CompletingLocatorID is not null and " & whereClauseTime & whereClause


        ' A real locator id narrows the query to one completing locator. -1 leaves it unfiltered.
        If (locatorid <> -1) Then
            completionsSelectString = completionsSelectString & " and tbCompletions_Primary.CompletingLocatorID=" & locatorid
        End If


        ' The grouping loop treats only adjacent rows as one request, matching on locator,
        ' completion date and request number. Rows that share those values but are not adjacent
        ' produce separate report lines.
        activeDT = cnn.SelectTableOrdered(completionsSelectString, "DateCompleted,RequestNumber")
        activeDT.TableName = "union"
        ' Sentinel starting values. The inner loop's key comparison uses values copied from a row
        ' before it runs, so these are never compared against data.
        currentDR = Nothing
        currentRequestNumber = "-1"
        currentLocatorID = -1
        currentDate = Nothing
        numberUtilities = 0
        For index = 0 To locatedUtilities.Length - 1
            locatedUtilities(index) = 0
        Next
        otherRate = 0
        curbRate = 0
        billingRate = 0
        reassignRate = 0
        utilities = 0
        lookupClears = 0
        boreRate = 0
        includesBore = 0
        unregisteredClears = 0
        unassumedFC = 0
        includesBoreOriginal = True
        index = 0
        ' With no rows, activeDR is never set, neither loop body runs and currentDR stays Nothing.
        ' An empty table is then written and returned.
        If activeDT.Rows.Count > 0 Then
            activeDR = activeDT.Rows(0)
        End If

        'loop through the selected data and count the number of utilities on each bill
        Do While (index < activeDT.Rows.Count)

            ' Each pass except the first closes the request collected by the previous pass before
            ' opening the next one.
            If (currentDR IsNot Nothing) Then
                numberUtilities = 0
                For tmpUtility = 0 To locatedUtilities.Length - 1

                    numberUtilities = numberUtilities + locatedUtilities(tmpUtility)
                Next
                ' Six or more counted utilities all use the six-utility rate and columns. For
                ' example, eight counted utilities become 6.
                If numberUtilities > 6 Then
                    numberUtilities = 6
                End If
                'calculate the billing rate based upon the number of utilities that could be read. 
                If (utilities > 0 Or lookupClears > 0 Or boreRate > 0 Or includesBore > 0 Or unregisteredClears > 0 Or unassumedFC > 0) And includesBoreOriginal Then 'if there was something done then build the report line
                    currentDR("OneUtility") = 0
                    currentDR("TwoUtility") = 0
                    currentDR("ThreeUtility") = 0
                    currentDR("FourUtility") = 0
                    currentDR("FiveUtility") = 0
                    currentDR("SixUtility") = 0
                    currentDR("OneBill") = 0
                    currentDR("TwoBill") = 0
                    currentDR("ThreeBill") = 0
                    currentDR("FourBill") = 0
                    currentDR("FiveBill") = 0
                    currentDR("SixBill") = 0
                    currentDR("ClearNum") = 0
                    currentDR("ClearBill") = 0
                    currentDR("CurbNum") = 0
                    currentDR("CurbBill") = 0
                    currentDR("ReassignNum") = 0
                    currentDR("ReassignBill") = 0
                    currentDR("UnmarkedNum") = 0
                    currentDR("UnmarkedBill") = 0
                    currentDR("UnassumedNum") = 0
                    currentDR("UnassumedBill") = 0

                    'get RATES-------------------
                    billingRate = GetBillingRate(utilityID, numberUtilities, currentDR("Type"), RateType.Units)
                    otherRate = GetBillingRate(utilityID, numberUtilities, currentDR("Type"), RateType.Other)
                    curbRate = GetBillingRate(utilityID, numberUtilities, currentDR("Type"), RateType.Curb)
                    reassignRate = GetBillingRate(utilityID, numberUtilities, currentDR("Type"), RateType.Reassign)
                    lookUpRate = GetBillingRate(utilityID, numberUtilities, currentDR("Type"), RateType.UnmarkedClear)
                    ' Only the unit and other rates are checked for the -1 sentinel. Returning
                    ' Nothing here discards every line already built.
                    If (billingRate = -1 Or otherRate = -1) Then 'if there is some error then abort. 
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    End If

                    'set the new rate values
                    currentDR("ClearNum") = lookupClears
                    ' Each count is multiplied by its own rate. For example, 3 lookup clears at an
                    ' other rate of 20 give ClearBill 60. Unassumed counts also use the other
                    ' rate.
                    currentDR("ClearBill") = lookupClears * otherRate
                    currentDR("CurbNum") = boreRate
                    currentDR("CurbBill") = boreRate * curbRate
                    currentDR("ReassignNum") = includesBore
                    currentDR("ReassignBill") = includesBore * reassignRate
                    currentDR("UnmarkedNum") = unregisteredClears
                    currentDR("UnmarkedBill") = unregisteredClears * lookUpRate
                    currentDR("UnassumedNum") = unassumedFC
                    currentDR("UnassumedBill") = unassumedFC * otherRate


                    ' Only the bucket matching the utility count is filled; the other buckets stay
                    ' at 0. For example, 3 counted utilities with 4 units at a rate of 12.5 set
                    ' ThreeUtility 4 and ThreeBill 50. Whenever this line is built, the selected
                    ' utility has been marked, so the count is at least 1.
                    Select Case numberUtilities
                        Case 1
                            currentDR("OneUtility") = utilities
                            currentDR("OneBill") = utilities * billingRate

                        Case 2
                            currentDR("TwoUtility") = utilities
                            currentDR("TwoBill") = utilities * billingRate

                        Case 3
                            currentDR("ThreeUtility") = utilities
                            currentDR("ThreeBill") = utilities * billingRate
                        Case 4
                            currentDR("FourUtility") = utilities
                            currentDR("FourBill") = utilities * billingRate
                        Case 5
                            currentDR("FiveUtility") = utilities
                            currentDR("FiveBill") = utilities * billingRate
                        Case 6, 7, 8, 9
                            currentDR("SixUtility") = utilities
                            currentDR("SixBill") = utilities * billingRate

                        Case Else
                            MsgBox("Error, invalid number of utilities:" & numberUtilities & " units:" & utilities & " other:" & lookupClears & " bill:" & includesBoreOriginal)
                    End Select
                    ' This and the matching add after the loop are the only places rows enter the
                    ' result.
                    ds.Tables(0).Rows.Add(currentDR) 'add the current row into the table.
                End If
            End If

            'process the next row and keep building on the same row.
            currentDR = ds.Tables(0).NewRow() 'if we got this far then we made a new row
            ' Counters and the utility flags are cleared so nothing carries over from the previous
            ' request.
            utilities = 0
            lookupClears = 0
            boreRate = 0
            includesBore = 0
            unregisteredClears = 0
            unassumedFC = 0
            includesBoreOriginal = True
            For tmpUtility = 0 To locatedUtilities.Length - 1
                locatedUtilities(tmpUtility) = 0
            Next
            'add new columns here


            currentDR("Address") = activeDR("LocateAddress")
            ' Display fields come from the first row of the request. Later rows in the same group
            ' only add to the counters.
            currentDR("CompletionDate") = activeDR("DateCompleted")
            currentDR("Name") = activeDR("FirstName") & " " & activeDR("LastName")
            currentDR("RequestNumber") = activeDR("RequestNumber")
            currentDR("Dash") = activeDR("PrimaryID")

            'back up the current processing (completingLocatorID, dateCompleted, requestNumber)

            currentLocatorID = activeDR("CompletingLocatorID")
            ' These three values are the group key that the inner loop compares on each row.
            currentDate = activeDR("DateCompleted")
            currentRequestNumber = activeDR("RequestNumber")
            ' The after-hours test uses the transmit time, not the completion time.
            Dim afterHoursTime As Date = CDate(activeDR("TransmitDate")) 'used for after hours emergency
            Dim dateCompletedRow As Date = CDate(activeDR("DateCompleted"))
            Dim calltype As CallType = CInt(activeDR("CallTypeID"))
            ' Placeholder only. Every branch below overwrites it, and Type later selects the rate
            ' set in GetBillingRate.
            currentDR("Type") = "ERROR"
            ' Emergency and SewerLateral calls are labelled the same way, split only by
            ' IsAfterHours. Every other call type is NORMAL.
            If calltype = CallType.Emergency Then
                Dim afterHours As Boolean
                afterHours = IsAfterHours(afterHoursTime)
                If afterHours Then
                    currentDR("Type") = "AFTER HOURS EMERGENCY"
                Else
                    currentDR("Type") = "EMERGENCY"
                End If
            ElseIf calltype = CallType.SewerLateral Then
                Dim afterhours As Boolean
                afterhours = IsAfterHours(afterHoursTime)
                If afterhours Then
                    currentDR("Type") = "AFTER HOURS EMERGENCY"
                Else
                    currentDR("Type") = "EMERGENCY"
                End If
            Else 'it is a normal of above
                currentDR("Type") = "NORMAL"
            End If

            'Loop through the rows that constitute the same bill and add them to the transaction.
            Do While index < activeDT.Rows.Count AndAlso activeDR("CompletingLocatorID") = currentLocatorID AndAlso activeDR("DateCompleted") = currentDate AndAlso activeDR("RequestNumber") = currentRequestNumber
                'setting BORE
                Dim doesNotCount As Integer
                ' doesNotCount is 0 only for a non-null value in a category that
                ' DoesCountToIncreaseBillingRate accepts. Each row's UtilityID indexes
                ' locatedUtilities directly, so it must lie between 0 and _EVBENORTotalUtilities
                ' or the lookup throws out of this function.
                If DoesCountToIncreaseBillingRate(activeDR("UtilityBillingCatID")) AndAlso Not IsDBNull(activeDR("FieldValue")) Then
                    doesNotCount = 0
                Else
                    doesNotCount = 1
                End If
                ' A row marks its utility as counted when it is the selected utility, or when its
                ' category raises the rate with a non-null, non-zero value. OrElse keeps
                ' FieldValue = 0 from being evaluated on a DBNull value, because doesNotCount is
                ' already 1 in that case.
                If (doesNotCount <> 0 OrElse activeDR("FieldValue") = 0) And activeDR("UtilityID") <> utilityID Then
                    'if the utility is not the current utility then ignore it. 
                Else
                    'does the utilty count as 1 (field marked)
                    locatedUtilities(activeDR("UtilityID")) = 1
                End If

                ' Only non-null rows of the selected utility feed the counters. Other utilities
                ' can only raise the utility count used to pick the rate.
                If (activeDR("UtilityID") = utilityID) And Not IsDBNull(activeDR("FieldValue")) Then  'if the utility was the current utility selected then show it
                    currentDR("Utility") = activeDR("UtilityName")
                    ' A value of 1 in NotApplicable, PreviouslyCharged or LookupCleared drops the
                    ' whole request, even when other rows were counted. The flag stays False until
                    ' the next request opens.
                    If (activeDR("UtilityBillingCatID") = BillingCategories.NotApplicable Or activeDR("UtilityBillingCatID") = BillingCategories.PreviouslyCharged Or activeDR("UtilityBillingCatID") = BillingCategories.LookupCleared) And (IsDBNull(activeDR("FieldValue")) = False AndAlso activeDR("FieldValue") = 1) Then
                        includesBoreOriginal = False 'this bill does not want to be counted at all.
                    Else
                        ' MARKED and CLEARED rows add to no counter, although the selected utility
                        ' is still counted through locatedUtilities.
                        If activeDR("UtilityBillingCatID") = BillingCategories.MARKED Or activeDR("UtilityBillingCatID") = BillingCategories.CLEARED Then 'look at the value
                            'do nothing because they are unacceptable values
                        ElseIf activeDR("UtilityBillingCatID") = BillingCategories.FC Or activeDR("UtilityBillingCatID") = BillingCategories.OC Or activeDR("UtilityBillingCatID") = BillingCategories.FieldClear Or activeDR("UtilityBillingCatID") = BillingCategories.V Then 'FC or OC
                            ' FC, OC, FieldClear and V values are summed together and billed at
                            ' the other rate.
                            lookupClears = lookupClears + activeDR("FieldValue")
                        ElseIf activeDR("UtilityBillingCatID") = BillingCategories.CB Then
                            ' CB values go to the curb count and curb rate.
                            boreRate = boreRate + activeDR("FieldValue")
                        ElseIf activeDR("UtilityBillingCatID") = BillingCategories.Reassign Then
                            ' Reassign values go to the reassign count and rate.
                            includesBore = includesBore + activeDR("FieldValue")
                        ElseIf activeDR("UtilityBillingCatID") = BillingCategories.UnassumedFC Then
                            ' Billed at the other rate, like the clears.
                            unassumedFC += activeDR("FieldValue")
                        Else
                            ' UnmarkedClear values are added both to the unmarked count and, on
                            ' the next line, to the units billed at the utility rate.
                            If activeDR("UtilityBIllingCatID") = BillingCategories.UnmarkedClear Then
                                unregisteredClears += activeDR("FieldValue")
                            End If
                            ' Every category not matched above lands here. This includes
                            ' NotApplicable, PreviouslyCharged and LookupCleared with values other
                            ' than 1.
                            utilities = utilities + activeDR("FieldValue") 'number of marked fields


                        End If
                    End If
                End If

                ' On the last row, activeDR keeps pointing at that row. The index test that opens
                ' the inner loop condition then ends both loops.
                index = index + 1 'loop to the next statement in the select.
                If (index < activeDT.Rows.Count) Then
                    activeDR = activeDT.Rows(index)
                End If

                'loop until we run out of unique combinations of locatorid, date and request number.   
            Loop
        Loop


        'handle the last record
        If currentDR IsNot Nothing Then

            'calculate the billing rate based upon the number of utilities that could be read. 
            numberUtilities = 0
            ' The final request has no following row to trigger its close, so the same pricing
            ' steps run here. Changes to one block must be repeated in the other.
            For tmpUtility = 0 To locatedUtilities.Length - 1

                numberUtilities = numberUtilities + locatedUtilities(tmpUtility)
            Next
            If numberUtilities > 6 Then
                numberUtilities = 6
            End If
            ' The same condition as inside the loop: a billable counter must be positive and the
            ' request must not have been excluded.
            If (utilities > 0 Or lookupClears > 0 Or boreRate > 0 Or includesBore > 0 Or unregisteredClears > 0 Or unassumedFC > 0) And includesBoreOriginal Then 'if there was something done then build the report line
                currentDR("OneUtility") = 0
                currentDR("TwoUtility") = 0
                currentDR("ThreeUtility") = 0
                currentDR("FourUtility") = 0
                currentDR("FiveUtility") = 0
                currentDR("SixUtility") = 0
                currentDR("OneBill") = 0
                currentDR("TwoBill") = 0
                currentDR("ThreeBill") = 0
                currentDR("FourBill") = 0
                currentDR("FiveBill") = 0
                currentDR("SixBill") = 0
                currentDR("ClearNum") = 0
                currentDR("ClearBill") = 0
                currentDR("CurbNum") = 0
                currentDR("CurbBill") = 0
                currentDR("ReassignNum") = 0
                currentDR("ReassignBill") = 0
                currentDR("UnmarkedNum") = 0
                currentDR("UnmarkedBill") = 0

                'get RATES-------------------
                billingRate = GetBillingRate(utilityID, numberUtilities, currentDR("Type"), RateType.Units)
                otherRate = GetBillingRate(utilityID, numberUtilities, currentDR("Type"), RateType.Other)
                curbRate = GetBillingRate(utilityID, numberUtilities, currentDR("Type"), RateType.Curb)
                reassignRate = GetBillingRate(utilityID, numberUtilities, currentDR("Type"), RateType.Reassign)
                lookUpRate = GetBillingRate(utilityID, numberUtilities, currentDR("Type"), RateType.UnmarkedClear)
                ' Returning Nothing here also discards every earlier line, as in the loop.
                If (billingRate = -1 Or otherRate = -1) Then 'if there is some error then abort. 
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                End If

                'set the new rate values
                currentDR("ClearNum") = lookupClears 'other
                currentDR("ClearBill") = lookupClears * otherRate
                currentDR("CurbNum") = boreRate
                currentDR("CurbBill") = boreRate * curbRate
                currentDR("ReassignNum") = includesBore
                currentDR("ReassignBill") = includesBore * reassignRate
                currentDR("UnmarkedNum") = unregisteredClears
                currentDR("UnmarkedBill") = unregisteredClears * lookUpRate
                currentDR("UnassumedNum") = unassumedFC
                currentDR("UnassumedBill") = unassumedFC * otherRate
                ' Buckets by capped utility count exactly as inside the loop.
                Select Case numberUtilities
                    Case 1
                        currentDR("OneUtility") = utilities
                        currentDR("OneBill") = utilities * billingRate

                    Case 2
                        currentDR("TwoUtility") = utilities
                        currentDR("TwoBill") = utilities * billingRate

                    Case 3
                        currentDR("ThreeUtility") = utilities
                        currentDR("ThreeBill") = utilities * billingRate
                    Case 4
                        currentDR("FourUtility") = utilities
                        currentDR("FourBill") = utilities * billingRate
                    Case 5
                        currentDR("FiveUtility") = utilities
                        currentDR("FiveBill") = utilities * billingRate
                    Case 6, 7, 8, 9
                        currentDR("SixUtility") = utilities
                        currentDR("SixBill") = utilities * billingRate
                    Case Else
                        MsgBox("Error, invalid number of utilities")
                End Select
                ' The last request is added only when it passed the check above.
                ds.Tables(0).Rows.Add(currentDR) 'add the current row into the table.
            End If
        End If


        ' The returned table is named "union", the same name given to the query result, and is
        ' written as XML under the startup path, replacing that file on every call.
        ds.Tables(0).TableName = "union"
        ds.Tables(0).WriteXml(Application.StartupPath & "\Solrovia2.xml")
        Return ds.Tables(0)

    End Function


    ''' <summary>
    ''' Even-odd ray test. Each edge that crosses the horizontal line through the point to its left
    ''' flips the result, so an odd number of crossings means inside.
    ''' </summary>
    Public Shared Function IsPointInPolygon(ByVal polygon() As System.Drawing.PointF, ByVal testPoint As System.Drawing.PointF) As Boolean
        ' A Nothing polygon throws inside the Try. The empty Catch then lets the function end, and
        ' it returns False. An empty array skips the loop and also returns False.
        Try
            Dim result As Boolean = False
            ' j starts at the last vertex, so the first edge checked closes the polygon from the
            ' last vertex back to the first.
            Dim j As Integer = polygon.Length - 1
            For i As Integer = 0 To polygon.Length - 1
                ' And binds tighter than Or, so this asks whether one end is strictly below the
                ' point and the other is at or above it. The half-open rule counts a vertex lying
                ' exactly on the line for only one of its two edges.
                If polygon(i).Y < testPoint.Y And polygon(j).Y >= testPoint.Y Or polygon(j).Y < testPoint.Y And polygon(i).Y >= testPoint.Y Then
                    ' Interpolates the X where the edge meets the line. The Y values of the two
                    ' ends always differ here, so the division cannot be by zero.
                    If polygon(i).X + (testPoint.Y - polygon(i).Y) / (polygon(j).Y - polygon(i).Y) * (polygon(j).X - polygon(i).X) < testPoint.X Then
                        result = Not result
                    End If
                End If
                j = i
            Next
            ' For the square (0,0), (10,0), (10,10), (0,10) and point (5,5), only the edges at x 0
            ' and x 10 cross y 5. Only x 0 is left of 5, giving one flip and True.
            Return result
        Catch ex As Exception

        End Try
    End Function

End Class
