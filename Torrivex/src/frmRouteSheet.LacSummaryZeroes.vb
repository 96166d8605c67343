' Builds a report table for one utility that holds only the tickets whose billed units for that
' utility add up to zero, along with a summary of counts over those tickets. The query returns one
' row per billing entry, and a ticket's rows sit next to each other. The outer loop starts an
' output row from the first row of a ticket, and the inner loop folds the rest of that ticket's
' rows into per-ticket state: billed units, marked and cleared flags, and which utilities are
' present. The next pass of the outer loop finishes that row and adds it when the billed sum is
' zero; the block after the loop does the same for the last ticket. Report-wide counters build up
' across tickets and end in a message box or a text file before the table is returned.
Imports Torrivex.modGV
Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passing locatorid -1 selects every locator, and Completed then chooses whether
    ''' CompletingLocatorID must be set or null; any other value filters on that one locator and
    ''' Completed is ignored. LatesOnly limits the rows returned but not the counts, and
    ''' PopMessageBox chooses between a message box and a file for the summary. On any exception the
    ''' function shows the error and returns Nothing, because no Return runs after the Catch.
    ''' </summary>
    Private Function CreateLacSummaryZeroes(ByVal StartDate As Date, ByVal EndDate As Date, ByVal locatorid As Integer, ByVal utilityID As Utilities, Optional LatesOnly As Boolean = False, Optional Completed As Boolean = True, Optional PopMessageBox As Boolean = True) As DataTable

        Try
            Dim ds As New DataSet
            ' The DataSet read from LacReport.xsd supplies the output table in Tables(0), and
            ' every column name written below must exist in it; Clear makes the table start with
            ' no rows.
            ds.ReadXml(Application.StartupPath & "\Reports\XSD\LacReport.xsd")
            ds.Tables(0).Clear()


            Dim strComm As String = String.Empty
            ' Builds an inclusive lower bound and an exclusive upper bound at midnight, so
            ' completions on EndDate itself are left out. The parts are not zero-padded: month 3,
            ' day 5 gives "-3-5 00:00:00".
            Dim dateRange As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 00:00:00'"

            ' These counters are totals for the whole report and are never reset between tickets;
            ' only the tickets that reach the zero-billed block add to most of them.
            Dim numLates As Integer = 0
            Dim numEmergLates As Integer = 0
            Dim numAfterEmergLates As Integer = 0
            Dim numPriorityLates As Integer = 0
            Dim numPC As Integer = 0
            Dim CsvOut As String = String.Empty
            Dim numIncomplete As Integer = 0
            ' NumDashes counts NotApplicable billing rows with value 0 for the chosen utility.
            Dim NumDashes As Integer
            Dim numPlanning As Integer
            Dim numStandard As Integer
            Dim numProjects As Integer
            Dim numPriority As Integer
            Dim numEmerg As Integer
            Dim numAfterEmerg As Integer
            Dim numStandardEmerg As Integer
            Dim numSewer As Integer
            Dim numStandardsRevised As Integer
            Dim numProjRevised As Integer
            Dim numPriorityRevised As Integer
            Dim numEmergRevised As Integer
            Dim numSingleUte As Integer
            Dim numTwoUtilities As Integer
            Dim numThreeUtilities As Integer
            Dim numFourUtilities As Integer
            Dim numFiveUtilities As Integer
            ' BilledUnit, previouslyCharged, tmpMarked and tmpCleared describe only the ticket
            ' being built and are reset before each new output row.
            Dim BilledUnit As Double
            Dim previouslyCharged As Boolean
            Dim tmpMarked As Boolean
            Dim tmpCleared As Boolean
            ' clearNum and markedclear are report-wide sums of FieldValue, taken from every ticket
            ' of the chosen utility whether or not that ticket is written.
            Dim clearNum As Integer
            Dim markedclear As Integer
            Dim numMarked As Integer
            Dim numCleared As Integer
            ' CTType holds the call type of the ticket being built, so the counting step can still
            ' read it after the row is finished.
            Dim CTType As Integer
            ' These hold the short-date strings of the original and the renegotiated work begin
            ' dates; when they differ, the ticket counts as revised.
            Dim tmpWorkBeginDate As String
            Dim tmpRPDDate As String
            Dim ctr As Integer


            ' This condition is used only by the all-locators query.
            Dim locatorCondition As String = String.Empty
            If Completed Then
                locatorCondition = " tbCompletions_Primary.CompletingLocatorID is not null "
            Else
                locatorCondition = " tbCompletions_Primary.CompletingLocatorID is null "
            End If

            If locatorid = -1 Then

                ' The rows are sorted by DateCompleted and then RequestNumber, so billing rows for
                ' the same completion and request fall next to each other.
                strComm = " SELECT tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision,  tbCompletions_Assignments.ExcavationDate,tbCompletions_Assignments.LocateSubRegionName, tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID,  tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID,  tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, tbCompletions_Primary.CompletingLocatorID,  tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber,  tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID,  tbCompletions_AuxiliaryDetails.UtilityID, " & _
                "tbAdmin_Utilities.UtilityName,  tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue,  tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName FROM  (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID)  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID)  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON  tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  WHERE " & locatorCondition & " and " & dateRange & " ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"

            Else
                ' The rows are sorted by locator name, then request, PrimaryID, utility and
                ' billing category, which keeps each ticket's billing rows together.
                strComm = " SELECT tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubRegionName, tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, tbCompletions_Primary.PrimaryID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID,tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber,  tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName FROM (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID       WHERE tbCompletions_Primary.CompletingLocatorID = " & locatorid & " and " & dateRange & " ORDER BY tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, tbCompletions_AuxiliaryDetails.PrimaryID, tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_UtilityBillingCategories.FieldTypeCat"

            End If

            modStartup_ConnectToServerDatabase()
            ' tblTemp holds one row per billing entry, so a single ticket can span many rows.
            Dim tblTemp As DataTable = cnn.SelectTable(strComm, True, False)

            Dim thisRow As DataRow = Nothing
            ' The prev* values hold the key of the ticket being built, made of locator, completion
            ' time and request number. They are set before the inner loop first compares them.
            Dim prevRequestNum As String = "-1"
            Dim prevLocID As Integer = -1
            Dim prevCompDate As Date
            Dim Utes As Integer = 0
            ' VB treats the bound as the upper index, so the array has _EVBENORTotalUtilities + 1
            ' slots and is indexed directly by UtilityID.
            Dim numUtilitiesInTicket(_EVBENORTotalUtilities) As Integer
            For t = 0 To numUtilitiesInTicket.Length - 1
                numUtilitiesInTicket(t) = 0
            Next

            ' Every counter starts at zero, so a table with no rows produces a summary of all
            ' zeros.
            numPlanning = 0
            NumDashes = 0
            numStandard = 0
            numProjects = 0
            numPriority = 0
            numEmerg = 0
            numAfterEmerg = 0
            numStandardEmerg = 0
            numSewer = 0
            numStandardsRevised = 0
            numProjRevised = 0
            numPriorityRevised = 0
            numEmergRevised = 0
            numSingleUte = 0
            numTwoUtilities = 0
            numThreeUtilities = 0
            numFourUtilities = 0
            numFiveUtilities = 0
            BilledUnit = 0
            previouslyCharged = False
            tmpMarked = False
            tmpCleared = False
            numMarked = 0
            numCleared = 0
            markedclear = 0
            clearNum = 0
            ctr = 0

            Dim row As DataRow
            ' When the query returns nothing, row stays Nothing, neither loop runs, and thisRow
            ' stays Nothing, so an empty table is returned.
            If tblTemp.Rows.Count > 0 Then
                row = tblTemp.Rows(0)
            End If

            ' Each pass of this loop closes the previous ticket and then consumes every row of the
            ' next ticket, so ctr only moves forward inside the inner loop.
            While ctr < tblTemp.Rows.Count
                ' On the first pass no ticket has been started yet, so there is nothing to finish.
                If thisRow IsNot Nothing Then
                    ' Only a ticket whose summed FieldValue for the chosen utility is exactly 0 is
                    ' finished, counted and added; any other ticket is dropped without a trace in
                    ' the table.
                    If BilledUnit = 0 Then
                        Dim NumUtilities As Integer = 0
                        ' Each slot holds 0 or 1, so the sum is the number of distinct utilities
                        ' that counted on this ticket.
                        For t = 0 To numUtilitiesInTicket.Length - 1
                            NumUtilities += numUtilitiesInTicket(t)
                        Next

                        ' Any count above five is reported as five: seven utilities raise
                        ' numFiveUtilities. A count of 0 raises no bucket at all.
                        If NumUtilities > 5 Then
                            NumUtilities = 5
                        End If

                        If NumUtilities = 1 Then
                            numSingleUte = numSingleUte + 1
                        ElseIf NumUtilities = 2 Then
                            numTwoUtilities = numTwoUtilities + 1
                        ElseIf NumUtilities = 3 Then
                            numThreeUtilities = numThreeUtilities + 1
                        ElseIf NumUtilities = 4 Then
                            numFourUtilities = numFourUtilities + 1
                        ElseIf NumUtilities = 5 Then
                            numFiveUtilities = numFiveUtilities + 1
                        End If

                        ' Product codes are only looked up for AlreTia and SyreRex; all other
                        ' utilities get "N/A".
                        If (utilityID = Utilities.AlreTia Or utilityID = Utilities.SyreRex) Then
                            ' The ticket type text, the clamped utility count and the formatted
                            ' transmit date are what decide the code.
                            thisRow("ProductCode") = GetBellProductCode(thisRow("TicketType"), NumUtilities, thisRow("TransmitDate"))
                        Else
                            thisRow("ProductCode") = "N/A"
                        End If
                        thisRow("NumOfUtilities") = NumUtilities

                        ' thisRow("DateCompleted") holds only a short date, so the completion time
                        ' comes from prevCompDate. That value still holds this ticket's raw
                        ' DateCompleted, since it is only reassigned further down.
                        If Not IsDBNull(thisRow("DateCompleted")) Then
                            Dim TimeComp As Date = prevCompDate
                            thisRow("TimeCompleted") = FormatDateTime(TimeComp, DateFormat.ShortTime)
                        Else
                            thisRow("TimeCompleted") = String.Empty
                        End If

                        If Not IsDBNull(thisRow("TimeIn")) And Not IsDBNull(thisRow("Timeout")) Then
                            Dim TimeArrived As Date = thisRow("TimeIn")
                            Dim TimeLeft As Date = thisRow("TimeOut")
                            Dim TimeOnPremise As TimeSpan = TimeLeft.Subtract(TimeArrived)
                            ' Only the hours and minutes parts of the span are used: 1 h 30 min
                            ' gives 1.5, seconds are dropped, and any whole days are lost because
                            ' TimeSpan.Hours stays below 24.
                            thisRow("OnPremise") = TimeOnPremise.Hours + TimeOnPremise.Minutes / 60
                        Else
                            thisRow("OnPremise") = String.Empty
                        End If


                        thisRow("FirstCompletedDate") = FormatDateTime(thisRow("DateCompleted"), DateFormat.ShortDate)

                        ' A ticket flagged as previously charged gets 0 billed units; otherwise it
                        ' gets the ticket's own sum.
                        If previouslyCharged = True Then
                            thisRow("BilledUnits") = 0
                        Else
                            thisRow("BilledUnits") = BilledUnit
                        End If

                        If Not IsDBNull(thisRow("TicketType")) AndAlso thisRow("TicketType") = "Emergency" Then
                            If Not IsDBNull(thisRow("ArriveTime")) AndAlso Not IsDBNull(thisRow("TransmitDate")) Then
                                Dim dtm As Date = thisRow("TransmitDate")
                                Dim arrivedtm As Date = thisRow("ArriveTime")
                                ' Arrival must come strictly before transmit plus two hours:
                                ' transmitted at 10:00, arriving at 11:59 gives Y, while arriving
                                ' at 12:00 gives N.
                                If arrivedtm < DateAdd(DateInterval.Hour, 2, dtm) Then
                                    thisRow("EmergArrivedWithinTwoHrs") = "Y"
                                Else
                                    thisRow("EmergArrivedWithinTwoHrs") = "N"
                                End If
                            Else
                                ' An emergency with no arrival time or no transmit time counts as
                                ' on time.
                                thisRow("EmergArrivedWithinTwoHrs") = "Y"
                            End If
                        End If
                        '**************************
                        'Marked and Cleared
                        '**************************
                        thisRow("Marked") = 0
                        ' The flags come from MARKED and CLEARED billing rows with value 1,
                        ' gathered in the inner loop.
                        thisRow("Cleared") = 0
                        If tmpMarked = True Then
                            thisRow("Marked") = 1
                            numMarked = numMarked + 1
                        End If
                        If tmpCleared = True Then
                            thisRow("Cleared") = 1
                            numCleared = numCleared + 1
                        End If

                        ' An Emergency row always has LocatedBeforeWorkBeginDate "Y", and only
                        ' Emergency rows get "N" here, so at most one of these two Adds runs for a
                        ' row.
                        If LatesOnly Then
                            If Not IsDBNull(thisRow("LocatedBeforeWorkBeginDate")) AndAlso thisRow("LocatedBeforeWorkBeginDate") = "N" Then
                                ds.Tables(0).Rows.Add(thisRow)
                            End If
                            If Not IsDBNull(thisRow("EmergArrivedWithinTwoHrs")) Then
                                If thisRow("EmergArrivedWithinTwoHrs") = "N" Then
                                    ds.Tables(0).Rows.Add(thisRow)
                                End If
                            End If
                        Else
                            ds.Tables(0).Rows.Add(thisRow)
                        End If

                        ' CTType still holds this ticket's call type, because the new ticket's
                        ' type is read only after this block.
                        Select Case CTType
                            Case CallTypes.Emergency
                                numEmerg = numEmerg + 1
                                Dim blnafterhrs As Boolean = IsAfterHours(thisRow("TransmitDate"))
                                If blnafterhrs Then
                                    numAfterEmerg = numAfterEmerg + 1
                                Else
                                    numStandardEmerg = numStandardEmerg + 1
                                End If
                            Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                                ' A ticket counts as revised when its original and renegotiated
                                ' work begin dates fall on different short dates.
                                If tmpWorkBeginDate <> tmpRPDDate Then
                                    numPriorityRevised = numPriorityRevised + 1
                                End If
                                numPriority = numPriority + 1
                            Case CallTypes.Project
                                If tmpWorkBeginDate <> tmpRPDDate Then
                                    numProjRevised = numProjRevised + 1
                                End If
                                numProjects = numProjects + 1
                            Case CallTypes.Standard
                                If tmpWorkBeginDate <> tmpRPDDate Then
                                    numStandardsRevised = numStandardsRevised + 1
                                End If
                                numStandard = numStandard + 1
                            Case CallTypes.SewerLateral
                                numSewer = numSewer + 1
                        End Select

                        ' numIncomplete counts every finished zero-billed ticket, including those
                        ' that LatesOnly keeps out of the table, and later becomes numRecords.
                        numIncomplete = numIncomplete + 1

                        ' prevRequestNum still names the ticket just finished, so CsvOut gets that
                        ' ticket's request number.
                        If Not IsDBNull(thisRow("LocatedBeforeWorkBeginDate")) AndAlso thisRow("LocatedBeforeWorkBeginDate") = "N" And (CTType >= CallTypes.Standard) And (CTType < CallTypes.EveningShift) Then
                            numLates = numLates + 1
                            CsvOut = CsvOut & vbCrLf & prevRequestNum
                        End If
                        If Not IsDBNull(thisRow("LocatedBeforeWorkBeginDate")) AndAlso thisRow("LocatedBeforeWorkBeginDate") = "N" And (CTType >= CallTypes.Highpriority) And (CTType <= CallTypes.EmergencyEvening) Then
                            numPriorityLates = numPriorityLates + 1
                        End If

                        If Not IsDBNull(thisRow("EmergArrivedWithinTwoHrs")) Then
                            ' A late emergency falls into exactly one of two buckets, decided by
                            ' whether its transmit time is after hours.
                            If thisRow("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(thisRow("TransmitDate")) Then
                                numAfterEmergLates = numAfterEmergLates + 1
                            ElseIf thisRow("EmergArrivedWithinTwoHrs") = "N" Then
                                numEmergLates = numEmergLates + 1
                            End If
                        End If
                    End If
                End If

                ' The per-ticket state is cleared here so the ticket about to be read starts with
                ' no billed units, flags or utilities.
                BilledUnit = 0
                previouslyCharged = False

                For t = 0 To numUtilitiesInTicket.Length - 1
                    numUtilitiesInTicket(t) = 0
                Next

                tmpMarked = False
                tmpCleared = False
                ' The new output row is filled from row, which is the first source row of the next
                ' ticket.
                thisRow = ds.Tables(0).NewRow()
                thisRow("LocatorID") = row("CompletingLocatorID")

                ' dtmCompDate keeps the full completion value, while the column gets only the
                ' short date.
                Dim dtmCompDate As Date = row("DateCompleted")
                thisRow("DateCompleted") = FormatDateTime(row("DateCompleted"), DateFormat.ShortDate)

                thisRow("LocArea") = GetLocArea(row("AssignmentID"), utilityID)
                thisRow("TransmitDate") = FormatDateTime(row("TransmitDate"), DateFormat.GeneralDate)
                ' The original excavation date becomes WorkBeginDate and the current excavation
                ' date becomes RenegotiatedDate.
                thisRow("WorkBeginDate") = FormatDateTime(row("OriginalExcavationDate"), DateFormat.ShortDate)
                thisRow("CreateDate") = FormatDateTime(row("CallDate"), DateFormat.ShortDate)
                thisRow("RenegotiatedDate") = FormatDateTime(row("ExcavationDate"), DateFormat.ShortDate)
                thisRow("TimeIn") = row("TimeIn")
                thisRow("Timeout") = row("Timeout")
                If Not IsDBNull(row("TimeIn")) Then
                    thisRow("ArriveTime") = FormatDateTime(row("TimeIn"), DateFormat.GeneralDate)
                Else
                    thisRow("ArriveTime") = DBNull.Value
                End If

                tmpWorkBeginDate = thisRow("WorkBeginDate")
                tmpRPDDate = thisRow("RenegotiatedDate")

                ' CTType is set for the ticket now being built and is read when that ticket is
                ' finished on the next pass.
                CTType = row("CallTypeID")
                If IsDBNull(thisRow("RenegotiatedDate")) Then
                    MsgBox("Nulldate " & row("RequestNumber"))
                End If
                thisRow("Municipality") = row("LocateSubRegionName")
                thisRow("Address") = row("LocateAddress")
                If IsDBNull(row("ExcavatorName")) = False Then
                    thisRow("Excavator") = row("ExcavatorName")
                End If

                ' Besides setting the ticket type text, each call type decides whether the ticket
                ' was located before work began.
                Select Case CInt(row("CallTypeID"))
                    Case CallTypes.Emergency
                        thisRow("TicketType") = "Emergency"
                        ' Emergency and sewer lateral tickets are never counted as located late.
                        thisRow("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.SewerLateral
                        thisRow("TicketType") = "SewerLateral"
                        thisRow("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.Project
                        thisRow("TicketType") = "Project"
                        ' Both values are short-date strings, so they compare at midnight.
                        ' Completed on the 4th with a renegotiated date of the 5th gives 1440
                        ' minutes and Y; completed on the same day gives 0 and N.
                        If DateDiff(DateInterval.Minute, thisRow("DateCompleted"), thisRow("RenegotiatedDate")) > 0 Then
                            thisRow("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            thisRow("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Standard
                        thisRow("TicketType") = "Standard"
                        If DateDiff(DateInterval.Minute, thisRow("DateCompleted"), thisRow("RenegotiatedDate")) > 0 Then
                            thisRow("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            thisRow("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                        thisRow("TicketType") = "Priority"
                        Dim compDate As Date = thisRow("DateCompleted")
                        Dim wbDate As Date = thisRow("RenegotiatedDate")
                        ' A priority ticket is also on time when it is completed on the
                        ' renegotiated day and month, even though DateDiff gives 0; the year is
                        ' not compared.
                        If DateDiff(DateInterval.Minute, thisRow("DateCompleted"), thisRow("RenegotiatedDate")) > 0 Or (compDate.Day = wbDate.Day And compDate.Month = wbDate.Month) Then
                            thisRow("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            thisRow("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case CallTypes.Planning
                        thisRow("TicketType") = "Planning"
                        If DateDiff(DateInterval.Minute, thisRow("DateCompleted"), thisRow("RenegotiatedDate")) > 0 Then
                            thisRow("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            thisRow("LocatedBeforeWorkBeginDate") = "N"
                        End If
                        numPlanning += 1
                    Case Else
                        ' An unknown call type shows the request number and leaves TicketType and
                        ' LocatedBeforeWorkBeginDate unset.
                        MsgBox(row("RequestNumber"))
                End Select

                If Not IsDBNull(thisRow("LocatedBeforeWorkBeginDate")) AndAlso thisRow("LocatedBeforeWorkBeginDate") = "N" Then
                End If


                ' The invoice year and month come from the completion date.
                thisRow("InvoiceYear") = dtmCompDate.Date.Year
                thisRow("InvoiceMonth") = dtmCompDate.Date.Month
                thisRow("RequestNum") = row("RequestNumber")
                thisRow("ExcavatorName") = row("ExcavatorName")
                thisRow("Dash") = row("PrimaryID")
                thisRow("LocateCo") = "EVBENOR"

                ' These three values form the key that the inner loop uses to recognise rows of
                ' the same ticket.
                prevLocID = row("CompletingLocatorID")
                prevCompDate = row("DateCompleted")
                prevRequestNum = row("RequestNumber")

                ' The first pass of this loop handles the same row that seeded thisRow, because
                ' its key matches. The loop stops at the first row with a different key or at the
                ' end of the table, so the grouping depends on the ORDER BY placing a ticket's
                ' rows next to each other.
                While ctr < tblTemp.Rows.Count AndAlso row("CompletingLocatorID") = prevLocID AndAlso row("DateCompleted") = prevCompDate AndAlso row("RequestNumber") = prevRequestNum
                    ' Only billing rows of the chosen utility that have a value change the billing
                    ' totals and flags; rows of other utilities affect only the utility count
                    ' below.
                    If utilityID = row("UtilityID") AndAlso Not IsDBNull(row("FieldValue")) Then
                        ' A NotApplicable row adds nothing to BilledUnit.
                        If row("UtilityBillingCatID") = BillingCategories.NotApplicable Then
                        ElseIf row("UtilityBillingCatID") = BillingCategories.MARKED And row("FieldValue") = 1 Then
                            tmpMarked = True
                        ElseIf row("UtilityBillingCatID") = BillingCategories.CLEARED And row("FieldValue") = 1 Then
                            tmpCleared = True
                        Else
                            'the numbers are totalled here
                            BilledUnit = BilledUnit + row("FieldValue")

                            'Collect the Mains
                            If row("UtilityBillingCatID") = modGV.BillingCategories.M Then
                                ' The M category adds both to the ticket's BilledUnit and to the
                                ' report-wide main total.
                                markedclear = markedclear + row("FieldValue")
                            End If

                            'Collect the Field/Call Clears
                            If row("UtilityBillingCatID") = modGV.BillingCategories.FC Or row("UtilityBillingCatID") = modGV.BillingCategories.FieldClear Then
                                clearNum = clearNum + row("FieldValue")
                            End If
                        End If

                        ' A PreviouslyCharged row with value 1 also falls through to the Else
                        ' branch above and adds 1 to BilledUnit, so its ticket fails the zero
                        ' check. numPC still counts it.
                        If row("UtilityBillingCatID") = BillingCategories.PreviouslyCharged And row("FieldValue") = 1 Then
                            previouslyCharged = True
                            numPC = numPC + 1
                        End If

                        If row("UtilityBillingCatID") = BillingCategories.NotApplicable And row("FieldValue") = 0 Then
                            NumDashes = NumDashes + 1
                        End If

                    End If

                    Dim doesNotCount As Integer
                    ' The category test and the null check together decide whether this row may
                    ' mark another utility as present.
                    If DoesCountToIncreaseBillingRate(row("UtilityBillingCatID")) AndAlso Not IsDBNull(row("FieldValue")) Then
                        doesNotCount = 0
                    Else
                        doesNotCount = 1
                    End If
                    ' A row marks its utility as present unless it belongs to another utility and
                    ' either its category does not raise the billing rate, its value is null, or
                    ' its value is 0. Rows of the selected utility always count. OrElse means
                    ' FieldValue is only compared when doesNotCount is 0, which happens only when
                    ' FieldValue is not null.
                    If ((doesNotCount OrElse row("FieldValue") = 0) And row("UtilityID") <> utilityID) Then
                    Else
                        ' The array is indexed by UtilityID, so an ID above
                        ' _EVBENORTotalUtilities throws and ends the report through the Catch.
                        ' Setting 1 rather than adding keeps a utility with several billing rows
                        ' counted once.
                        numUtilitiesInTicket(row("UtilityID")) = 1
                    End If
                    ' row is advanced only while rows remain, so at the end it stays on the last
                    ' row and the ctr test ends both loops.
                    ctr = ctr + 1
                    If ctr < tblTemp.Rows.Count Then
                        row = tblTemp.Rows(ctr)
                    End If
                End While
            End While


            ' The last ticket is never followed by another pass of the outer loop, so it is
            ' finished here with the same steps.
            If thisRow IsNot Nothing Then
                If BilledUnit = 0 Then
                    Dim NumUtilities As Integer = 0
                    For t = 0 To numUtilitiesInTicket.Length - 1
                        NumUtilities += numUtilitiesInTicket(t)
                    Next

                    If NumUtilities > 5 Then
                        NumUtilities = 5
                    End If

                    If NumUtilities = 1 Then
                        numSingleUte = numSingleUte + 1
                    ElseIf NumUtilities = 2 Then
                        numTwoUtilities = numTwoUtilities + 1
                    ElseIf NumUtilities = 3 Then
                        numThreeUtilities = numThreeUtilities + 1
                    ElseIf NumUtilities = 4 Then
                        numFourUtilities = numFourUtilities + 1
                    ElseIf NumUtilities = 5 Then
                        numFiveUtilities = numFiveUtilities + 1
                    End If

                    If (utilityID = Utilities.AlreTia Or utilityID = Utilities.SyreRex) Then
                        ' This uses the same lookup and the same arguments as inside the loop.
                        thisRow("ProductCode") = GetBellProductCode(thisRow("TicketType"), NumUtilities, thisRow("TransmitDate"))
                    Else
                        thisRow("ProductCode") = "N/A"
                    End If
                    thisRow("NumOfUtilities") = NumUtilities

                    If Not IsDBNull(thisRow("DateCompleted")) Then
                        Dim TimeComp As Date = prevCompDate
                        thisRow("TimeCompleted") = FormatDateTime(TimeComp, DateFormat.ShortTime)
                    Else
                        thisRow("TimeCompleted") = String.Empty
                    End If

                    If Not IsDBNull(thisRow("TimeIn")) And Not IsDBNull(thisRow("Timeout")) Then
                        Dim TimeArrived As Date = thisRow("TimeIn")
                        Dim TimeLeft As Date = thisRow("TimeOut")
                        Dim TimeOnPremise As TimeSpan = TimeLeft.Subtract(TimeArrived)
                        thisRow("OnPremise") = TimeOnPremise.Hours + TimeOnPremise.Minutes / 60
                    Else
                        thisRow("OnPremise") = String.Empty
                    End If

                    thisRow("FirstCompletedDate") = FormatDateTime(thisRow("DateCompleted"), DateFormat.ShortDate)

                    If previouslyCharged = True Then
                        thisRow("BilledUnits") = 0
                    Else
                        thisRow("BilledUnits") = BilledUnit
                    End If

                    If Not IsDBNull(thisRow("TicketType")) AndAlso thisRow("TicketType") = "Emergency" Then
                        ' Unlike the loop, this block delegates the emergency check to
                        ' EmergArrivedWithinTwoHrs and writes a single space for tickets that are
                        ' not emergencies.
                        thisRow("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(thisRow)
                    Else
                        thisRow("EmergArrivedWithinTwoHrs") = " "
                    End If

                    '**************************
                    'Marked and Cleared
                    '**************************
                    thisRow("Marked") = 0
                    thisRow("Cleared") = 0
                    If tmpMarked = True Then
                        thisRow("Marked") = 1
                        numMarked = numMarked + 1
                    End If
                    If tmpCleared = True Then
                        thisRow("Cleared") = 1
                        numCleared = numCleared + 1
                    End If

                    If LatesOnly Then
                        ' An Emergency row always has LocatedBeforeWorkBeginDate "Y", and a row
                        ' that is not an emergency holds a space here, so at most one of these two
                        ' Adds runs.
                        If Not IsDBNull(thisRow("LocatedBeforeWorkBeginDate")) AndAlso thisRow("LocatedBeforeWorkBeginDate") = "N" Then
                            ds.Tables(0).Rows.Add(thisRow)
                        End If
                        If Not IsDBNull(thisRow("EmergArrivedWithinTwoHrs")) Then
                            If thisRow("EmergArrivedWithinTwoHrs") = "N" Then
                                ds.Tables(0).Rows.Add(thisRow)
                            End If
                        End If
                    Else
                        ds.Tables(0).Rows.Add(thisRow)
                    End If

                    Select Case CTType
                        Case CallTypes.Emergency
                            numEmerg = numEmerg + 1
                            Dim blnafterhrs As Boolean = IsAfterHours(thisRow("TransmitDate"))
                            If blnafterhrs Then
                                numAfterEmerg = numAfterEmerg + 1
                            Else
                                numStandardEmerg = numStandardEmerg + 1
                            End If
                        Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                            If tmpWorkBeginDate <> tmpRPDDate Then
                                numPriorityRevised = numPriorityRevised + 1
                            End If
                            numPriority = numPriority + 1
                        Case CallTypes.Project
                            If tmpWorkBeginDate <> tmpRPDDate Then
                                numProjRevised = numProjRevised + 1
                            End If
                            numProjects = numProjects + 1
                        Case CallTypes.Standard
                            If tmpWorkBeginDate <> tmpRPDDate Then
                                numStandardsRevised = numStandardsRevised + 1
                            End If
                            numStandard = numStandard + 1
                        Case CallTypes.SewerLateral
                            numSewer = numSewer + 1
                    End Select

                    numIncomplete = numIncomplete + 1

                    ' prevRequestNum names the last ticket, because nothing has changed it since
                    ' the inner loop ended.
                    If Not IsDBNull(thisRow("LocatedBeforeWorkBeginDate")) AndAlso thisRow("LocatedBeforeWorkBeginDate") = "N" And (CTType >= CallTypes.Standard) And (CTType < CallTypes.EveningShift) Then
                        numLates = numLates + 1
                        CsvOut = CsvOut & vbCrLf & prevRequestNum
                    End If
                    If Not IsDBNull(thisRow("LocatedBeforeWorkBeginDate")) AndAlso thisRow("LocatedBeforeWorkBeginDate") = "N" And (CTType >= CallTypes.Highpriority) And (CTType <= CallTypes.EmergencyEvening) Then
                        numPriorityLates = numPriorityLates + 1
                    End If

                    If Not IsDBNull(thisRow("EmergArrivedWithinTwoHrs")) Then
                        If thisRow("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(thisRow("TransmitDate")) Then
                            numAfterEmergLates = numAfterEmergLates + 1
                        ElseIf thisRow("EmergArrivedWithinTwoHrs") = "N" Then
                            numEmergLates = numEmergLates + 1
                        End If
                    End If

                End If
            End If

            ' The array has two elements, and only element 0 is filled with the summary text.
            Dim lstCSVdata(1) As String
            lstCSVdata(0) = "lates: " & numLates & vbCrLf & _
                "EmergLates:" & numEmergLates & vbCrLf & _
                            "AterHoursLates:" & numAfterEmergLates & vbCrLf & _
                            "PriorityLates:" & numPriorityLates & vbCrLf & _
                            " numPC " & numPC & vbCrLf & _
                            " numStandard " & numStandard & "Revised " & numStandardsRevised & vbCrLf & _
                             " numProjects " & numProjects & "Revised " & numProjRevised & vbCrLf & _
                            " numPriority " & numPriority & "Revised " & numPriorityRevised & vbCrLf & _
                            " numEmerg " & numEmerg & "Revised " & numEmergRevised & vbCrLf & _
                             " numAfterEmerg " & numAfterEmerg & "Revised " & numEmergRevised & vbCrLf & _
                             " numStandardEmerg " & numStandardEmerg & "Revised " & numEmergRevised & vbCrLf & _
                             " numSewer " & numSewer & vbCrLf & _
                             " numNA " & NumDashes & vbCrLf & vbCrLf & _
                            " one utilities " & numSingleUte & vbCrLf & _
                            " two utilities " & numTwoUtilities & vbCrLf & _
                             " three utilities " & numThreeUtilities & vbCrLf & _
                             " four utilities " & numFourUtilities & vbCrLf & _
                             " five utilities " & numFiveUtilities & vbCrLf & vbCrLf & _
                            " main " & markedclear & vbCrLf & _
                            " clear " & clearNum & vbCrLf & _
                             " numMarked " & numMarked & vbCrLf & _
                             " numCleared " & numCleared & vbCrLf & vbCrLf & _
                            " total " & numIncomplete & vbCrLf & vbCrLf

            If PopMessageBox Then
                MsgBox(lstCSVdata(0))
            Else
                ' The file name is built from the enum member name of utilityID, placed under
                ' LateReports in the startup folder.
                IO.File.WriteAllLines(Application.StartupPath & "\LateReports\" & "Popup_" & [Enum].GetName(GetType(Utilities), utilityID) & ".txt", lstCSVdata)
            End If

            ' numRecords receives the count of finished zero-billed tickets, whether or not
            ' LatesOnly kept them out of the table.
            numRecords = numIncomplete

            ' The table returned is the one read from the schema, now holding the added rows.
            Return ds.Tables(0)

        Catch ex As Exception
            ' The message and stack trace are shown, and the function then returns Nothing.
            MsgBox(ex.Message & ex.StackTrace)
        End Try

    End Function


End Class
