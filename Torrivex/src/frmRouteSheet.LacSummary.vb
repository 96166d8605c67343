' Builds the rows of a locate summary report for one utility over a date range, plus a block of
' totals that is either shown in a message box or written to a file. The query returns one row per
' billing entry, so several raw rows belong to one ticket. The main loop walks them in groups that
' share completing locator, completion date-time and request number, adds up the billing values of
' each group, and produces one summary row per group. Each group is written out at the start of
' the next outer pass, and the last group once more after the loop, so a change to one write-out
' block usually needs the same change in the other. Counters for lateness, call types and utility
' counts are gathered along the way, and the ticket count is left in numRecords.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ComponentGo.Contact
Imports System.Threading
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

#Region " function declarations "

    ''' <summary>
    ''' Returns the report table, or Nothing when any step throws, because the Catch only shows a
    ''' message and the function then ends without a Return. A locatorid of -1 selects every locator
    ''' and applies the Completed filter. Any other value selects only that locator's completions
    ''' and ignores Completed. LatesOnly limits which rows are added to the table but not which
    ''' tickets are counted.
    ''' </summary>
    Private Function CreateLacSummary(ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal locatorid As Integer, ByVal utilityID As Utilities, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True, Optional ByVal UtilityNameforFile As String = "") As DataTable
        Try
            Dim ds3 As New DataSet
            ' Reading the report schema gives Tables(0) the columns filled below. Every result row
            ' is created with NewRow on this table, so a column name missing from the schema
            ' throws at its first assignment and ends in the Catch.
            ds3.ReadXml(Application.StartupPath & "\Reports\XSD\LacReport.xsd")
            ds3.Tables(0).Clear()
            Dim SQL3 As String = String.Empty

            ' Selects completions from midnight of StartDate up to, but not including, midnight of
            ' EndDate, so no completion on EndDate's own day is included. The date parts are not
            ' zero padded, so month three is written as 3. The string is joined directly into both
            ' queries below.
            Dim DateSQL As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 00:00:00'"
            Dim ActualLates As Integer = 0
            Dim ActualAfterHoursLates As Integer = 0
            Dim PCLates As Integer = 0
            Dim EmergLocated As Integer = 0
            Dim numPC As Integer = 0
            Dim StringLates As String = ""
            Dim TotalRecords As Integer = 0

            Dim completedclause As String = ""

            ' Only the all-locators query uses this clause; it picks assignments by whether a
            ' completing locator is set.
            If Completed = True Then
                completedclause = " tbCompletions_Primary.CompletingLocatorID is not null "
            Else
                completedclause = " tbCompletions_Primary.CompletingLocatorID is null "
            End If
            If locatorid = -1 Then
                SQL3 = " SELECT tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision,  tbCompletions_Assignments.ExcavationDate,tbCompletions_Assignments.LocateSubRegionName, tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID,  tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID,  tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, tbCompletions_Primary.CompletingLocatorID,  tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber,  tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID,  tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName,  tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue,  tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName FROM  (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID)  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID)  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON  tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  WHERE " & completedclause & " and " & DateSQL
            Else
                ' The per-locator query carries its own ORDER BY, and both queries are then passed
                ' the same ordering columns below.
                SQL3 = " SELECT tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubRegionName, tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, tbCompletions_Primary.PrimaryID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID,tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber,  tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName FROM (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  " & _
                     "     WHERE tbCompletions_Primary.CompletingLocatorID = " & locatorid & " and " & DateSQL & " ORDER BY tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, tbCompletions_AuxiliaryDetails.PrimaryID, tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_UtilityBillingCategories.FieldTypeCat"
            End If
            modStartup_ConnectToServerDatabase()

            ' The grouping loop only merges adjacent rows, so all billing rows of one ticket must
            ' come back next to each other. The join yields one row per billing entry per utility
            ' per completion.
            Dim dt1Temp3 As DataTable = cnn.SelectTableOrdered(SQL3, "DateCompleted,RequestNumber")

            Dim dr3 As DataRow = Nothing
            ' Key of the group being built, taken from the group's first raw row and compared
            ' against each following row. lastCompletedDate keeps the full date and time, while
            ' the DateCompleted column holds only the short date, so the write-out uses this
            ' variable for TimeCompleted.
            Dim lastRequest As String = "-1"
            Dim lastLocatorID As Integer = -1
            Dim lastCompletedDate As DateTime
            Dim rownumber As Integer = 0

            ' The array upper bound is _EVBENORTotalUtilities, so valid indexes run from 0 to
            ' that value. Each slot is a 0 or 1 flag for whether that utility appears on the
            ' current ticket.
            Dim utility(_EVBENORTotalUtilities) As Integer
            For x As Integer = 0 To utility.Length - 1
                utility(x) = 0
            Next

            ' Call-type counters, raised only when a ticket is written out. The totals text labels
            ' numSewerWOEmerg as numProjects and numPlanningWOEmerg as numSewer.
            Dim numPlanningAll As Integer = 0
            Dim numNA As Integer = 0
            Dim numEmerg As Integer = 0
            Dim numStandardWOEmerg As Integer = 0
            Dim numPlanningWOEmerg As Integer = 0
            Dim numSewerWOEmerg As Integer = 0

            Dim numEmergWORevised As Integer = 0
            Dim numPriorityWORevised As Integer = 0
            Dim numStandardWORevised As Integer = 0
            Dim numSewerWORevised As Integer = 0

            Dim numEmergAll As Integer = 0
            Dim numStandardAll As Integer = 0
            Dim numPriorityAll As Integer = 0

            ' Counts tickets by how many utilities they touch, from one to six; six also holds any
            ' count above six.
            Dim one As Integer = 0
            Dim two As Integer = 0
            Dim three As Integer = 0
            Dim four As Integer = 0
            Dim five As Integer = 0
            Dim six As Integer = 0

            Dim numMarked As Integer = 0
            Dim numCleared As Integer = 0
            ' Per-ticket billing state, reset before each new ticket's rows are read.
            ' payRateQuantity sums the FieldValue of the report utility's billed entries.
            ' previouslycharged marks a PreviouslyCharged entry with value 1. firstmark and
            ' firstclear record MARKED and CLEARED entries with value 1.
            Dim payRateQuantity As Double = 0.0
            Dim previouslycharged As Boolean = False
            Dim firstmark As Boolean = False
            Dim firstclear As Boolean = False
            Dim numNotClearNotMarked As Integer = 0
            Dim unmarkedclearsplit As Integer = 0
            Dim ProductCode As String = String.Empty
            Dim numMarkedSplit As Integer = 0
            ' These are set when a ticket's row is built and read only when that ticket is written
            ' out on the next pass, so during the write-out they describe the same ticket as dr3.
            Dim tempTICKETTYPE As String
            Dim tempRenegotiated As String
            Dim typeint As Integer
            ' Each pass first writes out the ticket built on the previous pass, then builds a new
            ' row from the current raw row, then consumes every raw row of that ticket. Example:
            ' raw rows for request A, A, A, then B, all by the same locator at the same time. The
            ' first pass writes nothing, builds A and consumes three rows. The second pass writes
            ' A, builds B and consumes the last row. The block after the loop writes B.
            Do While rownumber < dt1Temp3.Rows.Count
                ' A ticket is written out only when it has billed quantity for this utility or is
                ' marked previously charged. Other tickets are dropped and appear in none of the
                ' counters below. On the first pass dr3 is still Nothing, so nothing is written.
                If Not dr3 Is Nothing AndAlso (payRateQuantity > 0 Or previouslycharged) Then
                    Dim NumberOfUtilities As Integer = 0
                    ' Adds up the utility flags set for this ticket. For example, flags at indexes
                    ' 2 and 5 give 2, which raises two by one.
                    For i As Integer = 0 To utility.Length - 1
                        NumberOfUtilities = NumberOfUtilities + utility(i)
                    Next
                    If NumberOfUtilities > 6 Then
                        NumberOfUtilities = 6
                    End If

                    If NumberOfUtilities = 1 Then
                        one = one + 1
                    ElseIf NumberOfUtilities = 2 Then
                        two = two + 1
                    ElseIf NumberOfUtilities = 3 Then
                        three = three + 1
                    ElseIf NumberOfUtilities = 4 Then
                        four = four + 1
                    ElseIf NumberOfUtilities = 5 Then
                        five = five + 1
                    ElseIf NumberOfUtilities > 5 Then
                        six = six + 1
                    End If
                    ' The product code depends on the report's utility. The first pair calls
                    ' GetBellProductCode with the ticket type, utility count and transmit date.
                    ' The second pair uses ProductCode from the ticket's last matching billing
                    ' entry, such as Marked or Field Clear. Any other utility gets N/A.
                    If utilityID = Utilities.BellCanada Or utilityID = Utilities.BellAliant Then
                        dr3("ProductCode") = GetBellProductCode(CType(dr3("TicketType"), String), NumberOfUtilities, dr3("TransmitDate"))
                    ElseIf utilityID = Utilities.HydroOne Or utilityID = Utilities.HydroOneHaldimand Then
                        dr3("ProductCode") = ProductCode
                    Else
                        dr3("ProductCode") = "N/A"
                    End If
                    dr3("NumOfUtilities") = NumberOfUtilities
                    ' lastCompletedDate still holds this ticket's completion time, because it is
                    ' only reassigned after the write-out, when the next ticket's row is built.
                    If IsDBNull(dr3("DateCompleted")) = False Then
                        dr3("TimeCompleted") = FormatDateTime(lastCompletedDate, DateFormat.ShortTime)
                    Else
                        dr3("TimeCompleted") = String.Empty
                    End If
                    ' On-premise time in decimal hours, from the hour and minute parts of Timeout
                    ' minus TimeIn. For example, 09:15 to 10:45 gives 1 + 30/60 = 1.5. Seconds are
                    ' dropped. Hours is the hour component of the span, 0 to 23, so whole days do
                    ' not contribute.
                    If IsDBNull(dr3("TimeIn")) = False And IsDBNull(dr3("Timeout")) = False Then
                        Dim timein As DateTime = CType(dr3("TimeIn"), Date)
                        Dim timeOut As DateTime = CType(dr3("TimeOut"), Date)
                        Dim onpremise As TimeSpan = timeOut.Subtract(timein)
                        dr3("OnPremise") = onpremise.Hours + (onpremise.Minutes / 60.0)
                    Else
                        dr3("OnPremise") = String.Empty.ToString
                    End If
                    dr3("FirstCompletedDate") = FormatDateTime(CType(dr3("DateCompleted"), DateTime), DateFormat.ShortDate)
                    ' A previously charged ticket is written with zero billed units even when
                    ' payRateQuantity is above zero.
                    If previouslycharged Then
                        dr3("BilledUnits") = 0
                    Else
                        dr3("BilledUnits") = payRateQuantity
                    End If
                    ' Only emergency tickets get EmergArrivedWithinTwoHrs here. Other tickets
                    ' leave the column unset, and the checks below skip it when it is DBNull.
                    If dr3("TicketType") = "Emergency" Then
                        dr3("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(dr3)
                    End If

                    ' Marked and Cleared are 0 or 1 per ticket, however many MARKED or CLEARED
                    ' entries it has, so numMarked and numCleared count tickets, not entries.
                    dr3("Marked") = 0
                    dr3("Cleared") = 0
                    If firstmark Then
                        dr3("Marked") = 1
                        numMarked = numMarked + 1
                    End If
                    If firstclear Then
                        dr3("Cleared") = 1
                        numCleared = numCleared + 1
                    End If
                    ' In lates-only mode a row is kept when its LocatedBeforeWorkBeginDate is N
                    ' or, for an emergency, when EmergArrivedWithinTwoHrs gave N. The counters
                    ' below still include every written-out ticket.
                    If LatesOnly Then
                        If dr3("LocatedBeforeWorkBeginDate") = "N" Then
                            ds3.Tables(0).Rows.Add(dr3)
                        End If
                        If IsDBNull(dr3("EmergArrivedWithinTwoHrs")) = False Then
                            If dr3("EmergArrivedWithinTwoHrs") = "N" Then
                                ds3.Tables(0).Rows.Add(dr3)
                            End If
                        End If
                    Else
                        ds3.Tables(0).Rows.Add(dr3)
                    End If
                    ' typeint still holds the call type of the ticket in dr3, because it is only
                    ' reassigned when the next row is built. Emergency tickets are split by
                    ' IsAfterHours on the transmit date. The other cases count all tickets of the
                    ' type and, separately, those whose work-begin and excavation date strings
                    ' differ.
                    Select Case typeint
                        Case CallTypes.Emergency
                            numEmergAll = numEmergAll + 1
                            If IsAfterHours(dr3("TransmitDate")) Then
                                numEmerg = numEmerg + 1
                            Else
                                numStandardWOEmerg = numStandardWOEmerg + 1
                            End If
                        ' This range, like the one in the row-building Select, depends on the
                        ' numeric order of the CallTypes values from Highpriority to
                        ' EmergencyEvening.
                        Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                            If tempTICKETTYPE <> tempRenegotiated Then
                                numPriorityWORevised = numPriorityWORevised + 1
                            End If
                            numPriorityAll = numPriorityAll + 1
                        Case CallTypes.Project
                            If tempTICKETTYPE <> tempRenegotiated Then
                                numSewerWORevised = numSewerWORevised + 1
                            End If
                            numSewerWOEmerg = numSewerWOEmerg + 1
                        Case CallTypes.Standard
                            If tempTICKETTYPE <> tempRenegotiated Then
                                numStandardWORevised = numStandardWORevised + 1
                            End If
                            numStandardAll = numStandardAll + 1
                        Case CallTypes.SewerLateral
                            numPlanningWOEmerg = numPlanningWOEmerg + 1
                    End Select

                    TotalRecords = TotalRecords + 1
                    ' Counts late tickets whose call type lies from Standard up to, but not
                    ' including, EveningShift in CallTypes numeric order. Each such request number
                    ' is appended on its own line to StringLates.
                    If CBool(dr3("LocatedBeforeWorkBeginDate") = "N" And typeint >= CallTypes.Standard And typeint < CallTypes.EveningShift) Then
                        ActualLates = ActualLates + 1
                        StringLates = StringLates & vbCrLf & lastRequest

                    End If

                    ' Priority lates use the same Highpriority to EmergencyEvening range that sets
                    ' the Priority ticket type.
                    If CBool(dr3("LocatedBeforeWorkBeginDate") = "N" And typeint >= CallTypes.Highpriority And typeint <= CallTypes.EmergencyEvening) Then
                        PCLates = PCLates + 1
                    End If
                    ' A late emergency is counted as after-hours when IsAfterHours holds for its
                    ' transmit date. Otherwise it goes into EmergLocated, which the totals text
                    ' shows as EmergLates.
                    If IsDBNull(dr3("EmergArrivedWithinTwoHrs")) = False Then
                        If CBool(dr3("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(dr3("TransmitDate"))) Then
                            ActualAfterHoursLates = ActualAfterHoursLates + 1
                        ElseIf dr3("EmergArrivedWithinTwoHrs") = "N" Then
                            EmergLocated = EmergLocated + 1
                        End If
                    End If
                End If
                ' The per-ticket state is reset only after the previous ticket was written out;
                ' resetting earlier would write that ticket with empty values.
                payRateQuantity = 0.0

                ProductCode = String.Empty
                previouslycharged = False
                ' The flags are cleared for every ticket before its billing rows are read.
                For i As Integer = 0 To utility.Length - 1
                    utility(i) = 0
                Next
                firstmark = False
                firstclear = False
                ' The new row is not yet in the table; it is added only during its write-out, and
                ' only if it is billable.
                dr3 = ds3.Tables(0).NewRow()
                dr3("LocatorID") = dt1Temp3.Rows(rownumber).Item("CompletingLocatorID")
                ' tempcompletedate keeps the full date and time for InvoiceYear and InvoiceMonth.
                ' The DateCompleted column receives only the short date string, so the later
                ' comparisons against it work at day level.
                Dim tempcompletedate As DateTime = CType(dt1Temp3.Rows(rownumber).Item("DateCompleted"), Date)
                dr3("DateCompleted") = FormatDateTime(dt1Temp3.Rows(rownumber).Item("DateCompleted"), DateFormat.ShortDate)
                ' The area is looked up once per ticket, from the group's first raw row.
                dr3("LocArea") = GetLocArea(CInt(dt1Temp3.Rows(rownumber).Item("AssignmentID")), utilityID)
                ' A missing transmit date only raises a message; the row is still built with
                ' TransmitDate unset.
                If IsDBNull(dt1Temp3.Rows(rownumber).Item("TransmitDate")) Then
                    MsgBox("Ticket with null TransmitDate:" & dt1Temp3.Rows(rownumber).Item("RequestNumber"))
                End If
                If IsDBNull(dt1Temp3.Rows(rownumber).Item("TransmitDate")) = False Then
                    dr3("TransmitDate") = FormatDateTime(CDate(dt1Temp3.Rows(rownumber).Item("TransmitDate")), DateFormat.GeneralDate)
                End If

                If IsDBNull(dt1Temp3.Rows(rownumber).Item("OriginalExcavationDate")) = False Then
                    dr3("WorkBeginDate") = FormatDateTime(CDate(dt1Temp3.Rows(rownumber).Item("OriginalExcavationDate")), DateFormat.ShortDate)
                End If
                If IsDBNull(dt1Temp3.Rows(rownumber).Item("CallDate")) = False Then
                    dr3("CreateDate") = FormatDateTime(CDate(dt1Temp3.Rows(rownumber).Item("CallDate")), DateFormat.ShortDate)
                End If
                If IsDBNull(dt1Temp3.Rows(rownumber).Item("ExcavationDate")) = False Then
                    dr3("RenegotiatedDate") = FormatDateTime(CDate(dt1Temp3.Rows(rownumber).Item("ExcavationDate")), DateFormat.ShortDate)
                End If
                ' TimeIn and Timeout are copied unformatted for the on-premise calculation.
                ' ArriveTime holds the formatted arrival time or DBNull.
                dr3("TimeIn") = dt1Temp3.Rows(rownumber).Item("TimeIn")
                dr3("Timeout") = dt1Temp3.Rows(rownumber).Item("Timeout")
                If IsDBNull(dt1Temp3.Rows(rownumber).Item("TimeIn")) = False Then
                    dr3("ArriveTime") = FormatDateTime(CDate(dt1Temp3.Rows(rownumber).Item("TimeIn")), DateFormat.GeneralDate)
                Else
                    dr3("ArriveTime") = DBNull.Value
                End If
                ' tempTICKETTYPE holds the original work-begin date and tempRenegotiated holds the
                ' current excavation date, both as short-date strings, empty when the date is
                ' missing. They differ when the date moved to another day or only one of them is
                ' missing, which the flush counts as revised.
                tempTICKETTYPE = dr3("WorkBeginDate").ToString
                tempRenegotiated = dr3("RenegotiatedDate").ToString
                typeint = CInt(dt1Temp3.Rows(rownumber).Item("CallTypeID"))
                If IsDBNull(dr3("RenegotiatedDate")) Then
                    MsgBox("Nulldate " & dt1Temp3.Rows(rownumber).Item("RequestNumber"))
                End If
                dr3("Municipality") = dt1Temp3.Rows(rownumber).Item("LocateSubRegionName")
                dr3("Address") = dt1Temp3.Rows(rownumber).Item("LocateAddress")
                If IsDBNull(dt1Temp3.Rows(rownumber).Item("ExcavatorName")) = False Then
                    dr3("Excavator") = dt1Temp3.Rows(rownumber).Item("ExcavatorName")
                End If
                ' Sets TicketType and the Y/N lateness flag. Emergency, Private and SewerLateral
                ' tickets are always Y. For the other types both dates are day-level, so the
                ' minute DateDiff is positive only when the excavation date falls on a later day
                ' than the completion. Completion on day 4 with excavation on day 5 gives Y;
                ' completion on the same day gives N. A missing excavation date gives Y. An
                ' unknown call type shows the request number and leaves both columns unset.
                Select Case CInt(dt1Temp3.Rows(rownumber).Item("CallTypeID"))
                    Case CallTypes.Emergency   'Emergency
                        dr3("TicketType") = "Emergency"
                        dr3("LocatedBeforeWorkBeginDate") = "Y"

                    Case CallTypes.Private  'Private
                        dr3("TicketType") = "Private"
                        dr3("LocatedBeforeWorkBeginDate") = "Y"

                    Case CallTypes.SewerLateral
                        dr3("TicketType") = "SewerLateral"
                        dr3("LocatedBeforeWorkBeginDate") = "Y"

                    Case CallTypes.Project  'Project
                        dr3("TicketType") = "Project"
                        If IsDBNull(dr3("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CType(dr3("DateCompleted"), Date), CDate(dr3("RenegotiatedDate"))) > 0 Then
                            dr3("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            dr3("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Standard
                        dr3("TicketType") = "Standard"
                        If IsDBNull(dr3("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CType(dr3("DateCompleted"), Date), CDate(dr3("RenegotiatedDate"))) > 0 Then
                            dr3("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            dr3("LocatedBeforeWorkBeginDate") = "N"
                        End If

                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                        dr3("TicketType") = "Priority"
                        Dim tocompare As DateTime = CType(dr3("DateCompleted"), Date)
                        Dim renegotiatedcompare As DateTime = If(IsDBNull(dr3("RenegotiatedDate")), Nothing, CDate(dr3("RenegotiatedDate")))
                        ' Priority tickets are also Y when completed on the same day and month as
                        ' the excavation date, so completing on the excavation day itself is not
                        ' late for this type. When the excavation date is missing,
                        ' renegotiatedcompare is the default DateTime, but the IsDBNull test
                        ' already makes the result Y.
                        If (IsDBNull(dr3("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CType(dr3("DateCompleted"), Date), CDate(dr3("RenegotiatedDate"))) > 0 Or (tocompare.Day = renegotiatedcompare.Day And tocompare.Month = renegotiatedcompare.Month)) Then
                            dr3("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            dr3("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    ' Planning tickets are counted here, when the row is built, so numPlanningAll
                    ' includes tickets later dropped as unbilled.
                    Case CallTypes.Planning ' 10 is planning
                        dr3("TicketType") = "Planning"
                        If IsDBNull(dr3("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CType(dr3("DateCompleted"), Date), CDate(dr3("RenegotiatedDate"))) > 0 Then
                            dr3("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            dr3("LocatedBeforeWorkBeginDate") = "N"
                        End If
                        numPlanningAll = numPlanningAll + 1
                    Case Else
                        MsgBox(dt1Temp3.Rows(rownumber).Item("RequestNumber"))
                End Select
                If IsDBNull(dr3("LocatedBeforeWorkBeginDate")) = False AndAlso dr3("LocatedBeforeWorkBeginDate") = "N" Then
                End If
                ' Invoice year and month come from the completion date of the ticket's first raw
                ' row.
                dr3("InvoiceYear") = tempcompletedate.Date.Year
                dr3("InvoiceMonth") = tempcompletedate.Date.Month
                dr3("RequestNum") = dt1Temp3.Rows(rownumber).Item("RequestNumber")
                dr3("ExcavatorName") = dt1Temp3.Rows(rownumber).Item("ExcavatorName")
                ' Dash holds the PrimaryID of the group's first raw row.
                dr3("Dash") = dt1Temp3.Rows(rownumber).Item("PrimaryID")
                Dim doesNotCount As Integer
                dr3("LocateCo") = "EVBENOR"
                ' The group key comes from the current raw row, so the inner loop's condition
                ' holds for that row and consumes at least one row, which keeps the outer loop
                ' advancing.
                lastLocatorID = dt1Temp3.Rows(rownumber).Item("CompletingLocatorID")
                lastCompletedDate = CDate(dt1Temp3.Rows(rownumber).Item("DateCompleted"))
                lastRequest = dt1Temp3.Rows(rownumber).Item("RequestNumber")
                ' Consumes raw rows while locator, completion date-time and request number match
                ' the key. Each row is one billing entry for one utility. Only entries of the
                ' report's utility change the billing state, while entries of any utility can set
                ' that utility's flag.
                Do While rownumber < dt1Temp3.Rows.Count AndAlso dt1Temp3.Rows(rownumber).Item("CompletingLocatorID") = lastLocatorID AndAlso dt1Temp3.Rows(rownumber).Item("DateCompleted") = lastCompletedDate AndAlso dt1Temp3.Rows(rownumber).Item("RequestNumber") = lastRequest

                    ' Only entries of the report's utility with a positive value are read for
                    ' billing; entries with a zero or DBNull value leave the billing state
                    ' unchanged.
                    If utilityID = dt1Temp3.Rows(rownumber).Item("UtilityID") AndAlso IsDBNull(dt1Temp3.Rows.Item(rownumber).Item("FieldValue")) = False AndAlso dt1Temp3.Rows.Item(rownumber).Item("FieldValue") > 0 Then

                        ' NotApplicable and LookupCleared entries add nothing. A MARKED or CLEARED
                        ' entry counts only with value 1. With any other positive value it fails
                        ' its test and reaches the Else branch, where its value is added to
                        ' payRateQuantity.
                        If dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.NotApplicable Or dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.LookupCleared Then
                        ElseIf dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.MARKED And dt1Temp3.Rows.Item(rownumber).Item("FieldValue") = 1 Then
                            firstmark = True

                        ElseIf dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.CLEARED And dt1Temp3.Rows.Item(rownumber).Item("FieldValue") = 1 Then
                            firstclear = True
                        ElseIf dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.UnmarkedClear Then
                            unmarkedclearsplit = unmarkedclearsplit + dt1Temp3.Rows.Item(rownumber).Item("FieldValue")
                            payRateQuantity = payRateQuantity + dt1Temp3.Rows.Item(rownumber).Item("FieldValue")
                            numNotClearNotMarked = numNotClearNotMarked + dt1Temp3.Rows.Item(rownumber).Item("FieldValue")
                            ProductCode = "Unmarked Clear"
                        Else
                            ' Every other positive entry is billed. Marked categories also add to
                            ' the main total, and field-clear categories add to the clear total.
                            ' When a ticket has several such entries, ProductCode keeps the one
                            ' from the last row read.
                            payRateQuantity = payRateQuantity + dt1Temp3.Rows.Item(rownumber).Item("FieldValue")
                            If dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.M Or dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.P Or dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.P Or dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.CB Or dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.S Or dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.HaltonStreet Then
                                numMarkedSplit = numMarkedSplit + dt1Temp3.Rows.Item(rownumber).Item("FieldValue")
                                ProductCode = "Marked"
                            End If
                            If dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.FC Or dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.FieldClear Or dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.OC Then
                                numNotClearNotMarked = numNotClearNotMarked + dt1Temp3.Rows.Item(rownumber).Item("FieldValue")
                                ProductCode = "Field Clear"
                            End If
                        End If
                        ' numPC counts entries, not tickets, so a ticket with two such entries
                        ' adds two.
                        If dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.PreviouslyCharged And dt1Temp3.Rows.Item(rownumber).Item("FieldValue") = 1 Then
                            previouslycharged = True
                            numPC = numPC + 1
                        End If
                        If dt1Temp3.Rows.Item(rownumber).Item("UtilityBillingCatID") = BillingCategories.NotApplicable And dt1Temp3.Rows.Item(rownumber).Item("FieldValue") = 0 Then
                            numNA = numNA + 1
                        End If
                    End If
                    ' doesNotCount is 0 only when DoesCountToIncreaseBillingRate accepts the
                    ' category and the value is present.
                    If DoesCountToIncreaseBillingRate(dt1Temp3.Rows(rownumber).Item("UtilityBillingCatID")) AndAlso IsDBNull(dt1Temp3.Rows(rownumber).Item("FieldValue")) = False Then
                        doesNotCount = 0
                    Else
                        doesNotCount = 1
                    End If
                    ' The flag for a row's utility is set unless the row belongs to another
                    ' utility and either does not count or has value 0. Rows of the report's own
                    ' utility always set its flag. For example, with the report on utility 3, a
                    ' counting entry of utility 7 with value 2 sets flag 7; the same entry with
                    ' value 0 does not; any entry of utility 3 sets flag 3.
                    If (doesNotCount <> 0 OrElse dt1Temp3.Rows(rownumber).Item("FieldValue") = 0) And dt1Temp3.Rows(rownumber).Item("UtilityID") <> utilityID Then
                    Else
                        ' UtilityID is used directly as the index, so every UtilityID must lie
                        ' between 0 and _EVBENORTotalUtilities. Otherwise the lookup throws and
                        ' the whole summary ends in the Catch below.
                        utility(dt1Temp3.Rows(rownumber).Item("UtilityID")) = 1
                    End If
                    ' Advancing here ends both loops. When the inner loop stops, the outer loop's
                    ' next pass starts at the row after the ticket's last entry.
                    rownumber = rownumber + 1

                Loop
            Loop
            ' Writes out the last ticket, which the outer loop built but never reached a later
            ' pass to write. This block mirrors the one inside the loop, with two differences.
            ' Every utility outside the first pair gets N/A as its product code. Non-emergency
            ' tickets get a single space in EmergArrivedWithinTwoHrs.
            If Not dr3 Is Nothing AndAlso (payRateQuantity > 0 Or previouslycharged) Then
                Dim NumberOfUtilities As Integer = 0
                For i As Integer = 0 To utility.Length - 1
                    NumberOfUtilities = NumberOfUtilities + utility(i)
                Next
                If NumberOfUtilities > 6 Then
                    NumberOfUtilities = 6
                End If

                If NumberOfUtilities = 1 Then
                    one = one + 1
                ElseIf NumberOfUtilities = 2 Then
                    two = two + 1
                ElseIf NumberOfUtilities = 3 Then
                    three = three + 1
                ElseIf NumberOfUtilities = 4 Then
                    four = four + 1
                ElseIf NumberOfUtilities = 5 Then
                    five = five + 1
                ElseIf NumberOfUtilities > 5 Then
                    six = six + 1
                End If
                If utilityID = Utilities.BellCanada Or utilityID = Utilities.BellAliant Then
                    dr3("ProductCode") = GetBellProductCode(CType(dr3("TicketType"), String), NumberOfUtilities, dr3("TransmitDate"))
                Else
                    dr3("ProductCode") = "N/A"
                End If
                dr3("NumOfUtilities") = NumberOfUtilities
                If IsDBNull(dr3("DateCompleted")) = False Then
                    Dim tempcompletedate As DateTime = lastCompletedDate
                    dr3("TimeCompleted") = FormatDateTime(tempcompletedate, DateFormat.ShortTime)
                Else
                    dr3("TimeCompleted") = String.Empty
                End If
                If IsDBNull(dr3("TimeIn")) = False And IsDBNull(dr3("Timeout")) = False Then
                    Dim timein As DateTime = CType(dr3("TimeIn"), Date)
                    Dim timeOut As DateTime = CType(dr3("TimeOut"), Date)
                    Dim onpremise As TimeSpan = timeOut.Subtract(timein)
                    dr3("OnPremise") = onpremise.Hours + (onpremise.Minutes / 60.0)
                Else
                    dr3("OnPremise") = String.Empty.ToString
                End If
                dr3("FirstCompletedDate") = FormatDateTime(CType(dr3("DateCompleted"), DateTime), DateFormat.ShortDate)

                If previouslycharged Then
                    dr3("BilledUnits") = 0
                Else
                    dr3("BilledUnits") = payRateQuantity
                End If
                If dr3("TicketType") = "Emergency" Then
                    dr3("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(dr3)
                Else
                    dr3("EmergArrivedWithinTwoHrs") = " "
                End If

                dr3("Marked") = 0
                dr3("Cleared") = 0
                If firstmark Then
                    dr3("Marked") = 1
                    numMarked = numMarked + 1
                End If
                If firstclear Then
                    dr3("Cleared") = 1
                    numCleared = numCleared + 1
                End If
                If LatesOnly Then
                    If dr3("LocatedBeforeWorkBeginDate") = "N" Then
                        ds3.Tables(0).Rows.Add(dr3)
                    End If
                    If IsDBNull(dr3("EmergArrivedWithinTwoHrs")) = False Then
                        If dr3("EmergArrivedWithinTwoHrs") = "N" Then
                            ds3.Tables(0).Rows.Add(dr3)
                        End If
                    End If
                Else
                    ds3.Tables(0).Rows.Add(dr3)
                End If
                ' These are the same counters as in the loop; typeint still belongs to this last
                ' ticket.
                Select Case typeint
                    Case CallTypes.Emergency
                        numEmergAll = numEmergAll + 1
                        If IsAfterHours(dr3("TransmitDate")) Then
                            numEmerg = numEmerg + 1
                        Else
                            numStandardWOEmerg = numStandardWOEmerg + 1
                        End If
                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                        If tempTICKETTYPE <> tempRenegotiated Then
                            numPriorityWORevised = numPriorityWORevised + 1
                        End If
                        numPriorityAll = numPriorityAll + 1
                    Case CallTypes.Project
                        If tempTICKETTYPE <> tempRenegotiated Then
                            numSewerWORevised = numSewerWORevised + 1
                        End If
                        numSewerWOEmerg = numSewerWOEmerg + 1
                    Case CallTypes.Standard
                        If tempTICKETTYPE <> tempRenegotiated Then
                            numStandardWORevised = numStandardWORevised + 1
                        End If
                        numStandardAll = numStandardAll + 1
                    Case CallTypes.SewerLateral
                        numPlanningWOEmerg = numPlanningWOEmerg + 1
                End Select

                TotalRecords = TotalRecords + 1

                If CBool(dr3("LocatedBeforeWorkBeginDate") = "N" And typeint >= CallTypes.Standard And typeint < CallTypes.EveningShift) Then
                    ActualLates = ActualLates + 1
                    StringLates = StringLates & vbCrLf & lastRequest

                End If
                If CBool(dr3("LocatedBeforeWorkBeginDate") = "N" And typeint >= CallTypes.Highpriority And typeint <= CallTypes.EmergencyEvening) Then
                    PCLates = PCLates + 1
                End If
                If IsDBNull(dr3("EmergArrivedWithinTwoHrs")) = False Then
                    If CBool(dr3("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(dr3("TransmitDate"))) Then
                        ActualAfterHoursLates = ActualAfterHoursLates + 1
                    ElseIf dr3("EmergArrivedWithinTwoHrs") = "N" Then
                        EmergLocated = EmergLocated + 1
                    End If
                End If
            End If
            ' The totals text is built once from all counters, and only the first element of
            ' lateinfo is set.
            Dim lateinfo(1) As String
            lateinfo(0) = "lates: " & ActualLates & vbCrLf & "EmergLates:" & EmergLocated & vbCrLf & _
                           "AterHoursLates:" & ActualAfterHoursLates & vbCrLf & "PriorityLates:" & PCLates & vbCrLf & _
                           " numPC " & numPC & vbCrLf & _
                           " numStandard " & numStandardAll & "Revised " & numStandardWORevised & vbCrLf & _
                           " numProjects " & numSewerWOEmerg & "Revised " & numSewerWORevised & vbCrLf & _
                           " numPriority " & numPriorityAll & "Revised " & numPriorityWORevised & vbCrLf & _
                           " numEmerg " & numEmergAll & "Revised " & numEmergWORevised & vbCrLf & _
                           " numAfterEmerg " & numEmerg & "Revised " & numEmergWORevised & vbCrLf & _
                           " numStandardEmerg " & numStandardWOEmerg & "Revised " & numEmergWORevised & vbCrLf & _
                           " numSewer " & numPlanningWOEmerg & vbCrLf & _
                           " numNA " & numNA & vbCrLf & vbCrLf & _
                           " one utilities " & one & vbCrLf & _
                           " two utilities " & two & vbCrLf & _
                            " three utilities " & three & vbCrLf & _
                             " four utilities " & four & vbCrLf & _
                             " five utilities " & five & vbCrLf & _
                              " six utilities " & six & vbCrLf & vbCrLf & _
                              " main " & numMarkedSplit & vbCrLf & _
                            " clear " & numNotClearNotMarked & vbCrLf & _
                             " numMarked " & numMarked & vbCrLf & _
                             " numCleared " & numCleared & vbCrLf & vbCrLf & _
                             " total " & TotalRecords & vbCrLf & vbCrLf

            ' With no file name the totals appear in a message box. Otherwise they are written to
            ' Popup_ plus the name plus .txt in the LateReports folder under the startup path,
            ' replacing any existing file. A missing folder makes WriteAllLines throw, which ends
            ' in the Catch and returns Nothing.
            If UtilityNameforFile = String.Empty Then
                MsgBox(lateinfo(0))
            Else
                IO.File.WriteAllLines(Application.StartupPath & "\LateReports\" & "Popup_" & UtilityNameforFile & ".txt", lateinfo)
            End If

            ' numRecords receives the number of tickets written out, including those left out of
            ' the table in lates-only mode.
            numRecords = TotalRecords
            Return ds3.Tables(0)
        Catch ex As Exception
            ' Shows the message and stack trace. The function then returns Nothing, so callers
            ' must handle a missing table.
            MsgBox(ex.Message & ex.StackTrace)
        End Try

    End Function

#End Region


End Class
