' Builds a billing summary table for one utility from completed locate assignments that fall
' inside a GPS polygon. Completions in the selected date range are queried and filtered to points
' inside the area. They are then grouped into one output row per run of consecutive rows sharing
' locator, completion date and request number. Each group's counts are priced through
' GetBillingRate, using as the tier the number of distinct contributing utilities, capped at six.
' A group is written out only when the next group starts or after the last row, so the pricing
' step appears twice, and a failed rate lookup shows a message and returns Nothing instead of the
' table.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    Private Function CreateArea8Summary(ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable
        Dim sSQL As String
        Dim objDS As New DataSet
        ' The XSD supplies the columns of table 0 (OneUtility, ClearBill, Type and so on) that
        ' every output row is built from; Clear removes any rows so only groups from this call are
        ' returned.
        Objds.ReadXml(Application.StartupPath & "\Reports\XSD\SummaryReport.xsd")
        Objds.Tables(0).Clear()

        Dim strWhere As String
        Dim iCount As Integer
        Dim sActivity As String = String.Empty
        Dim dtStart As Date
        Dim dtEnd As Date
        dtStart = calStartDate.SelectedDate
        dtEnd = calEndDate.SelectedDate
        ' The start bound is inclusive and the end bound exclusive, both at midnight, so
        ' completions on the end date itself fall outside the range. Month and day are written
        ' without zero padding.
        strWhere = " DateCompleted >= '" & dtStart.Year & "-" _
            & dtStart.Month & "-" & dtStart.Day _
            & "  00:00:00' and DateCompleted < '" _
            & dtEnd.Year & "-" & dtEnd.Month & "-" _
            & dtEnd.Day & "  00:00:00'"
        Dim dr As DataRow
        Dim iLocatorNum As Integer = 0
        Dim iFirstTicketNum As Integer = 0
        Dim iSecondTicketNum As Integer = 0
        Dim sLocatorName As String = String.Empty
        Dim lCount As Integer = 0
        ' whereClause is appended straight after the date condition with no connector, so a
        ' non-empty value must begin with its own AND. DISTINCT drops identical rows from the
        ' joins, and ordering by completion date then request number places rows of one request
        ' next to each other, which the grouping loop below relies on.
        sActivity = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, " & _
                                                    "tbCompletions_Assignments.LocateSubDivision,  tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID,  " & _
                                                    "tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted,  tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID,  " & _
                                                    "tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID,  tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber,  " & _
                                                    "tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID,  tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName,  " & _
                                                    "tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue,  tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName, Latitude, Longitude " & _
                                                    "FROM  (tbLogin_Users INNER JOIN ((((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID)  " & _
                                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID)  " & _
                                                    "INNER JOIN tbCompletions_AssignmentPolygons ON tbCompletions_AssignmentPolygons.AssignmentID = tbCompletions_Assignments.AssignmentID)  " & _
                                                    "INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID)  " & _
                                                    "INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID) " & _
                                                    "INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) " & _
                                                    "ON  tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN  tbAdmin_Excavators " & _
                                                    "ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  " & _
                                                    "WHERE tbCompletions_Primary.CompletingLocatorID is not null and " & strWhere & whereClause & " " & _
                                                    "ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"
        Dim dtCompletions As DataTable = cnn.SelectTable(sActivity, True, False)
        Dim points() As PointF
        ' These polygon vertices are what each completion's coordinates are tested against.
        points = GetGPSArea(9)

        ' Select() returns a separate array of the rows, so removing rows from the table inside
        ' this loop does not disturb the enumeration. Latitude is placed in X and longitude in Y.
        For Each dr In dtCompletions.Select()
            Dim tempPoint As New PointF(dr.Item("Latitude"), dr.Item("Longitude"))
            If IsPointInPolygon(points, tempPoint) = False Then
                dtCompletions.Rows.Remove(dr)
            End If
        Next

        ' Commits the removals, leaving only in-area rows for the index-based walk below that
        ' reads Rows(i).
        dtCompletions.AcceptChanges()

        Dim prevRow As DataRow = Nothing
        Dim prevLocatorID As String = "-1"
        Dim prevLocaterid As Integer = -1
        Dim prevDate As Date
        Dim j As Integer
        ' Upper bound is _EVBENORTotalUtilities, giving _EVBENORTotalUtilities + 1 slots indexed directly
        ' by UtilityID.
        Dim iUtilities(_EVBENORTotalUtilities) As Integer
        Dim k As Integer = 0
        k = 0
        Do While k < iUtilities.Length
            iUtilities(k) = 0
            k = k + 1
        Loop
        Dim iEVBENORColorNumber As Integer = 0
        Dim iUnmarkedClear As Integer = 0
        Dim iEVBENORNum As Integer = 0
        Dim iClearNum As Integer = 0
        Dim iCBNum As Integer = 0
        Dim iReassignNum As Integer = 0
        Dim ibill As Boolean = True
        Dim iUtilityNum As Integer = 0
        Dim drR As DataRow
        Dim i As Integer = 0
        Dim iUtilityNum2 As Integer = 0
        ' drR is the cursor row for index i. With no rows it stays unset, the outer loop never
        ' runs, prevRow stays Nothing and the empty table is returned.
        If dtCompletions.Rows.Count > 0 Then
            drR = dtCompletions.Rows(0)
        End If
        ' Each pass first prices and stores the group collected on the previous pass, then starts
        ' a new group from drR and consumes every following row with the same key. Because the key
        ' is copied from drR itself, the inner loop always runs at least once and i always
        ' advances.
        Do While i < dtCompletions.Rows.Count
            If prevRow IsNot Nothing Then
                Dim total As Integer = 0
                For k = 0 To iUtilities.Length - 1
                    total = total + iUtilities(k)
                Next
                ' The count of distinct utilities in the group picks the rate tier, and more than
                ' six are billed as six. Example: rows for the billed utility plus two other
                ' utilities with counting values give 3.
                If total > 6 Then total = 6

                ' A group with nothing counted for the billed utility, or one flagged as not
                ' billable through ibill, produces no output row.
                If iUtilityNum > 0 Or iClearNum > 0 Or iCBNum > 0 Or iReassignNum > 0 Or iUnmarkedClear > 0 Then

                    If ibill = True Then
                        prevRow.Item("OneUtility") = 0
                        prevRow.Item("TwoUtility") = 0
                        prevRow.Item("ThreeUtility") = 0
                        prevRow.Item("FourUtility") = 0
                        prevRow.Item("FiveUtility") = 0
                        prevRow.Item("SixUtility") = 0
                        prevRow.Item("OneBill") = 0
                        prevRow.Item("TwoBill") = 0
                        prevRow.Item("ThreeBill") = 0
                        prevRow.Item("FourBill") = 0
                        prevRow.Item("FiveBill") = 0
                        prevRow.Item("SixBill") = 0
                        prevRow.Item("ClearNum") = 0
                        prevRow.Item("ClearBill") = 0
                        prevRow.Item("CurbNum") = 0
                        prevRow.Item("CurbBill") = 0
                        prevRow.Item("ReassignNum") = 0
                        prevRow.Item("ReassignBill") = 0
                        prevRow.Item("UnmarkedNum") = 0
                        prevRow.Item("UnmarkedBill") = 0

                        ' All five rates use the same tier and call type string; only the units
                        ' and other rates are checked for the -1 failure value.
                        Dim dblRate As Double = GetBillingRate(utilityID, total, prevRow.Item("Type"), RateType.Units)
                        Dim dblOtherRate As Double = GetBillingRate(utilityID, total, prevRow.Item("Type"), RateType.Other)
                        Dim dblCBRate As Double = GetBillingRate(utilityID, total, prevRow.Item("Type"), RateType.Curb)
                        Dim dblReassignRate As Double = GetBillingRate(utilityID, total, prevRow.Item("Type"), RateType.Reassign)
                        Dim dblUnmarkedClearRate As Double = GetBillingRate(utilityID, total, prevRow.Item("Type"), RateType.UnmarkedClear)
                        ' Returning here discards the rows already added to the table, and the
                        ' caller receives Nothing.
                        If dblRate = -1 Or dblOtherRate = -1 Then
                            MsgBox("Error in computing rate. Unable to complete request")
                            Return Nothing
                        End If
                        prevRow.Item("ClearNum") = iClearNum
                        prevRow.Item("ClearBill") = iClearNum * dblOtherRate
                        prevRow.Item("CurbNum") = iCBNum
                        prevRow.Item("CurbBill") = iCBNum * dblCBRate
                        prevRow.Item("ReassignNum") = iReassignNum
                        prevRow.Item("ReassignBill") = (iReassignNum * dblReassignRate)
                        prevRow.Item("UnmarkedNum") = iUnmarkedClear
                        prevRow.Item("UnmarkedBill") = (iUnmarkedClear * dblUnmarkedClearRate)

                        ' Units land in exactly one tier column pair and the others stay zero.
                        ' Example: total 2, iUtilityNum 4 and a units rate of 10 give TwoUtility 4
                        ' and TwoBill 40.
                        Select Case total
                            Case 1
                                prevRow.Item("OneUtility") = iUtilityNum
                                prevRow.Item("OneBill") = iUtilityNum * dblRate
                            Case 2
                                prevRow.Item("TwoUtility") = iUtilityNum
                                prevRow.Item("TwoBill") = iUtilityNum * dblRate
                            Case 3
                                prevRow.Item("ThreeUtility") = iUtilityNum
                                prevRow.Item("ThreeBill") = iUtilityNum * dblRate
                            Case 4
                                prevRow.Item("FourUtility") = iUtilityNum
                                prevRow.Item("FourBill") = iUtilityNum * dblRate
                            Case 5
                                prevRow.Item("FiveUtility") = iUtilityNum
                                prevRow.Item("FiveBill") = iUtilityNum * dblRate
                            Case 6, 7, 8, 9
                                prevRow.Item("SixUtility") = iUtilityNum
                                prevRow.Item("SixBill") = iUtilityNum * dblRate
                            Case Else
                                MsgBox("Error, invalid number of utilities:" & total & " units:" & iUtilityNum & " other:" & iClearNum & " bill:" & ibill)
                        End Select
                        ' prevRow was created by NewRow on this same table, so it can be added to
                        ' it.
                        Objds.Tables(0).Rows.Add(prevRow)
                    End If
                End If
            End If
            ' Counters and presence flags are reset here so nothing from the previous group
            ' carries over.
            prevRow = objDS.Tables(0).NewRow
            iUtilityNum = 0
            iClearNum = 0
            iCBNum = 0
            iReassignNum = 0
            iUnmarkedClear = 0
            ibill = True
            For j = 0 To iUtilities.Length - 1
                iUtilities(j) = 0
            Next
            ' Descriptive columns come from the first row of the group; later rows in the group
            ' only add to the counters.
            prevRow.Item("Address") = drR.Item("LocateAddress")
            prevRow.Item("CompletionDate") = drR.Item("DateCompleted")
            prevRow.Item("Name") = drR.Item("FirstName") & " " & drR.Item("LastName")
            prevRow.Item("RequestNumber") = drR.Item("RequestNumber")
            prevRow.Item("Dash") = drR.Item("PrimaryID")
            prevLocaterid = drR.Item("CompletingLocatorID")
            prevDate = drR.Item("DateCompleted")
            ' prevLocatorID holds the request number, not a locator, and forms the third part of
            ' the group key together with prevLocaterid and prevDate.
            prevLocatorID = drR.Item("RequestNumber")
            Dim transDate As Date = drR.Item("TransmitDate")
            Dim compDate As Date = drR.Item("DateCompleted")
            ' Emergency and sewer lateral calls both become EMERGENCY or AFTER HOURS EMERGENCY,
            ' depending on IsAfterHours applied to the transmit date; every other call type is
            ' NORMAL. The Type string is passed to GetBillingRate, so it selects the rate.
            Dim CallType As CallType = drR.Item("CallTypeID")
            prevRow.Item("Type") = "ERROR"
            If CallType = CallType.Emergency Then
                Dim AfterHours As Boolean = IsAfterHours(transDate)
                If AfterHours = True Then
                    prevRow.Item("Type") = "AFTER HOURS EMERGENCY"
                Else
                    prevRow.Item("Type") = "EMERGENCY"
                End If
            ElseIf CallType = CallType.SewerLateral Then
                Dim AfterHours As Boolean = IsAfterHours(transDate)
                If AfterHours = True Then
                    prevRow.Item("Type") = "AFTER HOURS EMERGENCY"
                Else
                    prevRow.Item("Type") = "EMERGENCY"
                End If
            Else
                prevRow.Item("Type") = "NORMAL"
            End If
            ' AndAlso stops on i reaching the row count before drR is compared, because at the end
            ' drR is left on the last row.
            Do While i < dtCompletions.Rows.Count AndAlso drR.Item("CompletingLocatorID") = prevLocaterid AndAlso drR.Item("DateCompleted") = prevDate AndAlso drR.Item("RequestNumber") = prevLocatorID
                Dim doesNotCount As Integer
                ' doesNotCount is 0 only when the category raises the rate and a value is present.
                If (DoesCountToIncreaseBillingRate(drR.Item("UtilityBillingCatID"))) AndAlso (Not (IsDBNull(drR.Item("FieldValue")))) Then
                    doesNotCount = 0
                Else
                    doesNotCount = 1
                End If
                ' The empty Then branch skips a row of another utility when its category does not
                ' raise the rate or its value is zero; rows of the billed utility are always
                ' marked. OrElse keeps FieldValue = 0 from being evaluated on a null value, since
                ' doesNotCount is then 1.
                If (((doesNotCount <> 0) OrElse (drR.Item("FieldValue") = 0)) And drR.Item("UtilityID") <> utilityID) Then
                Else
                    ' Records presence rather than quantity, so several lines for one utility
                    ' still count once. UtilityID must not exceed _EVBENORTotalUtilities or this index
                    ' throws.
                    iUtilities(drR.Item("UtilityID")) = 1
                End If
                ' Only the billed utility's rows that carry a value add to the counters; other
                ' utilities affect only the tier.
                If (drR.Item("UtilityID") = utilityID And (Not IsDBNull(drR.Item("FieldValue")))) Then
                    prevRow.Item("Utility") = drR.Item("UtilityName")

                    ' A value of 1 in one of these categories marks the whole group as not
                    ' billable, even if other rows added counts. MARKED and CLEARED add nothing,
                    ' and any category not listed falls through to the unit count.
                    If (((drR.Item("UtilityBillingCatID") = BillingCategories.NotApplicable) Or (drR.Item("UtilityBillingCatID") = BillingCategories.PreviouslyCharged) Or (drR.Item("UtilityBillingCatID") = BillingCategories.LookupCleared))) And ((Not IsDBNull(drR.Item("FieldValue"))) AndAlso drR.Item("FieldValue") = 1) Then
                        ibill = False
                    ElseIf ((drR.Item("UtilityBillingCatID") = BillingCategories.MARKED Or (drR.Item("UtilityBillingCatID") = BillingCategories.CLEARED))) Then
                    ElseIf (drR.Item("UtilityBillingCatID") = BillingCategories.FC Or (drR.Item("UtilityBillingCatID") = BillingCategories.OC) Or (drR.Item("UtilityBillingCatID") = BillingCategories.FieldClear) Or (drR.Item("UtilityBillingCatID") = BillingCategories.V)) Then
                        ' FieldValue is added as a quantity, so a value of 3 counts as three
                        ' clears.
                        iClearNum = iClearNum + drR.Item("FieldValue")
                    ElseIf drR.Item("UtilityBillingCatID") = BillingCategories.CB Then
                        iCBNum = iCBNum + drR.Item("FieldValue")
                    ElseIf drR.Item("UtilityBillingCatID") = BillingCategories.Reassign Then
                        iReassignNum = iReassignNum + drR.Item("FieldValue")
                    ElseIf drR.Item("UtilityBIllingCatID") = BillingCategories.UnmarkedClear Then
                        iUnmarkedClear = iUnmarkedClear + drR.Item("FieldValue")
                    Else
                        iUtilityNum = iUtilityNum + drR.Item("FieldValue")
                    End If
                End If
                ' drR only moves while rows remain, so after the last row it keeps pointing at
                ' that row.
                i = i + 1
                If i < dtCompletions.Rows.Count Then
                    drR = dtCompletions.Rows(i)
                End If
            Loop
        Loop
        ' Prices the final group, which the outer loop never reaches because it only stores a
        ' group when the next one begins. iCount plays the role of total here and starts at 0.
        If prevRow IsNot Nothing Then
            For j = 0 To iUtilities.Length - 1
                iCount = iCount + iUtilities(j)
            Next
            If iCount > 6 Then iCount = 6
            If iUtilityNum > 0 Or iClearNum > 0 Or iCBNum > 0 Or iReassignNum > 0 Or iUnmarkedClear > 0 Then
                If ibill = True Then
                    prevRow.Item("OneUtility") = 0
                    prevRow.Item("TwoUtility") = 0
                    prevRow.Item("ThreeUtility") = 0
                    prevRow.Item("FourUtility") = 0
                    prevRow.Item("FiveUtility") = 0
                    prevRow.Item("OneBill") = 0
                    prevRow.Item("TwoBill") = 0
                    prevRow.Item("ThreeBill") = 0
                    prevRow.Item("FourBill") = 0
                    prevRow.Item("FiveBill") = 0
                    prevRow.Item("ClearNum") = 0
                    prevRow.Item("ClearBill") = 0
                    prevRow.Item("CurbNum") = 0
                    prevRow.Item("CurbBill") = 0
                    prevRow.Item("ReassignNum") = 0
                    prevRow.Item("ReassignBill") = 0
                    prevRow.Item("UnmarkedNum") = 0
                    prevRow.Item("UNmarkedBill") = 0

                    Dim dblRate As Double = GetBillingRate(utilityID, iCount, prevRow.Item("Type"), RateType.Units)
                    Dim dblOtherRate As Double = GetBillingRate(utilityID, iCount, prevRow.Item("Type"), RateType.Other)
                    Dim dblCBRate As Double = GetBillingRate(utilityID, iCount, prevRow.Item("Type"), RateType.Curb)
                    Dim dblReassignRate As Double = GetBillingRate(utilityID, iCount, prevRow.Item("Type"), RateType.Reassign)
                    Dim dblUnmarkedClearRate As Double = GetBillingRate(utilityID, iCount, prevRow.Item("Type"), RateType.UnmarkedClear)
                    If dblRate = -1 Or dblOtherRate = -1 Then
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    End If
                    prevRow.Item("ClearNum") = iClearNum
                    prevRow.Item("ClearBill") = (iClearNum * dblOtherRate)
                    prevRow.Item("CurbNum") = iCBNum
                    prevRow.Item("CurbBill") = iCBNum * dblCBRate
                    prevRow.Item("ReassignNum") = iReassignNum
                    prevRow.Item("ReassignBill") = (iReassignNum * dblReassignRate)
                    prevRow.Item("UnmarkedNum") = iUnmarkedClear
                    prevRow.Item("UnmarkedBill") = (iUnmarkedClear * dblUnmarkedClearRate)

                    Select Case iCount
                        Case 1
                            prevRow.Item("OneUtility") = iUtilityNum
                            prevRow.Item("OneBill") = iUtilityNum * dblRate
                        Case 2
                            prevRow.Item("TwoUtility") = iUtilityNum
                            prevRow.Item("TwoBill") = iUtilityNum * dblRate
                        Case 3
                            prevRow.Item("ThreeUtility") = iUtilityNum
                            prevRow.Item("ThreeBill") = iUtilityNum * dblRate
                        Case 4
                            prevRow.Item("FourUtility") = iUtilityNum
                            prevRow.Item("FourBill") = iUtilityNum * dblRate
                        Case 5
                            prevRow.Item("FiveUtility") = iUtilityNum
                            prevRow.Item("FiveBill") = iUtilityNum * dblRate
                        Case 6, 7, 8, 9
                            prevRow.Item("SixUtility") = iUtilityNum
                            prevRow.Item("SixBill") = iUtilityNum * dblRate
                        Case Else
                            MsgBox("Error, invalid number of utilities")
                    End Select
                    objDS.Tables(0).Rows.Add(prevRow)
                End If
            End If
        End If
        ' Holds one row per billed group, in the order the groups were met.
        Return objDS.Tables(0)
    End Function
End Class
