' Builds the per-ticket summary table for one utility's invoice. A first query finds completed,
' uninvoiced billing details for that utility before the end date, and a second query pulls every
' detail row, for every utility, of those same completions. The rows come back ordered by
' completion date and request number and are walked in runs that share locator, completion date
' and request number, and each run becomes one summary row. Each run counts the utilities on the
' ticket, sums the target utility's unit and clear quantities, and prices them with GetBillingRate
' into one of five per-count column sets.
Imports System.data.sqlite
Imports System.Text


Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the first table of the SummaryReport.xsd dataset with one priced row per billable
    ''' ticket. The table is empty when nothing matches, and the method returns Nothing if either
    ''' rate lookup returns -1. whereClause is pasted straight after the date condition, so it must
    ''' be empty or start with " and ".
    ''' </summary>
    Private Function CreateSoldaliaSummary(ByVal EndDate As Date, ByVal locatorid As Integer, ByVal utilityID As Integer, Optional ByVal whereClause As String = "") As DataTable

        Dim cmbstr As String = String.Empty
        Dim ds As New DataSet
        Dim dt As DataTable
        Dim dr As DataRow = Nothing

        ' Reading the .xsd gives the dataset the summary table's columns; every column name
        ' written below must exist in that schema. Clear drops any rows so only rows built here
        ' are returned.
        ds.ReadXml(Application.StartupPath() & "\Reports\XSD\SummaryReport.xsd")
        ds.Tables(0).Clear()

        Dim tbl As DataTable
        Dim where As String

        ' Month and day are not zero-padded and two spaces precede the time, so EndDate's year,
        ' month and day produce a literal of the form 'Y-M-D  00:00:00'.
        where = "DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & "  00:00:00'"

        Dim clearUtility As Integer = 0

        Dim unitprice1 As Double
        Dim afterHours As Boolean

        Dim clearRate As Double, clearnumber As Integer = 0

        ' The first query only selects the tickets to include. It keeps completed, uninvoiced
        ' details of the target utility and yields the PrimaryIDs gathered below.
        cmbstr = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
                " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
                " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
                " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
                " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
                " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
                " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID, " & _
                " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
                " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName FROM " & _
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
                " WHERE DateCompleted is not null and isInvoiced=0 and " & _
                where & whereClause & _
                " and tbCompletions_AuxiliaryDetails.UtilityID = " & utilityID

        tbl = cnnServerConnection.SelectTable(cmbstr, True, False)

        ' The early return also keeps the IN list below from being built from no IDs, which would
        ' leave a malformed list.
        If tbl.Rows.Count = 0 Then
            Return ds.Tables(0)
        End If

        ' Builds a SQL IN list of the found PrimaryIDs. IDs 7 and 9 give "(7,9)". Duplicates can
        ' occur because the first query is distinct over many columns, and IN tolerates them.
        Dim primaryids As New StringBuilder

        primaryids.Append("(")
        For Each dr2 As DataRow In tbl.Rows
            primaryids.Append(dr2("PrimaryID") & ",")
        Next
        ' Drops the trailing comma left by the loop.
        primaryids.Remove(primaryids.Length - 1, 1)
        primaryids.Append(")")


        ' The second query has the same joins but no isInvoiced or utility filter, so it also
        ' returns other utilities' rows on the same completions. These rows are needed to count
        ' how many utilities share each ticket.
        cmbstr = " SELECT distinct tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
                 " tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
                 " tbCompletions_Assignments.CallTypeID, tbCompletions_Primary.DateCompleted, " & _
                 " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
                 " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
                 " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                 " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                 " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
                 " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID, " & _
                 " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
                 " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName FROM " & _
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
                 " WHERE DateCompleted is not null and " & _
                 where & whereClause & _
                 " and tbCompletions_Primary.PrimaryID in " & primaryids.ToString

        ' The rows are ordered by DateCompleted then RequestNumber, which is what lets the loop
        ' below treat consecutive matching rows as one ticket. This query runs through cnn rather
        ' than cnnServerConnection.
        dt = cnn.SelectTableOrdered(cmbstr, "DateCompleted,RequestNumber")

        ' Keys of the run being summed. The sentinels are replaced from the first row before they
        ' are ever compared.
        Dim summaryRow As DataRow = Nothing
        Dim curentrequestnumber As String = "-1"
        Dim curerntlocatorid As Integer = -1
        Dim curentdatecompleted As Date = Nothing

        ' Holds _EVBENORTotalUtilities + 1 elements. A UtilityID above _EVBENORTotalUtilities raises an
        ' index error.
        Dim countedUtilities(_EVBENORTotalUtilities) As Integer

        For I As Integer = 0 To countedUtilities.Length - 1
            countedUtilities(I) = 0
        Next

        clearUtility = 0
        clearnumber = 0
        ' Set to False by any NotApplicable or PreviouslyCharged row with value 1. Such a ticket
        ' is then left out of the output entirely.
        Dim billable As Boolean = True

        Dim i2 As Integer = 0

        If dt.Rows.Count > 0 Then
            dr = dt.Rows(0)
        End If

        ' Each outer pass first prices and stores the previous run's row, then starts a new row
        ' and consumes the current run with the inner loop.
        While i2 < dt.Rows.Count

            ' On the first pass there is no finished run yet, so nothing is priced.
            If Not summaryRow Is Nothing Then
                Dim NumberOfUtilities As Integer = 0

                ' Each flagged UtilityID adds one, so a ticket with the target utility and two
                ' other counted utilities gives 3.
                For J As Integer = 0 To countedUtilities.Length - 1
                    NumberOfUtilities += countedUtilities(J)
                Next

                ' Five or more utilities are priced in the same bucket.
                If NumberOfUtilities > 5 Then
                    NumberOfUtilities = 5
                End If

                ' A run is written only if it has some units or clears and nothing marked it
                ' unbillable. Runs with only other utilities' rows have zero quantities and are
                ' dropped here.
                If (clearUtility <> 0 Or clearnumber <> 0) And billable = True Then

                    ' Zeroes every bucket so the unused ones read 0 in the report. Only the chosen
                    ' bucket's quantities and bills are set below.
                    summaryRow("OneUtility") = 0
                    summaryRow("TwoUtility") = 0
                    summaryRow("ThreeUtility") = 0
                    summaryRow("FourUtility") = 0
                    summaryRow("FiveUtility") = 0

                    summaryRow("OneBill") = 0
                    summaryRow("TwoBill") = 0
                    summaryRow("ThreeBill") = 0
                    summaryRow("FourBill") = 0
                    summaryRow("FiveBill") = 0

                    summaryRow("ClearNum") = 0
                    summaryRow("ClearBill") = 0

                    ' Both rates depend on the utility, the capped utility count and the Type text
                    ' set when the run began.
                    unitprice1 = GetBillingRate(utilityID, NumberOfUtilities, summaryRow("Type"), RateType.Units, False)
                    clearRate = GetBillingRate(utilityID, NumberOfUtilities, summaryRow("Type"), RateType.Other, False)

                    ' -1 from either rate abandons the whole summary. The caller gets Nothing even
                    ' though earlier rows were already added.
                    If unitprice1 = -1 Or clearRate = -1 Then
                        MsgBox("Error in computing rate. Unable to complete request")
                        Return Nothing
                    End If

                    summaryRow("ClearNum") = clearnumber
                    ' With 2 clears at a rate of 5, ClearBill is 10.
                    summaryRow("ClearBill") = (clearnumber * clearRate)

                    ' After the cap the count is 0 to 5. A count of 0 shows the message and the
                    ' row is still added with only ClearNum and ClearBill filled.
                    Select Case NumberOfUtilities

                        Case 1
                            summaryRow("OneUtility") = clearUtility
                            summaryRow("OneClearNum") = clearnumber
                            ' With 3 units at a unit price of 10, OneBill is 30.
                            summaryRow("OneBill") = (clearUtility * unitprice1)
                            summaryRow("OneClearBill") = (clearnumber * clearRate)
                        Case 2
                            summaryRow("TwoUtility") = clearUtility
                            summaryRow("TwoClearNum") = clearnumber
                            summaryRow("TwoBill") = (clearUtility * unitprice1)
                            summaryRow("TwoClearBill") = (clearnumber * clearRate)
                        Case 3
                            summaryRow("ThreeUtility") = clearUtility
                            summaryRow("ThreeClearNum") = clearnumber
                            summaryRow("ThreeBill") = (clearUtility * unitprice1)
                            summaryRow("ThreeClearBill") = (clearnumber * clearRate)
                        Case 4
                            summaryRow("FourUtility") = clearUtility
                            summaryRow("FourClearNum") = clearnumber
                            summaryRow("FourBill") = (clearUtility * unitprice1)
                            summaryRow("FourClearBill") = (clearnumber * clearRate)
                        Case 5, 6, 7, 8, 9
                            summaryRow("FiveUtility") = clearUtility
                            summaryRow("FiveClearNum") = clearnumber
                            summaryRow("FiveBill") = (clearUtility * unitprice1)
                            summaryRow("FiveClearBill") = (clearnumber * clearRate)
                        Case Else
                            MsgBox("Error, invalid number of utilities:" & NumberOfUtilities & " units:" & clearUtility & " other:" & clearnumber & " bill:" & billable)
                    End Select

                    ds.Tables(0).Rows.Add(summaryRow)

                End If
            End If

            ' Starts the row for the run beginning at dr and resets the per-run totals and utility
            ' flags.
            summaryRow = ds.Tables(0).NewRow
            clearUtility = 0
            clearnumber = 0
            billable = True

            For I As Integer = 0 To countedUtilities.Length - 1
                countedUtilities(I) = 0
            Next

            ' Header fields come from the run's first row. Dash holds the PrimaryID.
            summaryRow("Address") = dr("LocateAddress")
            summaryRow("CompletionDate") = dr("DateCompleted")
            summaryRow("Name") = dr("FirstName") & " " & dr("LastName")
            summaryRow("RequestNumber") = dr("RequestNumber")
            summaryRow("AuxiliaryDetailID") = dr("AuxiliaryDetailID")
            summaryRow("Dash") = dr("PrimaryID")

            ' These three values define the run. Because grouping is by consecutive rows, a key
            ' seen again after a different key starts a separate summary row.
            curerntlocatorid = dr("CompletingLocatorID")
            curentdatecompleted = dr("DateCompleted")
            curentrequestnumber = dr("RequestNumber")

            ' DateCompleted is non-null by the WHERE clause, but TransmitDate has no such filter.
            Dim transmitDate As Date = dr("TransmitDate")
            Dim datecompleted As Date = dr("DateCompleted")

            Dim callKind As CallType = CType(CInt(dr("CallTypeID")), CallType)

            ' "ERROR" is only a placeholder, since the branches below set Type on every path.
            summaryRow("Type") = "ERROR"

            ' Emergency and sewer-lateral calls are both priced as emergencies. IsAfterHours on
            ' the transmit time decides whether they are after-hours.
            If callKind = CallType.Emergency Then
                afterHours = IsAfterHours(transmitDate)
                If afterHours = True Then
                    summaryRow("Type") = "AFTER HOURS EMERGENCY"
                Else
                    summaryRow("Type") = "EMERGENCY"
                End If
            ElseIf callKind = CallType.SewerLateral Then
                afterHours = IsAfterHours(transmitDate)
                If afterHours = True Then
                    summaryRow("Type") = "AFTER HOURS EMERGENCY"
                Else
                    summaryRow("Type") = "EMERGENCY"
                End If
            Else
                summaryRow("Type") = "NORMAL"
            End If

            'Add all the billings at the address that match

            Dim doesCount As Integer

            ' Consumes every consecutive row with the same locator, completion date and request
            ' number. The first pass always matches because the keys were just taken from dr.
            While i2 < dt.Rows.Count AndAlso dr("CompletingLocatorID") = curerntlocatorid AndAlso _
                    dr("DateCompleted") = curentdatecompleted AndAlso dr("RequestNumber") = curentrequestnumber

                ' doesCount is 0 only when the category counts toward the rate and has a value.
                If DoesCountToIncreaseBillingRate(dr("UtilityBillingCatID")) AndAlso Not IsDBNull(dr("FieldValue")) Then
                    doesCount = 0
                Else
                    doesCount = 1
                End If

                '8-22-2011 Added to bill all non-evbenor utilities for clearing
                If ((doesCount OrElse dr("FieldValue") = 0) And dr("UtilityID") <> utilityID) Then
                Else
                    ' Flags a utility as present on the ticket. The target utility is always
                    ' flagged. Any other utility is flagged only when its category counts and its
                    ' FieldValue is non-zero, so a zero or non-counting row adds nothing.
                    countedUtilities(dr("UtilityID")) = 1
                End If

                ' Only the target utility's rows with a value add to the quantities. Other
                ' utilities affect only the count above.
                If dr("UtilityID") = utilityID And Not IsDBNull(dr("FieldValue")) Then
                    summaryRow("Utility") = dr("UtilityName")

                    If (dr("UtilityBillingCatID") = BillingCategories.NotApplicable _
                        Or dr("UtilityBillingCatID") = BillingCategories.PreviouslyCharged) _
                        And (Not IsDBNull(dr("FieldValue")) AndAlso dr("FieldValue") = 1) Then
                        ' Later rows of the run are still summed, but the run will not be written.
                        billable = False
                    Else
                        ' These categories add nothing to either quantity.
                        If dr("UtilityBillingCatID") = BillingCategories.MARKED _
                            Or dr("UtilityBillingCatID") = BillingCategories.CLEARED _
                            Or dr("UtilityBillingCatID") = BillingCategories.STREET _
                            Or dr("UtilityBillingCatID") = BillingCategories.MitatorStreet Then

                        ElseIf dr("UtilityBillingCatID") = BillingCategories.FC _
                            Or dr("UtilityBillingCatID") = BillingCategories.OC _
                            Or dr("UtilityBillingCatID") = BillingCategories.FieldClear _
                            Or dr("UtilityBillingCatID") = BillingCategories.V _
                            Or dr("UtilityBillingCatID") = BillingCategories.CB Then

                            ' Clear-type categories are summed into the clear count, which is
                            ' priced at the Other rate.
                            clearnumber += dr("FieldValue")

                        Else
                            ' All remaining categories are summed as units and priced at the Units
                            ' rate.
                            clearUtility += dr("FieldValue")
                        End If
                    End If

                End If

                i2 += 1

                ' At the end of the table dr stays on the last row. Both loops then stop on the i2
                ' check, leaving the last run unpriced until after the loop.
                If i2 < dt.Rows.Count Then

                    dr = dt.Rows(i2)
                End If

            End While
        End While

        ' Writes out the final ticket, which the loop never reaches. Any change to the pricing
        ' above must be repeated here.
        If Not summaryRow Is Nothing Then
            ' Same count and cap as in the loop, applied to the last run.
            Dim NumberOfUtilities As Integer = 0

            For J As Integer = 0 To countedUtilities.Length - 1
                NumberOfUtilities += countedUtilities(J)
            Next

            If NumberOfUtilities > 5 Then
                NumberOfUtilities = 5
            End If

            ' Same billable and non-zero quantity test as for earlier runs.
            If (clearUtility <> 0 Or clearnumber <> 0) And billable = True Then

                summaryRow("OneUtility") = 0
                summaryRow("TwoUtility") = 0
                summaryRow("ThreeUtility") = 0
                summaryRow("FourUtility") = 0
                summaryRow("FiveUtility") = 0

                summaryRow("OneBill") = 0
                summaryRow("TwoBill") = 0
                summaryRow("ThreeBill") = 0
                summaryRow("FourBill") = 0
                summaryRow("FiveBill") = 0

                summaryRow("ClearNum") = 0
                summaryRow("ClearBill") = 0

                ' A -1 rate here also discards every row built so far.
                unitprice1 = GetBillingRate(utilityID, NumberOfUtilities, summaryRow("Type"), RateType.Units, False)
                clearRate = GetBillingRate(utilityID, NumberOfUtilities, summaryRow("Type"), RateType.Other, False)

                If unitprice1 = -1 Or clearRate = -1 Then
                    MsgBox("Error in computing rate. Unable to complete request")
                    Return Nothing
                End If

                summaryRow("ClearNum") = clearnumber
                summaryRow("ClearBill") = (clearnumber * clearRate)

                ' The buckets map as in the loop, with 0 falling to Case Else and still adding the
                ' row.
                Select Case NumberOfUtilities

                    Case 1
                        summaryRow("OneUtility") = clearUtility
                        summaryRow("OneClearNum") = clearnumber
                        summaryRow("OneBill") = (clearUtility * unitprice1)
                        summaryRow("OneClearBill") = (clearnumber * clearRate)

                    Case 2
                        summaryRow("TwoUtility") = clearUtility
                        summaryRow("TwoClearNum") = clearnumber
                        summaryRow("TwoBill") = (clearUtility * unitprice1)
                        summaryRow("TwoClearBill") = (clearnumber * clearRate)

                    Case 3

                        summaryRow("ThreeUtility") = clearUtility
                        summaryRow("ThreeClearNum") = clearnumber
                        summaryRow("ThreeBill") = (clearUtility * unitprice1)
                        summaryRow("ThreeClearBill") = (clearnumber * clearRate)

                    Case 4
                        summaryRow("FourUtility") = clearUtility
                        summaryRow("FourClearNum") = clearnumber
                        summaryRow("FourBill") = (clearUtility * unitprice1)
                        summaryRow("FourClearBill") = (clearnumber * clearRate)

                    Case 5, 6, 7, 8, 9
                        summaryRow("FiveUtility") = clearUtility
                        summaryRow("FiveClearNum") = clearnumber
                        summaryRow("FiveBill") = (clearUtility * unitprice1)
                        summaryRow("FiveClearBill") = (clearnumber * clearRate)

                    Case Else
                        MsgBox("Error, invalid number of utilities")
                End Select

                ' Only runs that pass the test above are added.
                ds.Tables(0).Rows.Add(summaryRow)

            End If
        End If

        ' Returns the filled table. If the second query found nothing, it is the empty table
        ' cleared at the start.
        Return ds.Tables(0)
    End Function


End Class
