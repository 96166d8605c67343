' Builds the LAC report table for one utility from a set of completed tickets, and tallies summary
' counts that are shown in a message box or written to a text file. The Dash values of the given
' tickets become an IN list, the report schema is loaded, and one query joins completions, billing
' values, utilities and excavators for those primary IDs. Rows that share locator, completion date
' and request number form one ticket. The first row of a ticket seeds a report row, and the rest
' add billed units, marked and cleared flags and the set of utilities present. A row is finished,
' filtered and counted only after its whole group is read, so the finishing steps run at the top
' of the loop and once more after it.
Imports System.Text
Imports System.IO

Partial Public Class frmEVBENORInvoicing
    Inherits Form

    ''' <summary>
    ''' Returns the filled report table, or Nothing when any step throws, because the Catch only
    ''' shows the message and the function then ends without a Return. Grouping depends on the query
    ''' returning each ticket's rows next to each other.
    ''' </summary>
    Private Function CreateLacSummarySoldalia(ByVal dataTickets As DataTable, ByVal locatorid As Integer, ByVal utilityID As ModGV.Utilities, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True, Optional ByVal PopupMsgBox As Boolean = True) As DataTable
        Try
            ' Builds the SQL IN list. Rows holding 12 and 40 give (12,40). The loop leaves a
            ' trailing comma, which the Remove below drops before the closing parenthesis is
            ' added.
            Dim PrimaryIDs As New StringBuilder
            PrimaryIDs.Append("(")
            For Each myRow As DataRow In dataTickets.Rows
                ' Dash holds a PrimaryID, the same value this method writes into the Dash column
                ' of each report row it builds.
                PrimaryIDs.Append(myRow.Item("Dash") & ",")
            Next
            PrimaryIDs.Remove(PrimaryIDs.Length - 1, 1)
            PrimaryIDs.Append(")")

            Dim dataLac As New DataSet
            ' Only the first table of the schema is used. It is cleared so that the result holds
            ' just the rows added below.
            dataLac.ReadXml(Application.StartupPath + "\Reports\XSD\LacReport.xsd")
            dataLac.Tables(0).Clear()

            Dim cstring As String = String.Empty
            ' Per-run tallies, raised as each ticket is finished or as its billing rows are read,
            ' and printed in the summary text at the end.
            Dim numEmergLates As Integer = 0
            Dim numAfterHoursLates As Integer = 0
            Dim numPriorityLates As Integer = 0
            Dim numPC As Integer = 0
            Dim numMainClears As Integer = 0
            Dim CallTypeID As Integer

            Dim NotReadMyCount As Integer = 0
            Dim NotApplicable As Integer = 0
            Dim lates As Integer = 0
            Dim numPriority As Integer = 0
            Dim numStandard As Integer = 0
            Dim numProjects As Integer = 0
            Dim numEmerg As Integer = 0
            Dim numAfterEmerg As Integer = 0
            Dim numSever As Integer = 0
            Dim numOneUtility As Integer = 0
            Dim numTwoUtility As Integer = 0
            Dim numThreeUtility As Integer = 0
            Dim numFourUtility As Integer = 0
            Dim numFiveUtility As Integer = 0
            Dim numSixUtility As Integer = 0
            Dim numMainClear As Integer = 0
            Dim numPriorityRevised As Integer = 0
            Dim numProjectsRevised As Integer = 0
            Dim numStandardRevised As Integer = 0
            Dim numEmergRevised As Integer = 0
            Dim TotalNumTickets As Integer = 0
            Dim prevCharged As Boolean = False
            Dim isMarked As Boolean = False
            Dim isCleared As Boolean = False
            Dim numStandardEmerg As Integer = 0
            Dim numMarked As Integer = 0
            Dim numCleared As Integer = 0

            ' CompletedDate, WorkBeginDate, RevisedWorkBeginDate and CallTypeID hold the values of
            ' the ticket now being built. They are overwritten only after the previous ticket has
            ' been finished, so the finishing code at the top of the loop still sees that ticket's
            ' values.
            Dim CompletedDate As Date
            Dim WorkBeginDate As String
            Dim RevisedWorkBeginDate As String

            ' VB array bounds are inclusive, so this has _EVBENORTotalUtilities + 1 slots, indexed
            ' directly by UtilityID.
            Dim utilityFlags(_EVBENORTotalUtilities) As Integer
            For i = 0 To utilityFlags.Length - 1
                utilityFlags(i) = 1
            Next

            ' Key of the ticket being read: completing locator, completion date and request
            ' number. A row that differs in any of the three starts a new ticket.
            Dim locNewCompletedDate As Date = Nothing
            Dim locNewRequestNum As String = "-1"
            Dim locNewLocatorID As Integer = -1

            Dim utilitiesCounter As Integer = 0

            Dim locTicketDataTable As DataTable = Nothing
            Dim locFirstRow As DataRow = Nothing

            Dim sqlctstring As String
            Dim TimeIn As Date
            Dim TimeOut As Date
            Dim totaltime As TimeSpan

            ' Index of the next unread row in locTicketDataTable. Only the inner loop advances it.
            Dim locLastRowSelector As Integer = 0

            ' Each completion joins to one auxiliary detail per utility, and each detail to its
            ' billing values, so a ticket yields many rows, one per utility and billing category.
            ' The IN list is appended as text.
            sqlctstring = " SELECT tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " _
            & " tbCompletions_Assignments.ExcavationDate,tbCompletions_Assignments.LocateSubRegionName, tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.DateCompleted, " _
            & "tbCompletions_Assignments.CallTypeID, " _
            & " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " _
            & " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, tbCompletions_Primary.CompletingLocatorID, " _
            & " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " _
            & " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " _
            & " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " _
            & " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " _
            & " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" _
            & " FROM  (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " _
            & " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " _
            & " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " _
            & " tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON " _
            & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " _
            & " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " _
            & " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " _
            & " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " _
            & " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " _
            & " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " _
            & " WHERE tbCompletions_Primary.PrimaryID in  " + PrimaryIDs.ToString

            modStartup_ConnectToServerDatabase()
            ' The second argument names the ordering columns that keep one ticket's rows
            ' contiguous for the grouping below.
            locTicketDataTable = cnn.SelectTableOrdered(sqlctstring, "DateCompleted,RequestNumber")

            Dim InvoicingRows As DataRow = Nothing

            ' locFirstRow points at the next row to seed or read. When the query returns no rows
            ' it stays Nothing and both loops are skipped.
            If locTicketDataTable.Rows.Count > 0 Then
                locFirstRow = locTicketDataTable.Rows(0)
            End If

            ' Rows arrive ordered by DateCompleted then RequestNumber, so one ticket's rows are
            ' adjacent. Each pass first finishes the row built on the previous pass, then starts a
            ' new row from locFirstRow, and the inner loop reads the rest of that ticket's rows.
            ' The loop stops once every row has been read. The row still pending at that point is
            ' finished after the loop.
            Do While locLastRowSelector < locTicketDataTable.Rows.Count
                ' InvoicingRows is Nothing only on the first pass, before any ticket is built. A
                ' ticket with no billed units that was not previously charged is dropped here: it
                ' is neither added to the table nor counted.
                If Not InvoicingRows Is Nothing Then
                    If Not utilitiesCounter = 0 Or Not prevCharged = False Then
                        ' Counts the set flags. Any row of the invoiced utility sets that
                        ' utility's flag, so a ticket that reaches here counts at least 1.
                        ' Example: the invoiced utility plus two others with rate-raising values
                        ' gives 3, which raises numThreeUtility. Counts are capped at 6, so the
                        ' last branch only ever sees 6.
                        Dim utilitiesCount As Integer = 0
                        For utlcheck = 0 To utilityFlags.Length - 1
                            utilitiesCount = utilitiesCount + utilityFlags(utlcheck)
                        Next
                        If utilitiesCount > 6 Then
                            utilitiesCount = 6
                        End If
                        If utilitiesCount = 1 Then
                            numOneUtility = numOneUtility + 1
                        ElseIf utilitiesCount = 2 Then
                            numTwoUtility = numTwoUtility + 1
                        ElseIf utilitiesCount = 3 Then
                            numThreeUtility = numThreeUtility + 1
                        ElseIf utilitiesCount = 4 Then
                            numFourUtility = numFourUtility + 1
                        ElseIf utilitiesCount = 5 Then
                            numFiveUtility = numFiveUtility + 1
                        ElseIf utilitiesCount > 5 Then
                            numSixUtility = numSixUtility + 1
                        End If
                        ' Only the two Bell utilities get a product code, chosen from the ticket
                        ' type, the utility count and the transmit time.
                        If utilityID = ModGV.Utilities.BellCanada Or utilityID = ModGV.Utilities.BellAliant Then
                            InvoicingRows.Item("ProductCode") = GetBellProductCode(InvoicingRows.Item("TicketType"), utilitiesCount, InvoicingRows.Item("TransmitDate"))
                        Else
                            InvoicingRows.Item("ProductCode") = "N/A"
                        End If
                        ' Stores the capped count, so a row never shows more than 6.
                        InvoicingRows.Item("NumOfUtilities") = utilitiesCount

                        If Not IsDBNull(InvoicingRows.Item("DateCompleted")) Then
                            ' Uses the full completion time kept in CompletedDate, because the
                            ' DateCompleted column holds only the short date.
                            InvoicingRows.Item("TimeCompleted") = FormatDateTime(CompletedDate, DateFormat.ShortTime)
                        Else
                            InvoicingRows.Item("TimeCompleted") = String.Empty
                        End If

                        ' Hours on site come from the arrival and departure times, using only the
                        ' Hours and Minutes parts of the span. For example, 9:00 to 10:45 gives 1
                        ' + 45/60 = 1.75, and seconds are dropped.
                        If Not IsDBNull(InvoicingRows.Item("TimeIn")) And Not IsDBNull(InvoicingRows.Item("Timeout")) Then
                            TimeIn = InvoicingRows.Item("TimeIn")
                            TimeOut = InvoicingRows.Item("TimeOut")
                            totaltime = TimeOut.Subtract(TimeIn)
                            InvoicingRows.Item("OnPremise") = totaltime.Hours + totaltime.Minutes / 60
                        Else
                            InvoicingRows.Item("OnPremise") = String.Empty
                        End If

                        ' Repeats the completion date that DateCompleted already holds as a short
                        ' date.
                        InvoicingRows.Item("FirstCompletedDate") = FormatDateTime(InvoicingRows.Item("DateCompleted"), DateFormat.ShortDate)

                        ' A previously charged ticket stays in the report but bills 0 units.
                        ' Otherwise it bills the sum of FieldValue collected for the invoiced
                        ' utility.
                        If prevCharged = True Then
                            InvoicingRows.Item("BilledUnits") = 0
                        Else
                            InvoicingRows.Item("BilledUnits") = utilitiesCounter
                        End If

                        ' Only emergency tickets get an arrival check here. For other types the
                        ' column keeps whatever NewRow gave it.
                        If Not IsDBNull(InvoicingRows.Item("TicketType")) AndAlso (InvoicingRows.Item("TicketType") = "Emergency") Then
                            InvoicingRows.Item("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(InvoicingRows)
                        End If

                        ' Both start at 0 and become 1 when any of the ticket's invoiced-utility
                        ' rows had MARKED or CLEARED set to 1.
                        InvoicingRows.Item("Marked") = 0
                        InvoicingRows.Item("Cleared") = 0

                        If isMarked = True Then
                            InvoicingRows.Item("Marked") = 1
                            numMarked = numMarked + 1
                        End If
                        If isCleared = True Then
                            InvoicingRows.Item("Cleared") = 1
                            numCleared = numCleared + 1
                        End If

                        ' In lates-only mode a row is kept when it was located after its work
                        ' begin date, or when an emergency arrival missed two hours. Emergency
                        ' rows always carry Y in LocatedBeforeWorkBeginDate, so they can enter
                        ' only through the arrival check.
                        If LatesOnly = True Then
                            If Not IsDBNull(InvoicingRows.Item("LocatedBeforeWorkBeginDate")) AndAlso InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N" Then
                                dataLac.Tables(0).Rows.Add(InvoicingRows)
                            End If
                            If Not IsDBNull(InvoicingRows.Item("EmergArrivedWithinTwoHrs")) Then
                                If InvoicingRows.Item("EmergArrivedWithinTwoHrs") = "N" Then
                                    dataLac.Tables(0).Rows.Add(InvoicingRows)
                                End If
                            End If
                        Else
                            dataLac.Tables(0).Rows.Add(InvoicingRows)
                        End If

                        ' The Revised counts compare the short-date text of the original and
                        ' renegotiated excavation dates. A missing date reads as an empty string,
                        ' so one missing date and one present date count as revised.
                        Select Case CallTypeID
                            Case CallTypes.Emergency
                                numEmerg = numEmerg + 1
                                Dim emergIsAfterHour As Boolean = IsAfterHours(InvoicingRows.Item("TransmitDate"))
                                If emergIsAfterHour = True Then
                                    numAfterEmerg = numAfterEmerg + 1
                                Else
                                    numStandardEmerg = numStandardEmerg + 1
                                End If

                            Case CallTypes.Highpriority To CallTypes.EmergencyEvening 'priority 5
                                If WorkBeginDate <> RevisedWorkBeginDate Then
                                    numPriorityRevised = numPriorityRevised + 1
                                End If
                                numPriority = numPriority + 1

                            Case CallTypes.Project 'project
                                If WorkBeginDate <> RevisedWorkBeginDate Then
                                    numProjectsRevised = numProjectsRevised + 1
                                End If
                                numProjects = numProjects + 1

                            Case CallTypes.Standard 'standard
                                If WorkBeginDate <> RevisedWorkBeginDate Then
                                    numStandardRevised = numStandardRevised + 1
                                End If
                                numStandard = numStandard + 1

                            Case CallTypes.SewerLateral 'sewer lateral
                                numSever = numSever + 1
                        End Select
                        TotalNumTickets = TotalNumTickets + 1

                        ' And and AndAlso share one precedence level and are read left to right,
                        ' so a null LocatedBeforeWorkBeginDate makes the whole test false.
                        ' locNewRequestNum still names this ticket, because it is updated only
                        ' after the next row is seeded.
                        If Not IsDBNull(InvoicingRows.Item("LocatedBeforeWorkBeginDate")) AndAlso InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N" And CallTypeID >= CallTypes.Standard And CallTypeID < CallTypes.EveningShift Then
                            lates = lates + 1
                            cstring = cstring + vbCrLf + CStr(locNewRequestNum)
                        End If
                        If Not IsDBNull(InvoicingRows.Item("LocatedBeforeWorkBeginDate")) AndAlso InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N" And CallTypeID >= CallTypes.Highpriority And CallTypeID <= CallTypes.EmergencyEvening Then
                            numPriorityLates = numPriorityLates + 1
                        End If
                        ' A missed emergency arrival is counted once: as after-hours when
                        ' IsAfterHours holds for the transmit time, otherwise as an ordinary
                        ' emergency late.
                        If Not IsDBNull(InvoicingRows.Item("EmergArrivedWithinTwoHrs")) Then
                            If InvoicingRows.Item("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(InvoicingRows.Item("TransmitDate")) Then
                                numAfterHoursLates = numAfterHoursLates + 1
                            ElseIf InvoicingRows.Item("EmergArrivedWithinTwoHrs") = "N" Then
                                numEmergLates = numEmergLates + 1
                            End If

                        End If
                    End If
                End If

                'resets variables for the next ticket
                utilitiesCounter = 0
                prevCharged = False

                ' utilityFlags starts each ticket at all zeros. The ones set before the loop are
                ' always cleared here before first use.
                For utlcheck = 0 To utilityFlags.Length - 1
                    utilityFlags(utlcheck) = 0
                Next

                isMarked = False
                isCleared = False

                ' Seeds the next ticket's row from the first row of its group. All ticket-level
                ' columns come from this row, so the group's other rows only feed the billing and
                ' utility counts.
                InvoicingRows = dataLac.Tables(0).NewRow
                'puts info from temptable into LacReports dataset
                InvoicingRows.Item("LocatorID") = locFirstRow.Item("CompletingLocatorID")

                CompletedDate = locFirstRow.Item("DateCompleted")
                ' Stored as a short date, so the DateDiff tests below on this column work in whole
                ' days.
                InvoicingRows.Item("DateCompleted") = FormatDateTime(locFirstRow.Item("DateCompleted"), DateFormat.ShortDate)

                InvoicingRows.Item("LocArea") = GetLocArea(locFirstRow.Item("AssignmentID"), utilityID)
                If Not IsDBNull(locFirstRow.Item("TransmitDate")) Then
                    InvoicingRows.Item("TransmitDate") = FormatDateTime(locFirstRow.Item("TransmitDate"), DateFormat.GeneralDate)
                End If
                If Not IsDBNull(locFirstRow.Item("OriginalExcavationDate")) Then
                    InvoicingRows.Item("WorkBeginDate") = FormatDateTime(locFirstRow.Item("OriginalExcavationDate"), DateFormat.ShortDate)
                End If
                If Not IsDBNull(locFirstRow.Item("CallDate")) Then
                    InvoicingRows.Item("CreateDate") = FormatDateTime(locFirstRow.Item("CallDate"), DateFormat.ShortDate)
                End If
                If Not IsDBNull(locFirstRow.Item("ExcavationDate")) Then
                    InvoicingRows.Item("RenegotiatedDate") = FormatDateTime(locFirstRow.Item("ExcavationDate"), DateFormat.ShortDate)
                End If
                ' The raw times are copied so that the on-premise hours can be computed when the
                ' ticket is finished.
                InvoicingRows.Item("TimeIn") = locFirstRow.Item("TimeIn")
                InvoicingRows.Item("Timeout") = locFirstRow.Item("Timeout")
                If Not IsDBNull(locFirstRow.Item("TimeIn")) Then
                    InvoicingRows.Item("ArriveTime") = FormatDateTime(locFirstRow.Item("TimeIn"), DateFormat.GeneralDate)
                Else
                    InvoicingRows.Item("ArriveTime") = DBNull.Value
                End If

                ' ToString of a DBNull column gives an empty string, so a missing date compares as
                ' empty.
                WorkBeginDate = InvoicingRows.Item("WorkBeginDate").ToString
                RevisedWorkBeginDate = InvoicingRows.Item("RenegotiatedDate").ToString
                CallTypeID = locFirstRow.Item("CallTypeID")

                ' This prompt appears for each ticket without a renegotiated date, and PopupMsgBox
                ' does not suppress it.
                If IsDBNull(InvoicingRows.Item("RenegotiatedDate")) Then
                    MsgBox("Nulldate " & locFirstRow.Item("RequestNumber"))
                End If

                InvoicingRows.Item("Municipality") = locFirstRow.Item("LocateSubRegionName")

                InvoicingRows.Item("Address") = locFirstRow.Item("LocateAddress")
                ' Excavator keeps its default when the name is missing.
                If Not IsDBNull(locFirstRow.Item("ExcavatorName")) Then
                    InvoicingRows.Item("Excavator") = locFirstRow.Item("ExcavatorName")
                End If

                ' Sets the ticket type label and whether the locate was done before the work begin
                ' date. Emergency, private and sewer lateral tickets always get Y.
                Select Case CInt(locFirstRow.Item("CallTypeID"))
                    Case CallTypes.Emergency
                        InvoicingRows.Item("TicketType") = "Emergency"
                        InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.Private 'private locate
                        InvoicingRows.Item("TicketType") = "Private"
                        InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.SewerLateral
                        InvoicingRows.Item("TicketType") = "SewerLateral"
                        InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.Project
                        InvoicingRows.Item("TicketType") = "Project"
                        ' DateDiff runs from the completion date to the renegotiated date, both
                        ' short dates, so the result is a whole number of days times 1440.
                        ' Completed 2 March with a 3 March date gives 1440, so Y; completed on the
                        ' same day gives 0, so N. A missing renegotiated date gives Y, and OrElse
                        ' then skips DateDiff.
                        If IsDBNull(InvoicingRows.Item("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, InvoicingRows.Item("DateCompleted"), InvoicingRows.Item("RenegotiatedDate")) > 0 Then
                            InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Standard
                        InvoicingRows.Item("TicketType") = "Standard"
                        If IsDBNull(InvoicingRows.Item("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, InvoicingRows.Item("DateCompleted"), InvoicingRows.Item("RenegotiatedDate")) > 0 Then
                            InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                        InvoicingRows.Item("TicketType") = "Priority"
                        Dim CompletedTime As Date = InvoicingRows.Item("DateCompleted")
                        ' With no renegotiated date, RevisedTime is the Date default of 1 January
                        ' in year 1. The IsDBNull test already yields Y in that case.
                        Dim RevisedTime As Date = If(IsDBNull(InvoicingRows.Item("RenegotiatedDate")), Nothing, InvoicingRows.Item("RenegotiatedDate"))

                        ' Or and OrElse share a level, so this reads as (null OrElse later) Or
                        ' same day. Unlike standard tickets, a priority ticket completed on its
                        ' renegotiated day gets Y. The day-and-month test ignores the year.
                        If IsDBNull(InvoicingRows.Item("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, InvoicingRows.Item("DateCompleted"), InvoicingRows.Item("RenegotiatedDate")) > 0 _
                        Or (CompletedTime.Day = RevisedTime.Day And CompletedTime.Month = RevisedTime.Month) Then
                            InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Planning 'planning
                        InvoicingRows.Item("TicketType") = "Planning"
                        If IsDBNull(InvoicingRows.Item("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, InvoicingRows.Item("DateCompleted"), InvoicingRows.Item("RenegotiatedDate")) > 0 Then
                            InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N"
                        End If

                        NotReadMyCount = NotReadMyCount + 1
                    Case Else
                        ' Any other call type shows its request number and leaves TicketType and
                        ' LocatedBeforeWorkBeginDate unset.
                        MsgBox(locFirstRow.Item("RequestNumber"))
                End Select

                If Not IsDBNull(InvoicingRows.Item("LocatedBeforeWorkBeginDate")) AndAlso InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N" Then
                End If

                ' The invoice period comes from the completion date of the ticket's first row.
                InvoicingRows.Item("InvoiceYear") = CompletedDate.Date.Year
                InvoicingRows.Item("InvoiceMonth") = CompletedDate.Date.Month
                InvoicingRows.Item("RequestNum") = locFirstRow.Item("RequestNumber")
                InvoicingRows.Item("ExcavatorName") = locFirstRow.Item("ExcavatorName")

                InvoicingRows.Item("Dash") = locFirstRow.Item("PrimaryID")
                InvoicingRows.Item("LocateCo") = "EVBENOR"

                ' Records this ticket's key. The first inner pass always matches, because
                ' locFirstRow is the row the key came from, so each outer pass reads at least one
                ' row and the loop always moves forward.
                locNewLocatorID = locFirstRow.Item("CompletingLocatorID")
                locNewCompletedDate = locFirstRow.Item("DateCompleted")
                locNewRequestNum = locFirstRow.Item("RequestNumber")

                Do While locLastRowSelector < locTicketDataTable.Rows.Count AndAlso (locFirstRow.Item("CompletingLocatorID") = locNewLocatorID _
                AndAlso (locFirstRow.Item("DateCompleted") = locNewCompletedDate) _
                AndAlso (locFirstRow.Item("RequestNumber") = locNewRequestNum))
                    'Result condition
                    If utilityID = locFirstRow.Item("UtilityID") AndAlso Not IsDBNull(locFirstRow.Item("FieldValue")) Then
                        ' Only rows of the invoiced utility that have a value get here.
                        ' NotApplicable, STREET and HaltonStreet add nothing to billing. MARKED or
                        ' CLEARED at 1 set the ticket flags. Every other category, including
                        ' MARKED or CLEARED at 0, adds its FieldValue to the billed units; values
                        ' 2 and 1 in two such categories give utilitiesCounter 3.
                        If locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.NotApplicable _
                        Or locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.STREET _
                        Or locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.HaltonStreet Then
                        ElseIf locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.MARKED _
                        And locFirstRow.Item("FieldValue") = 1 Then
                            isMarked = True
                        ElseIf locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.CLEARED _
                        And locFirstRow.Item("FieldValue") = 1 Then
                            isCleared = True
                        Else
                            utilitiesCounter = utilitiesCounter + locFirstRow.Item("FieldValue")
                            If locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.M _
                             Or locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.P _
                             Or locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.P _
                             Or locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.CB _
                             Or locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.S _
                             Or locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.HaltonStreet Then

                                ' numMainClears sums the values of the listed main categories, and
                                ' numMainClear below sums the field-clear ones. Both appear only
                                ' in the summary text.
                                numMainClears = numMainClears + locFirstRow.Item("FieldValue")
                            End If
                            'Field Clears
                            If locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.FC _
                             Or locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.FieldClear _
                             Or locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.OC Then
                                numMainClear = numMainClear + locFirstRow.Item("FieldValue")
                            End If
                        End If

                        'Previously Charged Condition
                        If locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.PreviouslyCharged _
                        And locFirstRow.Item("FieldValue") = 1 Then
                            ' A previously-charged value of 1 on any row of the ticket sets its
                            ' BilledUnits to 0 when it is finished. numPC counts such rows.
                            prevCharged = True
                            numPC = numPC + 1
                        End If

                        'NA Condition
                        If locFirstRow.Item("UtilityBillingCatID") = ModGV.BillingCategories.NotApplicable _
                        And locFirstRow.Item("FieldValue") = 0 Then
                            ' Counts NotApplicable rows whose value is 0, shown as numNA in the
                            ' summary.
                            NotApplicable = NotApplicable + 1
                        End If
                    End If

                    'work condition
                    Dim counter As Integer
                    ' counter is 0 only for a category that raises the billing rate and has a
                    ' value. The invoiced utility is always marked in utilityFlags. Another utility is
                    ' marked only for such a category with a nonzero value.
                    If DoesCountToIncreaseBillingRate(locFirstRow.Item("UtilityBillingCatID")) AndAlso Not IsDBNull(locFirstRow.Item("FieldValue")) Then
                        counter = 0
                    Else
                        counter = 1
                    End If
                    If (counter <> 0 OrElse locFirstRow.Item("FieldValue") = 0) And locFirstRow.Item("UtilityID") <> utilityID Then
                    Else
                        ' UtilityID is used as the index, so it must lie in 0 to
                        ' _EVBENORTotalUtilities. Otherwise the exception ends the whole run in
                        ' the Catch below.
                        utilityFlags(locFirstRow.Item("UtilityID")) = 1
                    End If

                    ' Advances to the next row. At the end of the table locFirstRow is left on the
                    ' last row, and the inner loop test checks the index first, so that stale row
                    ' is never compared.
                    locLastRowSelector = locLastRowSelector + 1
                    If locLastRowSelector < locTicketDataTable.Rows.Count Then locFirstRow = locTicketDataTable.Rows(locLastRowSelector)
                Loop
            Loop

            ' This finishes the ticket still pending when the main loop ends. InvoicingRows is
            ' Nothing when the query returned no rows.
            If InvoicingRows Is Nothing Then
            ElseIf Not utilitiesCounter = 0 Or Not prevCharged = False Then
                ' Counts the set utility flags for the last ticket, capped at 6 as in the loop.
                Dim utilitiesCount As Integer = 0
                For utlcheck = 0 To utilityFlags.Length - 1
                    utilitiesCount = utilitiesCount + utilityFlags(utlcheck)
                Next
                If utilitiesCount > 6 Then
                    utilitiesCount = 6
                End If
                If utilitiesCount = 1 Then
                    numOneUtility = numOneUtility + 1
                ElseIf utilitiesCount = 2 Then
                    numTwoUtility = numTwoUtility + 1
                ElseIf utilitiesCount = 3 Then
                    numThreeUtility = numThreeUtility + 1
                ElseIf utilitiesCount = 4 Then
                    numFourUtility = numFourUtility + 1
                ElseIf utilitiesCount = 5 Then
                    numFiveUtility = numFiveUtility + 1
                ElseIf utilitiesCount > 5 Then
                    numSixUtility = numSixUtility + 1
                End If
                If utilityID = ModGV.Utilities.BellCanada Or utilityID = ModGV.Utilities.BellAliant Then
                    InvoicingRows.Item("ProductCode") = GetBellProductCode(InvoicingRows.Item("TicketType"), utilitiesCount, InvoicingRows.Item("TransmitDate"))
                Else
                    InvoicingRows.Item("ProductCode") = "N/A"
                End If

                InvoicingRows.Item("NumOfUtilities") = utilitiesCount

                If Not IsDBNull(InvoicingRows.Item("DateCompleted")) Then
                    ' CompletedDate still holds the last ticket's full completion time, since no
                    ' new ticket was seeded after it.
                    InvoicingRows.Item("TimeCompleted") = FormatDateTime(CompletedDate, DateFormat.ShortTime)
                Else
                    InvoicingRows.Item("TimeCompleted") = String.Empty
                End If

                If Not IsDBNull(InvoicingRows.Item("TimeIn")) And Not IsDBNull(InvoicingRows.Item("Timeout")) Then
                    TimeIn = InvoicingRows.Item("TimeIn")
                    TimeOut = InvoicingRows.Item("TimeOut")
                    totaltime = TimeOut.Subtract(TimeIn)
                    InvoicingRows.Item("OnPremise") = totaltime.Hours + totaltime.Minutes / 60
                Else
                    InvoicingRows.Item("OnPremise") = String.Empty
                End If
                InvoicingRows.Item("FirstCompletedDate") = FormatDateTime(InvoicingRows.Item("DateCompleted"), DateFormat.ShortDate)


                If prevCharged = True Then
                    InvoicingRows.Item("BilledUnits") = 0
                Else
                    InvoicingRows.Item("BilledUnits") = utilitiesCounter
                End If

                ' Emergency arrival is timed as in the loop. Other types get a single space.
                If Not IsDBNull(InvoicingRows.Item("TicketType")) AndAlso InvoicingRows.Item("TicketType") = "Emergency" Then
                    InvoicingRows.Item("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(InvoicingRows)
                Else
                    InvoicingRows.Item("EmergArrivedWithinTwoHrs") = " "
                End If

                InvoicingRows.Item("Marked") = 0
                InvoicingRows.Item("Cleared") = 0

                If isMarked = True Then
                    InvoicingRows.Item("Marked") = 1
                    numMarked = numMarked + 1
                End If
                If isCleared = True Then
                    InvoicingRows.Item("Cleared") = 1
                    numCleared = numCleared + 1
                End If

                ' The space written above never equals N, so in lates-only mode a non-emergency
                ' last ticket can enter only through the located-before test.
                If LatesOnly = True Then
                    If Not IsDBNull(InvoicingRows.Item("LocatedBeforeWorkBeginDate")) AndAlso InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N" Then
                        dataLac.Tables(0).Rows.Add(InvoicingRows)
                    End If
                    If Not IsDBNull(InvoicingRows.Item("EmergArrivedWithinTwoHrs")) Then
                        If InvoicingRows.Item("EmergArrivedWithinTwoHrs") = "N" Then
                            dataLac.Tables(0).Rows.Add(InvoicingRows)
                        End If
                    End If
                Else
                    dataLac.Tables(0).Rows.Add(InvoicingRows)
                End If

                Select Case CallTypeID
                    Case CallTypes.Emergency
                        numEmerg = numEmerg + 1
                        Dim emergIsAfterHour As Boolean = IsAfterHours(InvoicingRows.Item("TransmitDate"))
                        If emergIsAfterHour = True Then
                            numAfterEmerg = numAfterEmerg + 1
                        Else
                            numStandardEmerg = numStandardEmerg + 1
                        End If

                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening 'priority 5
                        If WorkBeginDate <> RevisedWorkBeginDate Then
                            numPriorityRevised = numPriorityRevised + 1
                        End If
                        numPriority = numPriority + 1

                    Case CallTypes.Project 'project
                        If WorkBeginDate <> RevisedWorkBeginDate Then
                            numProjectsRevised = numProjectsRevised + 1
                        End If
                        numProjects = numProjects + 1

                    Case CallTypes.Standard 'standard
                        If WorkBeginDate <> RevisedWorkBeginDate Then
                            numStandardRevised = numStandardRevised + 1
                        End If
                        numStandard = numStandard + 1

                    Case CallTypes.SewerLateral 'sewer lateral
                        numSever = numSever + 1
                End Select
                TotalNumTickets = TotalNumTickets + 1

                If Not IsDBNull(InvoicingRows.Item("LocatedBeforeWorkBeginDate")) AndAlso InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N" And CallTypeID >= CallTypes.Standard And CallTypeID < CallTypes.EveningShift Then
                    lates = lates + 1
                    ' locNewRequestNum still holds the last ticket's request number here.
                    cstring = cstring + vbCrLf + CStr(locNewRequestNum)
                End If
                If Not IsDBNull(InvoicingRows.Item("LocatedBeforeWorkBeginDate")) AndAlso InvoicingRows.Item("LocatedBeforeWorkBeginDate") = "N" And CallTypeID >= CallTypes.Highpriority And CallTypeID <= CallTypes.EmergencyEvening Then
                    numPriorityLates = numPriorityLates + 1
                End If
                If Not IsDBNull(InvoicingRows.Item("EmergArrivedWithinTwoHrs")) Then
                    If InvoicingRows.Item("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(InvoicingRows.Item("TransmitDate")) Then
                        numAfterHoursLates = numAfterHoursLates + 1
                    ElseIf InvoicingRows.Item("EmergArrivedWithinTwoHrs") = "N" Then
                        numEmergLates = numEmergLates + 1
                    End If
                End If
            End If
            ' strarray has bounds 0 to 1, and only element 0 is filled, with the whole summary.
            Dim strarray(1) As String
            strarray(0) = "lates: " + CStr(lates) _
             + vbCrLf + "EmergLates:" + CStr(numEmergLates) + vbCrLf + _
             "AterHoursLates:" + CStr(numAfterHoursLates) + vbCrLf _
             + "PriorityLates:" + CStr(numPriorityLates) + vbCrLf _
             + " numPC " + CStr(numPC) + vbCrLf + " numStandard " + CStr(numStandard) + _
             "Revised " + CStr(numStandardRevised) + vbCrLf + " numProjects " + CStr(numProjects) + _
             "Revised " + CStr(numProjectsRevised) + vbCrLf + " numPriority " + CStr(numPriority) + _
             "Revised " + CStr(numPriorityRevised) + vbCrLf + " numEmerg " + CStr(numEmerg) + _
             "Revised " + CStr(numEmergRevised) + vbCrLf + " numAfterEmerg " + CStr(numAfterEmerg) + _
             "Revised " + CStr(numEmergRevised) + vbCrLf + " numStandardEmerg " + CStr(numStandardEmerg) + _
             "Revised " + CStr(numEmergRevised) + vbCrLf + " numSewer " + CStr(numSever) + vbCrLf + " numNA " + CStr(NotApplicable) + _
             vbCrLf + vbCrLf + " one utilities " + CStr(numOneUtility) + vbCrLf + " two utilities " + CStr(numTwoUtility) + _
             vbCrLf + " three utilities " + CStr(numThreeUtility) + vbCrLf + " four utilities " + _
             CStr(numFourUtility) + vbCrLf + " five utilities " + CStr(numFiveUtility) + _
             vbCrLf + " six utilities " + CStr(numSixUtility) + vbCrLf + vbCrLf + " main " + CStr(numMainClears) + vbCrLf + " clear " + CStr(numMainClear) + vbCrLf + " numMarked " + CStr(numMarked) + vbCrLf + " numCleared " + CStr(numCleared) + vbCrLf + vbCrLf + " total " + CStr(TotalNumTickets) + vbCrLf + vbCrLf

            ' The message box takes precedence. The text file is written only when no popup is
            ' wanted and lates-only mode is on, and it is named after the enum name of utilityID,
            ' for example Popup_BellCanada.txt. In any other case the summary is not kept.
            If PopupMsgBox = True Then
                MsgBox(strarray(0))
            ElseIf LatesOnly = True Then
                ' The LateReports folder must already exist. If it does not, WriteAllLines throws,
                ' and the Catch makes the function return Nothing, so the built table is lost.
                File.WriteAllLines(Application.StartupPath & "\LateReports\Popup_" & System.Enum.GetName(GetType(ModGV.Utilities), utilityID) & ".txt", strarray)
            End If

            Return dataLac.Tables(0)
        Catch ex As Exception
            ' After the message the function ends without a Return, so the caller gets Nothing.
            ' This applies equally to failures in the schema load, the query and the per-row
            ' conversions.
            MsgBox(ex.Message)
        End Try
    End Function

End Class
