' Builds the rows of a locate summary report for one utility over a completion date range, then
' shows or saves a text summary of late counts, per-type counts and per-utility-count totals. A
' single query returns one row per billing field, per utility, per completion. The rows are walked
' in order and grouped into tickets by completing locator, completion time and request number.
' Each pass of the outer loop first finishes the previous ticket (utility count, billed units,
' flags, output row and statistics). It then starts a new row from the current query row, and an
' inner loop consumes every query row of that ticket. The last ticket is finished after the loop
' by a block that repeats the in-loop finish step, and table 0 of the loaded report schema is
' returned.
Imports Torrivex.modGV
Imports Torrivex.modStartup
Imports Torrivex.modUtilities
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A locatorid of -1 selects every locator, filtered by Completed; any other value selects only
    ''' that locator's completions. LatesOnly keeps only rows flagged late in the returned table. An
    ''' empty utilityFileName sends the summary text to a message box; otherwise it names the text
    ''' file. If any step throws, the message is shown and Nothing is returned.
    ''' </summary>
    Private Function CreateLacSummarySoldalia(ByVal StartDate As Date, ByVal EndDate As Date, ByVal locatorid As Integer, ByVal utilityID As Utilities, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True, Optional ByVal utilityFileName As String = "") As DataTable

        Dim rowPrimary As DataRow
        ' Text forms of the ticket's work begin and renegotiated dates. The two differ when the
        ' date was renegotiated, and that difference drives the Revised counters in the finish
        ' step.
        Dim cleanWorkbegindate, cleanRenegotiatedDate As String
        ' Call type of the ticket being built. It is kept outside the inner loop so the finish
        ' step still sees the old ticket's type after rowPrimary has moved to the next ticket.
        Dim origTicketType As Integer

        ' Together with lastRequestNum, these hold the key of the ticket being built; the inner
        ' loop stops at the first row where any of the three differs.
        Dim currentLocatorID As Integer
        Dim currentCompletionDate As Date

        Try

            'Dataset for Crystal Report
            Dim myDataSet As New DataSet
            ' The schema file gives table 0 the report's columns. Clear removes any rows, so only
            ' rows built below are returned.
            myDataSet.ReadXml(Application.StartupPath & "\Reports\XSD\LacReport.xsd")
            myDataSet.Tables(0).Clear()

            Dim sqlDueDateReport As String = String.Empty
            ' The lower bound is inclusive and the upper exclusive, both at midnight, so
            ' completions on EndDate itself are left out. Date parts are not zero-padded, so month
            ' 3 and day 5 appear as -3-5.
            Dim dateFilter As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 00:00:00'"

            Dim lateTickets As Integer = 0
            'Used for misc Locator Stats
            Dim standardEmerg As Integer = 0
            Dim emerg As Integer = 0
            Dim totalPriorityWithEmerg As Integer = 0
            Dim numPC As Integer = 0
            Dim txt As String = ""
            Dim totalRecs As Integer = 0
            'Status message
            Dim MSGSTRING As String = String.Empty
            Dim CurrentDay As Date

            ' MSGSTRING is placed only in the all-locators query. The single-locator query tests
            ' the locator ID instead, so Completed has no effect when a locator is given.
            If Completed Then
                MSGSTRING = " tbCompletions_Primary.CompletingLocatorID is not null "
            Else
                MSGSTRING = " tbCompletions_Primary.CompletingLocatorID is null "
            End If

            If locatorid = -1 Then
                ' Joins each completion to its assignment, its per-utility auxiliary details,
                ' their billing fields and categories, the utility name, the completing user and
                ' the excavator. Each result row is therefore one billing field of one utility on
                ' one completion. A completion lacking a match in any joined table yields no rows.
                sqlDueDateReport = " SELECT tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
                 " tbCompletions_Assignments.ExcavationDate,tbCompletions_Assignments.LocateSubRegionName, tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID, " & _
                 " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
                 " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, tbCompletions_Primary.CompletingLocatorID, " & _
                 " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                 " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                 " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
                 " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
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
                 " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  WHERE " & MSGSTRING & " and " & dateFilter

            Else
                ' Same columns and joins, restricted to one completing locator and ordered by
                ' locator name, request, primary, utility and category field type.
                sqlDueDateReport = " SELECT tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubRegionName, tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, tbCompletions_Primary.PrimaryID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID," & _
                                    "tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
                                    "tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                                    " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, tbAdmin_UtilityBillingCategories.UtilityBillingCatID, " & _
                                    "tbCompletions_Billing.FieldValue, tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName FROM (tbLogin_Users " & _
                                    "INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " & _
                                    "ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER JOIN tbCompletions_AuxiliaryDetails ON " & _
                                    "tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = " & _
                                    "tbCompletions_Billing.AuxiliaryDetailID) INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " & _
                                    "tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " & _
                                    "tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = " & _
                                    "tbAdmin_Excavators.ExcavatorID       " & _
                                    "WHERE tbCompletions_Primary.CompletingLocatorID = " & locatorid & " and " & dateFilter & _
                                    " ORDER BY tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, tbCompletions_AuxiliaryDetails.PrimaryID, tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_UtilityBillingCategories.FieldTypeCat"
            End If

            modStartup_ConnectToServerDatabase()
            ' The grouping below needs all rows of one ticket to be adjacent. The column list
            ' given here starts with DateCompleted and RequestNumber, two of the three parts of
            ' the ticket key.
            Dim DT As DataTable = cnn.SelectTableOrdered(sqlDueDateReport, "DateCompleted,RequestNumber")
            Dim drPrimary As DataRow = Nothing
            ' Set from the current row before the inner loop first compares it, so the -1 is never
            ' matched against a real request number.
            Dim lastRequestNum As String = "-1"
            ' Indexed directly by UtilityID, so every UtilityID must lie from 0 to
            ' _EVBENORTotalUtilities or the assignment below throws. Each slot holds 0 or 1, so
            ' the sum is the count of distinct utilities on the ticket.
            Dim utilcheck(_EVBENORTotalUtilities) As Integer
            Dim i As Integer
            ' The per-ticket reset at the top of each outer pass sets every slot back to 0 before
            ' any slot is read.
            For i = 0 To (utilcheck.Length - 1)
                utilcheck(i) = 1
            Next
            Dim z As Integer
            Dim tempLacCounter As Integer = 0
            Dim numNA As Integer = 0
            Dim mainEmerg As Integer = 0
            'Cleared By Co
            Dim clearmark As Integer = 0
            Dim totalProjectsLocatedAtLeaset8WRK As Integer = 0
            Dim totalProjectsLocatedAtLeaset8WRKRevised As Integer = 0
            Dim totalStandardLocatedAtLeaset8WRK As Integer = 0
            Dim totalPriorityLocatedAtLeaset8WRK As Integer = 0
            Dim totalPriorityLocatedAtLeaset8WRKRevised As Integer = 0
            Dim totalEmergencyLocatedAtLeaset8WRKRevised As Integer = 0
            Dim remCount As Integer = 0
            Dim totalEmergencyLocatedAtLeaset8WRK As Integer = 0
            Dim totalAfterEmergencyLocatedAtLeaset8WRK As Integer = 0
            Dim totalStandardEmergLocatedAtLeaset8WRK As Integer = 0
            Dim totalSewer As Integer = 0
            Dim totalstandardLocatedAtLeaset8WRKRevised As Integer = 0
            Dim oneutility As Integer = 0
            Dim twoutilites As Integer = 0
            Dim threeutilities As Integer = 0
            Dim fourutilities As Integer = 0
            Dim fiveutilities As Integer = 0
            Dim sixUtilities As Integer = 0
            Dim currentBilledunits As Integer = 0
            Dim previouslyCharged As Boolean = False
            Dim locatedDuringEmergencyAfterHr As Boolean = False
            Dim printOne As Boolean = False
            Dim totalMarked As Integer = 0
            Dim totalCleared As Integer = 0
            Dim numOfUtilities As Integer

            ' With no rows, rowPrimary stays unset. The loop body never runs and drPrimary stays
            ' Nothing, so the final block is skipped and an empty table is returned.
            If DT.Rows.Count > 0 Then
                rowPrimary = DT.Rows(0)
            End If
            ' remCount is the index of the next unread query row. Each pass finishes the previous
            ' ticket, starts a new output row from rowPrimary, and then consumes every query row
            ' that shares its key.
            While remCount < DT.Rows.Count
                ' A ticket with no billed units that was not previously charged gets no output row
                ' and no statistics. For example, if the requested utility's only fields are
                ' NotApplicable or STREET, currentBilledunits stays 0 and the ticket is dropped.
                If Not drPrimary Is Nothing AndAlso ((currentBilledunits > 0) Or previouslyCharged) Then
                    'we have at least 1 utility on this completion and we have a new request
                    numOfUtilities = 0
                    ' The sum of the 0/1 slots is the number of distinct utilities. It is at least
                    ' 1 here, because both conditions above need a row of the requested utility,
                    ' and such a row always sets its slot. Example: requested utility 3 plus
                    ' utility 5 with a counting category worth 2 sets slots 3 and 5, giving 2, so
                    ' twoutilites grows by one.
                    For z = 0 To (utilcheck.Length - 1)
                        numOfUtilities = numOfUtilities + utilcheck(z)
                    Next
                    ' Because of the cap, the Case Is > 5 branch only ever sees 6, and every
                    ' ticket with six or more utilities lands in sixUtilities.
                    If numOfUtilities > 6 Then
                        numOfUtilities = 6
                    End If
                    Select Case numOfUtilities
                        Case 1
                            oneutility += 1
                        Case 2
                            twoutilites += 1
                        Case 3
                            threeutilities += 1
                        Case 4
                            fourutilities += 1
                        Case 5
                            fiveutilities += 1
                        Case Is > 5
                            sixUtilities += 1
                    End Select
                    'Set Bell Product Code
                    If utilityID = utilityID.AlreTia Or utilityID = utilityID.SyreRex Then
                        ' Only AlreTia and SyreRex get a product code; every other utility shows
                        ' "N/A".
                        drPrimary("ProductCode") = GetBellProductCode(drPrimary("TicketType"), numOfUtilities, drPrimary("TransmitDate"))
                    Else
                        drPrimary("ProductCode") = "N/A"
                    End If

                    drPrimary("NumOfUtilities") = numOfUtilities
                    If Not IsDBNull(drPrimary("DateCompleted")) Then
                        ' currentCompletionDate still holds the finished ticket's full completion
                        ' value. The DateCompleted column holds only short date text, so taking
                        ' the time from it would give midnight.
                        Dim completion As Date = currentCompletionDate
                        drPrimary("TimeCompleted") = FormatDateTime(completion, DateFormat.ShortTime)
                    Else
                        drPrimary("TimeCompleted") = String.Empty
                    End If

                    ' On-premise time is hours plus minutes as a fraction. Example: in at 9:15 and
                    ' out at 10:45 gives 1 + 30/60 = 1.5. Seconds are dropped, and TimeSpan.Hours
                    ' is only the hour component, so whole days in the span are not counted.
                    If (Not IsDBNull(drPrimary("TimeIn"))) And (Not IsDBNull(drPrimary("Timeout"))) Then
                        Dim timeIn As Date = drPrimary("TimeIn")
                        Dim timeOut As Date = drPrimary("TimeOut")
                        Dim timeOnPremise As TimeSpan = timeOut.Subtract(timeIn)
                        drPrimary("OnPremise") = timeOnPremise.Hours + (timeOnPremise.Minutes / 60)
                    Else
                        drPrimary("OnPremise") = String.Empty
                    End If

                    'Set next line to first completion for last columen of report
                    drPrimary("FirstCompletedDate") = FormatDateTime(drPrimary("DateCompleted"), DateFormat.ShortDate)
                    'End set

                    If previouslyCharged Then
                        drPrimary("BilledUnits") = 0
                    Else 'previouslyCharged = False
                        drPrimary("BilledUnits") = currentBilledunits
                    End If

                    ' Only emergency tickets get an arrival flag here. For other types, the column
                    ' is left as the new row created it.
                    If Not IsDBNull(drPrimary("TicketType")) AndAlso drPrimary("TicketType") = "Emergency" Then
                        drPrimary("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(drPrimary)
                    End If
                    drPrimary("Marked") = 0
                    drPrimary("Cleared") = 0
                    ' Marked and Cleared come from the requested utility's MARKED and CLEARED
                    ' fields having value 1. totalMarked and totalCleared count tickets, not
                    ' fields.
                    If locatedDuringEmergencyAfterHr Then
                        drPrimary("Marked") = 1
                        totalMarked += 1
                    End If
                    If printOne Then
                        drPrimary("Cleared") = 1
                        totalCleared += 1
                    End If

                    ' With LatesOnly, a row reaches the output only when it was located after its
                    ' work begin date or an emergency arrival was late. The statistics below are
                    ' still counted for every finished ticket.
                    If LatesOnly Then
                        If Not IsDBNull(drPrimary("LocatedBeforeWorkBeginDate")) AndAlso drPrimary("LocatedBeforeWorkBeginDate") = "N" Then
                            myDataSet.Tables(0).Rows.Add(drPrimary)
                        End If
                        If Not IsDBNull(drPrimary("EmergArrivedWithinTwoHrs")) Then
                            If drPrimary("EmergArrivedWithinTwoHrs") = "N" Then
                                myDataSet.Tables(0).Rows.Add(drPrimary)
                            End If
                        End If
                    Else
                        myDataSet.Tables(0).Rows.Add(drPrimary)
                    End If

                    ' origTicketType and the two clean date texts still belong to the finished
                    ' ticket, because they are overwritten only after the new row is started
                    ' below. A ticket counts as Revised when the two date texts differ.
                    Select Case origTicketType
                        Case CallTypes.Emergency
                            totalEmergencyLocatedAtLeaset8WRK += 1
                            Dim AfterHoursEmerg As Boolean = IsAfterHours(drPrimary("TransmitDate"))
                            If AfterHoursEmerg Then
                                totalAfterEmergencyLocatedAtLeaset8WRK += 1
                            Else
                                totalStandardEmergLocatedAtLeaset8WRK += 1
                            End If
                        Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                            If cleanWorkbegindate <> cleanRenegotiatedDate Then
                                totalPriorityLocatedAtLeaset8WRKRevised += 1
                            End If
                            totalPriorityLocatedAtLeaset8WRK += 1
                        Case CallTypes.Project
                            If cleanWorkbegindate <> cleanRenegotiatedDate Then
                                totalProjectsLocatedAtLeaset8WRKRevised += 1
                            End If
                            totalProjectsLocatedAtLeaset8WRK += 1
                        Case CallTypes.Standard
                            If cleanWorkbegindate <> cleanRenegotiatedDate Then
                                totalstandardLocatedAtLeaset8WRKRevised += 1
                            End If
                            totalstandardLocatedAtLeaset8WRK += 1
                        Case CallTypes.SewerLateral
                            totalSewer += 1
                    End Select

                    ' Counts every finished ticket, including those kept out of the table by
                    ' LatesOnly. The total becomes numRecords at the end.
                    totalRecs += 1

                    ' lastRequestNum still belongs to the finished ticket here. txt collects the
                    ' request numbers of late tickets whose call type lies from Standard up to,
                    ' but not including, EveningShift.
                    If Not IsDBNull(drPrimary("LocatedBeforeWorkBeginDate")) AndAlso drPrimary("LocatedBeforeWorkBeginDate") = "N" And origTicketType >= CallTypes.Standard And origTicketType < CallTypes.EveningShift Then
                        lateTickets += 1
                        txt = txt & vbNewLine & lastRequestNum
                    End If

                    ' Counts late tickets whose call type falls within the same Highpriority to
                    ' EmergencyEvening range that the finish step counts as Priority.
                    If Not IsDBNull(drPrimary("LocatedBeforeWorkBeginDate")) AndAlso drPrimary("LocatedBeforeWorkBeginDate") = "N" And origTicketType >= CallTypes.Highpriority And origTicketType <= CallTypes.EmergencyEvening Then
                        totalPriorityWithEmerg += 1
                    End If

                    ' Late emergency arrivals are split by transmit time: after-hours ones go to
                    ' emerg, the rest to standardEmerg.
                    If Not IsDBNull(drPrimary("EmergArrivedWithinTwoHrs")) Then
                        If drPrimary("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(drPrimary("TransmitDate")) Then
                            emerg += 1
                        ElseIf drPrimary("EmergArrivedWithinTwoHrs") = "N" Then
                            standardEmerg += 1
                        End If
                    End If
                End If
                ' All per-ticket state is cleared before the new row starts, so nothing from the
                ' finished ticket carries into the next.
                currentBilledunits = 0
                previouslyCharged = False
                For z = 0 To (utilcheck.Length - 1)
                    utilcheck(z) = 0
                Next
                locatedDuringEmergencyAfterHr = False
                printOne = False
                ' NewRow gives a row with the report schema's columns, but the row is not in the
                ' table until one of the Rows.Add calls in the finish step.
                drPrimary = myDataSet.Tables(0).NewRow

                ' rowPrimary is the first query row of the new ticket: row 0 on the first pass,
                ' and afterwards the row where the inner loop stopped.
                drPrimary("LocatorID") = rowPrimary("CompletingLocatorID")
                ' CurrentDay keeps the full completion value for the invoice year and month below,
                ' while the column gets only short date text.
                CurrentDay = rowPrimary("DateCompleted")
                drPrimary("DateCompleted") = FormatDateTime((rowPrimary("DateCompleted")), DateFormat.ShortDate)
                drPrimary("LocArea") = GetLocArea(rowPrimary("AssignmentID"), utilityID)
                If Not IsDBNull(rowPrimary("TransmitDate")) Then
                    drPrimary("TransmitDate") = FormatDateTime(CDate(rowPrimary("TransmitDate")), DateFormat.GeneralDate)
                End If
                If Not IsDBNull(rowPrimary("OriginalExcavationDate")) Then
                    drPrimary("WorkBeginDate") = FormatDateTime(CDate(rowPrimary("OriginalExcavationDate")), DateFormat.ShortDate)
                End If
                If Not IsDBNull(rowPrimary("CallDate")) Then
                    drPrimary("CreateDate") = FormatDateTime(CDate(rowPrimary("CallDate")), DateFormat.ShortDate)
                End If
                If Not IsDBNull(rowPrimary("ExcavationDate")) Then
                    drPrimary("RenegotiatedDate") = FormatDateTime(CDate(rowPrimary("ExcavationDate")), DateFormat.ShortDate)
                End If
                drPrimary("TimeIn") = rowPrimary("TimeIn")
                drPrimary("Timeout") = rowPrimary("Timeout")
                If Not IsDBNull(rowPrimary("TimeIn")) Then
                    drPrimary("ArriveTime") = FormatDateTime(CDate(rowPrimary("TimeIn")), DateFormat.GeneralDate)
                Else
                    drPrimary("ArriveTime") = DBNull.Value
                End If
                ' Both values are read after formatting, so a missing date becomes empty text. Two
                ' missing dates compare equal, and the ticket is not counted as Revised.
                cleanWorkbegindate = drPrimary("WorkBeginDate").ToString
                cleanRenegotiatedDate = drPrimary("RenegotiatedDate").ToString
                origTicketType = CInt(rowPrimary("CallTypeID"))


                ' A ticket without a renegotiated date shows its request number in a message box
                ' and processing continues. The checks below then treat the missing date as
                ' located on time.
                If IsDBNull(drPrimary("RenegotiatedDate")) Then
                    MsgBox("Nulldate " & rowPrimary("RequestNumber"))
                End If
                drPrimary("Municipality") = rowPrimary("LocateSubRegionName")
                drPrimary("Address") = rowPrimary("LocateAddress")
                If Not IsDBNull(rowPrimary("ExcavatorName")) Then
                    drPrimary("Excavator") = rowPrimary("ExcavatorName")
                End If
                ' Sets the ticket type text and whether the ticket was located before its work
                ' begin date. Emergency, Private and SewerLateral are always Y. The other types
                ' compare the completion day with the renegotiated day. Both are midnight values
                ' parsed from short date text, so the minute difference is positive only when the
                ' renegotiated day is later. Example: completed on the 10th and renegotiated for
                ' the 12th gives 2880 and Y; both on the 12th gives 0 and N.
                Select Case CInt(rowPrimary("CallTypeID"))
                    Case CallTypes.Emergency
                        drPrimary("TicketType") = "Emergency"
                        drPrimary("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.Private
                        drPrimary("TicketType") = "Private"
                        drPrimary("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.SewerLateral
                        drPrimary("TicketType") = "SewerLateral"
                        drPrimary("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.Project
                        drPrimary("TicketType") = "Project"
                        If IsDBNull(drPrimary("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(drPrimary("DateCompleted")), CDate(drPrimary("RenegotiatedDate"))) > 0 Then
                            drPrimary("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            drPrimary("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Standard
                        drPrimary("TicketType") = "Standard"
                        If IsDBNull(drPrimary("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(drPrimary("DateCompleted")), CDate(drPrimary("RenegotiatedDate"))) > 0 Then
                            drPrimary("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            drPrimary("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    ' Priority types also count as on time when completion and renegotiated date
                    ' share the same day and month; the year is not compared. When the
                    ' renegotiated date is missing, revisedWorkBeginDate is the default Date, and
                    ' the null test already gives Y.
                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                        drPrimary("TicketType") = "Priority"

                        Dim completedDate, revisedWorkBeginDate As Date
                        completedDate = drPrimary("DateCompleted")
                        revisedWorkBeginDate = If(IsDBNull(drPrimary("RenegotiatedDate")), Nothing, drPrimary("RenegotiatedDate"))
                        If IsDBNull(drPrimary("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(drPrimary("DateCompleted")), CDate(drPrimary("RenegotiatedDate"))) > 0 Or _
                           (completedDate.Day = revisedWorkBeginDate.Day And completedDate.Month = revisedWorkBeginDate.Month) Then

                            drPrimary("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            drPrimary("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Planning
                        drPrimary("TicketType") = "Planning"
                        If IsDBNull(drPrimary("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(drPrimary("DateCompleted")), CDate(drPrimary("RenegotiatedDate"))) > 0 Then
                            drPrimary("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            drPrimary("LocatedBeforeWorkBeginDate") = "N"
                        End If
                        tempLacCounter = tempLacCounter + 1
                    ' An unlisted call type shows its request number and leaves TicketType and the
                    ' located flag unset. Such a ticket is therefore never counted as late.
                    Case Else
                        MsgBox(rowPrimary("RequestNumber"))
                End Select
                If Not IsDBNull(drPrimary("LocatedBeforeWorkBeginDate")) AndAlso drPrimary("LocatedBeforeWorkBeginDate") = "N" Then
                End If
                ' The invoice year and month come from the completion day, not from the transmit
                ' or work dates.
                drPrimary("InvoiceYear") = CurrentDay.Date.Year
                drPrimary("InvoiceMonth") = CurrentDay.Date.Month
                drPrimary("RequestNum") = rowPrimary("RequestNumber")
                drPrimary("ExcavatorName") = rowPrimary("ExcavatorName")
                drPrimary("Dash") = rowPrimary("PrimaryID")
                drPrimary("LocateCo") = "EVBENOR"

                ' These three values form the key that the inner loop matches. They also remain
                ' available to the finish step on the next pass, or to the final block.
                currentLocatorID = rowPrimary("CompletingLocatorID")
                currentCompletionDate = rowPrimary("DateCompleted")
                lastRequestNum = rowPrimary("RequestNumber")

                ' Consumes every query row with the same locator, the same full completion value
                ' and the same request number. If the same key appears again later, after a
                ' different key, a second ticket is started.
                While remCount < DT.Rows.Count AndAlso rowPrimary("CompletingLocatorID") = currentLocatorID AndAlso rowPrimary("DateCompleted") = currentCompletionDate AndAlso rowPrimary("RequestNumber") = lastRequestNum
                    ' Only the requested utility's billing fields add to billed units or set the
                    ' marked, cleared and previously-charged state. NotApplicable, STREET and
                    ' HaltonStreet fields add nothing. A MARKED or CLEARED field whose value is
                    ' not 1 falls to the Else branch and adds its value.
                    If utilityID = rowPrimary("UtilityID") Then
                        If Not IsDBNull(rowPrimary("FieldValue")) Then
                            If rowPrimary("UtilityBillingCatID") = BillingCategories.NotApplicable Or
                               rowPrimary("UtilityBillingCatID") = BillingCategories.STREET Or
                               rowPrimary("UtilityBillingCatID") = BillingCategories.HaltonStreet Then
                                'DO NOTHING / ADD NOTHING
                            ElseIf rowPrimary("UtilityBillingCatID") = BillingCategories.MARKED And rowPrimary("FieldValue") = 1 Then
                                locatedDuringEmergencyAfterHr = True
                            ElseIf rowPrimary("UtilityBillingCatID") = BillingCategories.CLEARED And rowPrimary("FieldValue") = 1 Then
                                printOne = True
                            Else
                                ' Every other field of the requested utility adds its value to the
                                ' ticket's billed units. The mainEmerg and clearmark totals below
                                ' run across all tickets in the report, not per ticket.
                                currentBilledunits += rowPrimary("FieldValue")

                                If rowPrimary("UtilityBillingCatID") = BillingCategories.M Or
                                     rowPrimary("UtilityBillingCatID") = BillingCategories.P Or
                                     rowPrimary("UtilityBillingCatID") = BillingCategories.P Or
                                     rowPrimary("UtilityBillingCatID") = BillingCategories.CB Or
                                     rowPrimary("UtilityBillingCatID") = BillingCategories.S Or
                                     rowPrimary("UtilityBillingCatID") = BillingCategories.HaltonStreet Then
                                    mainEmerg = mainEmerg + rowPrimary("FieldValue")
                                End If

                                If rowPrimary("UtilityBillingCatID") = BillingCategories.FC Or
                                   rowPrimary("UtilityBillingCatID") = BillingCategories.FieldClear Or
                                   rowPrimary("UtilityBillingCatID") = BillingCategories.OC Then
                                    clearmark = clearmark + rowPrimary("FieldValue")
                                End If

                            End If

                            ' This test sits outside the chain above, so the same field may also
                            ' have added its value to billed units there; the finish step shows 0
                            ' billed units for such a ticket anyway. numPC counts these fields,
                            ' not tickets.
                            If rowPrimary("UtilityBillingCatID") = BillingCategories.PreviouslyCharged And rowPrimary("FieldValue") = 1 Then
                                previouslyCharged = True
                                numPC += 1
                            End If
                            ' numNA counts NotApplicable fields with value 0 on the requested
                            ' utility, across all tickets.
                            If rowPrimary("UtilityBillingCatID") = BillingCategories.NotApplicable And rowPrimary("FieldValue") = 0 Then
                                numNA += 1
                            End If
                        End If

                    End If

                    Dim doesNotCount As Integer
                    ' doesNotCount is 0 only when DoesCountToIncreaseBillingRate accepts the
                    ' category and the value is present; otherwise it is 1.
                    If (DoesCountToIncreaseBillingRate(rowPrimary("UtilityBillingCatID")) AndAlso Not IsDBNull(rowPrimary("FieldValue"))) Then
                        doesNotCount = 0
                    Else
                        doesNotCount = 1
                    End If


                    ' A utility counts toward the ticket's number of utilities when it is the
                    ' requested utility, whatever its value. Any other utility counts only when
                    ' its category raises the billing rate and its value is not zero. doesNotCount is
                    ' used as a Boolean, where nonzero means true.
                    If (doesNotCount OrElse (rowPrimary("FieldValue") = 0)) And rowPrimary("UtilityID") <> utilityID Then
                        'DO NOTHING / ADD NOTHING
                    Else
                        utilcheck(rowPrimary("UtilityID")) = 1
                    End If
                    remCount = remCount + 1

                    ' rowPrimary advances only while rows remain. After the last row it stays on
                    ' that row, and the remCount tests end both loops.
                    If remCount < DT.Rows.Count Then rowPrimary = DT.Rows(remCount) 'adds to primary row so had to move there
                End While
            End While
            ' This finishes the last ticket, which the loop leaves open. Unlike the in-loop block,
            ' non-emergency types get a blank arrival flag.
            If Not drPrimary Is Nothing AndAlso ((currentBilledunits > 0) Or previouslyCharged) Then
                '***ForLastRecord            'we have at least 1 utility on this completion and we have a new request
                Dim totalNumUtilities As Integer = 0
                ' Same count and cap as in the loop. The ticket finished here is the last one in
                ' the query result.
                For z = 0 To (utilcheck.Length - 1)
                    totalNumUtilities = totalNumUtilities + utilcheck(z)
                Next
                If totalNumUtilities > 6 Then
                    totalNumUtilities = 6
                End If
                Select Case totalNumUtilities
                    Case 1
                        oneutility += 1
                    Case 2
                        twoutilites += 1
                    Case 3
                        threeutilities += 1
                    Case 4
                        fourutilities += 1
                    Case 5
                        fiveutilities += 1
                    Case Is > 5
                        sixUtilities += 1
                End Select

                'Set Bell Product Code
                If utilityID = utilityID.AlreTia Or utilityID = utilityID.SyreRex Then
                    drPrimary("ProductCode") = GetBellProductCode(drPrimary("TicketType"), totalNumUtilities, drPrimary("TransmitDate"))
                Else
                    drPrimary("ProductCode") = "N/A"
                End If
                drPrimary("NumOfUtilities") = totalNumUtilities

                If Not IsDBNull(drPrimary("DateCompleted")) Then
                    ' currentCompletionDate was last set for this final ticket, so its time of day
                    ' is the one shown.
                    Dim completion As Date = currentCompletionDate
                    drPrimary("TimeCompleted") = FormatDateTime(completion, DateFormat.ShortTime)
                Else
                    drPrimary("TimeCompleted") = String.Empty
                End If

                If (Not IsDBNull(drPrimary("TimeIn"))) And (Not IsDBNull(drPrimary("Timeout"))) Then
                    Dim timeIn As Date = drPrimary("TimeIn")
                    Dim timeOut As Date = drPrimary("TimeOut")
                    Dim timeOnPremise As TimeSpan = timeOut.Subtract(timeIn)
                    drPrimary("OnPremise") = timeOnPremise.Hours + (timeOnPremise.Minutes / 60)
                Else
                    drPrimary("OnPremise") = String.Empty
                End If

                'Set next line to first completion for last columen of report
                drPrimary("FirstCompletedDate") = FormatDateTime(drPrimary("DateCompleted"), DateFormat.ShortDate)
                'End set

                If previouslyCharged Then
                    drPrimary("BilledUnits") = 0
                Else 'previouslyCharged = False
                    drPrimary("BilledUnits") = currentBilledunits
                End If

                If Not IsDBNull(drPrimary("TicketType")) AndAlso drPrimary("TicketType") = "Emergency" Then
                    drPrimary("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(drPrimary)
                Else 'TicketTypeID is 12 (Sewer), 8 (Project), 7 (Standard), 2-6 (Priority), or none for a call type not listed
                    drPrimary("EmergArrivedWithinTwoHrs") = " "
                End If
                drPrimary("Marked") = 0
                drPrimary("Cleared") = 0
                If locatedDuringEmergencyAfterHr Then
                    drPrimary("Marked") = 1
                    totalMarked += 1

                End If
                If printOne Then
                    drPrimary("Cleared") = 1
                    totalCleared += 1
                End If

                ' Same LatesOnly filter as in the loop. Because non-emergency rows now hold a
                ' blank rather than N, only a real late emergency passes the second test.
                If LatesOnly Then
                    If Not IsDBNull(drPrimary("LocatedBeforeWorkBeginDate")) AndAlso drPrimary("LocatedBeforeWorkBeginDate") = "N" Then
                        myDataSet.Tables(0).Rows.Add(drPrimary)
                    End If
                    If Not IsDBNull(drPrimary("EmergArrivedWithinTwoHrs")) Then
                        If drPrimary("EmergArrivedWithinTwoHrs") = "N" Then
                            myDataSet.Tables(0).Rows.Add(drPrimary)
                        End If
                    End If
                Else
                    myDataSet.Tables(0).Rows.Add(drPrimary)
                End If

                ' origTicketType and the clean date texts still hold the last ticket's values,
                ' because no new row was started after it.
                Select Case origTicketType

                    Case CallTypes.Emergency
                        totalEmergencyLocatedAtLeaset8WRK += 1
                        Dim AfterHoursEmerg As Boolean = IsAfterHours(drPrimary("TransmitDate"))
                        If AfterHoursEmerg Then
                            totalAfterEmergencyLocatedAtLeaset8WRK += 1
                        Else
                            totalStandardEmergLocatedAtLeaset8WRK += 1
                        End If
                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                        If cleanWorkbegindate <> cleanRenegotiatedDate Then
                            totalPriorityLocatedAtLeaset8WRKRevised += 1
                        End If
                        totalPriorityLocatedAtLeaset8WRK += 1
                    Case CallTypes.Project
                        If cleanWorkbegindate <> cleanRenegotiatedDate Then
                            totalProjectsLocatedAtLeaset8WRKRevised += 1
                        End If
                        totalProjectsLocatedAtLeaset8WRK += 1
                    Case CallTypes.Standard
                        If cleanWorkbegindate <> cleanRenegotiatedDate Then
                            totalstandardLocatedAtLeaset8WRKRevised += 1
                        End If
                        totalstandardLocatedAtLeaset8WRK += 1
                    Case CallTypes.SewerLateral
                        totalSewer += 1
                End Select
                totalRecs += 1

                ' lastRequestNum was set for the last ticket, so it is the request number added to
                ' txt here.
                If Not IsDBNull(drPrimary("LocatedBeforeWorkBeginDate")) AndAlso drPrimary("LocatedBeforeWorkBeginDate") = "N" And origTicketType >= CallTypes.Standard And origTicketType < CallTypes.EveningShift Then
                    lateTickets += 1
                    txt = txt & vbNewLine & lastRequestNum
                End If

                If Not IsDBNull(drPrimary("LocatedBeforeWorkBeginDate")) AndAlso drPrimary("LocatedBeforeWorkBeginDate") = "N" And origTicketType >= CallTypes.Highpriority And origTicketType <= CallTypes.EmergencyEvening Then
                    totalPriorityWithEmerg += 1
                End If
                If Not IsDBNull(drPrimary("EmergArrivedWithinTwoHrs")) Then
                    If drPrimary("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(drPrimary("TransmitDate")) Then
                        emerg += 1
                    ElseIf drPrimary("EmergArrivedWithinTwoHrs") = "N" Then
                        standardEmerg += 1
                    End If

                End If

            End If

            ' A two-element array; only the first element is filled, with the summary text.
            Dim sw As String() = New String(1) {}
            ' Lists the late counts, the per-type counts with their Revised counts, the previously
            ' charged and NotApplicable field counts, and the tickets per number of utilities. It
            ' then lists the mainEmerg and clearmark field sums, the marked and cleared ticket
            ' counts, and the number of finished tickets.
            sw(0) = "lates: " & lateTickets & vbNewLine & _
                "EmergLates:" & standardEmerg & vbNewLine & _
                "AterHoursLates:" & emerg & vbNewLine & _
                "PriorityLates:" & totalPriorityWithEmerg & vbNewLine & _
                " numPC " & numPC & vbNewLine & _
                " numStandard " & totalstandardLocatedAtLeaset8WRK & "Revised " & totalstandardLocatedAtLeaset8WRKRevised & vbNewLine & _
                " numProjects " & totalProjectsLocatedAtLeaset8WRK & "Revised " & totalProjectsLocatedAtLeaset8WRKRevised & vbNewLine & _
                " numPriority " & totalPriorityLocatedAtLeaset8WRK & "Revised " & totalPriorityLocatedAtLeaset8WRKRevised & vbNewLine & _
                " numEmerg " & totalEmergencyLocatedAtLeaset8WRK & "Revised " & totalEmergencyLocatedAtLeaset8WRKRevised & vbNewLine & _
                " numAfterEmerg " & totalAfterEmergencyLocatedAtLeaset8WRK & "Revised " & totalEmergencyLocatedAtLeaset8WRKRevised & vbNewLine & _
                " numStandardEmerg " & totalStandardEmergLocatedAtLeaset8WRK & "Revised " & totalEmergencyLocatedAtLeaset8WRKRevised & vbNewLine & _
                " numSewer " & totalSewer & vbNewLine & _
                " numNA " & numNA & vbNewLine & vbNewLine & _
                " one utilities " & oneutility & vbNewLine & _
                " two utilities " & twoutilites & vbNewLine & _
                " three utilities " & threeutilities & vbNewLine & _
                " four utilities " & fourutilities & vbNewLine & _
                " five utilities " & fiveutilities & vbNewLine & _
                " six utilities " & sixUtilities & vbNewLine & vbNewLine & _
                " main " & mainEmerg & vbNewLine & _
                " clear " & clearmark & vbNewLine & _
                " numMarked " & totalMarked & vbNewLine & _
                " numCleared " & totalCleared & vbNewLine & vbNewLine & _
                " total " & totalRecs & vbNewLine & _
                vbNewLine

            ' With no file name the summary appears in a message box. Otherwise it is written to
            ' Popup_ plus the name, with a .txt extension, in the LateReports folder under the
            ' startup path.
            If utilityFileName = String.Empty Then
                MsgBox(sw(0))
            Else
                IO.File.WriteAllLines(Application.StartupPath & "\LateReports\Popup_" & utilityFileName & ".txt", sw)
            End If

            ' numRecords receives the number of finished tickets, including any left out of the
            ' table by LatesOnly.
            numRecords = totalRecs

            ' Returns the table itself, which remains part of myDataSet.
            Return myDataSet.Tables(0)

        Catch ex As Exception
            ' On any exception the message is shown and the function ends without reaching Return,
            ' so the caller gets Nothing.
            MsgBox(ex.Message)
        End Try
    End Function

End Class
