' Builds Bell locate invoice rows from completed tickets. A first query finds completions in the
' date range that are not yet invoiced and that have a selected utility. A second query reloads
' every billing row of those completions, across all utilities. Rows come back sorted so that
' adjacent rows with the same locator, completion time and request number form one ticket. For
' each ticket the method opens a new row, sums its Bell billing units and flags the utilities
' involved, then finishes the row when the next ticket starts or after the loop. Finished rows are
' added to the XSD-defined table according to the lates-only flag.
Imports VelviDex.CodeConstructionTools

Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

#Region " CODE TO POPULATE BELL INVOICE TEMPLATE  "

    ''' <summary>
    ''' Utilities is a comma-separated list of utility IDs, and parts that do not parse as integers
    ''' are dropped. The result is table 0 of the XSD dataset. When the first query finds nothing,
    ''' the empty query result itself is returned instead, and any exception returns Nothing.
    ''' </summary>
    Private Function CreateNewBellLac(ByVal StartDate As Date, ByVal enddate As Date, ByVal locatorid As Integer, ByVal Utilities As String, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable
        Try

            Dim BellTicketsDs As New DataSet
            ' The XSD file supplies the table schema. Clear removes any rows it carried, so only
            ' rows added below are returned.
            BellTicketsDs.ReadXml(Application.StartupPath & "\Reports\XSD\LacReport2.xsd")
            BellTicketsDs.Tables(0).Clear()

            Dim Sql As String = String.Empty
            Dim record As DataRow

            Dim narr As String
            Dim iRowCount As Integer

            Dim completedDateTime As Date
            Dim transmitDateTime As Date

            Dim ct As DataRow

            Dim dtStartDate As String

            Dim CallType As Integer
            Dim dtEndDate As String
            Dim ticketscounter As Integer
            Dim ticketexemptcounter As Integer
            Dim EmergArrivedWithin2HrsOfTransmitCounter As Integer
            Dim LatesCounter As Integer
            Dim PsatsIncompCounter As Integer
            Dim counter As Integer

            Dim loadRow As DataRow

            Dim reader As DataTable
            ' Both bounds are exclusive and fall at midnight, so completions on the end date's own
            ' day are left out: a start on the 1st and an end on the 8th keep completions from the
            ' 1st through the 7th. Month and day are not zero-padded, so month 3 and day 5 give
            ' '-3-5'. This variable is reused per ticket further down, after both queries are
            ' built.
            dtStartDate = " DateCompleted > '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & enddate.Year & "-" & enddate.Month & "-" & enddate.Day & " 00:00:00'"

            '//CLEAR COUNTERS
            ticketexemptcounter = 0
            PsatsIncompCounter = 0
            EmergArrivedWithin2HrsOfTransmitCounter = 0
            LatesCounter = 0 'total lates
            counter = 0
            narr = String.Empty
            ticketscounter = 0

            ' Each part is re-emitted from its parsed number, so ' 12' becomes '12' and 'x' is
            ' dropped before it reaches the IN list.
            Dim UtilityIDs As New List(Of String)
            If Utilities IsNot Nothing Then
                For Each UtilityPart As String In Utilities.Split(","c)
                    Dim UtilityNum As Integer
                    If Integer.TryParse(UtilityPart.Trim(), UtilityNum) Then UtilityIDs.Add(UtilityNum.ToString())
                Next
            End If

            ' The first pass filters on isInvoiced, the date window and the selected utilities.
            ' Its rows serve only to collect PrimaryIDs for the second query.
            Sql = " SELECT tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
          " tbCompletions_Assignments.ExcavationDate,tbCompletions_Assignments.LocateSubRegionName, tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID, " & _
          " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
          " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, tbCompletions_Primary.CompletingLocatorID, " & _
          " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
          " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
          " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
          " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
          " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName " & _
          "FROM  (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " & _
          " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
          " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
          " tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON " & _
          " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " & _
          " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " & _
          " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " & _
          " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " & _
          " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " & _
          " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
          " WHERE DateCompleted is not null and isInvoiced=0 and" & dtStartDate & " and tbCompletions_AuxiliaryDetails.UtilityID in (" & String.Join(",", UtilityIDs) & ") ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"



            reader = cnnServerConnection.SelectTable(Sql, True, False)

            ' With nothing to invoice, the empty query table is returned as is, not the XSD table.
            If reader.Rows.Count = 0 Then
                Return reader
            End If

            ' This builds '(id,id,...)' for the IN clause. A completion has one row per billing
            ' entry, so the same PrimaryID can appear several times, and the trailing comma is
            ' removed before the parenthesis closes. Rows with PrimaryIDs 7, 7, 9 give '(7,7,9)'.
            Dim PrimaryIDS As New System.Text.StringBuilder
            PrimaryIDS.Append("(")
            For Each loadRow In reader.Rows
                PrimaryIDS.Append(loadRow("PrimaryID") & ",")
            Next
            PrimaryIDS.Remove(PrimaryIDS.Length - 1, 1)
            PrimaryIDS.Append(")")

            ' The second pass drops the isInvoiced and utility filters, so every billing row of
            ' the chosen completions returns, including rows for other utilities, and those rows
            ' feed the utility count behind the product code. The ORDER BY keeps all rows of one
            ' ticket adjacent, which the grouping loop relies on.
            Sql = " SELECT tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
          " tbCompletions_Assignments.ExcavationDate,tbCompletions_Assignments.LocateSubRegionName, tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID, " & _
          " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
          " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, tbCompletions_Primary.CompletingLocatorID, " & _
          " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
          " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
          " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
          " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
          " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName " & _
          "FROM  (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " & _
          " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
          " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
          " tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON " & _
          " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " & _
          " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " & _
          " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " & _
          " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " & _
          " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " & _
          " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
          " WHERE DateCompleted is not null and" & dtStartDate & " and tbCompletions_Primary.PrimaryID in " & PrimaryIDS.ToString & " ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"


            modStartup_ConnectToServerDatabase()


            reader = cnn.SelectTable(Sql, True, False)

            record = Nothing

            ' These three values identify the ticket being gathered. The inner loop keeps
            ' consuming rows while the current row matches all of them.
            Dim LastRequestNum As String = "-1"
            Dim iLastLocatorid As Integer = -1
            Dim dtLastDateCompleted As DateTime = Nothing
            ' The array is indexed directly by UtilityID and has indices 0 to
            ' _EVBENORTotalUtilities. A larger UtilityID throws, and the whole call then returns
            ' Nothing.
            Dim utilityFlags(_EVBENORTotalUtilities) As Integer
            ' The totals and counters from here down are accumulated only inside this method, and
            ' none of them is written to a returned row.
            Dim iPlanningProductCount As Integer = 0
            Dim totalLocator As Integer = 0
            Dim totalstandard As Integer = 0
            Dim totalProject As Integer = 0
            Dim totalPriority As Integer = 0
            Dim totalEmerg As Integer = 0
            Dim totalEmergAfterHours As Integer = 0
            Dim totalEmergRegular As Integer = 0
            Dim totalsewerlat As Integer = 0
            Dim totalStandardRenegotiated As Integer = 0
            Dim totalProjectRenegotiated As Integer = 0
            Dim totalPriorityRenegotiated As Integer = 0

            Dim Promodirectpices As Integer = 0
            Dim fourpromo As Integer = 0
            Dim threepromo As Integer = 0
            Dim twopromo As Integer = 0
            Dim onepromo As Integer = 0
            ' actualbilledunits and PreviouslyInvoiced belong to the ticket being gathered and are
            ' reset once it is finished. locatePay and account are never reset, so they sum over
            ' all tickets.
            Dim actualbilledunits As Double = 0
            Dim PreviouslyInvoiced As Boolean = False
            Dim markedforremovaldetected As Boolean = False
            Dim clearedDetected As Boolean = False

            Dim locatePay As Integer = 0
            Dim account As Integer = 0
            iRowCount = 0

            ' ct is the cursor row, and it is advanced only inside the inner loop.
            If reader.Rows.Count > 0 Then
                ct = reader.Rows(0)
            End If

            ' Each pass first finishes the previous ticket and then starts a new one from ct. The
            ' finishing step reads CallType, transmitDateTime, completedDateTime, dtStartDate,
            ' dtEndDate and LastRequestNum while they still hold the previous ticket's values, so
            ' it must run before they are reassigned below.
            While iRowCount < reader.Rows.Count
                ' A ticket is finished only if it has billed Bell units or a previously-charged
                ' flag. Otherwise its row is never added, is replaced by the next NewRow, and adds
                ' to no counter.
                If (Not record Is Nothing AndAlso (actualbilledunits > 0 Or PreviouslyInvoiced)) Then
                    ' Each flag is 0 or 1 per UtilityID, so the sum counts distinct utilities
                    ' rather than billing rows, capped at 5. A Bell utility plus two other counted
                    ' utilities gives 3, which increments threepromo.
                    Dim numUtilities As Integer = 0
                    For i As Integer = 0 To utilityFlags.Length - 1
                        numUtilities += utilityFlags(i)
                    Next

                    If numUtilities > 5 Then numUtilities = 5

                    If numUtilities = 1 Then
                        Promodirectpices += 1
                    ElseIf numUtilities = 2 Then
                        fourpromo += 1
                    ElseIf numUtilities = 3 Then
                        threepromo += 1
                    ElseIf numUtilities = 4 Then
                        twopromo += 1
                    ElseIf numUtilities = 5 Then
                        onepromo += 1
                    End If

                    ' transmitDateTime holds the full transmit date and time. The TransmitDate
                    ' column keeps only the day.
                    record("ProductCode") = GetBellProductCode(record("TicketType"), numUtilities, transmitDateTime)

                    'Now finish the ticket after adjustments
                    record("NumOfUtilities") = numUtilities


                    If Not IsDBNull(record("DateCompleted")) Then
                        ' completedDateTime keeps the full time, while the DateCompleted column
                        ' holds only the short date.
                        record("TimeCompleted") = (FormatDateTime(completedDateTime, DateFormat.ShortTime))
                    Else
                        record("TimeCompleted") = String.Empty
                    End If


                    If Not IsDBNull(record("TimeIn")) And Not IsDBNull(record("Timeout")) Then
                        Dim s As Date = record("TimeIn")
                        Dim e As Date = record("TimeOut")

                        ' Only the Hours and Minutes parts of the difference are used, so days and
                        ' seconds are dropped: 1 h 30 min gives 1.5, and 25 h gives 1.
                        Dim diff As TimeSpan = e.Subtract(s)
                        record("OnPremise") = diff.Hours + (diff.Minutes / 60)
                    Else
                        record("OnPremise") = String.Empty
                    End If

                    record("FirstCompletedDate") = FormatDateTime(record("DateCompleted"), DateFormat.ShortDate)
                    record("InvoiceNo") = String.Empty

                    'SEEMS UNNECESARY
                    If PreviouslyInvoiced Then
                        ' Previously charged tickets still reach this point and are counted below,
                        ' but they bill zero units.
                        record("BilledUnits") = 0
                    Else
                        record("BilledUnits") = actualbilledunits
                    End If

                    ' Only emergencies get the two-hour arrival check, using the full transmit
                    ' time. Other tickets get an empty string, not DBNull, which the IsDBNull
                    ' tests below depend on.
                    If record("TicketType") = ("Emergency") Then
                        record("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(record, transmitDateTime)

                    Else
                        record("EmergArrivedWithinTwoHrs") = String.Empty
                    End If

                    record("StreetNum") = String.Empty


                    ' The company follows fixed UtilityIDs in this order of precedence: 20 gives
                    ' aliant, and 4, 79 or 98 give bell. A ticket with none of these flagged gets
                    ' a message box and no company.
                    If utilityFlags(20) = 1 Then
                        record("CompanyLocateFor") = ("aliant")
                    ElseIf utilityFlags(4) = 1 Then
                        record("CompanyLocateFor") = ("bell")
                    ElseIf utilityFlags(79) = 1 Then
                        record("CompanyLocateFor") = ("bell")
                    ElseIf utilityFlags(98) = 1 Then
                        record("CompanyLocateFor") = ("bell")
                    Else
                        MsgBox("Error No such company")
                    End If


                    ' In lates-only mode a row is added when the ticket was located late or when
                    ' an emergency missed the two-hour arrival, regardless of billed units or
                    ' previous invoicing.
                    If LatesOnly Then
                        '//ONLY SEND ALL LATES, IF LOCATED BEFORE WORK BEGIN IS N OR IF EMERG IS OVER TWO HOURS FROM TRANSMIT
                        If record("LocatedBeforeWorkBeginDate") = "N" Then
                            BellTicketsDs.Tables(0).Rows.Add(record)
                        End If
                        If Not IsDBNull(record("EmergArrivedWithinTwoHrs")) Then
                            If record("EmergArrivedWithinTwoHrs") = "N" Then
                                BellTicketsDs.Tables(0).Rows.Add(record)
                            End If
                        End If

                    Else
                        ' In normal mode only tickets that have billed units and were not
                        ' previously invoiced reach the table.
                        If actualbilledunits > 0 And Not PreviouslyInvoiced Then
                            BellTicketsDs.Tables(0).Rows.Add(record)

                        End If

                    End If

                    ' Range cases depend on the numeric order of the CallTypes values. Select Case
                    ' takes the first case that matches, so Emergency is tested before the
                    ' priority range.
                    Select Case CallType
                        Case CallTypes.Emergency
                            totalEmerg += 1
                            Dim afterHours As Boolean = IsAfterHours(transmitDateTime)

                            If afterHours Then
                                '//TICKET COMPLETED ON A SAT OR AFTER 5PM
                                totalEmergAfterHours += 1

                            Else
                                '//M-F
                                totalEmergRegular += 1

                            End If

                        Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                            ' At this point dtStartDate and dtEndDate hold the ticket's work-begin
                            ' and renegotiated date strings, so unequal strings count the ticket
                            ' as renegotiated.
                            If dtStartDate <> dtEndDate Then
                                totalPriorityRenegotiated += 1
                            End If
                            totalPriority += 1

                        Case CallTypes.Project
                            If dtStartDate <> dtEndDate Then
                                totalProjectRenegotiated += 1
                            End If
                            totalProject += 1

                        Case CallTypes.Standard
                            If dtStartDate <> dtEndDate Then
                                totalStandardRenegotiated += 1
                            End If
                            totalstandard += 1

                        Case CallTypes.SewerLateral
                            totalsewerlat += 1

                    End Select

                    ticketscounter += 1

                    ' And does not short-circuit here, so all three comparisons are evaluated.
                    ' Each late standard-range ticket appends its request number to narr on a new
                    ' line.
                    If record("LocatedBeforeWorkBeginDate") = "N" And CallType >= CallTypes.Standard And CallType < CallTypes.EveningShift Then
                        ticketexemptcounter += 1
                        narr += vbNewLine & LastRequestNum
                    End If
                    If record("LocatedBeforeWorkBeginDate") = "N" And CallType >= CallTypes.Highpriority And CallType <= CallTypes.EmergencyEvening Then
                        LatesCounter += 1
                    End If
                    ' An emergency that missed the two-hour arrival is counted by whether its
                    ' transmit time fell after hours. Non-emergencies hold an empty string and
                    ' match neither branch.
                    If Not IsDBNull(record("EmergArrivedWithinTwoHrs")) Then
                        If record("EmergArrivedWithinTwoHrs") = "N" And (IsAfterHours(transmitDateTime)) Then
                            EmergArrivedWithin2HrsOfTransmitCounter += 1
                        ElseIf record("EmergArrivedWithinTwoHrs") = "N" Then
                            PsatsIncompCounter += 1
                        End If
                    End If
                End If
                ' Per-ticket state is reset before the next ticket's rows are read.
                actualbilledunits = 0
                PreviouslyInvoiced = False

                'POST CURRENT COMPLETED TICKET RECORD
                '//ClEARS OUT EVERYTHING FOR TICKET
                Dim h As Integer
                ' Flags must be cleared for each ticket, because the sum counts every flag that is
                ' still set.
                For h = 0 To utilityFlags.Length - 1
                    utilityFlags(h) = 0
                Next

                ' The row is created detached and joins the table only when the finishing step
                ' adds it.
                record = BellTicketsDs.Tables(0).NewRow
                '//GET ROOT ELEMENTS FOR TRACKING
                record("LocatorID") = ct("CompletingLocatorID")


                ' The full completion time is kept here for InvoiceYear, InvoiceMonth and
                ' TimeCompleted. The column below keeps only the short date.
                completedDateTime = ct("DateCompleted")
                record("DateCompleted") = FormatDateTime(ct("DateCompleted"), DateFormat.ShortDate)
                record("LocArea") = "HN01"

                If Not IsDBNull(ct("TransmitDate")) Then
                    ' The TransmitDate column keeps only the day, while transmitDateTime keeps the
                    ' time for the product code, after-hours and two-hour checks. With no transmit
                    ' date, transmitDateTime becomes the default Date value.
                    record("TransmitDate") = CDate(ct("TransmitDate")).ToString("yyyy-MM-dd")
                    transmitDateTime = ct("TransmitDate")
                Else
                    transmitDateTime = Nothing
                End If

                If Not IsDBNull(ct("OriginalExcavationDate")) Then
                    record("WorkBeginDate") = CDate(ct("OriginalExcavationDate")).ToString("yyyy-MM-dd")
                End If
                If Not IsDBNull(ct("CallDate")) Then
                    record("CreateDate") = CDate(ct("CallDate")).ToString("yyyy-MM-dd")
                End If
                If Not IsDBNull(ct("ExcavationDate")) Then
                    record("RenegotiatedDate") = CDate(ct("ExcavationDate")).ToString("yyyy-MM-dd")
                End If

                record("TimeIn") = ct("TimeIn")
                record("Timeout") = ct("Timeout")

                If Not IsDBNull(ct("TimeIn")) Then
                    record("ArriveTime") = FormatDateTime(ct("TimeIn"), DateFormat.GeneralDate)
                Else
                    record("ArriveTime") = String.Empty
                End If

                ' These overwrite the SQL filter string, which is no longer needed once both
                ' queries ran. From here on they hold this ticket's work-begin and renegotiated
                ' dates, for the renegotiation counters.
                dtStartDate = record("WorkBeginDate").ToString
                dtEndDate = record("RenegotiatedDate").ToString

                ' CallType is read now but used when this ticket is finished on the next pass.
                CallType = ct("CallTypeID")
                ' A ticket without an ExcavationDate shows a message box naming its request
                ' number, and processing continues.
                If IsDBNull(record("RenegotiatedDate")) Then
                    MsgBox("Nulldate " & ct("RequestNumber"))
                End If

                record("Municipality") = ct("LocateSubRegionName")
                record("Address") = ct("LocateAddress")

                ' This sets TicketType and whether the ticket was located before the work began.
                ' Emergency, private and sewer lateral tickets always count as on time.
                Select Case CInt(ct("CallTypeID"))
                    Case CallTypes.Emergency
                        record("TicketType") = "Emergency"
                        record("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.Private
                        record("TicketType") = "Private"
                        record("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.SewerLateral
                        record("TicketType") = "SewerLateral"
                        record("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.Project
                        record("TicketType") = "Project"
                        ' Both columns hold dates at midnight, so the minute difference compares
                        ' whole days. Completing the day before the renegotiated date gives 1440,
                        ' which is Y, and completing on that day gives 0, which is N. A missing
                        ' renegotiated date counts as Y.
                        If IsDBNull(record("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, record("DateCompleted"), record("RenegotiatedDate")) > 0 Then
                            record("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            record("LocatedBeforeWorkBeginDate") = "N"
                        End If

                    Case CallTypes.Standard
                        record("TicketType") = "Standard"
                        If IsDBNull(record("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, record("DateCompleted"), record("RenegotiatedDate")) > 0 Then
                            record("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            record("LocatedBeforeWorkBeginDate") = "N"
                        End If

                    ' Priority tickets are also on time when completed on the renegotiated day
                    ' itself. That test matches day and month only, not year.
                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                        record("TicketType") = "Priority"
                        Dim dtCompleted As Date
                        Dim dtRenegotiated As Date
                        dtCompleted = record("DateCompleted")
                        ' With no renegotiated date this is the default Date, and the IsDBNull
                        ' test already makes the result Y.
                        dtRenegotiated = If(IsDBNull(record("RenegotiatedDate")), Nothing, record("RenegotiatedDate"))
                        ' Or and OrElse share precedence and group left to right, so this reads
                        ' (no date OrElse completed earlier) Or same day and month. Or still
                        ' evaluates the day-and-month part.
                        If IsDBNull(record("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, record("DateCompleted"), record("RenegotiatedDate")) > 0 Or (dtCompleted.Day = dtRenegotiated.Day And dtCompleted.Month = dtRenegotiated.Month) Then
                            record("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            record("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Planning
                        record("TicketType") = "Planning"
                        If IsDBNull(record("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, record("DateCompleted"), record("RenegotiatedDate")) > 0 Then
                            record("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            record("LocatedBeforeWorkBeginDate") = "N"
                        End If
                        ' Planning tickets are tallied when the ticket starts, even if the ticket
                        ' is later dropped for having no billed units.
                        iPlanningProductCount += 1


                    ' Any other call type shows the request number and leaves TicketType and
                    ' LocatedBeforeWorkBeginDate unset.
                    Case Else
                        MsgBox(ct("RequestNumber"))
                End Select

                If Not IsDBNull(record("LocatedBeforeWorkBeginDate")) AndAlso record("LocatedBeforeWorkBeginDate") = "N" Then
                End If

                ' Invoice year and month come from the completion time, not from the requested
                ' date range.
                record("InvoiceYear") = completedDateTime.Date.Year
                record("InvoiceMonth") = completedDateTime.Date.Month
                record("RequestNum") = ct("RequestNumber")
                record("Dash") = ct("PrimaryID")
                record("LocateCo") = "EVBENOR"

                '//HERE WE DO THE SUBQUERY TO GET ALL INFO PER TICKET
                '//SET VARIABLES THAT DEFINE THE CURRENT TICKET BEING ASSESSED
                iLastLocatorid = ct("CompletingLocatorID")

                ' The exact DateCompleted value, including its time, is part of the ticket key, so
                ' two completions of one request at different times form separate tickets.
                dtLastDateCompleted = ct("DateCompleted")
                LastRequestNum = ct("RequestNumber")

                ' This consumes every adjacent row with the same locator, completion time and
                ' request number. The row-count test comes first with AndAlso, so ct is not
                ' compared once every row is read, and ct stays on the last row.
                While iRowCount < reader.Rows.Count AndAlso (ct("CompletingLocatorID") = iLastLocatorid AndAlso ct("DateCompleted") = dtLastDateCompleted AndAlso ct("RequestNumber") = LastRequestNum)
                    ' Billing units and the invoiced flag come only from rows of the four Bell
                    ' utilities. Rows for other utilities only affect the utility flags below.
                    If modGV.Utilities.BellAliant = ct("UtilityID") Or modGV.Utilities.BellCanada = ct("UtilityID") Or modGV.Utilities.BellHourly = ct("UtilityID") Or modGV.Utilities.BellToronto = ct("UtilityID") Then
                        If Not IsDBNull(ct("FieldValue")) Then
                            ' Not-applicable and lookup-cleared rows add nothing, and marked or
                            ' cleared rows with value 1 only raise their flags. Any other category
                            ' adds its value to billed units, and M and FC values are also summed
                            ' into locatePay and account.
                            If ct("UtilityBillingCatID") = BillingCategories.NotApplicable Or ct("UtilityBillingCatID") = BillingCategories.LookupCleared Then
                                '//IGNORE CODE ADDITIONS THAT DONT APPLY FOR TICKET
                            ElseIf ct("UtilityBillingCatID") = BillingCategories.MARKED And ct("FieldValue") = 1 Then
                                markedforremovaldetected = True
                            ElseIf ct("UtilityBillingCatID") = BillingCategories.CLEARED And ct("FieldValue") = 1 Then
                                clearedDetected = True

                            Else
                                actualbilledunits += ct("FieldValue")

                                If ct("UtilityBillingCatID") = BillingCategories.M Then
                                    locatePay += ct("FieldValue")
                                End If

                                If ct("UtilityBillingCatID") = BillingCategories.FC Then
                                    account += ct("FieldValue")
                                End If

                            End If

                            ' This check is separate from the chain above. A previously-charged
                            ' value of 1 marks the whole ticket, so its row bills zero and stays
                            ' out of the table in normal mode.
                            If ct("UtilityBillingCatID") = BillingCategories.PreviouslyCharged And ct("FieldValue") = 1 Then
                                PreviouslyInvoiced = True
                                counter += 1
                            End If


                            ' totalLocator counts not-applicable Bell rows whose value is zero.
                            If ct("UtilityBillingCatID") = BillingCategories.NotApplicable And ct("FieldValue") = 0 Then
                                totalLocator += 1
                            End If

                        End If
                    End If

                    Dim UtilitiesToCount As Integer
                    ' UtilitiesToCount is 0 only for a category that raises the billing rate and
                    ' has a value.
                    If DoesCountToIncreaseBillingRate(ct("UtilityBillingCatID")) AndAlso Not IsDBNull(ct("FieldValue")) Then
                        UtilitiesToCount = 0
                    Else
                        UtilitiesToCount = 1
                    End If

                    ' The empty Then branch skips the row. Every Bell utility row sets its flag,
                    ' and another utility sets it only when its category raises the billing rate
                    ' and its value is not zero: such a row with value 2 sets a flag, and with
                    ' value 0 it does not. When FieldValue is null, UtilitiesToCount is 1, so
                    ' OrElse never compares the null.
                    If (UtilitiesToCount <> 0 OrElse (ct("FieldValue") = 0)) And ct("UtilityID") <> modGV.Utilities.BellAliant And ct("UtilityID") <> modGV.Utilities.BellCanada And ct("UtilityID") <> modGV.Utilities.BellHourly And ct("UtilityID") <> modGV.Utilities.BellToronto Then
                    Else
                        utilityFlags(ct("UtilityID")) = 1
                    End If

                    iRowCount += 1

                    ' ct moves on only if another row exists, so it never indexes past the end.
                    If Not iRowCount >= reader.Rows.Count Then ct = reader.Rows(iRowCount)
                End While
            End While

            '//WILL INSERT THE LAST TICKET AFETR COMPLETE

            If (Not record Is Nothing AndAlso (actualbilledunits > 0 Or PreviouslyInvoiced)) Then

                ' After the loop the last ticket is still open, because finishing happens only
                ' when a following ticket starts. This block repeats the same finishing steps for
                ' it.
                Dim numUtilities As Integer = 0
                For i As Integer = 0 To utilityFlags.Length - 1
                    numUtilities += utilityFlags(i)
                Next

                If numUtilities > 5 Then numUtilities = 5


                If numUtilities = 1 Then
                    Promodirectpices += 1
                ElseIf numUtilities = 2 Then
                    fourpromo += 1
                ElseIf numUtilities = 3 Then
                    threepromo += 1
                ElseIf numUtilities = 4 Then
                    twopromo += 1
                ElseIf numUtilities = 5 Then
                    onepromo += 1
                End If

                record("ProductCode") = GetBellProductCode(record("TicketType"), numUtilities, transmitDateTime)

                'Now finish the ticket after adjustments
                record("NumOfUtilities") = numUtilities

                If Not IsDBNull(record("DateCompleted")) Then
                    record("TimeCompleted") = (FormatDateTime(completedDateTime, DateFormat.ShortTime))
                Else
                    record("TimeCompleted") = String.Empty
                End If


                If Not IsDBNull(record("TimeIn")) And Not IsDBNull(record("Timeout")) Then
                    Dim s As Date = record("TimeIn")
                    Dim e As Date = record("TimeOut")

                    Dim diff As TimeSpan = e.Subtract(s)
                    record("OnPremise") = diff.Hours + (diff.Minutes / 60)
                Else
                    record("OnPremise") = String.Empty
                End If

                record("FirstCompletedDate") = FormatDateTime(record("DateCompleted"), DateFormat.ShortDate)


                If PreviouslyInvoiced Then
                    record("BilledUnits") = 0
                Else
                    record("BilledUnits") = actualbilledunits
                End If

                If record("TicketType") = ("Emergency") Then
                    record("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(record, transmitDateTime)
                Else
                    record("EmergArrivedWithinTwoHrs") = String.Empty
                End If

                record("StreetNum") = String.Empty


                If utilityFlags(20) = 1 Then
                    record("CompanyLocateFor") = ("aliant")
                ElseIf utilityFlags(4) = 1 Then
                    record("CompanyLocateFor") = ("bell")
                ElseIf utilityFlags(79) = 1 Then
                    record("CompanyLocateFor") = ("bell")
                ElseIf utilityFlags(98) = 1 Then
                    record("CompanyLocateFor") = ("bell")
                Else
                    MsgBox("Error No such company")
                End If

                '//IF WE ARE GENERATING A REPORT OF ONLY THE LATES, 
                If LatesOnly Then
                    '//ONLY SEND ALL LATES, IF LOCATED BEFORE WORK BEGIN IS N OR IF EMERG IS OVER TWO HOURS FROM TRANSMIT
                    If record("LocatedBeforeWorkBeginDate") = "N" Then
                        BellTicketsDs.Tables(0).Rows.Add(record)
                    End If
                    If Not IsDBNull(record("EmergArrivedWithinTwoHrs")) Then
                        If record("EmergArrivedWithinTwoHrs") = "N" Then
                            BellTicketsDs.Tables(0).Rows.Add(record)
                        End If
                    End If

                Else
                    If actualbilledunits > 0 And Not PreviouslyInvoiced Then
                        BellTicketsDs.Tables(0).Rows.Add(record)

                    End If

                End If

                Select Case CallType
                    Case CallTypes.Emergency
                        totalEmerg += 1
                        Dim afterHours As Boolean = IsAfterHours(transmitDateTime)

                        If afterHours Then
                            '//TICKET COMPLETED ON A SAT OR AFTER 5PM
                            totalEmergAfterHours += 1

                        Else
                            '//M-F
                            totalEmergRegular += 1

                        End If

                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                        If dtStartDate <> dtEndDate Then
                            totalPriorityRenegotiated += 1
                        End If
                        totalPriority += 1

                    Case CallTypes.Project
                        If dtStartDate <> dtEndDate Then
                            totalProjectRenegotiated += 1
                        End If
                        totalProject += 1

                    Case CallTypes.Standard
                        If dtStartDate <> dtEndDate Then
                            totalStandardRenegotiated += 1
                        End If
                        totalstandard += 1

                    Case CallTypes.SewerLateral
                        totalsewerlat += 1

                End Select

                ticketscounter += 1

                ' Unlike the copy inside the loop, this one first tests the column for DBNull,
                ' which a ticket whose call type fell to Case Else leaves in place.
                If Not IsDBNull(record("LocatedBeforeWorkBeginDate")) Then
                    If record("LocatedBeforeWorkBeginDate") = "N" And CallType >= CallTypes.Standard And CallType < CallTypes.EveningShift Then
                        ticketexemptcounter += 1
                        narr += vbNewLine & LastRequestNum
                    End If
                    If record("LocatedBeforeWorkBeginDate") = "N" And CallType >= CallTypes.Highpriority And CallType <= CallTypes.EmergencyEvening Then
                        LatesCounter += 1
                    End If
                End If

                If Not IsDBNull(record("EmergArrivedWithinTwoHrs")) Then
                    If Not IsDBNull(record("EmergArrivedWithinTwoHrs")) Then
                        If record("EmergArrivedWithinTwoHrs") = "N" And (IsAfterHours(transmitDateTime)) Then
                            EmergArrivedWithin2HrsOfTransmitCounter += 1
                        ElseIf record("EmergArrivedWithinTwoHrs") = "N" Then
                            PsatsIncompCounter += 1
                        End If
                    End If
                End If

            End If

            ' The returned XSD table holds only the rows added in the finishing steps.
            Return BellTicketsDs.Tables(0)
        Catch ex As Exception
            ' Any exception ends here with Nothing, and the error is reported only when the debug
            ' mode is reportError.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CreateNewBellLAc: System was unable to complete the operation", "ERROR IN CreateNewBellLAc")
            Return Nothing
        End Try

    End Function

#End Region

End Class
