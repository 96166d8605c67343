' Builds a per-ticket LAC report table for Bell utility locates completed in a date range, with
' its columns taken from an XSD schema in the application folder. A first query finds the
' uninvoiced billing lines for the requested utilities and collects their PrimaryIDs. A second
' query reloads every billing line of those completions, for all utilities, ordered by completion
' time and request number. The main loop walks those rows as consecutive groups that share
' locator, completion time and request number, and fills one report row per group. Each row is
' closed only when the next group starts, and the final group is closed after the loop; closing
' counts utilities, picks a product code and decides whether the row joins the returned table.
Imports VelviDex

Partial Public Class frmEVBENORInvoicing
    Inherits Form

    ''' <summary>
    ''' Returns table 0 of the report dataset on success, the empty first-query table when nothing
    ''' matches, or Nothing after any exception. LatesOnly changes which closed tickets are added as
    ''' rows.
    ''' </summary>
    Private Function CreateNewBellTorontoLac(ByVal StartDate As DateTime, ByVal enddate As DateTime, ByVal locatorid As Integer, ByVal Utilities As String, _
  Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable
        ' r is the current source row of the second query. Only the inner loop moves it forward,
        ' and it stays on the last row once the rows run out.
        Dim r As DataRow
        Dim LACREPORTds As DataSet
        ' TransmitDate, currentCallTypeID and the two previous* strings belong to the ticket being
        ' built. The closing step for a ticket runs before they are overwritten for the next one,
        ' so when they are read there they still describe the ticket being closed.
        Dim TransmitDate As DateTime
        Dim currentCallTypeID As Integer
        Dim previousWorkBeginDate1 As String
        Dim previousRenegotiatedDate1 As String
        Try
            LACREPORTds = New DataSet
            ' The schema file supplies the columns of table 0, which the later NewRow calls rely
            ' on. Clear drops any rows the read may have produced, so the report starts empty.
            LACREPORTds.ReadXml(Application.StartupPath & "\Reports\XSD\LacReport2.xsd")
            LACREPORTds.Tables(0).Clear()

            Dim strSQLtbCompletions_AuxiliaryDetails As String = String.Empty
            ' Both bounds are exclusive and sit at midnight, so completions on the end date itself
            ' are left out. Month and day are not zero-padded, so month 3 day 5 is written as
            ' -3-5. Both queries reuse this clause.
            Dim strDateRange As String = " DateCompleted > '" & _
            StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & enddate.Year & "-" & enddate.Month & "-" & enddate.Day & " 00:00:00'"

            ' These tallies are bumped in the closing step of each ticket and are never reset
            ' inside the loop.
            Dim regularLates As Integer = 0
            Dim EmergLates As Integer = 0
            Dim AfterHoursLates As Integer = 0
            Dim PriorityLates As Integer = 0
            Dim totalUniqueTicketNumbers As Integer = 0
            ' Collects the request number of each regular late ticket, each one preceded by a
            ' newline.
            Dim sBuilder As String = String.Empty
            Dim totalUTs As Integer = 0

            ' Each comma-separated token is trimmed and kept only if it parses as an integer, and
            ' it is written back from the parsed value. For example, " 12 , x ,7" yields 12 and 7.
            ' A null Utilities string is treated as empty.
            Dim utilityIdList As New List(Of String)
            For Each utilityToken As String In If(Utilities, String.Empty).Split(","c)
                Dim utilityIdValue As Integer
                If Integer.TryParse(utilityToken.Trim(), utilityIdValue) Then utilityIdList.Add(utilityIdValue.ToString())
            Next

            ' First query: one row per billing line of each uninvoiced completion in the range
            ' whose auxiliary detail belongs to a requested utility. Because every join is an
            ' inner join, a completion with no matching user, excavator, billing category or
            ' utility record is left out.
            strSQLtbCompletions_AuxiliaryDetails = " SELECT tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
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
             " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
             " WHERE DateCompleted is not null and isInvoiced=0 and" _
             & strDateRange _
             & " and tbCompletions_AuxiliaryDetails.UtilityID in (" _
             & String.Join(",", utilityIdList) _
             & ") ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"
            ' When nothing matches, this returns the query's own table rather than the report
            ' table, so the caller then gets the query's columns and zero rows.
            Dim CheckUtilities As DataTable = cnnServerConnection.SelectTable(strSQLtbCompletions_AuxiliaryDetails, True, False)
            If CheckUtilities.Rows.Count = 0 Then Return CheckUtilities

            ' Builds an SQL list such as (101,101,102). A PrimaryID appears once per matching
            ' billing line, so it can repeat, which an IN list accepts.
            Dim primaryIds As New Text.StringBuilder
            primaryIds.Append("(")
            For Each checkRow As DataRow In CheckUtilities.Rows
                primaryIds.Append(checkRow("PrimaryID") & ",")
            Next
            ' Drops the trailing comma. The early return above guarantees at least one entry, so
            ' there is always a comma to remove.
            primaryIds.Remove(primaryIds.Length - 1, 1)
            primaryIds.Append(")")

            ' Differs from the first query only in its filter. It drops isInvoiced and the utility
            ' filter and selects by PrimaryID, so it returns every billing line of each found
            ' completion, including lines for other utilities, which the utility count below
            ' needs.
            strSQLtbCompletions_AuxiliaryDetails = " SELECT tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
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
             " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
             " WHERE DateCompleted is not null and" _
             & strDateRange _
             & " and tbCompletions_Primary.PrimaryID in " & primaryIds.ToString _
             & " ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"
            ' Runs before the second query, which goes through cnn rather than the
            ' cnnServerConnection used for the first.
            modStartup_ConnectToServerDatabase()

            Dim tbCompletions_AuxiliaryDetails As DataTable = cnn.SelectTable(strSQLtbCompletions_AuxiliaryDetails, True, False)

            ' r1 is the report row under construction. It stays Nothing until the first group
            ' starts, which keeps the closing step from running on the first pass.
            Dim r1 As DataRow = Nothing
            ' These current* values form the grouping key of the ticket being built; the inner
            ' loop keeps consuming rows while all three match.
            Dim currentTicketNumber As String = "-1"
            Dim currentLocatorID As Integer = -1
            Dim currentDateCompleted As DateTime = Nothing
            ' Indexed directly by UtilityID, so every UtilityID must be at most
            ' _EVBENORTotalUtilities. The fixed indexes read below need at least 99 slots.
            Dim utilityFlags(_EVBENORTotalUtilities) As Integer

            ' Per-call-type and per-utility-count tallies, each bumped at most once for every
            ' closed ticket.
            Dim TotalPlanning As Integer = 0
            Dim NotApplicableCount As Integer = 0
            Dim TotalStandard As Integer = 0
            Dim TotalProject As Integer = 0
            Dim TotalPriority As Integer = 0
            Dim TotalEmergency As Integer = 0
            Dim EmergencyAfterHrs As Integer = 0
            Dim EmergencyNotAfterHrs As Integer = 0
            Dim TotalSewerLat As Integer = 0
            Dim StandardRenegotiated As Integer = 0
            Dim ProjectRenegotiated As Integer = 0
            Dim PriorityRenegotiated As Integer = 0
            Dim OneUtilityTickets As Integer = 0
            Dim TwoUtilityTickets As Integer = 0
            Dim ThreeUtilityTickets As Integer = 0
            Dim FourUtilityTickets As Integer = 0
            Dim FiveUtilityTickets As Integer = 0

            ' TotalBilledUnits and PreviouslyCharged are reset for every ticket. marked, cleared,
            ' utilitiesWithLocate and utilitiesToLocate are not reset inside the loop, so they
            ' accumulate across the whole run.
            Dim TotalBilledUnits As Double = 0
            Dim PreviouslyCharged As Boolean = False
            Dim marked As Boolean = False
            Dim cleared As Boolean = False
            Dim utilitiesWithLocate As Integer = 0
            Dim utilitiesToLocate As Integer = 0
            Dim counter As Integer = 0

            ' With zero rows the loop never runs and r1 stays Nothing, so the final block is
            ' skipped and the empty report table is returned.
            If tbCompletions_AuxiliaryDetails.Rows.Count > 0 Then r = tbCompletions_AuxiliaryDetails.Rows(0)
            While counter < tbCompletions_AuxiliaryDetails.Rows.Count
                ' Closing step for the previous ticket. It is skipped for a ticket with no billed
                ' units and no previously-charged line, so such a ticket adds neither a row nor
                ' any tallies.
                If Not r1 Is Nothing AndAlso (TotalBilledUnits > 0 Or PreviouslyCharged) Then

                    ' The utility count is the number of set flags, capped at 5. Flags set for one
                    ' Bell utility and two counting utilities give 3, so ThreeUtilityTickets grows
                    ' by one and NumOfUtilities becomes 3. A count of 0 bumps no bucket.
                    Dim EffectiveNumUtils As Integer = 0
                    For x As Integer = 0 To utilityFlags.Length - 1
                        EffectiveNumUtils += utilityFlags(x)
                    Next
                    If EffectiveNumUtils > 5 Then EffectiveNumUtils = 5

                    If EffectiveNumUtils = 1 Then
                        OneUtilityTickets += 1
                    ElseIf EffectiveNumUtils = 2 Then
                        TwoUtilityTickets += 1
                    ElseIf EffectiveNumUtils = 3 Then
                        ThreeUtilityTickets += 1
                    ElseIf EffectiveNumUtils = 4 Then
                        FourUtilityTickets += 1
                    ElseIf EffectiveNumUtils = 5 Then
                        FiveUtilityTickets += 1
                    End If

                    ' Dash holds the ticket's PrimaryID, set when the row was started, and is
                    ' passed with the billed units to isTorontoProject.
                    r1("ProductCode") = GetBellTorontoProductCode(r1("TicketType"), EffectiveNumUtils, TransmitDate, isTorontoProject(r1("Dash"), TotalBilledUnits))
                    r1("NumOfUtilities") = EffectiveNumUtils

                    If IsDBNull(r1("DateCompleted")) = False Then
                        ' currentDateCompleted has not yet been replaced by the next ticket's
                        ' value, so this is the closing ticket's time of day.
                        r1("TimeCompleted") = FormatDateTime(currentDateCompleted, DateFormat.ShortTime)
                    Else
                        r1("TimeCompleted") = String.Empty
                    End If
                    If IsDBNull(r1("TimeIn")) = False And IsDBNull(r1("Timeout")) = False Then
                        Dim TimeInTS As DateTime = CDate(r1("TimeIn"))
                        Dim TimeOutTS As DateTime = CDate(r1("TimeOut"))
                        Dim TimeSpentOnPremise As TimeSpan = TimeOutTS.Subtract(TimeInTS)
                        ' Only the Hours and Minutes parts of the span are used, so 1 h 45 min
                        ' gives 1 + 45/60 = 1.75 and seconds are dropped.
                        r1("OnPremise") = TimeSpentOnPremise.Hours + TimeSpentOnPremise.Minutes / 60
                    Else
                        r1("OnPremise") = String.Empty
                    End If
                    r1("FirstCompletedDate") = FormatDateTime(CDate(r1("DateCompleted")), DateFormat.ShortDate)
                    r1("InvoiceNo") = String.Empty
                    ' A previously charged ticket is reported with zero billed units even when its
                    ' lines carried units.
                    If PreviouslyCharged Then
                        r1("BilledUnits") = 0
                    Else
                        r1("BilledUnits") = TotalBilledUnits
                    End If
                    ' Passes TransmitDate, which still holds the closing ticket's transmit date,
                    ' or the default DateTime when that ticket had none.
                    If (r1("TicketType") = "Emergency") Then
                        r1("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(r1, TransmitDate)
                    Else
                        r1("EmergArrivedWithinTwoHrs") = String.Empty
                    End If
                    r1("StreetNum") = String.Empty

                    ' The first set flag among these fixed indexes, checked in this order, decides
                    ' the company. If none is set, a message box is shown and CompanyLocateFor
                    ' stays unset.
                    If utilityFlags(20) = 1 Then
                        r1("CompanyLocateFor") = "aliant"
                    ElseIf utilityFlags(4) = 1 Then
                        r1("CompanyLocateFor") = "bell"
                    ElseIf utilityFlags(79) = 1 Then
                        r1("CompanyLocateFor") = "bell"
                    ElseIf utilityFlags(98) = 1 Then
                        r1("CompanyLocateFor") = "bell"
                    Else
                        MsgBox("Error No such company")
                    End If

                    ' With LatesOnly, a row is added when it was not located before the work begin
                    ' date or when an emergency arrival was not within two hours, whether or not
                    ' it was previously charged. Otherwise only rows with billed units that were
                    ' not previously charged are added, so previously charged tickets still reach
                    ' the tallies below but not the report.
                    If LatesOnly Then
                        If r1("LocatedBeforeWorkBeginDate") = "N" Then
                            LACREPORTds.Tables(0).Rows.Add(r1)
                        End If
                        If Not IsDBNull(r1("EmergArrivedWithinTwoHrs")) Then
                            If r1("EmergArrivedWithinTwoHrs") = "N" Then
                                LACREPORTds.Tables(0).Rows.Add(r1)
                            End If
                        End If
                    ElseIf TotalBilledUnits > 0 And Not PreviouslyCharged Then
                        LACREPORTds.Tables(0).Rows.Add(r1)
                    End If
                    ' currentCallTypeID still holds the closing ticket's type here. A priority,
                    ' project or standard ticket counts as renegotiated when its WorkBeginDate and
                    ' RenegotiatedDate texts differ; a missing date compares as an empty string.
                    Select Case currentCallTypeID
                        Case modGV.CallTypes.Emergency
                            TotalEmergency += 1
                            Dim isAfterHoursBool As Boolean = IsAfterHours(TransmitDate)

                            If isAfterHoursBool = True Then
                                EmergencyAfterHrs += 1
                            Else
                                EmergencyNotAfterHrs += 1
                            End If

                        Case modGV.CallTypes.Priority2Hr, modGV.CallTypes.Priority3Hr, modGV.CallTypes.Priority4Hr, modGV.CallTypes.Priority5Hr, modGV.CallTypes.Priority1Hr
                            If previousWorkBeginDate1 <> previousRenegotiatedDate1 Then PriorityRenegotiated += 1
                            TotalPriority += 1
                        Case modGV.CallTypes.Project
                            If previousWorkBeginDate1 <> previousRenegotiatedDate1 Then ProjectRenegotiated += 1
                            TotalProject += 1
                        Case modGV.CallTypes.Standard
                            If previousWorkBeginDate1 <> previousRenegotiatedDate1 Then StandardRenegotiated += 1
                            TotalStandard += 1
                        Case modGV.CallTypes.SewerLateral
                            TotalSewerLat += 1
                    End Select

                    totalUTs += 1

                    ' These late counts depend on the numeric order of the CallTypes values.
                    ' Regular lates take types from Standard up to but not including EveningShift,
                    ' and priority lates take Highpriority through EmergencyEvening.
                    If (r1("LocatedBeforeWorkBeginDate") = "N") And currentCallTypeID >= modGV.CallTypes.Standard And currentCallTypeID < modGV.CallTypes.EveningShift Then
                        regularLates = regularLates + 1
                        sBuilder = sBuilder & vbNewLine & currentTicketNumber
                    End If
                    If (r1("LocatedBeforeWorkBeginDate") = "N") And currentCallTypeID >= modGV.CallTypes.Highpriority And currentCallTypeID <= modGV.CallTypes.EmergencyEvening Then
                        PriorityLates = PriorityLates + 1
                    End If
                    ' Non-emergency rows hold an empty string here, so only emergency rows marked
                    ' N are counted. They are split by whether the transmit time is after hours.
                    If Not IsDBNull(r1("EmergArrivedWithinTwoHrs")) Then

                        If r1("EmergArrivedWithinTwoHrs") = "N" AndAlso IsAfterHours(TransmitDate) = True Then
                            AfterHoursLates += 1
                        ElseIf r1("EmergArrivedWithinTwoHrs") = "N" Then
                            EmergLates += 1
                        End If
                    End If

                End If
                ' The reset runs on every pass, including the first, before the next ticket's row
                ' is started from the current source row r.
                TotalBilledUnits = 0

                PreviouslyCharged = False
                For x As Integer = 0 To utilityFlags.Length - 1
                    utilityFlags(x) = 0
                Next
                ' NewRow creates a detached row with the report schema. The row joins the table
                ' only through the Rows.Add calls in the closing step.
                r1 = LACREPORTds.Tables(0).NewRow
                r1("LocatorID") = r("CompletingLocatorID")
                ' The completion date is kept as a DateTime for the invoice year and month, while
                ' the row's DateCompleted holds only the short-date text.
                Dim rowDateCompleted As DateTime = CDate(r("DateCompleted"))
                r1("DateCompleted") = FormatDateTime(CDate(r("DateCompleted")), DateFormat.ShortDate)
                r1("LocArea") = "HN01"
                ' When the transmit date is missing, TransmitDate is set to the default DateTime
                ' so that the previous ticket's value does not carry over into this one.
                If IsDBNull(r("TransmitDate")) = False Then
                    r1("TransmitDate") = CDate(r("TransmitDate")).ToString("yyyy-MM-dd")
                    TransmitDate = CDate(r("TransmitDate"))
                Else
                    TransmitDate = Nothing
                End If
                If IsDBNull(r("OriginalExcavationDate")) = False Then
                    r1("WorkBeginDate") = CDate(r("OriginalExcavationDate")).ToString("yyyy-MM-dd")
                End If
                If IsDBNull(r("CallDate")) = False Then
                    r1("CreateDate") = CDate(r("CallDate")).ToString("yyyy-MM-dd")
                End If
                If IsDBNull(r("ExcavationDate")) = False Then
                    r1("RenegotiatedDate") = CDate(r("ExcavationDate")).ToString("yyyy-MM-dd")
                End If
                r1("TimeIn") = r("TimeIn")
                r1("Timeout") = r("Timeout")
                If IsDBNull(r("TimeIn")) = False Then
                    r1("ArriveTime") = FormatDateTime(CDate(r("TimeIn")), DateFormat.GeneralDate)
                Else
                    r1("ArriveTime") = String.Empty
                End If

                ' Captured as strings for the renegotiation comparison at closing time; a missing
                ' date becomes an empty string.
                previousWorkBeginDate1 = r1("WorkBeginDate").ToString
                previousRenegotiatedDate1 = r1("RenegotiatedDate").ToString

                currentCallTypeID = CInt(r("CallTypeID"))
                ' This only shows a message and the ticket is still built. The lateness tests
                ' below treat a missing renegotiated date as located in time.
                If IsDBNull(r1("RenegotiatedDate")) Then
                    MsgBox("Nulldate " & r("RequestNumber"))
                End If
                r1("Municipality") = r("LocateSubRegionName")
                r1("Address") = r("LocateAddress")
                ' Emergency, maintenance and sewer lateral tickets are always marked Y. For the
                ' dated types, the test compares the short-date text of DateCompleted with the
                ' yyyy-MM-dd RenegotiatedDate, both at midnight, so it is in effect a day
                ' comparison. Completion on the 10th with a renegotiated 11th gives 1440 minutes
                ' and Y, while the same day gives 0 and N.
                Select Case CInt(r("CallTypeID"))
                    Case modGV.CallTypes.Emergency
                        r1("TicketType") = "Emergency"
                        r1("LocatedBeforeWorkBeginDate") = "Y"
                    Case modGV.CallTypes.Maintenance
                        r1("TicketType") = "Private"
                        r1("LocatedBeforeWorkBeginDate") = "Y"
                    Case modGV.CallTypes.SewerLateral
                        r1("TicketType") = "SewerLateral"
                        r1("LocatedBeforeWorkBeginDate") = "Y"
                    Case modGV.CallTypes.Project
                        r1("TicketType") = "Project"
                        If IsDBNull(r1("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(r1("DateCompleted")), CDate(r1("RenegotiatedDate"))) > 0 Then
                            r1("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            r1("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case modGV.CallTypes.Standard
                        r1("TicketType") = "Standard"
                        If IsDBNull(r1("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(r1("DateCompleted")), CDate(r1("RenegotiatedDate"))) > 0 Then
                            r1("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            r1("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    ' Priority tickets also get Y when completion and renegotiated date fall on
                    ' the same day and month, with the year ignored. The final Or does not
                    ' short-circuit, so that comparison runs even for a null date, using the
                    ' default DateTime of day 1, month 1.
                    Case modGV.CallTypes.Priority2Hr, modGV.CallTypes.Priority3Hr, modGV.CallTypes.Priority4Hr, modGV.CallTypes.Priority5Hr, modGV.CallTypes.Priority1Hr
                        r1("TicketType") = "Priority"
                        Dim tDateCompleted As DateTime = r1("DateCompleted")
                        Dim RenegotiatedDate As DateTime = If(IsDBNull(r1("RenegotiatedDate")), Nothing, r1("RenegotiatedDate"))
                        If IsDBNull(r1("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(r1("DateCompleted")), CDate(r1("RenegotiatedDate"))) > 0 _
                            Or (tDateCompleted.Day = RenegotiatedDate.Day And tDateCompleted.Month = RenegotiatedDate.Month) Then

                            r1("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            r1("LocatedBeforeWorkBeginDate") = "N"
                        End If
                    Case modGV.CallTypes.Planning
                        r1("TicketType") = "Planning"
                        If IsDBNull(r1("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CDate(r1("DateCompleted")), CDate(r1("RenegotiatedDate"))) > 0 Then
                            r1("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            r1("LocatedBeforeWorkBeginDate") = "N"
                        End If
                        TotalPlanning += 1

                    ' For any other call type only the request number is shown, and TicketType and
                    ' LocatedBeforeWorkBeginDate stay unset.
                    Case Else
                        MsgBox(r("RequestNumber"))
                End Select
                r1("InvoiceYear") = rowDateCompleted.Date.Year
                r1("InvoiceMonth") = rowDateCompleted.Date.Month
                r1("RequestNum") = r("RequestNumber")
                r1("Dash") = r("PrimaryID")
                r1("LocateCo") = "EVBENOR"
                ' These three values become the grouping key that the inner loop matches against.
                currentLocatorID = r("CompletingLocatorID")
                currentDateCompleted = r("DateCompleted")
                currentTicketNumber = r("RequestNumber")

                ' Rows arrive ordered by completion time and request number, so a ticket's billing
                ' lines sit together. The first pass of this loop consumes r itself, the row the
                ' ticket was started from. A change of locator also ends the group.
                While counter < tbCompletions_AuxiliaryDetails.Rows.Count _
                AndAlso r.Item("CompletingLocatorID") = currentLocatorID _
                AndAlso r.Item("DateCompleted") = currentDateCompleted _
                AndAlso r.Item("RequestNumber") = currentTicketNumber

                    ' Only lines of the four Bell utilities with a non-null value feed the billed
                    ' units and the category flags.
                    If (modGV.Utilities.BellAliant = r("UtilityID") Or modGV.Utilities.BellCanada = r("UtilityID") Or modGV.Utilities.BellHourly = r("UtilityID") Or modGV.Utilities.BellToronto = r("UtilityID")) _
                        AndAlso Not IsDBNull(r("FieldValue")) Then

                        ' Marked or cleared lines with value 1 only set their flag and add no
                        ' units. With any other value they fall through to the Else branch and add
                        ' that value.
                        If r("UtilityBillingCatID") = modGV.BillingCategories.NotApplicable _
                        Or r("UtilityBillingCatID") = modGV.BillingCategories.LookupCleared Then
                            ' not applicable and lookup-cleared lines add no billed units
                        ElseIf r("UtilityBillingCatID") = modGV.BillingCategories.MARKED _
                        And r("FieldValue") = 1 Then
                            marked = True
                        ElseIf r("UtilityBillingCatID") = modGV.BillingCategories.CLEARED _
                        And r("FieldValue") = 1 Then
                            cleared = True
                        Else
                            ' Every other category adds its FieldValue to the ticket's units. The
                            ' M and FC categories also add it to their own running totals, which
                            ' persist across tickets.
                            TotalBilledUnits += r("FieldValue")

                            If r("UtilityBillingCatID") = modGV.BillingCategories.M Then
                                utilitiesWithLocate += r("FieldValue")
                            End If
                            If r("UtilityBillingCatID") = modGV.BillingCategories.FC Then
                                utilitiesToLocate += r("FieldValue")
                            End If

                        End If
                        ' This is checked apart from the chain above. A previously-charged line
                        ' whose category differs from those tested there has therefore already
                        ' added its value to TotalBilledUnits. The ticket then qualifies for
                        ' closing, but its BilledUnits is written as 0. The counter grows once per
                        ' such line.
                        If r("UtilityBillingCatID") = modGV.BillingCategories.PreviouslyCharged _
                        And r("FieldValue") = 1 Then
                            PreviouslyCharged = True
                            totalUniqueTicketNumbers += 1
                        End If
                        If r("UtilityBillingCatID") = modGV.BillingCategories.NotApplicable _
                        And r("FieldValue") = 0 Then
                            NotApplicableCount += 1
                        End If
                    End If
                    ' A Bell utility's line always sets its flag, whatever its category or value.
                    ' A line for any other utility sets it only when
                    ' DoesCountToIncreaseBillingRate accepts the category and the value is
                    ' non-null and nonzero; a null value short-circuits before the zero test.
                    ' Repeated lines for one utility set the same flag only once.
                    If (Not (DoesCountToIncreaseBillingRate(r("UtilityBillingCatID")) AndAlso Not IsDBNull(r("FieldValue"))) _
                        OrElse r("FieldValue") = 0) _
                    And r("UtilityID") <> modGV.Utilities.BellAliant _
                    And r("UtilityID") <> modGV.Utilities.BellCanada _
                    And r("UtilityID") <> modGV.Utilities.BellHourly _
                    And r("UtilityID") <> modGV.Utilities.BellToronto Then
                        ' lines that do not raise the billing rate are not counted as utilities
                    Else
                        utilityFlags(r("UtilityID")) = 1
                    End If
                    counter += 1
                    ' After the last row, r is left unchanged, and the counter tests in both loop
                    ' conditions end the loops.
                    If counter < tbCompletions_AuxiliaryDetails.Rows.Count Then r = tbCompletions_AuxiliaryDetails.Rows(counter)
                End While
            End While

            ' The loop closes a ticket only when the next one starts, so the last ticket is
            ' closed here.
            If Not r1 Is Nothing AndAlso (TotalBilledUnits > 0 Or PreviouslyCharged) Then

                ' Repeats the in-loop closing step, so any change made to one copy must also be
                ' made to the other to keep the last ticket consistent with the rest.
                Dim EffectiveNumUtils As Integer = 0
                For x As Integer = 0 To utilityFlags.Length - 1
                    EffectiveNumUtils += utilityFlags(x)
                Next
                If EffectiveNumUtils > 5 Then EffectiveNumUtils = 5
                If EffectiveNumUtils = 1 Then
                    OneUtilityTickets += 1
                ElseIf EffectiveNumUtils = 2 Then
                    TwoUtilityTickets += 1
                ElseIf EffectiveNumUtils = 3 Then
                    ThreeUtilityTickets += 1
                ElseIf EffectiveNumUtils = 4 Then
                    FourUtilityTickets += 1
                ElseIf EffectiveNumUtils = 5 Then
                    FiveUtilityTickets += 1
                End If

                ' Nothing overwrites these variables after the loop, so they still hold the last
                ' ticket's values.
                r1("ProductCode") = GetBellTorontoProductCode(r1("TicketType"), EffectiveNumUtils, TransmitDate, isTorontoProject(r1("Dash"), TotalBilledUnits))
                r1("NumOfUtilities") = EffectiveNumUtils

                If IsDBNull(r1("DateCompleted")) = False Then
                    r1("TimeCompleted") = FormatDateTime(currentDateCompleted, DateFormat.ShortTime)
                Else
                    r1("TimeCompleted") = String.Empty
                End If
                If IsDBNull(r1("TimeIn")) = False And IsDBNull(r1("Timeout")) = False Then
                    Dim TimeInTS As DateTime = CDate(r1("TimeIn"))
                    Dim TimeOutTS As DateTime = CDate(r1("TimeOut"))
                    Dim TimeSpentOnPremise As TimeSpan = TimeOutTS.Subtract(TimeInTS)
                    r1("OnPremise") = TimeSpentOnPremise.Hours + TimeSpentOnPremise.Minutes / 60
                Else
                    r1("OnPremise") = String.Empty
                End If
                r1("FirstCompletedDate") = FormatDateTime(CDate(r1("DateCompleted")), DateFormat.ShortDate)
                If PreviouslyCharged Then
                    r1("BilledUnits") = 0
                Else
                    r1("BilledUnits") = TotalBilledUnits
                End If
                If r1("TicketType") = "Emergency" Then
                    r1("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(r1, TransmitDate)
                Else
                    r1("EmergArrivedWithinTwoHrs") = String.Empty
                End If
                r1("StreetNum") = String.Empty

                If utilityFlags(20) = 1 Then
                    r1("CompanyLocateFor") = "aliant"
                ElseIf utilityFlags(4) = 1 Then
                    r1("CompanyLocateFor") = "bell"
                ElseIf utilityFlags(79) = 1 Then
                    r1("CompanyLocateFor") = "bell"
                ElseIf utilityFlags(98) = 1 Then
                    r1("CompanyLocateFor") = "bell"
                Else
                    MsgBox("Error No such company")
                End If
                ' Applies the same selection rule as the closing step inside the loop.
                If LatesOnly Then
                    If r1("LocatedBeforeWorkBeginDate") = "N" Then
                        LACREPORTds.Tables(0).Rows.Add(r1)
                    End If
                    If Not IsDBNull(r1("EmergArrivedWithinTwoHrs")) Then
                        If r1("EmergArrivedWithinTwoHrs") = "N" Then
                            LACREPORTds.Tables(0).Rows.Add(r1)
                        End If
                    End If
                ElseIf TotalBilledUnits > 0 And Not PreviouslyCharged Then
                    LACREPORTds.Tables(0).Rows.Add(r1)
                End If
                Select Case currentCallTypeID
                    Case modGV.CallTypes.Emergency
                        TotalEmergency += 1
                        Dim isAfterHoursBool As Boolean = IsAfterHours(TransmitDate)

                        If isAfterHoursBool = True Then
                            EmergencyAfterHrs += 1
                        Else
                            EmergencyNotAfterHrs += 1
                        End If

                    Case modGV.CallTypes.Priority2Hr, modGV.CallTypes.Priority3Hr, modGV.CallTypes.Priority4Hr, modGV.CallTypes.Priority5Hr, modGV.CallTypes.Priority1Hr
                        If previousWorkBeginDate1 <> previousRenegotiatedDate1 Then PriorityRenegotiated += 1
                        TotalPriority += 1
                    Case modGV.CallTypes.Project
                        If previousWorkBeginDate1 <> previousRenegotiatedDate1 Then ProjectRenegotiated += 1
                        TotalProject += 1
                    Case modGV.CallTypes.Standard
                        If previousWorkBeginDate1 <> previousRenegotiatedDate1 Then StandardRenegotiated += 1
                        TotalStandard += 1
                    Case modGV.CallTypes.SewerLateral
                        TotalSewerLat += 1
                End Select
                totalUTs += 1

                ' Here LocatedBeforeWorkBeginDate is tested for null before the late comparisons,
                ' which skips a ticket whose call type set no lateness value.
                If Not IsDBNull(r1("LocatedBeforeWorkBeginDate")) Then
                    If (r1("LocatedBeforeWorkBeginDate") = "N") And currentCallTypeID >= modGV.CallTypes.Standard And currentCallTypeID < modGV.CallTypes.EveningShift Then
                        regularLates = regularLates + 1
                        sBuilder = sBuilder & vbNewLine & currentTicketNumber
                    End If
                    If (r1("LocatedBeforeWorkBeginDate") = "N") And currentCallTypeID >= modGV.CallTypes.Highpriority And currentCallTypeID <= modGV.CallTypes.EmergencyEvening Then
                        PriorityLates = PriorityLates + 1
                    End If
                End If
                If Not IsDBNull(r1("EmergArrivedWithinTwoHrs")) AndAlso Not IsDBNull(r1("EmergArrivedWithinTwoHrs")) Then

                    If r1("EmergArrivedWithinTwoHrs") = "N" AndAlso IsAfterHours(TransmitDate) = True Then
                        AfterHoursLates += 1
                    ElseIf r1("EmergArrivedWithinTwoHrs") = "N" Then
                        EmergLates += 1
                    End If
                End If

            End If
            ' The result is set through the function name. Table 0 holds only the rows added by
            ' the closing steps.
            CreateNewBellTorontoLac = LACREPORTds.Tables(0)
        Catch ex As Exception
            ' Any failure, such as a missing schema file or a query error, ends in Nothing. The
            ' error is reported only when the debug mode is reportError.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "CreateNewBellTorontoLAc: System was unable to complete the operation", "ERROR IN CreateNewBellTorontoLAc")
            End If
            Return Nothing
        End Try

    End Function

End Class
