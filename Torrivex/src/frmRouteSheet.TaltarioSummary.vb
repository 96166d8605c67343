' Builds a per-request billing summary for one utility from completed locates on the route sheet
' form. The query covers the range picked in the two calendars and can be narrowed to one locator
' or by extra filter text. Rows come back ordered by completion date and request number, and each
' run sharing a locator, completion time and request number is treated as one completion. For each
' run the code picks a call type, counts the utilities involved and sums the chosen utility's unit
' and clear quantities. When the run ends it is priced through GetBillingRate and added to the
' table from SummaryReport.xsd, or the whole report is dropped if a rate is missing.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

#Region "Reporting"
    ''' <summary>
    ''' Returns the filled summary table, or Nothing if either billing rate for a priced row comes
    ''' back as -1; rows already added are discarded in that case. whereClause is appended directly
    ''' after the date condition, so it must begin with its own " and ".
    ''' </summary>
    Private Function CreateSummaryTaltario(ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable
        Dim whereSQLLocator As String = String.Empty
        Dim datastring As String
        Dim prevlocator As Integer
        Dim prevcomplete As Date
        Dim prevreq As String
        Dim countadded As Boolean
        Dim ds As New DataSet
        ' Loads the summary table's columns from the XSD, and the Clear guarantees the table
        ' starts with no rows before grouping begins.
        ds.ReadXml(Application.StartupPath & "\Reports\XSD\SummaryReport.xsd")
        ds.Tables(0).Clear()
        Dim row As DataRow
        Dim nextrow As DataRow = Nothing
        Dim secondtime As Boolean
        Dim currchartime As Date
        Dim primaryid As Integer
        Dim tempdash, tempclear As Integer
        Dim dash, clear, temptotdash, temptotclear, temptotclear2, temptotdash2 As Integer
        Dim retstring As String = String.Empty
        Dim call_type As String = String.Empty
        Dim dtable As DataTable
        Dim tempdate As Date
        Dim counter As Integer
        Dim currchartime2 As Date
        Dim utilitiesbillingcat As String

        Dim datestring As String

        Dim startdate, enddate As Date

        startdate = calStartDate.SelectedDate
        enddate = calEndDate.SelectedDate

        ' Date parts are joined without zero padding, so month 3 and day 7 give "-3-7". The upper
        ' bound is strictly less than midnight of the end date, so completions on the end date
        ' itself are left out.
        datestring = " DateCompleted >= '" & startdate.Year & "-" & startdate.Month & "-" & startdate.Day & "  00:00:00' and DateCompleted < '" & enddate.Year & "-" & enddate.Month & "-" & enddate.Day & "  00:00:00'"

        dash = 0
        temptotdash = 0
        tempdash = 0
        call_type = String.Empty
        tempclear = 0
        temptotdash = 0
        temptotclear = 0
        temptotclear2 = 0

        primaryid = 0
        retstring = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, " & _
            "tbCompletions_Assignments.LocateSubDivision, " & _
            " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
            " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
            " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
            " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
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
            " WHERE tbCompletions_Primary.CompletingLocatorID is not null and " & _
            datestring & whereClause
        'where date
        If locatorid <> -1 Then
            ' A locatorid of -1 skips this filter and includes every completing locator.
            retstring = retstring & " and tbCompletions_Primary.CompletingLocatorID=" & locatorid
        End If
        ' Grouping below only merges adjacent rows, so this ordering is what brings the rows of
        ' one completion together.
        dtable = cnn.SelectTableOrdered(retstring, "DateCompleted,RequestNumber")

        row = Nothing
        nextrow = Nothing
        prevreq = "-1"
        prevlocator = -1
        prevcomplete = Nothing
        temptotclear = 0
        ' VB sizes the array by upper bound, so it holds _EVBENORTotalUtilities + 1 slots. It is
        ' indexed directly by UtilityID below, so every UtilityID must be no greater than
        ' _EVBENORTotalUtilities.
        Dim totalutilities(_EVBENORTotalUtilities) As Integer
        For counter = 0 To totalutilities.Length - 1
            totalutilities(counter) = 0
        Next

        temptotdash = 0
        temptotclear = 0

        currchartime = Nothing

        utilitiesbillingcat = String.Empty

        countadded = True

        temptotclear = 0
        temptotclear2 = 0


        currchartime = Nothing
        temptotclear = 0
        temptotclear2 = 0
        counter = 0

        ' With no rows nextrow stays Nothing, neither loop runs, row stays Nothing, and an empty
        ' table is returned.
        If dtable.Rows.Count > 0 Then nextrow = dtable.Rows(0)

        ' Each pass first finalizes the row built on the previous pass, then starts a new row from
        ' nextrow. The inner loop then consumes every row of that completion, so the last
        ' completion must be finalized after the loop.
        While counter < dtable.Rows.Count
            ' Skipped on the first pass, when no row has been built yet.
            If Not row Is Nothing Then
                'check add
                Dim total As Integer = 0
                ' Each slot is a 0/1 flag per UtilityID, so the sum counts distinct utilities. For
                ' example, two rows for utility 4 and one for utility 7 give 2.
                For d = 0 To totalutilities.Length - 1
                    total = total + totalutilities(d)
                Next
                ' The count is capped at 5, so every completion with five or more utilities is
                ' priced and reported in the Five columns.
                If total > 5 Then total = 5

                ' A row is written only if the chosen utility had unit or clear quantities and no
                ' not-applicable or previously-charged flag was seen. Otherwise the built row is
                ' dropped without being added.
                If (dash > 0 Or clear > 0) And countadded Then


                    row.Item("OneUtility") = 0
                    row.Item("TwoUtility") = 0
                    row.Item("ThreeUtility") = 0
                    row.Item("FourUtility") = 0
                    row.Item("FiveUtility") = 0

                    row.Item("OneBill") = 0
                    row.Item("TwoBill") = 0
                    row.Item("ThreeBill") = 0
                    row.Item("FourBill") = 0
                    row.Item("FiveBill") = 0

                    row.Item("ClearNum") = 0
                    row.Item("ClearBill") = 0
                    Dim rate As Double
                    Dim ratetemp As Double

                    ' Both rates depend on the utility count and the call type. For example, total
                    ' 2, dash 3 and a unit rate of 10 give TwoUtility 3 and TwoBill 30.
                    rate = GetBillingRate(utilityID, total, row.Item("Type"), RateType.Units)
                    ratetemp = GetBillingRate(utilityID, total, row.Item("Type"), RateType.Other)

                    ' A -1 from either lookup aborts the whole report, not just this row.
                    If rate = -1 Or ratetemp = -1 Then
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing

                    End If

                    row.Item("ClearNum") = clear
                    ' ClearBill is filled for every count, and the same amount is repeated in the
                    ' count-specific ClearBill column below.
                    row.Item("ClearBill") = clear * ratetemp
                    'add

                    Select Case total
                        Case 1
                            row.Item("OneUtility") = dash
                            row.Item("OneClearNum") = clear
                            row.Item("OneBill") = dash * rate
                            row.Item("OneClearBill") = clear * ratetemp
                        Case 2
                            row.Item("TwoUtility") = dash
                            row.Item("TwoClearNum") = clear
                            row.Item("TwoBill") = dash * rate
                            row.Item("TwoClearBill") = clear * ratetemp
                        Case 3
                            row.Item("ThreeUtility") = dash
                            row.Item("ThreeClearNum") = clear
                            row.Item("ThreeBill") = dash * rate
                            row.Item("ThreeClearBill") = clear * ratetemp
                        Case 4
                            row.Item("FourUtility") = dash
                            row.Item("FourClearNum") = clear
                            row.Item("FourBill") = dash * rate
                            row.Item("FourClearBill") = clear * ratetemp
                        ' Because of the cap above, only 5 can arrive here.
                        Case 5, 6, 7, 8, 9
                            row.Item("FiveUtility") = dash
                            row.Item("FiveClearNum") = clear
                            row.Item("FiveBill") = dash * rate
                            row.Item("FiveClearBill") = clear * ratetemp
                        Case Else
                            MsgBox("Error, invalid number of utilities:" & total & " units:" & dash & " other:" & clear & " bill:" & countadded)
                    End Select
                    ' The row came from NewRow, so it joins the table only at this point.
                    ds.Tables(0).Rows.Add(row)
                End If
            End If

            ' A fresh row is created for the completion starting at nextrow, and the
            ' per-completion counters and utility flags are reset for it.
            row = ds.Tables(0).NewRow

            dash = 0
            clear = 0

            countadded = True

            For counter2 = 0 To totalutilities.Length - 1
                totalutilities(counter2) = 0
            Next

            row.Item("Address") = nextrow.Item("LocateAddress")
            row.Item("CompletionDate") = nextrow.Item("DateCompleted")
            row.Item("Name") = nextrow.Item("FirstName") & " " & nextrow.Item("LastName")
            row.Item("RequestNumber") = nextrow.Item("RequestNumber")
            ' The Dash column holds the completion's PrimaryID.
            row.Item("Dash") = nextrow.Item("PrimaryID")

            ' These three values are the grouping key the inner loop compares against, so they
            ' must be taken from the first row of the run.
            prevlocator = nextrow.Item("CompletingLocatorID")
            prevcomplete = nextrow.Item("DateCompleted")
            prevreq = nextrow.Item("RequestNumber")

            ' After-hours status is judged from the transmit time, not from the completion time.
            tempdate = CDate(nextrow.Item("TransmitDate"))
            currchartime2 = nextrow.Item("DateCompleted")

            Dim locateCallType As CallType = CType(nextrow.Item("CallTypeID"), CallType)
            row.Item("Type") = "ERROR"

            ' Sewer lateral calls get the same emergency and after-hours labels as emergency
            ' calls. All five priority levels share one label, and every other call type is
            ' NORMAL; the label is later passed to GetBillingRate.
            If locateCallType = CallType.Emergency Then
                Dim afterhours As Boolean
                afterhours = IsAfterHours(tempdate)
                If afterhours = True Then
                    row.Item("Type") = "AFTER HOURS EMERGENCY"
                Else
                    row.Item("Type") = "EMERGENCY"
                End If
            ElseIf locateCallType = CallType.SewerLateral Then
                Dim afterhours As Boolean
                afterhours = IsAfterHours(tempdate)
                If afterhours = True Then
                    row.Item("Type") = "AFTER HOURS EMERGENCY"
                Else
                    row.Item("Type") = "EMERGENCY"
                End If

            ElseIf locateCallType = CallType.Priority0 Or locateCallType = CallType.Priority1 Or locateCallType = CallType.Priority2 Or _
                locateCallType = CallType.Priority3 Or locateCallType = CallType.Priority4 Then
                row.Item("Type") = "PRIORITY"
            Else
                row.Item("Type") = "NORMAL"
            End If

            ' The first check always matches because the key was just copied from nextrow, so each
            ' outer pass consumes at least one row.
            While counter < dtable.Rows.Count AndAlso nextrow.Item("CompletingLocatorID") = prevlocator AndAlso nextrow.Item("DateCompleted") = prevcomplete AndAlso nextrow.Item("RequestNumber") = prevreq
                'logic for numUtilities
                Dim doesNotCount As Integer
                ' A doesNotCount of 0 marks a category that raises the rate and has a value, so its
                ' utility is eligible for the count.
                If (DoesCountToIncreaseBillingRate(nextrow.Item("UtilityBillingCatID")) = True AndAlso Not IsDBNull(nextrow.Item("FieldValue"))) Then
                    doesNotCount = 0
                Else
                    doesNotCount = 1
                End If
                ' A utility is flagged when its category counts toward the rate and its value is
                ' non-zero. The chosen utility is flagged whenever it appears, so any run that
                ' adds quantities has a count of at least 1.
                If (doesNotCount <> 0 OrElse nextrow.Item("FieldValue") = 0) And nextrow.Item("UtilityID") <> utilityID Then

                Else
                    ' Flags are set to 1 rather than incremented, so repeated rows for one utility
                    ' still count it once. UtilityID must stay within the array bounds described
                    ' above.
                    totalutilities(nextrow.Item("UtilityID")) = 1
                End If

                ' Only the chosen utility's rows with a value affect the name, the quantities and
                ' the suppression flag.
                If (nextrow.Item("UtilityID") = utilityID And Not IsDBNull(nextrow.Item("FieldValue"))) Then
                    row.Item("Utility") = nextrow.Item("UtilityName")
                    ' A not-applicable or previously-charged value of 1 suppresses the whole row,
                    ' whatever quantities were summed.
                    If (nextrow.Item("UtilityBillingCatID") = BillingCategories.NotApplicable Or nextrow.Item("UtilityBillingCatID") = _
                        BillingCategories.PreviouslyCharged) And ((Not IsDBNull(nextrow.Item("FieldValue"))) AndAlso nextrow.Item("FieldValue") = 1) Then
                        ' Marked and cleared categories add nothing to either quantity.
                        countadded = False
                    ElseIf nextrow.Item("UtilityBillingCatID") = BillingCategories.MARKED Or nextrow.Item("UtilityBillingCatID") = BillingCategories.CLEARED Then
                    ElseIf nextrow.Item("UtilityBillingCatID") = BillingCategories.FC Or nextrow.Item("UtilityBillingCatID") = BillingCategories.OC Or nextrow.Item("UtilityBillingCatID") = BillingCategories.FieldClear Or nextrow.Item("UtilityBillingCatID") = BillingCategories.V Or nextrow.Item("UtilityBillingCatID") = BillingCategories.CB Then
                        ' These categories are summed as clear quantities and priced with the
                        ' Other rate. Any remaining category is summed as units and priced with
                        ' the Units rate.
                        clear = clear + nextrow.Item("FieldValue")
                    Else
                        dash = dash + nextrow.Item("FieldValue")
                    End If
                End If
                ' nextrow is not moved past the last row. Once counter reaches the row count, both
                ' loops end with the final completion still unpriced.
                counter = counter + 1
                If (counter < dtable.Rows.Count) Then
                    nextrow = dtable.Rows(counter)
                End If
            End While
        End While

        ' Finalizes the last completion, which the outer loop never reaches because it only
        ' finalizes a row when starting the next one. The steps mirror those at the top of the
        ' loop.
        If Not row Is Nothing Then
            'check add
            Dim total As Integer = 0
            For d = 0 To totalutilities.Length - 1
                total = total + totalutilities(d)
            Next
            If total > 5 Then total = 5

            If (dash > 0 Or clear > 0) And countadded Then


                row.Item("OneUtility") = 0
                row.Item("TwoUtility") = 0
                row.Item("ThreeUtility") = 0
                row.Item("FourUtility") = 0
                row.Item("FiveUtility") = 0

                row.Item("OneBill") = 0
                row.Item("TwoBill") = 0
                row.Item("ThreeBill") = 0
                row.Item("FourBill") = 0
                row.Item("FiveBill") = 0

                row.Item("ClearNum") = 0
                row.Item("ClearBill") = 0

                Dim rate As Double
                Dim ratetemp As Double

                rate = GetBillingRate(utilityID, total, row.Item("Type"), RateType.Units)
                ratetemp = GetBillingRate(utilityID, total, row.Item("Type"), RateType.Other)

                ' As in the loop, a missing rate discards the whole report.
                If rate = -1 Or ratetemp = -1 Then
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing

                End If

                row.Item("ClearNum") = clear
                row.Item("ClearBill") = clear * ratetemp

                Select Case total
                    Case 1
                        row.Item("OneUtility") = dash
                        row.Item("OneClearNum") = clear
                        row.Item("OneBill") = dash * rate
                        row.Item("OneClearBill") = clear * ratetemp
                    Case 2
                        row.Item("TwoUtility") = dash
                        row.Item("TwoClearNum") = clear
                        row.Item("TwoBill") = dash * rate
                        row.Item("TwoClearBill") = clear * ratetemp
                    Case 3
                        row.Item("ThreeUtility") = dash
                        row.Item("ThreeClearNum") = clear
                        row.Item("ThreeBill") = dash * rate
                        row.Item("ThreeClearBill") = clear * ratetemp
                    Case 4
                        row.Item("FourUtility") = dash
                        row.Item("FourClearNum") = clear
                        row.Item("FourBill") = dash * rate
                        row.Item("FourClearBill") = clear * ratetemp
                    Case 5, 6, 7, 8, 9
                        row.Item("FiveUtility") = dash
                        row.Item("FiveClearNum") = clear
                        row.Item("FiveBill") = dash * rate
                        row.Item("FiveClearBill") = clear * ratetemp
                    Case Else
                        MsgBox("Error, invalid number of utilities")
                End Select
                ds.Tables(0).Rows.Add(row)
            End If
        End If

        ' Holds only the completions that had quantities for the chosen utility and were not
        ' suppressed.
        Return ds.Tables(0)
    End Function
#End Region
End Class
