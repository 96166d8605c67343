' Builds a per-completion billing summary for one utility and writes a separate weekly report to
' an XML file. The summary query returns one row per billed utility category of each completion,
' sorted so that the rows of one completion sit together. The loop groups these rows into a "dash"
' keyed by locator, completion date and request number. For each dash it adds up the selected
' utility's units and clears and counts how many utilities were flagged. When the next dash
' starts, the finished one is priced through GetBillingRate at that tier and added to the table.
' The button handler writes the table returned by CreateNewBellLac to the export folder.
Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

#Region "Soldalia Report"

    ''' <summary>
    ''' Returns the SummaryReport table with one row per billable dash for utilityID, or Nothing if
    ''' a rate lookup fails. In that case rows already built are discarded. locatorid -1 keeps every
    ''' locator. whereClause is appended directly after the date test, so it must start with its own
    ''' " and ".
    ''' </summary>
    Private Function CreateSoldaliaSummary(ByVal StartDate As Date, ByVal EndDate As Date, ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable
        Dim ds As New DataSet
        ' The report table's columns come from this schema file. Clearing table 0 means only rows
        ' built below are returned.
        ds.ReadXml(Application.StartupPath & "\Reports\XSD\SummaryReport.xsd")
        ds.Tables(0).Clear()

        Dim marked As String = String.Empty
        ' Month and day are not zero-padded. The time is always midnight, so toDate is the start
        ' of EndDate.
        Dim fromDate As String = StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & "  00:00:00"
        Dim toDate As String = EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & "  00:00:00"
        ' The range is half-open. Completions on StartDate are included, but anything completed on
        ' EndDate itself is excluded because the test is "< midnight of EndDate".
        Dim selClause As String = " DateCompleted >= '" & fromDate & "' and DateCompleted < '" & toDate & "'"
        'Primary ID needed for the ability to check for dates, so utility name will differ between two entries
        'Then keep utility count flooring of 5
        'Then account for clears

        Dim dr As DataRow
        Dim liRow As Integer = 0
        Dim liTotal As Integer = 0
        Dim lsCat As String = String.Empty
        Dim RowNumber As Integer = 0
        ' With inner joins, a completion needs matching auxiliary, polygon, billing, category,
        ' utility, user and excavator rows to appear at all. No polygon column is selected, so
        ' DISTINCT collapses the duplicates that several polygons per assignment would otherwise
        ' produce.
        marked = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
                " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
                " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
                " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
                " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
                " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
                " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
                " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName " & _
                "FROM " & _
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
                " WHERE tbCompletions_Primary.CompletingLocatorID is not null and " & selClause & whereClause

        If locatorid <> -1 Then
            marked &= " and tbCompletions_Primary.CompletingLocatorID=" & locatorid
        End If

        Dim dtMark As DataTable
        ' The grouping loop below depends on rows with the same DateCompleted and RequestNumber
        ' being adjacent, and this ordering provides that.
        dtMark = cnn.SelectTableOrdered(marked, "DateCompleted,RequestNumber")
        Dim currentrow As DataRow = Nothing
        ' These three values hold the key of the dash being built. lsDashDateCompleted holds the
        ' RequestNumber despite its name. The inner loop keeps consuming rows while all three
        ' still match.
        Dim lsDashCompLocatorID As Integer = -1
        Dim lsDashDateCompleted As String = "-1"
        Dim ldtDashDateCompleted As Date
        Dim utilityUnits As Integer = 0
        ' VB sizes the array with an upper bound, so it has _EVBENORTotalUtilities + 1 slots. It is
        ' indexed directly by UtilityID, so any UtilityID above _EVBENORTotalUtilities throws.
        Dim utilityList(_EVBENORTotalUtilities) As Integer
        Dim i As Integer = 0
        While i < utilityList.Length
            utilityList(i) = 0
            i += 1
        End While
        Dim dash As Integer = 0
        Dim clearNum As Integer = 0 'unmarked and marked clears
        Dim marker As Integer = 0
        Dim mark As Integer = 0
        Dim unmarked As Integer = 0
        Dim firstUtility As Boolean = True 'Whether there is either a marked or filed clear on the dash
        Dim RowMarker As Integer = 0
        ' dr is primed with the first row so the first dash can be started. With no rows, both
        ' loops are skipped and the empty table is returned.
        If dtMark.Rows.Count > 0 Then
            dr = dtMark.Rows(0)
        End If
        Dim dashTotal As Integer = 0
        ' Each outer pass first closes the previous dash, if there is one, then opens a new row
        ' from dr. The inner loop then consumes every row of that dash and leaves dr on the first
        ' row of the next dash.
        While RowMarker < dtMark.Rows.Count
            ' currentrow is Nothing only on the first pass, so nothing is closed before the first
            ' dash exists.
            If currentrow Is Nothing = False Then
                dashTotal = 0
                For i = 0 To utilityList.Length - 1
                    dashTotal += utilityList(i)
                Next
                ' The tier is the number of distinct utilities flagged on the dash, capped at 5.
                ' For example, the selected utility plus two others gives tier 3.
                If dashTotal > 5 Then
                    dashTotal = 5
                End If
                ' A dash is written only if the selected utility had units or clears. It is also
                ' skipped if a NotApplicable or PreviouslyCharged row with value 1 set
                ' firstUtility to False. A skipped row was created by NewRow but never added, so
                ' it is simply dropped.
                If (utilityUnits > 0 Or clearNum > 0) And firstUtility Then
                    ' Every tier column starts at zero, so only the matching tier carries values.
                    currentrow("OneUtility") = 0
                    currentrow("TwoUtility") = 0
                    currentrow("ThreeUtility") = 0
                    currentrow("FourUtility") = 0
                    currentrow("FiveUtility") = 0
                    currentrow("OneBill") = 0
                    currentrow("TwoBill") = 0
                    currentrow("ThreeBill") = 0
                    currentrow("FourBill") = 0
                    currentrow("FiveBill") = 0
                    currentrow("ClearNum") = 0
                    currentrow("ClearBill") = 0
                    Dim rate, clearrate As Double
                    ' Both rates depend on the utility, the tier and the Type text set when the
                    ' dash was opened. Units use the units rate, and clears use the other rate.
                    rate = GetBillingRate(utilityID, dashTotal, currentrow("Type"), RateType.Units)
                    clearrate = GetBillingRate(utilityID, dashTotal, currentrow("Type"), RateType.Other)
                    ' A -1 from either lookup abandons the whole report after showing a message.
                    If rate = -1 Or clearrate = -1 Then
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    End If
                    currentrow("ClearNum") = clearNum
                    currentrow("ClearBill") = clearNum * clearrate
                    ' Worked example: three units and one clear at tier 3 give ThreeUtility = 3,
                    ' ThreeBill = 3 × rate, ThreeClearNum = 1 and ThreeClearBill = clearrate.
                    ' ClearNum and ClearBill also hold the clear totals whatever the tier.
                    Select Case dashTotal
                        Case 1
                            currentrow("OneUtility") = utilityUnits
                            currentrow("OneClearNum") = clearNum
                            currentrow("OneBill") = utilityUnits * rate
                            currentrow("OneClearBill") = clearNum * clearrate
                        Case 2
                            currentrow("TwoUtility") = utilityUnits
                            currentrow("TwoClearNum") = clearNum
                            currentrow("TwoBill") = utilityUnits * rate
                            currentrow("TwoClearBill") = clearNum * clearrate
                        Case 3
                            currentrow("ThreeUtility") = utilityUnits
                            currentrow("ThreeClearNum") = clearNum
                            currentrow("ThreeBill") = utilityUnits * rate
                            currentrow("ThreeClearBill") = clearNum * clearrate
                        Case 4
                            currentrow("FourUtility") = utilityUnits
                            currentrow("FourClearNum") = clearNum
                            currentrow("FourBill") = utilityUnits * rate
                            currentrow("FourClearBill") = clearNum * clearrate
                        Case 5, 6, 7, 8, 9
                            currentrow("FiveUtility") = utilityUnits
                            currentrow("FiveClearNum") = clearNum
                            currentrow("FiveBill") = utilityUnits * rate
                            currentrow("FiveClearBill") = clearNum * clearrate
                        ' A nonzero unit or clear count comes from a row of the selected utility,
                        ' and that row also flags it. So dashTotal is at least 1 here, and the cap
                        ' keeps it at 5 or below.
                        Case Else
                            MsgBox("Error, invalid number of utilities:" & dashTotal & " units:" & utilityUnits & " other:" & clearNum & " bill:" & firstUtility)
                    End Select
                    ds.Tables(0).Rows.Add(currentrow) 'For Each uses a read only iterator, so it will be an error to edit collection clng e.g. add rows
                End If
            End If
            ' NewRow gives a row with the table's columns that is not yet in the table. It is
            ' added only when it is closed and passes the test above.
            currentrow = ds.Tables(0).NewRow
            ' The per-dash totals and the utility flags are reset before any row of the new dash
            ' is read.
            utilityUnits = 0
            clearNum = 0
            firstUtility = True
            Dim bzero As Integer = 0
            While bzero < utilityList.Length
                utilityList(bzero) = 0
                bzero += 1
            End While
            ' The header fields come from the dash's first row. Later rows of the same dash only
            ' add to the counts.
            currentrow("Address") = dr("LocateAddress")
            currentrow("CompletionDate") = dr("DateCompleted")
            currentrow("Name") = dr("FirstName") & " " & dr("LastName")
            currentrow("RequestNumber") = dr("RequestNumber")
            currentrow("Dash") = dr("PrimaryID")
            lsDashCompLocatorID = dr("CompletingLocatorID")
            ldtDashDateCompleted = dr("DateCompleted")
            lsDashDateCompleted = dr("RequestNumber")
            Dim transmitDate, CompletionDate As Date
            Dim dashCallType As modGV.CallType
            transmitDate = dr("TransmitDate")
            CompletionDate = dr("DateCompleted")
            dashCallType = dr("CallTypeID")
            currentrow("Type") = "ERROR"
            ' Emergency and SewerLateral calls get the same Type. The transmit time decides
            ' whether the "AFTER HOURS" variant is used. Every other call type is "NORMAL".
            If dashCallType = CallType.Emergency Then
                Dim afterhours As Boolean = IsAfterHours(transmitDate)
                If afterhours Then
                    currentrow("Type") = "AFTER HOURS EMERGENCY"
                Else
                    currentrow("Type") = "EMERGENCY"
                End If
            ElseIf dashCallType = CallType.SewerLateral Then
                Dim afterhours As Boolean = IsAfterHours(transmitDate)
                If afterhours Then
                    currentrow("Type") = "AFTER HOURS EMERGENCY"
                Else
                    currentrow("Type") = "EMERGENCY"
                End If
            Else
                currentrow("Type") = "NORMAL"
            End If

            ' RowMarker is checked first, so once the last row is consumed the loop stops without
            ' reading past the end of the table.
            While RowMarker < dtMark.Rows.Count _
                    AndAlso dtMark.Rows(RowMarker)("CompletingLocatorID") = lsDashCompLocatorID _
                    AndAlso dtMark.Rows(RowMarker)("DateCompleted") = ldtDashDateCompleted _
                    AndAlso dtMark.Rows(RowMarker)("RequestNumber") = lsDashDateCompleted
                'RequestNumber+DateCompleted+LocatorID form a single completion

                Dim doesNotCount As Boolean
                ' doesNotCount is False only when the category raises the rate and FieldValue is
                ' present.
                If DoesCountToIncreaseBillingRate(dr("UtilityBillingCatID")) AndAlso Not IsDBNull(dr("FieldValue")) Then
                    doesNotCount = False
                Else
                    doesNotCount = True 'Location not metered, doesn't count as increase, or cleared without ranges of markings
                End If

                ' OrElse matters here. FieldValue is compared only when doesNotCount is False,
                ' which means it is not DBNull. Other utilities raise the tier only with a nonzero
                ' metered value. The selected utility is always flagged.
                If (doesNotCount OrElse dr("FieldValue") = 0) And dr("UtilityID") <> utilityID Then
                    'next Completion
                Else
                    ' This row's UtilityID is flagged. The flag array only ever holds 0 or 1, so
                    ' several rows for one utility still count it once toward the tier.
                    utilityList(dr("UtilityID")) = 1
                End If
                ' Only rows of the selected utility that have a value change the counts or set the
                ' Utility column. Other utilities only affect the tier through their flags.
                If dr("UtilityID") = utilityID And Not IsDBNull(dr("FieldValue")) Then
                    currentrow("Utility") = dr("UtilityName")
                    ' A NotApplicable or PreviouslyCharged row with value 1 marks the whole dash
                    ' as not billable here. MARKED, CLEARED, STREET and HaltonStreet rows add
                    ' nothing to either count.
                    If (dr("UtilityBillingCatID") = BillingCategories.NotApplicable _
                        Or dr("UtilityBillingCatID") = BillingCategories.PreviouslyCharged) _
                        And (Not IsDBNull(dr("FieldValue")) AndAlso dr("FieldValue") = 1) Then
                        firstUtility = False 'take into account explicitly
                    ElseIf dr("UtilityBillingCatID") = BillingCategories.MARKED _
                            Or dr("UtilityBillingCatID") = BillingCategories.CLEARED _
                            Or dr("UtilityBillingCatID") = BillingCategories.STREET _
                            Or dr("UtilityBillingCatID") = BillingCategories.HaltonStreet Then

                    Else
                        ' Clear-type categories add their value to clearNum. Every other category
                        ' adds it to utilityUnits. For example, an FC row with value 1 and another
                        ' row with value 3 give one clear and three units.
                        If dr("UtilityBillingCatID") = BillingCategories.FC _
                        Or dr("UtilityBillingCatID") = BillingCategories.OC _
                        Or dr("UtilityBillingCatID") = BillingCategories.FieldClear _
                        Or dr("UtilityBillingCatID") = BillingCategories.V _
                        Or dr("UtilityBillingCatID") = BillingCategories.CB Then
                            clearNum += dr("FieldValue")
                        Else
                            utilityUnits += dr("FieldValue")
                        End If
                    End If
                End If

                ' dr is advanced only while rows remain, so after the last row it still points at
                ' that row. The next test on RowMarker ends both loops.
                RowMarker += 1
                If RowMarker < dtMark.Rows.Count Then
                    dr = dtMark.Rows(RowMarker)
                End If

            End While
        End While

        'Add In the last row
        If Not currentrow Is Nothing Then
            ' The last dash is never followed by another row that would close it, so it is closed
            ' here with the same tier, filter and pricing rules as inside the loop.
            dashTotal = 0
            For i = 0 To utilityList.Length - 1
                dashTotal += utilityList(i)
            Next
            If dashTotal > 5 Then
                dashTotal = 5
            End If
            If (utilityUnits > 0 Or clearNum > 0) And firstUtility Then
                currentrow("OneUtility") = 0
                currentrow("TwoUtility") = 0
                currentrow("ThreeUtility") = 0
                currentrow("FourUtility") = 0
                currentrow("FiveUtility") = 0
                currentrow("OneBill") = 0
                currentrow("TwoBill") = 0
                currentrow("ThreeBill") = 0
                currentrow("FourBill") = 0
                currentrow("FiveBill") = 0
                currentrow("ClearNum") = 0
                currentrow("ClearBill") = 0
                Dim rate As Double
                Dim clearrate As Double
                rate = GetBillingRate(utilityID, dashTotal, currentrow("Type"), RateType.Units)
                clearrate = GetBillingRate(utilityID, dashTotal, currentrow("Type"), RateType.Other)
                ' As in the loop, a failed rate lookup returns Nothing rather than a partial
                ' table.
                If rate = -1 Or clearrate = -1 Then
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                End If
                currentrow("ClearNum") = clearNum
                currentrow("ClearBill") = clearNum * clearrate
                ' Like the rows closed inside the loop, this final row also fills the per-tier
                ' clear columns.
                Select Case dashTotal
                    Case 1
                        currentrow("OneUtility") = utilityUnits
                        currentrow("OneClearNum") = clearNum
                        currentrow("OneBill") = utilityUnits * rate
                        currentrow("OneClearBill") = clearNum * clearrate
                    Case 2
                        currentrow("TwoUtility") = utilityUnits
                        currentrow("TwoClearNum") = clearNum
                        currentrow("TwoBill") = utilityUnits * rate
                        currentrow("TwoClearBill") = clearNum * clearrate
                    Case 3
                        currentrow("ThreeUtility") = utilityUnits
                        currentrow("ThreeClearNum") = clearNum
                        currentrow("ThreeBill") = utilityUnits * rate
                        currentrow("ThreeClearBill") = clearNum * clearrate
                    Case 4
                        currentrow("FourUtility") = utilityUnits
                        currentrow("FourClearNum") = clearNum
                        currentrow("FourBill") = utilityUnits * rate
                        currentrow("FourClearBill") = clearNum * clearrate
                    Case 5, 6, 7, 8, 9
                        currentrow("FiveUtility") = utilityUnits
                        currentrow("FiveClearNum") = clearNum
                        currentrow("FiveBill") = utilityUnits * rate
                        currentrow("FiveClearBill") = clearNum * clearrate
                    Case Else
                        MsgBox("Error, invalid number of utilities")
                End Select

                ' Only a dash that passed the filter is added. If it did not, the rows already
                ' closed are still returned.
                ds.Tables(0).Rows.Add(currentrow)
            End If
        End If

        ' The returned table belongs to the DataSet loaded at the top. Rows come from the query's
        ' order, with one row per billable dash.
        Return ds.Tables(0)
    End Function
#End Region

#Region "Utility Changes"

    ''' <summary>
    ''' Writes the CreateNewBellLac table to BellWeeklyLacReport.xml in the configured export
    ''' folder. Any exception from building or writing the report is shown in a message box instead
    ''' of escaping the click handler.
    ''' </summary>
    Private Sub btnNewBellLAC_CLick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewBellLAC.Click
        Try
            Dim ci As New ComboItem
            Dim lacUtility As Integer = -1

            ci = cbUtility.SelectedItem
            'It shouldn't matter, just need the Utilities list in the entries
            ' WriteXml with a file path replaces any existing file there. A write failure, such as
            ' lacking access to the export folder, is caught below.
            CreateNewBellLac(-1, False, True).WriteXml(IO.Path.Combine(LocalSettings.ReportExportFolder, "BellWeeklyLacReport.xml"))
        Catch ex As Exception
            ' The message includes the stack trace as well as the exception text.
            MsgBox(ex.Message & ex.StackTrace)
        End Try


    End Sub
#End Region
End Class
