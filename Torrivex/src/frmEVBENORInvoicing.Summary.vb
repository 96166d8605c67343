' Builds the rows of an invoice summary for one utility from completed locate work that has not
' yet been invoiced. A first query finds the uninvoiced completions for the utility and gathers
' their PrimaryIDs. A second query reads every utility's billing rows for those same completions,
' sorted so that rows of one request sit together. A single pass then groups consecutive rows by
' locator, completion time and request number. For each group it counts the distinct utilities,
' adds up the target utility's billing quantities, prices them through GetBillingRate, and adds
' one row to a table whose columns come from the SummaryReport XSD.
Imports Torrivex.modGV
Imports System.Text

Partial Public Class frmEVBENORInvoicing
    Inherits Form

#Region "Create Summary report"
    ''' <summary>
    ''' Returns one of three things. It returns the first query's own table when nothing uninvoiced
    ''' matches, and that table has the query columns, not the summary columns. It returns Nothing
    ''' after a rate error. Otherwise it returns the summary table named "union". locatorid -1 means
    ''' every locator. whereClause is pasted in right after the date condition and before another "
    ''' and", so it must be empty or start with a connective such as " and".
    ''' </summary>
    Private Function CreateSummary(ByVal EndDate As DateTime, ByVal locatorid As Integer, ByVal utilityID As Integer _
                                   , Optional ByVal whereClause As String = "", Optional ByVal StartDate As DateTime = Nothing) As DataTable

        Dim ds As DataSet = New DataSet
        ' Reading the XSD gives ds.Tables(0) the summary columns. Every drNext("...") name used
        ' below must exist in that schema, or the assignment throws.
        ds.ReadXml(Application.StartupPath & "\Reports\XSD\SummaryReport.xsd")
        ' The table starts with no rows, so the returned rows are only the groups added by this
        ' method.
        ds.Tables(0).Clear()
        Dim dtSummary As DataTable
        Dim dr As DataRow = Nothing
        Dim SQL2 As String = String.Empty, DateWhere As String

        If IsNothing(StartDate) Then
            DateWhere = " DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 00:00:00'"
        Else
            ' Both bounds are strict comparisons against midnight. A completion at any time on the
            ' EndDate day is left out, and one on the StartDate day after midnight is kept. The
            ' month and day are not zero-padded.
            DateWhere = " DateCompleted > '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & _
            EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 00:00:00'"
        End If

        Dim totalUnits As Integer = 0
        Dim totalOther As Integer = 0
        Dim totalBill As Integer = 0
        Dim totalSQl As String = String.Empty
        Dim temp As Integer = 0

        ' Only rows for the target utility that are not yet invoiced are selected here. This
        ' query's sole use is to collect PrimaryIDs. The inner join on AssignmentPolygons drops
        ' assignments with no polygon rows. DISTINCT keeps several polygons from duplicating a
        ' row, because no polygon columns are selected.
        SQL2 = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " _
             & " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " _
             & " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " _
             & " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " _
             & " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " _
             & " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " _
             & " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " _
             & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID, " _
             & " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " _
             & " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " _
             & " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" _
             & " FROM " _
             & " (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " _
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
             & " WHERE DateCompleted is not null and isInvoiced=0 and" _
             & DateWhere & whereClause & " and tbCompletions_AuxiliaryDetails.UtilityID = " & utilityID

        dtSummary = cnnServerConnection.SelectTable(SQL2, True, False)
        ' Returning here also keeps the IN list below from being built empty, where removing the
        ' last character would strip the opening paren.
        If dtSummary.Rows.Count = 0 Then
            Return dtSummary
        End If
        ' For PrimaryIDs 12, 15, 12 the builder holds "(12,15,12," and becomes "(12,15,12)" after
        ' the trailing comma is removed. Repeated IDs in an IN list are harmless.
        Dim sb As StringBuilder = New StringBuilder
        'begin with a left paren for the in stmt
        sb.Append("(")

        For Each drv As DataRow In dtSummary.Rows
            sb.Append(drv("PrimaryID") & ",")
        Next
        'remove that last ,
        sb.Remove(sb.Length - 1, 1)
        'add the final paren to the sql
        sb.Append(")")

        ' This query repeats the first but drops the isInvoiced and utility filters, so it returns
        ' the rows of every utility on the chosen completions. The distinct-utility count below
        ' needs all of them.
        SQL2 = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " _
             & " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " _
             & " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " _
             & " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " _
             & " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " _
             & " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " _
             & " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " _
             & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID, " _
             & " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " _
             & " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " _
             & " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" _
             & " FROM " _
             & " (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " _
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
             & " WHERE DateCompleted is not null and" _
             & DateWhere & whereClause & " and tbCompletions_Primary.PrimaryID in " & sb.ToString

        ' Without this filter, groups from every locator are included.
        If locatorid <> -1 Then
            SQL2 = SQL2 & " and tbCompletions_Primary.CompletingLocatorID=" & locatorid
        End If

        Dim table As DataTable
        ' The grouping loop merges only adjacent rows, so all rows of one request must arrive next
        ' to each other. The second argument names DateCompleted and RequestNumber as the sort
        ' keys. Locator is not a sort key, but a locator change still starts a new group.
        table = cnn.SelectTableOrdered(SQL2, "DateCompleted,RequestNumber")
        table.TableName = "union"
        Dim drNext As DataRow = Nothing
        ' These starting values are overwritten from the first row before any comparison uses
        ' them.
        Dim currentRequest As String = "-1"
        Dim currentLocator As Integer = -1
        Dim dateCompleted As Date = Nothing
        Dim curUtility As Integer = 0
        Dim ii As Integer
        ' VB sizes an array by its upper bound, so this has _EVBENORTotalUtilities + 1 slots indexed
        ' by UtilityID, and a UtilityID above _EVBENORTotalUtilities throws. Each slot holds 0 or 1,
        ' so the sum is the number of distinct utilities.
        Dim utilities(_EVBENORTotalUtilities) As Integer
        For ii = 0 To utilities.Length - 1
            utilities(ii) = 0
        Next
        ' Per-group totals of FieldValue, split by billing category, taken only from the target
        ' utility's rows. curUtility holds the units billed at the regular rate.
        Dim clear As Integer = 0
        Dim curb As Integer = 0
        Dim reassign As Integer = 0
        Dim UnassumedFC As Integer = 0
        Dim Unmarked As Integer = 0
        Dim ti As Integer = 0         'temp integer

        Dim curNumUtil As Integer = 0
        Dim billable As Boolean = True
        Dim newBillingCat As Boolean = False
        Dim nextRowNdx As Integer = 0
        ' dr must point at the first row of the next group whenever the outer loop begins a pass.
        ' With no rows, neither loop runs and an empty summary table is returned.
        If (table.Rows.Count() > 0) Then
            dr = table.Rows(0)
        End If

        ' Each pass first finishes the group built in the previous pass, then starts a new group
        ' at dr. The inner loop then consumes that group's rows and leaves dr on the first row of
        ' the following group.
        While nextRowNdx < table.Rows.Count()
            ' drNext is Nothing only on the first pass, when there is no earlier group to finish.
            If drNext IsNot Nothing Then
                'first find the correct number of utilities and check the number of utilities for treatycheck
                Dim totalUt As Integer = 0
                For ii = 0 To utilities.Length - 1
                    totalUt += utilities(ii)
                Next
                ' Seven or more utilities bill at the six-utility tier. For example, 8 distinct
                ' utilities become 6, and the group fills the Six columns.
                If totalUt > 6 Then
                    totalUt = 6
                End If

                'if there was no "work" don't add record
                If ((curUtility <> 0 Or clear <> 0 Or curb <> 0 Or reassign <> 0 Or Unmarked <> 0 _
                    Or UnassumedFC <> 0) And billable = True) Then
                    'set utility and bill(cu) to 0
                    'we do this to clear out data from previous iterations
                    drNext("OneUtility") = 0
                    ' A group reaches this point only if it recorded some quantity and no category
                    ' marked it unbillable. Groups with no target-utility rows therefore never
                    ' produce a row.
                    drNext("TwoUtility") = 0
                    drNext("ThreeUtility") = 0
                    drNext("FourUtility") = 0
                    drNext("FiveUtility") = 0
                    drNext("SixUtility") = 0
                    drNext("OneBill") = 0
                    drNext("TwoBill") = 0
                    drNext("ThreeBill") = 0
                    drNext("FourBill") = 0
                    drNext("FiveBill") = 0
                    drNext("SixBill") = 0
                    drNext("ClearNum") = 0
                    drNext("ClearBill") = 0
                    drNext("CurbNum") = 0
                    drNext("CurbBill") = 0
                    drNext("ReassignNum") = 0
                    drNext("ReassignBill") = 0
                    drNext("UnmarkedNum") = 0
                    drNext("UnmarkedBill") = 0
                    drNext("UnassumedNum") = 0
                    drNext("UnassumedBill") = 0

                    'before we start getting rates we need to determine if we are using the special project rates
                    Dim tempToronto As Boolean = isTorontoProject(drNext("Dash"), utilityID, curUtility)
                    ' Every rate is chosen by utility, utility-count tier and call type. Only the
                    ' units rate takes the project flag. The "Project_" prefix is added after
                    ' these lookups, so they see the plain type.
                    Dim billingRate As Double = GetBillingRate(utilityID, totalUt, drNext("Type"), RateType.Units, tempToronto)
                    Dim ClearRate As Double = GetBillingRate(utilityID, totalUt, drNext("Type"), RateType.Other, False)
                    Dim CurbRate As Double = GetBillingRate(utilityID, totalUt, drNext("Type"), RateType.Curb, False)
                    Dim ReassignRate As Double = GetBillingRate(utilityID, totalUt, drNext("Type"), RateType.Reassign, False)
                    Dim UnmarkedClearRate As Double = GetBillingRate(utilityID, totalUt, drNext("Type"), RateType.UnmarkedClear, False)
                    If tempToronto Then
                        drNext("Type") = "Project_" & drNext("Type")
                    End If
                    'if the billing rate is -1, this means that the utility doesn't use treaty/exception billing
                    'and therefore can't be billed the way it is being asked to be billed
                    If billingRate = -1 Or ClearRate = -1 Then
                        ' Returning Nothing abandons the whole summary, including rows already
                        ' added for earlier groups. Only the units rate and the clear rate are
                        ' checked for -1.
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    End If

                    drNext("ClearNum") = clear
                    drNext("ClearBill") = clear * ClearRate

                    drNext("CurbNum") = curb
                    drNext("CurbBill") = curb * CurbRate

                    drNext("ReassignNum") = reassign
                    drNext("ReassignBill") = reassign * ReassignRate
                    drNext("UnmarkedNum") = Unmarked
                    drNext("UnassumedNum") = UnassumedFC

                    ' Units go into the column for the tier. For example, with totalUt 3,
                    ' curUtility 4 and a units rate of 12.5, ThreeUtility is 4 and ThreeBill is
                    ' 50.
                    Select Case totalUt
                        Case 1
                            drNext("OneUtility") = curUtility
                            drNext("OneBill") = curUtility * billingRate
                        Case 2
                            drNext("TwoUtility") = curUtility
                            drNext("TwoBill") = curUtility * billingRate
                        Case 3
                            drNext("ThreeUtility") = curUtility
                            drNext("ThreeBill") = curUtility * billingRate
                        Case 4
                            drNext("FourUtility") = curUtility
                            drNext("FourBill") = curUtility * billingRate
                        Case 5
                            drNext("FiveUtility") = curUtility
                            drNext("FiveBill") = curUtility * billingRate
                        Case 6, 7, 8, 9
                            drNext("SixUtility") = curUtility
                            drNext("SixBill") = curUtility * billingRate
                        Case Else
                            MsgBox("Error, invalid number of utilities:" & totalUt & " units:" & curUtility & " other:" & clear & " bill:" & billable)
                    End Select

                    ' Rows made with NewRow join the table only here, so a skipped group leaves
                    ' nothing behind.
                    ds.Tables(0).Rows.Add(drNext)
                End If
            End If

            'new row to work on
            drNext = ds.Tables(0).NewRow

            'reset variables
            curUtility = 0
            ' Counters start over for every group, and billable returns to True so an excluded group
            ' does not drop the next one.
            clear = 0
            curb = 0
            reassign = 0
            Unmarked = 0
            UnassumedFC = 0
            billable = True
            newBillingCat = False

            ' The utility slots are cleared so each group counts only its own utilities.
            For ii = 0 To utilities.Length - 1
                utilities(ii) = 0
            Next

            'set up common fields, ie things that don't change on a per util basis
            drNext("Address") = dr("LocateAddress")
            ' The shared fields come from the group's first row. AuxiliaryDetailID may therefore
            ' belong to another utility's row.
            drNext("CompletionDate") = dr("DateCompleted")
            drNext("Name") = dr("FirstName") & " " & dr("LastName")
            drNext("RequestNumber") = dr("RequestNumber")
            drNext("AuxiliaryDetailID") = dr("AuxiliaryDetailID")
            ' Dash carries the PrimaryID and is later passed to isTorontoProject.
            drNext("Dash") = dr("PrimaryID")

            ' These three values are the group key that the inner loop compares each row against.
            currentLocator = dr("CompletingLocatorID")
            dateCompleted = dr("DateCompleted")
            currentRequest = dr("RequestNumber")
            ' Converting a DBNull TransmitDate to DateTime throws. DateCompleted is safe because
            ' the query requires it to be non-null.
            Dim transmitDate As DateTime = dr("TransmitDate")
            Dim dateCompletedDat As DateTime = dr("DateCompleted")
            Dim callType As modGV.CallType = dr("CallTypeID")
            ' "ERROR" is always replaced, since the Select below has a Case Else.
            drNext("Type") = "ERROR"

            Select Case callType
                Case modGV.CallType.Emergency
                    Dim afterHours As Boolean = IsAfterHours(transmitDate)
                    If afterHours Then
                        drNext("Type") = "AFTER HOURS EMERGENCY"
                    Else
                        drNext("Type") = "EMERGENCY"
                    End If
                ' Sewer laterals get the same after-hours or emergency label as emergencies,
                ' decided from the transmit time.
                Case modGV.CallType.SewerLateral
                    'We now have to check to see if this is a sewer lat and if it is after hours
                    Dim afterHours As Boolean = IsAfterHours(transmitDate)
                    If afterHours Then
                        drNext("Type") = "AFTER HOURS EMERGENCY"
                    Else
                        drNext("Type") = "EMERGENCY"
                    End If
                Case Else
                    drNext("Type") = "NORMAL"
            End Select
            ' AndAlso checks the index before dr is compared. At the end of the table dr still
            ' holds the last row, which would otherwise match the key again and repeat forever.
            While ((nextRowNdx < table.Rows.Count()) AndAlso (dr("CompletingLocatorID") = currentLocator _
                                                  AndAlso dr("DateCompleted") = dateCompleted _
                                                  AndAlso dr("RequestNumber") = currentRequest))

                Dim tempBool As Boolean
                ' tempBool is False only for a category that counts toward the rate tier and has a
                ' non-null value.
                If DoesCountToIncreaseBillingRate(dr("UtilityBillingCatID")) _
                    AndAlso Not (IsDBNull(dr("FieldValue"))) Then
                    tempBool = False
                Else
                    tempBool = True
                End If

                ' A row from another utility marks its slot only when its category counts toward
                ' the tier and its value is non-zero. A target-utility row always marks its slot.
                ' For example, target rows plus a utility-7 row with value 2 and a utility-9 row
                ' with value 0 give a count of 2.
                If (tempBool OrElse dr("FieldValue") = 0) And (dr("UtilityID") <> utilityID) Then
                    'do not add any values
                Else
                    'this is no longer lul but anyway this is based upon the number of utilities*
                    utilities(CInt(dr("UtilityID"))) = 1
                End If

                'This gets it if the utils match and the value is has been entered
                If dr("UtilityID") = utilityID And (Not IsDBNull(dr("FieldValue"))) Then

                    ' The utility name is taken from whichever target row with a value comes last
                    ' in the group.
                    drNext("Utility") = dr("UtilityName")

                    ' A value of 1 in any of these three categories stops the whole group from
                    ' being billed, whatever the other rows hold. With any other value these
                    ' categories fall through to the last branch and add to the units.
                    If (dr("UtilityBillingCatID") = modGV.BillingCategories.NotApplicable _
                        Or dr("UtilityBillingCatID") = modGV.BillingCategories.PreviouslyCharged _
                        Or dr("UtilityBillingCatID") = modGV.BillingCategories.LookupCleared) _
                        And (Not IsDBNull(dr("FieldValue")) AndAlso dr("FieldValue") = 1) Then
                        'do not bill this
                        billable = False

                    ElseIf dr("UtilityBillingCatID") = modGV.BillingCategories.MARKED _
                    Or dr("UtilityBillingCatID") = modGV.BillingCategories.CLEARED Then 'MARKED = CLEARED in this instance
                        'do nothing
                    ElseIf dr("UtilityBillingCatID") = modGV.BillingCategories.FC _
                        Or dr("UtilityBillingCatID") = modGV.BillingCategories.OC _
                        Or dr("UtilityBillingCatID") = modGV.BillingCategories.FieldClear _
                        Or dr("UtilityBillingCatID") = modGV.BillingCategories.V Then
                        'Adds V to Other 
                        'add to other
                        clear += dr("FieldValue")
                    ElseIf dr("UtilityBillingCatID") = modGV.BillingCategories.CB Then
                        'add to CB
                        curb += dr("FieldValue")
                    ElseIf dr("UtilityBillingCatID") = modGV.BillingCategories.Reassign Then
                        'Billable Rescheduled Location
                        reassign += dr("FieldValue")
                    ElseIf dr("UtilityBillingCatID") = modGV.BillingCategories.UnassumedFC Then
                        'UnassumedFCs
                        UnassumedFC += dr("FieldValue")
                    Else
                        ' UnmarkedClear is counted in Unmarked and is also added to the regular
                        ' units below.
                        If dr("UtilityBIllingCatID") = modGV.BillingCategories.UnmarkedClear Then
                            Unmarked += dr("FieldValue")
                        End If

                        'add to TOTALLY reg rate calls 
                        curUtility += dr("FieldValue")
                    End If
                End If

                'increase our counting variable (nextRowNdx) everytime the loop goes
                nextRowNdx += 1

                'if nextRowNdx is already up to table.count, then we can't get a new row in table
                If nextRowNdx < table.Rows.Count() Then
                    ' Advancing dr here is what hands the next group's first row to the outer
                    ' loop.
                    dr = table.Rows(nextRowNdx)
                End If
            End While
        End While


        'now we do the last one, since we exit the while loop before adding it
        If drNext IsNot Nothing Then
            ' The outer loop finishes a group only when the next one starts, so the final group is
            ' finished here using the same steps.
            Dim totalUt As Integer = 0
            For ii = 0 To utilities.Length - 1
                totalUt += utilities(ii)
            Next
            If totalUt > 5 Then
                totalUt = 5
            End If
            'if there was no "work" don't add record
            If ((curUtility <> 0 Or clear <> 0 Or curb <> 0 Or reassign <> 0 Or Unmarked <> 0 _
                Or UnassumedFC <> 0) And billable = True) Then
                'set utility and bill(cu) to 0
                'we do this to clear out data from previous iterations
                drNext("OneUtility") = 0
                drNext("TwoUtility") = 0
                drNext("ThreeUtility") = 0
                drNext("FourUtility") = 0
                drNext("FiveUtility") = 0
                drNext("OneBill") = 0
                drNext("TwoBill") = 0
                drNext("ThreeBill") = 0
                drNext("FourBill") = 0
                drNext("FiveBill") = 0
                drNext("ClearNum") = 0
                drNext("ClearBill") = 0
                drNext("CurbNum") = 0
                drNext("CurbBill") = 0
                drNext("ReassignNum") = 0
                drNext("ReassignBill") = 0
                drNext("UnmarkedNum") = 0
                drNext("UnmarkedBill") = 0

                'before we start getting rates we need to determine if we are using the special project rates
                Dim billingRate As Double = GetBillingRate(utilityID, totalUt, drNext("Type"), RateType.Units, isTorontoProject(drNext("Dash"), utilityID, curUtility))
                Dim ClearRate As Double = GetBillingRate(utilityID, totalUt, drNext("Type"), RateType.Other, False)
                Dim CurbRate As Double = GetBillingRate(utilityID, totalUt, drNext("Type"), RateType.Curb, False)
                Dim ReassignRate As Double = GetBillingRate(utilityID, totalUt, drNext("Type"), RateType.Reassign, False)
                Dim UnmarkedClearRate As Double = GetBillingRate(utilityID, totalUt, drNext("Type"), RateType.UnmarkedClear, False)
                'if the billing rate is -1, this means that the utility doesn't use treaty/exception billing
                'and therefore can't be billed the way it is being asked to be billed
                If billingRate = -1 Or ClearRate = -1 Then
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                End If

                ' Each quantity is stored with its count and its priced amount. For example, 3
                ' field clears at a clear rate of 8 give ClearBill 24.
                drNext("ClearNum") = clear
                drNext("ClearBill") = clear * ClearRate

                drNext("CurbNum") = curb
                drNext("CurbBill") = curb * CurbRate

                drNext("ReassignNum") = reassign
                drNext("ReassignBill") = reassign * ReassignRate

                ' In this block Unmarked is priced at the unmarked-clear rate, while unassumed
                ' counts are priced at the clear rate.
                drNext("UnmarkedNum") = Unmarked
                drNext("UnmarkedBill") = Unmarked * UnmarkedClearRate

                drNext("UnassumedNum") = UnassumedFC
                drNext("UnassumedBill") = UnassumedFC * ClearRate
                Select Case totalUt
                    Case 1
                        drNext("OneUtility") = curUtility
                        drNext("OneBill") = curUtility * billingRate
                    Case 2
                        drNext("TwoUtility") = curUtility
                        drNext("TwoBill") = curUtility * billingRate
                    Case 3
                        drNext("ThreeUtility") = curUtility
                        drNext("ThreeBill") = curUtility * billingRate
                    Case 4
                        drNext("FourUtility") = curUtility
                        drNext("FourBill") = curUtility * billingRate
                    Case 5
                        drNext("FiveUtility") = curUtility
                        drNext("FiveBill") = curUtility * billingRate
                    Case 6, 7, 8, 9
                        drNext("SixUtility") = curUtility
                        drNext("SixBill") = curUtility * billingRate
                    Case Else
                        MsgBox("Error, invalid number of utilities")
                End Select

                ' The last group is added only if it passed the work and billable checks above.
                ds.Tables(0).Rows.Add(drNext)
            End If
        End If

        ' The caller receives the schema table, renamed "union", holding one row per billed group.
        ds.Tables(0).TableName = "union"
        Return ds.Tables(0)

    End Function

#End Region

End Class
