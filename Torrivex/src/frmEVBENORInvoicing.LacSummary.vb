' Builds the LAC summary report table for one utility's invoicing run from a set of completed
' ticket records, and tallies the counts the report summary shows. The selected IDs become an SQL
' IN list, and the query returns one row per billing entry. Consecutive rows that share a locator,
' completion time and request number are folded into one visit row on a table loaded from the
' LacReport.xsd schema. Each visit row is built when its first query row is reached but is only
' finished and added when the next visit starts, with one last pass after the loop. The resulting
' counters are shown in a message box or written to a late-report text file.
Imports System.IO
Imports System.Text
Imports Torrivex.modGV
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frmEVBENORInvoicing
    Inherits Form

#Region "Create LAC Summary"


    ''' <summary>
    ''' Returns the schema table filled with one row per charged visit, or only the late ones when
    ''' LatesOnly is set. utilityID decides which billing rows are charged and which product-code
    ''' rule applies. PopMessageBox chooses between showing the counters on screen and, for
    ''' late-only runs, writing them to a file. Any exception is reported in a message box, and the
    ''' function then returns Nothing because its return value was never assigned.
    ''' </summary>
    Private Function CreateLacSummary(ByVal dataTickets As DataTable,
                                      ByVal locatorid As Integer,
                                      ByVal utilityID As modGV.Utilities,
                                      Optional ByVal LatesOnly As Boolean = False,
                                      Optional ByVal PopMessageBox As Boolean = True) As DataTable

        Try
            ' Turns the Dash column of every input row into a parenthesised, comma-separated list,
            ' for example Dash values 101 and 205 give "(101,205)". CLng makes a non-numeric or
            ' null Dash throw, and that lands in the Catch below.
            Dim dashes As New StringBuilder
            dashes.Append("(")
            For Each dr As DataRow In dataTickets.Rows
                dashes.Append(CLng(dr("Dash")) & ",")
            Next
            ' Drops the trailing comma left by the loop. dataTickets needs at least one row, or
            ' there is no comma and the opening parenthesis itself is removed.
            dashes.Remove(dashes.Length - 1, 1)
            dashes.Append(")")
            Dim dataLac As New DataSet
            ' Reading the XSD into the DataSet gives it the report's table layout. Tables(0) is
            ' the table that visit rows are created from and added to.
            dataLac.ReadXml(Application.StartupPath & "\Reports\XSD\LacReport.xsd")
            ' Starts from an empty table so that only rows built by this call are returned.
            dataLac.Tables(0).Clear()
            Dim sqlTix As String = String.Empty
            Dim regularLates As Integer = 0
            Dim EmergLates As Integer = 0
            Dim AfterHoursLates As Integer = 0
            Dim PriorityLates As Integer = 0
            Dim numPC As Integer = 0
            Dim lateMessage As String = String.Empty
            Dim total As Integer = 0
            Dim dataTix As DataTable
            Dim currentTicket As DataRow
            Dim callTypeID As Integer
            Dim workBeginDateString As String
            Dim renegotiatedDateString As String

            ' The joins produce one row per tbCompletions_Billing entry, so a single completion
            ' with several utilities or billing categories comes back as several rows. The loop
            ' below folds those rows back into one visit. Because the WHERE clause filters on
            ' PrimaryID, the Dash values are treated as PrimaryIDs.
            sqlTix = " SELECT tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, " & _
                     "tbCompletions_Assignments.LocateSubDivision, " & _
                     " tbCompletions_Assignments.ExcavationDate,tbCompletions_Assignments.LocateSubRegionName, " & _
                     "tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.DateCompleted, " & _
                     "tbCompletions_Assignments.CallTypeID,  tbCompletions_Assignments.LocateStatusID, " & _
                     "tbCompletions_Assignments.SubRegionID,  " & _
                     "tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.TimeIn, " & _
                     "tbCompletions_Primary.Timeout, tbCompletions_Primary.CompletingLocatorID, " & _
                     " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                     " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                     " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
                     " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, " & _
                     "tbCompletions_Billing.FieldValue, " & _
                     " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName FROM " & _
                     " (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " & _
                     " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                     " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                     " tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON " & _
                     " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " & _
                     " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " & _
                         " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " & _
                     " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " & _
                     " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " & _
                     " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
                     " WHERE tbCompletions_Primary.PrimaryID in  " & dashes.ToString()

            modStartup_ConnectToServerDatabase()
            ' The grouping loop only treats rows as one visit when they are adjacent. This call
            ' asks for the rows ordered by DateCompleted and then RequestNumber.
            dataTix = cnn.SelectTableOrdered(sqlTix, "DateCompleted,RequestNumber")
            ' previousTicket holds the visit row under construction. It stays Nothing until the
            ' first visit starts, which is how the loop knows there is nothing to finish on its
            ' first pass.
            Dim previousTicket As DataRow = Nothing
            ' These three values are the grouping key of the visit being built. They are set from
            ' its first query row and compared against every following row.
            Dim requestNumber As String = "-1"
            Dim completingLocatorID As Integer = -1
            Dim dateCompleted As Date
            Dim currentIndex As Integer = 0
            ' VB bounds are inclusive, so there is one slot for each UtilityID from 0 through
            ' _EVBENORTotalUtilities.
            Dim utilityFlags(_EVBENORTotalUtilities) As Integer
            ' Clears the per-visit utility presence flags. The same reset is repeated at the start
            ' of every visit.
            For j As Integer = 0 To utilityFlags.Length - 1
                utilityFlags(j) = 0
            Next

            ' Report-wide counters that are accumulated across all visits and printed in the
            ' summary text at the end.
            Dim numPlanning As Integer = 0
            Dim numNotApplicable As Integer = 0
            Dim numStandard As Integer = 0
            Dim numProjects As Integer = 0
            Dim numPriority As Integer = 0
            Dim numEmerged As Integer = 0
            Dim numAfterEmerg As Integer = 0
            Dim numStandardEmerg As Integer = 0
            Dim numsewer As Integer = 0
            Dim numRevisedStandard As Integer = 0
            Dim numRevisedProjects As Integer = 0
            Dim numRevisedPriority As Integer = 0
            Dim numRevisedEmerg As Integer = 0
            Dim num1util As Integer = 0
            Dim num2util As Integer = 0
            Dim num3util As Integer = 0
            Dim num4util As Integer = 0
            Dim num5util As Integer = 0
            Dim num6util As Integer = 0
            ' numCharged is the sum of charged FieldValue amounts for the current visit. It is
            ' reset per visit and becomes BilledUnits unless the visit was previously charged.
            Dim numCharged As Double = 0
            ' These per-visit flags are set while the visit's rows are scanned and read when the
            ' visit is finished. They are reset before each new visit.
            Dim isCharged As Boolean = False
            Dim isEmergMarkedOnly As Boolean = False
            Dim isClearedOnly As Boolean = False
            Dim NumMarked As Integer = 0
            Dim numCleared As Integer = 0
            Dim numMain As Integer = 0
            Dim numClear As Integer = 0
            Dim UnmarkedClear As Integer = 0
            Dim productCode As String = String.Empty
            Dim rowIndex As Integer = 0

            Dim timeOut As Date
            Dim timeIn As Date
            Dim timeResult As TimeSpan
            Dim numUtilities As Integer
            ' Primes currentTicket with the first query row. With no rows, the outer loop never
            ' runs and only zero counters are reported.
            If dataTix.Rows.Count > 0 Then
                currentTicket = dataTix.Rows(0)
            End If

            ' Each pass finishes the previous visit, starts a new visit row from currentTicket,
            ' and then consumes every following row with the same key. For example, rows
            ' R1/utility 2, R1/utility 3 and R2/utility 2 give two passes, and the second visit
            ' (R2) is finished by the block after the loop.
            Do Until rowIndex >= dataTix.Rows.Count

                ' The previous visit is finished here, before the fields below are overwritten:
                ' callTypeID, requestNumber, workBeginDateString and renegotiatedDateString still
                ' describe that visit at this point, so this block must stay ahead of the code
                ' that starts the next row.
                If previousTicket IsNot Nothing Then
                    ' A visit with no charged units that was not marked as previously charged is
                    ' never added and never counted. It is simply discarded.
                    If (numCharged <> 0) Or isCharged Then

                        numUtilities = 0
                        For k As Integer = 0 To utilityFlags.Length - 1
                            numUtilities = numUtilities + utilityFlags(k)
                        Next
                        ' Visits with more than six utilities are counted in the six-utility
                        ' bucket. For example, 8 flags set gives 6.
                        If (numUtilities > 6) Then
                            numUtilities = 6
                        End If
                        If numUtilities = 1 Then
                            num1util += 1
                        ElseIf numUtilities = 2 Then
                            num2util += 1
                        ElseIf numUtilities = 3 Then
                            num3util += 1
                        ElseIf numUtilities = 4 Then
                            num4util += 1
                        ElseIf numUtilities = 5 Then
                            num5util += 1
                        ElseIf numUtilities > 5 Then
                            num6util += 1
                        End If
                        ' The product code depends on the invoiced utility. The two named
                        ' utilities derive it from ticket type, utility count and transmit time.
                        ' The other two named utilities use the last category label seen while
                        ' scanning, and all others get "N/A".
                        If utilityID = Utilities.AlreTia Or utilityID = Utilities.SyreRex Then
                            previousTicket("ProductCode") = GetBellProductCode(previousTicket("TicketType"), numUtilities, previousTicket("TransmitDate"))
                        ElseIf utilityID = Utilities.MeltaLio Or utilityID = Utilities.MeltaLioHaldimand Then
                            previousTicket("ProductCode") = productCode
                        Else
                            previousTicket("ProductCode") = "N/A"
                        End If
                        previousTicket("NumOfUtilities") = numUtilities

                        If Not IsDBNull(previousTicket("DateCompleted")) Then
                            ' The DateCompleted column holds only a short date, so the time of day
                            ' comes from dateCompleted, which still holds the full value for the
                            ' visit being finished.
                            previousTicket("TimeCompleted") = FormatDateTime(dateCompleted, DateFormat.ShortTime)
                        Else
                            previousTicket("TimeCompleted") = String.Empty
                        End If

                        If Not IsDBNull(previousTicket("TimeIn")) And Not IsDBNull(previousTicket("Timeout")) Then

                            timeIn = previousTicket("TimeIn")
                            timeOut = previousTicket("TimeOut")
                            ' OnPremise is hours plus minutes as a fraction, and seconds are
                            ' dropped. For example, TimeIn 08:10 and TimeOut 09:55 give 1 + 45/60
                            ' = 1.75.
                            timeResult = timeOut.Subtract(timeIn)
                            previousTicket("OnPremise") = timeResult.Hours + (timeResult.Minutes / 60)
                        Else
                            previousTicket("OnPremise") = String.Empty
                        End If

                        previousTicket("FirstCompletedDate") = FormatDateTime(CDate(previousTicket("DateCompleted")), DateFormat.ShortDate)
                        ' A previously charged visit is still listed, but with zero billed units.
                        ' Otherwise the summed FieldValue is billed.
                        If isCharged Then
                            previousTicket("BilledUnits") = 0
                        Else
                            previousTicket("BilledUnits") = numCharged
                        End If

                        If previousTicket("TicketType") = "Emergency" Then

                            previousTicket("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(previousTicket)

                        End If
                        previousTicket("Marked") = 0
                        previousTicket("Cleared") = 0
                        ' Marked and Cleared default to 0 and become 1 only when a MARKED or
                        ' CLEARED billing row with value 1 was seen. The report-wide counts rise
                        ' along with them.
                        If isEmergMarkedOnly = True Then
                            previousTicket("Marked") = 1
                            NumMarked += 1
                        End If
                        If isClearedOnly = True Then
                            previousTicket("Cleared") = 1
                            numCleared += 1
                        End If
                        ' In late-only mode, a row is kept when it was located after the work
                        ' begin date, or when it is an emergency that did not arrive within two
                        ' hours.
                        If LatesOnly Then
                            If previousTicket("LocatedBeforeWorkBeginDate") = "N" Then
                                dataLac.Tables(0).Rows.Add(previousTicket)
                            End If
                            If Not IsDBNull(previousTicket("EmergArrivedWithinTwoHrs")) Then
                                If previousTicket("EmergArrivedWithinTwoHrs") = "N" Then
                                    dataLac.Tables(0).Rows.Add(previousTicket)
                                End If
                            End If
                        Else
                            dataLac.Tables(0).Rows.Add(previousTicket)
                        End If
                        ' Counts the visit by call type. The range case relies on the numeric
                        ' order of the CallTypes values from Highpriority through
                        ' EmergencyEvening. A visit is counted as revised when its stored
                        ' work-begin and renegotiated date strings differ.
                        Select Case callTypeID
                            Case CallTypes.Emergency
                                numEmerged += 1
                                If IsAfterHours(previousTicket("TransmitDate")) = True Then
                                    numAfterEmerg += 1
                                Else
                                    numStandardEmerg += 1
                                End If
                            Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                                If workBeginDateString <> renegotiatedDateString Then
                                    numRevisedPriority += 1
                                End If
                                numPriority = numPriority + 1
                            Case CallTypes.Project
                                If workBeginDateString <> renegotiatedDateString Then
                                    numRevisedProjects += 1
                                End If
                                numProjects += 1
                            Case CallTypes.Standard
                                If workBeginDateString <> renegotiatedDateString Then
                                    numRevisedStandard += 1
                                End If
                                numStandard = numStandard + 1
                            Case CallTypes.SewerLateral
                                numsewer = numsewer + 1
                        End Select
                        total += 1

                        ' Regular lates cover call types numerically from Standard up to, but not
                        ' including, EveningShift. The request number is also appended to
                        ' lateMessage.
                        If previousTicket("LocatedBeforeWorkBeginDate") = "N" And (callTypeID >= CallTypes.Standard) And (callTypeID < CallTypes.EveningShift) Then
                            regularLates = regularLates + 1
                            lateMessage = lateMessage & vbNewLine & requestNumber
                        End If

                        If previousTicket("LocatedBeforeWorkBeginDate") = "N" And (callTypeID >= CallTypes.Highpriority) And (callTypeID <= CallTypes.EmergencyEvening) Then
                            PriorityLates += 1
                        End If

                        ' A late emergency is counted once, either as after-hours or as a regular
                        ' emergency late, depending on IsAfterHours applied to its transmit time.
                        If Not IsDBNull(previousTicket("EmergArrivedWithinTwoHrs")) Then
                            If previousTicket("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(previousTicket("TransmitDate")) Then
                                AfterHoursLates += 1
                            ElseIf previousTicket("EmergArrivedWithinTwoHrs") = "N" Then
                                EmergLates += 1
                            End If
                        End If

                    End If

                End If

                ' Resets every per-visit accumulator before the next visit's rows are scanned.
                ' Without this, charges and flags would carry over between visits.
                numCharged = 0
                productCode = String.Empty

                isCharged = False
                For j As Integer = 0 To utilityFlags.Length - 1
                    utilityFlags(j) = 0
                Next
                isEmergMarkedOnly = False
                isClearedOnly = False


                ' The new row has the report schema but is detached. It is filled here and only
                ' added to the table when the visit is finished, after all its rows have been
                ' scanned.
                previousTicket = dataLac.Tables(0).NewRow()
                previousTicket("LocatorID") = currentTicket("CompletingLocatorID")
                ' Keeps the full completion date-time for later time formatting and for the
                ' InvoiceYear and InvoiceMonth fields, while the row itself stores only the short
                ' date.
                dateCompleted = currentTicket("DateCompleted")
                previousTicket("DateCompleted") = FormatDateTime(currentTicket("DateCompleted"), DateFormat.ShortDate)
                previousTicket("LocArea") = GetLocArea(currentTicket("AssignmentID"), utilityID)
                ' A null TransmitDate is reported on screen but does not stop processing. The
                ' row's TransmitDate is then left null.
                If IsDBNull(currentTicket("TransmitDate")) Then

                    MsgBox("Ticket with null TransmitDate:" & currentTicket("RequestNumber"))
                End If
                If Not IsDBNull(currentTicket("TransmitDate")) Then
                    previousTicket("TransmitDate") = FormatDateTime(currentTicket("TransmitDate"), DateFormat.GeneralDate)

                End If
                If Not IsDBNull(currentTicket("OriginalExcavationDate")) Then
                    previousTicket("WorkBeginDate") = FormatDateTime(currentTicket("OriginalExcavationDate"), DateFormat.ShortDate)
                End If
                If Not IsDBNull(currentTicket("CallDate")) Then
                    previousTicket("CreateDate") = FormatDateTime(currentTicket("CallDate"), DateFormat.ShortDate)
                End If
                If Not IsDBNull(currentTicket("ExcavationDate")) Then
                    previousTicket("RenegotiatedDate") = FormatDateTime(currentTicket("ExcavationDate"), DateFormat.ShortDate)
                End If
                previousTicket("TimeIn") = currentTicket("TimeIn")
                previousTicket("Timeout") = currentTicket("Timeout")
                If Not IsDBNull(currentTicket("TimeIn")) Then
                    previousTicket("ArriveTime") = FormatDateTime(currentTicket("TimeIn"), DateFormat.GeneralDate)
                Else
                    previousTicket("ArriveTime") = DBNull.Value
                End If
                ' These strings are captured now for the revised-date counts made when this visit
                ' is finished. They keep their values while the next row is being started.
                workBeginDateString = previousTicket("WorkBeginDate").ToString
                renegotiatedDateString = previousTicket("RenegotiatedDate").ToString
                callTypeID = currentTicket("CallTypeID")
                If IsDBNull(previousTicket("RenegotiatedDate")) Then
                    MsgBox("Nulldate " & currentTicket("RequestNumber"))
                End If
                previousTicket("Municipality") = currentTicket("LocateSubRegionName")
                previousTicket("Address") = currentTicket("LocateAddress")
                If Not IsDBNull(currentTicket("ExcavatorName")) Then
                    previousTicket("Excavator") = currentTicket("ExcavatorName")
                End If
                ' Sets the ticket type and the on-time flag. Emergency, Private and SewerLateral
                ' are always "Y". For the other types, the stored short dates are compared in
                ' minutes, so completion must fall on an earlier calendar day than the
                ' renegotiated date. For example, completed 3/4 with renegotiated 3/5 gives 1440
                ' minutes and "Y", while both on 3/5 gives 0 and "N".
                Select Case CInt(currentTicket("CallTypeID"))
                    Case CallTypes.Emergency
                        previousTicket("TicketType") = "Emergency"
                        previousTicket("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.Private
                        previousTicket("TicketType") = "Private"
                        previousTicket("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.SewerLateral
                        previousTicket("TicketType") = "SewerLateral"
                        previousTicket("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.Project
                        previousTicket("TicketType") = "Project"
                        If IsDBNull(previousTicket("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(previousTicket("DateCompleted")), CDate(previousTicket("RenegotiatedDate"))) > 0 Then
                            previousTicket("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            previousTicket("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Standard
                        previousTicket("TicketType") = "Standard"
                        If IsDBNull(previousTicket("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(previousTicket("DateCompleted")), CDate(previousTicket("RenegotiatedDate"))) > 0 Then
                            previousTicket("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            previousTicket("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    ' Priority tickets are also "Y" when completed on the same day and month as
                    ' the renegotiated date.
                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                        previousTicket("TicketType") = "Priority"
                        Dim completedDate As Date = CDate(previousTicket("DateCompleted"))
                        ' When RenegotiatedDate is null, this uses the default Date, so the
                        ' day/month comparison below still has a value to compare.
                        Dim renegotiatedDate As Date = If(IsDBNull(previousTicket("RenegotiatedDate")), Nothing, CDate(previousTicket("RenegotiatedDate")))
                        ' Or and OrElse share one precedence level, so this reads as (null OrElse
                        ' before-date) Or same-day. The same-day test runs even when the date is
                        ' null.
                        If IsDBNull(previousTicket("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(previousTicket("DateCompleted")), CDate(previousTicket("RenegotiatedDate"))) > 0 Or (completedDate.Day = renegotiatedDate.Day And completedDate.Month = renegotiatedDate.Month) Then
                            previousTicket("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            previousTicket("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Planning
                        previousTicket("TicketType") = "Planning"
                        If IsDBNull(previousTicket("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(previousTicket("DateCompleted")), CDate(previousTicket("RenegotiatedDate"))) > 0 Then
                            previousTicket("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            previousTicket("LocatedBeforeWorkBeginDate") = "N"
                        End If
                        numPlanning += 1
                    ' An unrecognised call type is reported by request number. TicketType and
                    ' LocatedBeforeWorkBeginDate are left unset on the row.
                    Case Else
                        MsgBox(currentTicket("RequestNumber"))
                End Select
                If Not IsDBNull(previousTicket("LocatedBeforeWorkBeginDate")) AndAlso previousTicket("LocatedBeforeWorkBeginDate") = "N" Then
                End If

                ' The invoice period is taken from the completion date, not from the transmit or
                ' call date.
                previousTicket("InvoiceYear") = dateCompleted.Year
                previousTicket("InvoiceMonth") = dateCompleted.Month
                previousTicket("RequestNum") = currentTicket("RequestNumber")
                previousTicket("ExcavatorName") = currentTicket("ExcavatorName")
                previousTicket("Dash") = currentTicket("PrimaryID")
                previousTicket("LocateCo") = "EVBENOR"
                ' Records the grouping key from this visit's first row. The inner loop compares
                ' every following row against it.
                completingLocatorID = currentTicket("CompletingLocatorID")
                dateCompleted = currentTicket("DateCompleted")
                requestNumber = currentTicket("RequestNumber")


                ' The first pass always matches, since the key was just taken from currentTicket.
                ' The loop ends at the end of the data or at the first row whose locator,
                ' completion date-time or request number differs.
                Do While (rowIndex < dataTix.Rows.Count) AndAlso currentTicket("CompletingLocatorID") = completingLocatorID AndAlso _
                currentTicket("DateCompleted") = dateCompleted AndAlso currentTicket("RequestNumber") = requestNumber
                    ' Only rows for the invoiced utility that have a positive FieldValue are
                    ' categorised for billing. Rows for other utilities only affect the utility
                    ' flags below.
                    If utilityID = currentTicket("UtilityID") AndAlso Not IsDBNull(currentTicket("FieldValue")) AndAlso currentTicket("FieldValue") > 0 Then
                        ' NotApplicable and LookupCleared rows add no charge and set no flag.
                        If currentTicket("UtilityBillingCatID") = BillingCategories.NotApplicable Or currentTicket("UtilityBillingCatID") = BillingCategories.LookupCleared Then

                        ElseIf (currentTicket("UtilityBillingCatID") = BillingCategories.MARKED And currentTicket("FieldValue") = 1) Then
                            isEmergMarkedOnly = True
                        ElseIf currentTicket("UtilityBillingCatID") = BillingCategories.CLEARED And currentTicket("FieldValue") = 1 Then
                            isClearedOnly = True
                        ElseIf currentTicket("UtilityBIllingCatID") = BillingCategories.UnmarkedClear Then
                            UnmarkedClear += currentTicket("FieldValue")
                            numCharged += currentTicket("FieldValue")
                            numClear += currentTicket("FieldValue")
                            productCode = "Unmarked Clear"

                        Else 'bill normally if not one of the above codes.


                            ' Any other category is charged in full. Main-type categories add to
                            ' numMain and clear-type categories to numClear. When several appear
                            ' in one visit, the product code label is the one from the last
                            ' matching row.
                            numCharged += currentTicket("FieldValue")
                            If (currentTicket("UtilityBillingCatID") = BillingCategories.M Or currentTicket("UtilityBillingCatID") = BillingCategories.P _
                            Or currentTicket("UtilityBillingCatID") = BillingCategories.P Or currentTicket("UtilityBillingCatID") = BillingCategories.CB _
                            Or currentTicket("UtilityBillingCatID") = BillingCategories.S Or currentTicket("UtilityBillingCatID") = BillingCategories.MitatorStreet) Then
                                numMain += currentTicket("FieldValue")
                                productCode = "Marked"
                            End If
                            If (currentTicket("UtilityBillingCatID") = BillingCategories.FC Or currentTicket("UtilityBillingCatID") = BillingCategories.FieldClear _
                            Or currentTicket("UtilityBillingCatID") = BillingCategories.OC) Then
                                numClear += currentTicket("FieldValue")
                                productCode = "Field Clear"
                            End If
                        End If

                        ' Sets isCharged when a PreviouslyCharged row with value 1 is seen. Later
                        ' this sets BilledUnits to zero, but the visit is still listed.
                        If currentTicket("UtilityBillingCatID") = BillingCategories.PreviouslyCharged And currentTicket("FieldValue") = 1 Then
                            'previous charge for locate ticket
                            isCharged = True
                            numPC += 1
                        End If

                        If currentTicket("UtilityBillingCatID") = BillingCategories.NotApplicable And currentTicket("FieldValue") = 0 Then
                            numNotApplicable += 1
                            If Not numCharged = 0 Then

                            End If

                        End If

                    End If
                    ' zeroUtil is 0 only when the row's category counts toward the billing rate
                    ' and its FieldValue is not null.
                    Dim zeroUtil As Integer
                    If DoesCountToIncreaseBillingRate(currentTicket("UtilityBillingCatID")) = True AndAlso Not (IsDBNull(currentTicket("FieldValue"))) Then
                        zeroUtil = 0
                    Else
                        zeroUtil = 1
                    End If

                    ' The flag is skipped only for another utility's row that either does not
                    ' count toward the rate or has a zero value. The invoiced utility's own rows
                    ' always set its flag. OrElse keeps a null FieldValue from being compared,
                    ' because zeroUtil is 1 in that case.
                    If (zeroUtil <> 0 OrElse currentTicket("FieldValue") = 0) _
                    And currentTicket("UtilityID") <> utilityID Then


                    Else

                        ' Slots are set to 1, never incremented, so the sum counts distinct
                        ' utilities rather than rows. For example, rows for utilities 2, 2 and 5
                        ' give utilityFlags(2)=1 and utilityFlags(5)=1, so the visit counts as 2
                        ' utilities. UtilityID must lie between 0 and _EVBENORTotalUtilities or
                        ' this index fails.
                        utilityFlags(currentTicket("UtilityID")) = 1

                    End If

                    ' Moves to the next query row. At the end of the data, currentTicket keeps the
                    ' last row, and the rowIndex test in the loop condition stops both loops.
                    rowIndex = rowIndex + 1
                    If rowIndex < dataTix.Rows.Count Then
                        currentTicket = dataTix.Rows(rowIndex)
                    End If
                Loop

            Loop

            ' Finishes the last visit, which the outer loop never reaches because a visit is only
            ' finished when the next one begins. It repeats the same steps as the in-loop block.
            If previousTicket IsNot Nothing Then
                If (numCharged <> 0) Or isCharged Then
                    numUtilities = 0
                    For k As Integer = 0 To utilityFlags.Length - 1
                        numUtilities = numUtilities + utilityFlags(k)
                    Next
                    If (numUtilities > 6) Then
                        numUtilities = 6
                    End If
                    If numUtilities = 1 Then
                        num1util += 1
                    ElseIf numUtilities = 2 Then
                        num2util += 1
                    ElseIf numUtilities = 3 Then
                        num3util += 1
                    ElseIf numUtilities = 4 Then
                        num4util += 1
                    ElseIf numUtilities = 5 Then
                        num5util += 1
                    ElseIf numUtilities > 5 Then
                        num6util += 1
                    End If
                    If utilityID = Utilities.AlreTia Or utilityID = Utilities.SyreRex Then
                        previousTicket("ProductCode") = GetBellProductCode(previousTicket("TicketType"), numUtilities, previousTicket("TransmitDate"))
                    Else
                        previousTicket("ProductCode") = "N/A"
                    End If
                    previousTicket("NumOfUtilities") = numUtilities
                    If Not IsDBNull(previousTicket("DateCompleted")) Then
                        previousTicket("TimeCompleted") = FormatDateTime(dateCompleted, DateFormat.ShortTime)
                    Else
                        previousTicket("TimeCompleted") = String.Empty
                    End If

                    If Not IsDBNull(previousTicket("TimeIn")) And Not IsDBNull(previousTicket("Timeout")) Then


                        timeIn = previousTicket("TimeIn")
                        timeOut = previousTicket("TimeOut")
                        timeResult = timeOut.Subtract(timeIn)

                        previousTicket("OnPremise") = timeResult.Hours + (timeResult.Minutes / 60)
                    Else
                        previousTicket("OnPremise") = String.Empty

                    End If

                    previousTicket("FirstCompletedDate") = FormatDateTime(CDate(previousTicket("DateCompleted")), DateFormat.ShortDate)
                    If isCharged Then
                        previousTicket("BilledUnits") = 0
                    Else
                        previousTicket("BilledUnits") = numCharged
                    End If
                    If previousTicket("TicketType") = "Emergency" Then
                        previousTicket("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(previousTicket)
                    Else
                        ' Here a non-emergency visit gets a single space in
                        ' EmergArrivedWithinTwoHrs. That value is not null and not "N", so it
                        ' passes the emergency-late checks without being counted.
                        previousTicket("EmergArrivedWithinTwoHrs") = " "
                    End If
                    previousTicket("Marked") = 0
                    previousTicket("Cleared") = 0
                    If isEmergMarkedOnly = True Then
                        previousTicket("Marked") = 1
                        NumMarked += 1
                    End If
                    If isClearedOnly = True Then
                        previousTicket("Cleared") = 1
                        numCleared += 1
                    End If
                    If LatesOnly Then
                        If previousTicket("LocatedBeforeWorkBeginDate") = "N" Then
                            dataLac.Tables(0).Rows.Add(previousTicket)
                        End If
                        If Not IsDBNull(previousTicket("EmergArrivedWithinTwoHrs")) Then
                            If previousTicket("EmergArrivedWithinTwoHrs") = "N" Then
                                dataLac.Tables(0).Rows.Add(previousTicket)
                            End If
                        End If

                    Else
                        dataLac.Tables(0).Rows.Add(previousTicket)
                    End If


                    Select Case callTypeID
                        Case CallTypes.Emergency
                            numEmerged += 1
                            If IsAfterHours(previousTicket("TransmitDate")) = True Then
                                numAfterEmerg += 1
                            Else
                                numStandardEmerg += 1
                            End If
                        Case CallTypes.Highpriority To CallTypes.EmergencyEvening

                            If workBeginDateString <> renegotiatedDateString Then
                                numRevisedPriority += 1
                            End If
                            numPriority = numPriority + 1
                        Case CallTypes.Project

                            If workBeginDateString <> renegotiatedDateString Then
                                numRevisedProjects += 1
                            End If
                            numProjects += 1
                        Case CallTypes.Standard

                            If workBeginDateString <> renegotiatedDateString Then
                                numRevisedStandard += 1
                            End If
                            numStandard = numStandard + 1

                        Case CallTypes.SewerLateral

                            numsewer = numsewer + 1



                    End Select

                    total += 1

                    If previousTicket("LocatedBeforeWorkBeginDate") = "N" And (callTypeID >= CallTypes.Standard) And (callTypeID < CallTypes.EveningShift) Then
                        regularLates = regularLates + 1
                        lateMessage = lateMessage & vbNewLine & requestNumber
                    End If
                    If previousTicket("LocatedBeforeWorkBeginDate") = "N" And (callTypeID >= CallTypes.Highpriority) And (callTypeID <= CallTypes.EmergencyEvening) Then
                        PriorityLates += 1
                    End If

                    If Not IsDBNull(previousTicket("EmergArrivedWithinTwoHrs")) Then
                        If previousTicket("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(previousTicket("TransmitDate")) Then
                            AfterHoursLates += 1
                        ElseIf previousTicket("EmergArrivedWithinTwoHrs") = "N" Then
                            EmergLates += 1
                        End If

                    End If
                End If
            End If

            ' The summary text goes into the first element. The whole array is written when the
            ' text is saved to a file.
            Dim output(0 To 1) As String

            ' Builds the summary text from every report-wide counter: lates by kind, counts by
            ' call type with revised counts, the utility-count histogram, main and clear units,
            ' marked and cleared visits, and the total number of listed visits.
            output(0) = "lates: " & regularLates & vbNewLine & "EmergLates:" & EmergLates _
            & vbNewLine & "AterHoursLates:" & AfterHoursLates _
            & vbNewLine & "PriorityLates:" & PriorityLates _
            & vbNewLine & " numPC " & numPC & vbNewLine & " numStandard " & numStandard _
            & "Revised " & numRevisedStandard _
            & vbNewLine & " numProjects " & numProjects & "Revised " & numRevisedProjects _
            & vbNewLine & " numPriority " & numPriority & "Revised " & numRevisedPriority _
            & vbNewLine & " numEmerg " & numEmerged & "Revised " & numRevisedEmerg _
            & vbNewLine & " numAfterEmerg " & numAfterEmerg _
            & "Revised " & numRevisedEmerg _
            & vbNewLine & " numStandardEmerg " & numStandardEmerg & "Revised " & numRevisedEmerg _
            & vbNewLine & " numSewer " & numsewer & vbNewLine & " numNA " & numNotApplicable _
            & vbNewLine + vbNewLine _
            & " one utilities " & num1util & vbNewLine & " two utilities " & num2util _
            & vbNewLine & " three utilities " & num3util & vbNewLine & " four utilities " & num4util _
            & vbNewLine & " five utilities " & num5util & vbNewLine & " six utilities " & num6util _
            & vbNewLine + vbNewLine _
            & " main " & numMain _
            & vbNewLine & " clear " & numClear _
            & vbNewLine & " numMarked " & NumMarked _
            & vbNewLine & " numCleared " & numCleared _
            & vbNewLine + vbNewLine _
            & " total " & total _
            & vbNewLine + vbNewLine

            ' The text is shown on screen when PopMessageBox is set. Otherwise it is written to a
            ' file only for late-only runs, and the file is named after the utility's enum name.
            If PopMessageBox = True Then
                MsgBox(output(0))
            Else
                If LatesOnly Then
                    File.WriteAllLines(Application.StartupPath & "\LateReports\Popup_" & [Enum].GetName(GetType(modGV.Utilities), utilityID) & ".txt", output)
                End If
            End If


            ' Returns the filled table. Rows appear in the order in which visits were finished,
            ' which follows the order of the query rows.
            CreateLacSummary = dataLac.Tables(0)
        Catch ex As Exception

            ' Shows the exception message and stack trace. No table is returned in this case.
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Function


#End Region



End Class
