' Builds the rows of a Bell locate report from completed tickets whose completion time falls
' between the form's two calendar dates, for one locator or for all when locatorid is -1.
' CreateNewBellLac reads one joined row per billing field and merges adjacent rows that share
' locator, completion time and request number into one ticket, filling one report row per ticket
' from the LacReport2.xsd layout. Each ticket is finalized only when the next group begins, using
' values held over from its own group, and the last ticket is finalized once more after the loop.
' LatesOnly and the billing results decide which rows reach the returned table, while numRecords
' receives the count of finalized tickets.
Imports VelviDex
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' locatorid of -1 selects every completing locator; any other value filters on
    ''' CompletingLocatorID. With LatesOnly False, a ticket row is returned only when it has billed
    ''' units and no previously-charged mark. With LatesOnly True, only late rows are returned. The
    ''' table is empty, not Nothing, when the query finds no rows.
    ''' </summary>
    Private Function CreateNewBellLac(ByVal locatorid As Integer, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable
        Dim SqlString As String
        ' Hold the current ticket's work-begin and renegotiated dates as yyyy-MM-dd text, or empty
        ' text when missing. The finalization step runs at the top of the next pass, before these
        ' are overwritten, so it can still compare them.
        Dim TempWorkBeginDate As String
        Dim TempRenegDate As String
        ' CallType, like the dates above, still describes the previous ticket when that ticket is
        ' finalized.
        Dim CallType As Integer
        Dim NumOfTickets As Integer
        Dim LateTickets As Integer
        Dim TempDataRow As DataRow
        Dim TempReadRow As DataRow
        Dim BilledUnits As Double
        ' Set when any billing field of the ticket is a previously-charged mark of 1. Such a
        ' ticket is counted and tallied, but its BilledUnits column is written as 0 and normal
        ' mode leaves it out of the table.
        Dim FoundPreviouslyCharged As Boolean
        Dim FirstCompletedDate As DateTime
        Dim RowIdx As Integer
        Dim TicketCount As Integer
        Dim RecordCount As Integer

        Dim FoundElectric As Boolean
        Dim FoundUnderNot As Boolean

        ' Flag array for the ticket being read: an entry is 1 when that utility counts toward the
        ' ticket, so summing it gives the number of distinct utilities.
        Dim AllData() As Integer
        Dim NumberUtilities As Integer
        Dim UtilityOrder As Integer

        Dim NumArriveWithinTwoHrs As Integer
        Dim NumNotArriveTwoHrs As Integer

        Dim TempDateTransmit As DateTime
        Dim TempDateComplete As DateTime
        Dim UserTicketList As String
        Dim AheadTickets As Integer
        Dim FCTickets As Integer
        Dim NumZeroItems As Integer
        Dim TotalChargedTickets As Integer
        Dim PlanningsNotCompleted As Integer
        Dim TotalEmergRequests As Integer
        Dim AfterHoursEmergTickets As Integer
        Dim TotalEmergAfterHours As Integer
        Dim TotalPriorityRequests As Integer
        Dim PriorityRows As Integer
        Dim TotalProjectRequests As Integer
        Dim ProjectRows As Integer
        Dim TotalStandardRequests As Integer
        Dim StandardRows As Integer
        Dim TotalSewerLateralRequests As Integer
        Dim TotalSingle As Integer
        Dim TotalDouble As Integer
        Dim TotalTriple As Integer
        Dim TotalQuad As Integer
        Dim TotalQuint As Integer

        Try


            ' Loads the report table's layout from the XSD under the application's startup folder,
            ' so rows made with NewRow carry the report's columns.
            Dim RecDataSet As New DataSet
            RecDataSet.ReadXml(Application.StartupPath & "\Reports\XSD\LacReport2.xsd")
            ' Empties table 0 so the returned table holds only rows added by this run.
            RecDataSet.Tables(0).Clear()

            SqlString = String.Empty

            '* Set up date range
            Dim RecStartDate As Date
            Dim RecEndDate As Date

            RecStartDate = calStartDate.SelectedDate
            RecEndDate = calEndDate.SelectedDate

            Dim DateRange As String
            ' Completion window runs from midnight of the start day up to, but not including,
            ' midnight of the end day, so tickets completed on the end date itself are excluded.
            ' Month and day are joined without zero padding, and the server parses the literal.
            DateRange = " DateCompleted >= '" & RecStartDate.Year & "-" & RecStartDate.Month & "-" & RecStartDate.Day & " 00:00:00' and " & _
                                "DateCompleted < '" & RecEndDate.Year & "-" & RecEndDate.Month & "-" & RecEndDate.Day & " 00:00:00'"


            LateTickets = 0
            NumNotArriveTwoHrs = 0
            NumArriveWithinTwoHrs = 0
            NumOfTickets = 0
            TotalChargedTickets = 0
            UserTicketList = String.Empty
            TicketCount = 0

            Dim ComboSqlString As String = String.Empty

            ' The loop below merges only adjacent rows with equal keys, so each ORDER BY decides
            ' which rows form one ticket. Both SELECTs must return the column names the loop reads
            ' by name.
            If locatorid = -1 Then
                ' One row per billing field: each completion joins to its auxiliary detail per
                ' utility, and each detail to its billing fields, so one ticket usually spans
                ' several rows. The inner joins drop completions with no matching user, excavator,
                ' utility or billing category.
                SqlString = " SELECT tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubDivision, " & _
                                  " tbCompletions_Assignments.ExcavationDate,tbCompletions_Assignments.LocateSubRegionName, tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID, " & _
                                  " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
                                  " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, " & _
                                  "tbCompletions_Primary.CompletingLocatorID, " & _
                                  " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                                  " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                                  " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
                                  " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
                                  " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName " & _
                                  "FROM " & _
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
                                  " WHERE " & DateRange & " ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"

            Else
                ' Same joins, filtered on one locator and ordered by locator name, request number,
                ' primary, utility and field category, so each ticket's rows come together.
                SqlString = " SELECT tbCompletions_Assignments.ExcavationDate, tbCompletions_Primary.PrimaryID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID," & _
                                  "tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
                                  "tbCompletions_Assignments.OriginalExcavationDate, tbCompletions_Assignments.CallDate, tbCompletions_Assignments.LocateSubRegionName, " & _
                                  "tbCompletions_Primary.TimeIn, tbCompletions_Primary.Timeout, " & _
                                  "tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
                                  "tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
                                  " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.UtilityID, " & _
                                  "tbAdmin_Utilities.UtilityName, tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
                                  "tbCompletions_Assignments.LocateAddress, " & _
                                  "tbAdmin_Excavators.ExcavatorName FROM (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN " & _
                                  "tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                  "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID) " & _
                                  "INNER JOIN tbCompletions_Billing ON tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " & _
                                  "INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = tbAdmin_UtilityBillingCategories.UtilityBillingCatID) " & _
                                  "INNER JOIN tbAdmin_Utilities ON " & _
                                  "tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) " & _
                                  "INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID      " & _
                                  " WHERE tbCompletions_Primary.CompletingLocatorID" & " = " & locatorid & " and " & DateRange & _
                                  " ORDER BY tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, tbCompletions_AuxiliaryDetails.PrimaryID, tbCompletions_AuxiliaryDetails.UtilityID, " & _
                                  "tbAdmin_UtilityBillingCategories.FieldTypeCat"
            End If

            ' Runs before cnn is used for the query below.
            Call modStartup_ConnectToServerDatabase()

            Dim dt As DataTable

            dt = cnn.SelectTable(SqlString, True, False)

            ' TempDataRow stays Nothing until the first ticket has been started, which keeps the
            ' finalization block from running on the first pass.
            TempDataRow = Nothing


            Dim CurrentUserID As Integer
            Dim CurrentYM As DateTime
            Dim RecordedRequestNumber As String

            ' Group key of the ticket being read. These starting values are replaced from the
            ' first row before the inner loop compares against them.
            RecordedRequestNumber = "-1"
            CurrentUserID = -1
            CurrentYM = Nothing
            RecordCount = 0
            ' AllData is indexed by UtilityID, and ReDim makes its length _EVBENORTotalUtilities
            ' + 1. A UtilityID above that bound raises an exception, and the whole report then
            ' returns Nothing. The company check reads index 79, so the bound must be at least 79.
            ReDim AllData(_EVBENORTotalUtilities)

            PlanningsNotCompleted = 0
            NumZeroItems = 0
            TotalStandardRequests = 0
            TotalProjectRequests = 0
            TotalPriorityRequests = 0
            TotalEmergRequests = 0
            AfterHoursEmergTickets = 0
            TotalEmergAfterHours = 0
            TotalSewerLateralRequests = 0
            StandardRows = 0
            ProjectRows = 0
            PriorityRows = 0
            TotalSingle = 0
            TotalDouble = 0
            TotalTriple = 0
            TotalQuad = 0
            TotalQuint = 0

            BilledUnits = 0
            FoundPreviouslyCharged = False
            FoundUnderNot = False
            FoundElectric = False
            AheadTickets = 0
            FCTickets = 0
            RowIdx = 0

            ' TempReadRow is set only when rows exist. With none, the loop never runs, the empty
            ' table is returned and numRecords becomes 0.
            If dt.Rows.Count > 0 Then
                TempReadRow = dt.Rows(0)
            End If

            ' Each pass first finalizes the previous ticket, then starts a new one from
            ' TempReadRow and consumes all of its rows. At the top of a pass, CallType,
            ' TempDateTransmit, TempDateComplete, the two date strings and RecordedRequestNumber
            ' still belong to the previous ticket, so the finalization must stay before they are
            ' reassigned below.
            While RowIdx < dt.Rows.Count
                If TempDataRow IsNot Nothing Then
                    ' A ticket with no billed Bell units and no previously-charged mark is skipped
                    ' here: it is neither tallied nor added.
                    If BilledUnits > 0 Or FoundPreviouslyCharged Then

                        NumberUtilities = 0
                        'Count to much Utilities
                        For UtilityOrder = 0 To AllData.Length - 1 Step 1
                            ' Entries are 0 or 1, so the sum counts distinct flagged utilities.
                            ' Flags at two indexes give 2, and the ticket is tallied in
                            ' TotalDouble.
                            NumberUtilities += AllData(UtilityOrder)
                        Next

                        ' Counts above five are treated as five, both for the tallies and for the
                        ' product code.
                        If NumberUtilities > 5 Then NumberUtilities = 5

                        If NumberUtilities = 1 Then TotalSingle += 1
                        If NumberUtilities = 2 Then TotalDouble += 1
                        If NumberUtilities = 3 Then TotalTriple += 1
                        If NumberUtilities = 4 Then TotalQuad += 1
                        If NumberUtilities = 5 Then TotalQuint += 1

                        ' ProductCode
                        TempDataRow("ProductCode") = GetBellProductCode(TempDataRow("TicketType"), NumberUtilities, TempDateTransmit)

                        TempDataRow("NumOfUtilities") = NumberUtilities

                        If Not IsDBNull(TempDataRow("DateCompleted")) Then
                            ' The DateCompleted column holds only the short date, so the displayed
                            ' time comes from the held full completion value.
                            FirstCompletedDate = TempDateComplete
                            TempDataRow("TimeCompleted") = FormatDateTime(FirstCompletedDate, DateFormat.ShortTime)
                        Else
                            TempDataRow("TimeCompleted") = String.Empty
                        End If

                        If Not IsDBNull(TempDataRow("TimeIn")) And Not IsDBNull(TempDataRow("Timeout")) Then
                            Dim StartTime As DateTime
                            Dim EndTime As DateTime
                            Dim TheTimeSpan As TimeSpan
                            StartTime = CType(TempDataRow("TimeIn"), DateTime)
                            EndTime = CType(TempDataRow("TimeOut"), DateTime)

                            TheTimeSpan = EndTime.Subtract(StartTime)
                            ' Whole hours plus minutes as a fraction, with seconds dropped: a
                            ' visit of 1 h 45 min from TimeIn to Timeout gives 1.75.
                            TempDataRow("OnPremise") = TheTimeSpan.Hours + (TheTimeSpan.Minutes / 60)

                        Else
                            TempDataRow("OnPremise") = String.Empty
                        End If

                        ' DateCompleted is already short-date text; it is parsed back to a
                        ' DateTime and written again in the same format.
                        TempDataRow("FirstCompletedDate") = FormatDateTime(CType(TempDataRow("DateCompleted"), DateTime), DateFormat.ShortDate)

                        TempDataRow("InvoiceNo") = String.Empty

                        If FoundPreviouslyCharged = True Then
                            TempDataRow("BilledUnits") = 0
                        Else
                            TempDataRow("BilledUnits") = BilledUnits
                        End If
                        If TempDataRow("TicketType") = "Emergency" Then
                            ' The full transmit time and the row are handed over for the two-hour
                            ' check. Non-emergency rows get empty text, not DBNull, so the
                            ' IsDBNull tests below do not skip them.
                            TempDataRow("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(TempDataRow, TempDateTransmit)
                        Else
                            TempDataRow("EmergArrivedWithinTwoHrs") = String.Empty
                        End If

                        TempDataRow("StreetNum") = String.Empty

                        ' Index 20 is tested first, so a ticket flagged at both 20 and 4 is marked
                        ' aliant. When none of 20, 4 or 79 is flagged, a message box is shown and
                        ' the column is left unset.
                        If (AllData(20) = 1) Then
                            TempDataRow("CompanyLocateFor") = "aliant"
                        ElseIf (AllData(4) = 1) Then
                            TempDataRow("CompanyLocateFor") = "bell"
                        ElseIf (AllData(79) = 1) Then
                            TempDataRow("CompanyLocateFor") = "bell"
                        Else
                            MsgBox("Error No such company")
                        End If


                        ' Emergency rows always carry LocatedBeforeWorkBeginDate Y, and other rows
                        ' carry empty EmergArrivedWithinTwoHrs, so at most one of the two Adds
                        ' below fires for a given ticket.
                        If LatesOnly = True Then

                            If TempDataRow("LocatedBeforeWorkBeginDate") = "N" Then
                                RecDataSet.Tables(0).Rows.Add(TempDataRow)
                            End If ' Was late

                            'Count the Emergency late with Two Hour
                            If Not IsDBNull(TempDataRow("EmergArrivedWithinTwoHrs")) Then
                                If TempDataRow("EmergArrivedWithinTwoHrs") = "N" Then
                                    RecDataSet.Tables(0).Rows.Add(TempDataRow)
                                End If
                            End If

                        ElseIf BilledUnits > 0 And FoundPreviouslyCharged = False Then
                            ' Normal mode: previously-charged tickets still reach the totals below
                            ' but not the returned table.
                            RecDataSet.Tables(0).Rows.Add(TempDataRow)
                        End If

                        ' Tallies by the held CallType. A priority, project or standard ticket
                        ' also counts in its Rows counter when its renegotiated date text differs
                        ' from its work-begin text.
                        Select Case CallType
                            Case CallTypes.Emergency
                                Dim AfterHoursTicket As Boolean
                                TotalEmergRequests += 1
                                ' A True result adds to AfterHoursEmergTickets, and False adds to
                                ' TotalEmergAfterHours.
                                AfterHoursTicket = IsAfterHours(TempDateTransmit)
                                If AfterHoursTicket = True Then
                                    AfterHoursEmergTickets += 1
                                Else
                                    TotalEmergAfterHours += 1
                                End If
                            Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                                If TempWorkBeginDate <> TempRenegDate Then
                                    PriorityRows += 1
                                End If
                                TotalPriorityRequests += 1
                            Case CallTypes.Project
                                If TempWorkBeginDate <> TempRenegDate Then
                                    ProjectRows += 1
                                End If
                                TotalProjectRequests += 1
                            Case CallTypes.Standard
                                If TempWorkBeginDate <> TempRenegDate Then
                                    StandardRows += 1
                                End If
                                TotalStandardRequests += 1
                            Case CallTypes.SewerLateral
                                TotalSewerLateralRequests += 1
                        End Select
                        ' Counts every finalized ticket, whether or not it was added to the table;
                        ' the total becomes numRecords.
                        TicketCount += 1
                        ' A late ticket in this CallType range also has its request number
                        ' appended on a new line of UserTicketList.
                        If TempDataRow("LocatedBeforeWorkBeginDate") = "N" And (CallType >= CallTypes.Standard And CallType < CallTypes.EveningShift) Then
                            LateTickets += 1
                            UserTicketList = UserTicketList & vbNewLine & RecordedRequestNumber
                        End If

                        If TempDataRow("LocatedBeforeWorkBeginDate") = "N" And (CallType >= CallTypes.Highpriority And CallType <= CallTypes.EmergencyEvening) Then
                            NumOfTickets += 1
                        End If

                        ' An N whose transmit time is after hours adds to NumArriveWithinTwoHrs;
                        ' any other N adds to NumNotArriveTwoHrs.
                        If Not IsDBNull(TempDataRow("EmergArrivedWithinTwoHrs")) Then
                            If TempDataRow("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(TempDateTransmit) = True Then
                                NumArriveWithinTwoHrs += 1
                            ElseIf TempDataRow("EmergArrivedWithinTwoHrs") = "N" Then
                                NumNotArriveTwoHrs += 1
                            End If
                        End If
                    End If
                End If

                ' Per-ticket accumulators and utility flags are reset here, whether or not the
                ' previous ticket was finalized.
                BilledUnits = 0
                FoundPreviouslyCharged = False

                'Clear the Utility
                For UtilityOrder = 0 To AllData.Length - 1 Step 1
                    AllData(UtilityOrder) = 0
                Next

                ' NewRow gives the row the report's columns without attaching it; Rows.Add during
                ' finalization attaches it.
                TempDataRow = RecDataSet.Tables(0).NewRow
                TempDataRow("LocatorID") = TempReadRow("CompletingLocatorID")

                ' The full completion DateTime is held for TimeCompleted and the invoice year and
                ' month, while the column gets only the short date.
                TempDateComplete = TempReadRow("DateCompleted")
                TempDataRow("DateCompleted") = FormatDateTime(CType(TempReadRow("DateCompleted"), DateTime), DateFormat.ShortDate)

                TempDataRow("LocArea") = "HN01"
                If Not IsDBNull(TempReadRow("TransmitDate")) Then
                    ' Only the date is kept in this column. The full transmit time stays in
                    ' TempDateTransmit for the two-hour check, the after-hours checks and the product code.
                    TempDataRow("TransmitDate") = CType(TempReadRow("TransmitDate"), Date).ToString("yyyy-MM-dd")
                    TempDateTransmit = TempReadRow("TransmitDate")
                Else
                    TempDateTransmit = Nothing
                End If

                ' Each date is stored as yyyy-MM-dd text and stays unset when its source is null;
                ' the lateness tests below check that with IsDBNull.
                If Not IsDBNull(TempReadRow("OriginalExcavationDate")) Then
                    TempDataRow("WorkBeginDate") = CType(TempReadRow("OriginalExcavationDate"), Date).ToString("yyyy-MM-dd")
                End If
                If Not IsDBNull(TempReadRow("CallDate")) Then
                    TempDataRow("CreateDate") = CType(TempReadRow("CallDate"), Date).ToString("yyyy-MM-dd")
                End If
                If Not IsDBNull(TempReadRow("ExcavationDate")) Then
                    TempDataRow("RenegotiatedDate") = CType(TempReadRow("ExcavationDate"), Date).ToString("yyyy-MM-dd")
                End If

                ' Raw TimeIn and Timeout are kept so finalization can compute the time on
                ' premises.
                TempDataRow("TimeIn") = TempReadRow("TimeIn")
                TempDataRow("Timeout") = TempReadRow("Timeout")
                If Not IsDBNull(TempReadRow("TimeIn")) Then
                    TempDataRow("ArriveTime") = FormatDateTime(CType(TempReadRow("TimeIn"), DateTime), DateFormat.GeneralDate)
                Else
                    TempDataRow("ArriveTime") = String.Empty
                End If

                ' ToString on an unset column gives empty text, so two missing dates compare equal
                ' in the Rows counters.
                TempWorkBeginDate = TempDataRow("WorkBeginDate").ToString
                TempRenegDate = TempDataRow("RenegotiatedDate").ToString
                CallType = TempReadRow("CallTypeID")
                If IsDBNull(TempDataRow("RenegotiatedDate")) Then
                    ' A ticket without an ExcavationDate shows a message, and processing carries
                    ' on; the lateness tests then treat it as on time.
                    MsgBox("Nulldate " & TempReadRow("RequestNumber"))
                End If

                TempDataRow("Municipality") = TempReadRow("LocateSubRegionName")
                TempDataRow("Address") = TempReadRow("LocateAddress")

                ' Sets TicketType and the Y/N lateness flag. Emergency, private and sewer lateral
                ' tickets are always Y.
                Select Case CType(TempReadRow("CallTypeID"), Integer)
                    Case CallTypes.Emergency
                        TempDataRow("TicketType") = "Emergency"
                        TempDataRow("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.Private
                        TempDataRow("TicketType") = "Private"
                        TempDataRow("LocatedBeforeWorkBeginDate") = "Y"
                    Case CallTypes.SewerLateral
                        TempDataRow("TicketType") = "SewerLateral"
                        TempDataRow("LocatedBeforeWorkBeginDate") = "Y"

                    Case CallTypes.Project
                        TempDataRow("TicketType") = "Project"
                        ' Y when there is no renegotiated date or it falls after completion. Both
                        ' values are day-only text, so the minute difference is a multiple of
                        ' 1440: completion one day earlier gives 1440 and Y, while completion on
                        ' the same day gives 0 and N.
                        If IsDBNull(TempDataRow("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CType(TempDataRow("DateCompleted"), DateTime), CType(TempDataRow("RenegotiatedDate"), DateTime)) > 0 Then
                            TempDataRow("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            TempDataRow("LocatedBeforeWorkBeginDate") = "N"
                        End If

                    Case CallTypes.Standard
                        TempDataRow("TicketType") = "Standard"
                        If IsDBNull(TempDataRow("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CType(TempDataRow("DateCompleted"), DateTime), CType(TempDataRow("RenegotiatedDate"), DateTime)) > 0 Then
                            TempDataRow("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            TempDataRow("LocatedBeforeWorkBeginDate") = "N"
                        End If

                    Case CallTypes.Highpriority To CallTypes.EmergencyEvening

                        TempDataRow("TicketType") = "Priority"

                        'Must be located before new exc date 
                        'Must be on coming day
                        Dim TempDateC As DateTime

                        TempDateC = CType(TempDataRow("DateCompleted"), DateTime)

                        Dim TempDateR As DateTime
                        ' When the date is missing, TempDateR takes DateTime's default value so
                        ' the day and month test below can still run.
                        TempDateR = If(IsDBNull(TempDataRow("RenegotiatedDate")), Nothing, CType(TempDataRow("RenegotiatedDate"), DateTime))

                        ' Priority tickets have a third way to be on time: completion on the same
                        ' day and month as the renegotiated date, with the year not compared. A
                        ' same-day completion that gives 0 minutes above is therefore still Y.
                        If IsDBNull(TempDataRow("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CType(TempDataRow("DateCompleted"), DateTime), CType(TempDataRow("RenegotiatedDate"), DateTime)) > 0 Or _
                            (TempDateC.Day = TempDateR.Day And TempDateC.Month = TempDateR.Month) Then
                            TempDataRow("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            TempDataRow("LocatedBeforeWorkBeginDate") = "N"
                        End If

                    Case CallTypes.Planning
                        TempDataRow("TicketType") = "Planning"

                        If IsDBNull(TempDataRow("RenegotiatedDate")) OrElse DateDiff(DateInterval.Minute, CType(TempDataRow("DateCompleted"), DateTime), CType(TempDataRow("RenegotiatedDate"), DateTime)) > 0 Then
                            TempDataRow("LocatedBeforeWorkBeginDate") = "Y"
                        Else
                            TempDataRow("LocatedBeforeWorkBeginDate") = "N"
                        End If

                        ' Counts every planning ticket read, billed or not, because this runs
                        ' outside the finalization block.
                        PlanningsNotCompleted += 1
                    Case Else
                        ' Any other call type shows the request number and leaves TicketType and
                        ' the lateness flag unset.
                        MsgBox(TempReadRow("RequestNumber"))
                End Select

                If Not IsDBNull(TempDataRow("LocatedBeforeWorkBeginDate")) AndAlso TempDataRow("LocatedBeforeWorkBeginDate") = "N" Then
                End If
                ' Invoice year and month come from the held completion DateTime, not from the
                ' short-date text.
                TempDataRow("InvoiceYear") = TempDateComplete.Date.Year
                TempDataRow("InvoiceMonth") = TempDateComplete.Date.Month

                TempDataRow("RequestNum") = TempReadRow("RequestNumber")

                ' Dash receives PrimaryID, which both SELECTs return under that name.
                TempDataRow("Dash") = TempReadRow("PrimaryID")
                TempDataRow("LocateCo") = "EVBENOR"
                ' Group key comes from the ticket's first row. The inner loop matches that row at
                ' least once, so RowIdx advances on every outer pass.
                CurrentUserID = TempReadRow("CompletingLocatorID")
                CurrentYM = TempReadRow("DateCompleted")
                RecordedRequestNumber = TempReadRow("RequestNumber")


                ' Consumes adjacent rows while locator, full completion time and request number
                ' all match. At the end of the data, TempReadRow still holds the last row, and the
                ' RowIdx tests end both loops.
                While RowIdx < dt.Rows.Count AndAlso TempReadRow("CompletingLocatorID") = CurrentUserID AndAlso TempReadRow("DateCompleted") = CurrentYM AndAlso TempReadRow("RequestNumber") = RecordedRequestNumber
                    ' Only the three Bell utility IDs feed BilledUnits and the category totals;
                    ' rows for other utilities affect only the utility flags below.
                    If Utilities.BellAliant = TempReadRow("UtilityID") Or Utilities.BellCanada = TempReadRow("UtilityID") Or Utilities.BellHourly = TempReadRow("UtilityID") Then
                        If Not IsDBNull(TempReadRow("FieldValue")) Then
                            ' Not-applicable and lookup-cleared fields add nothing. MARKED and
                            ' CLEARED add nothing only when their value is 1. Any other value of
                            ' theirs, and any other category, goes into BilledUnits, so fields
                            ' worth 2 and 3 give 5. M and FC fields also feed AheadTickets and
                            ' FCTickets.
                            If TempReadRow("UtilityBillingCatID") = BillingCategories.NotApplicable Or TempReadRow("UtilityBillingCatID") = BillingCategories.LookupCleared Then
                            ElseIf TempReadRow("UtilityBillingCatID") = BillingCategories.MARKED And TempReadRow("FieldValue") = 1 Then
                                FoundUnderNot = True
                            ElseIf TempReadRow("UtilityBillingCatID") = BillingCategories.CLEARED And TempReadRow("FieldValue") = 1 Then
                                FoundElectric = True
                            Else
                                BilledUnits += TempReadRow("FieldValue")
                                If TempReadRow("UtilityBillingCatID") = BillingCategories.M Then
                                    AheadTickets += TempReadRow("FieldValue")
                                End If
                                If TempReadRow("UtilityBillingCatID") = BillingCategories.FC Then
                                    FCTickets += TempReadRow("FieldValue")
                                End If
                            End If
                            ' Checked apart from the chain above. Each previously-charged field of
                            ' 1 marks the whole ticket and adds one to TotalChargedTickets.
                            If TempReadRow("UtilityBillingCatID") = BillingCategories.PreviouslyCharged And TempReadRow("FieldValue") = 1 Then
                                FoundPreviouslyCharged = True
                                TotalChargedTickets += 1
                            End If
                            'Counter not charged
                            If TempReadRow("UtilityBillingCatID") = BillingCategories.NotApplicable And TempReadRow("FieldValue") = 0 Then
                                NumZeroItems += 1
                            End If
                        End If
                    End If

                    Dim FindError As Integer

                    ' FindError is 0 only when the category counts toward the billing rate and has
                    ' a value. Below, a Bell utility is always flagged, and another utility only
                    ' when FindError is 0 and its value is not zero. Storing 1 rather than adding
                    ' keeps a utility with many fields counted once.
                    If DoesCountToIncreaseBillingRate(TempReadRow("UtilityBillingCatID")) AndAlso Not IsDBNull(TempReadRow("FieldValue")) Then
                        FindError = 0
                    Else
                        FindError = 1
                    End If

                    'Only add one time for each utility located
                    If (FindError <> 0 OrElse TempReadRow("FieldValue") = 0) And _
                        TempReadRow("UtilityID") <> Utilities.BellAliant And _
                        TempReadRow("UtilityID") <> Utilities.BellCanada And _
                        TempReadRow("UtilityID") <> Utilities.BellHourly Then
                    Else
                        'Add one for each utility and we will get total utilities for that ticket
                        AllData(CType(TempReadRow("UtilityID"), Integer)) = 1
                    End If

                    ' TempReadRow moves only while rows remain, so the key test above never reads
                    ' past the end.
                    RowIdx += 1
                    If RowIdx < dt.Rows.Count Then
                        TempReadRow = dt.Rows(RowIdx)
                    End If
                End While
            End While

            ' The last ticket has no following group to trigger its finalization, so the same
            ' steps run once more here. A change to either copy must be made in both.
            If TempDataRow IsNot Nothing Then
                If BilledUnits > 0 Or FoundPreviouslyCharged Then

                    NumberUtilities = 0
                    'Count to much Utilities
                    For UtilityOrder = 0 To AllData.Length - 1 Step 1
                        NumberUtilities += AllData(UtilityOrder)
                    Next

                    ' Same cap of five as in the loop.
                    If NumberUtilities > 5 Then NumberUtilities = 5

                    If NumberUtilities = 1 Then TotalSingle += 1
                    If NumberUtilities = 2 Then TotalDouble += 1
                    If NumberUtilities = 3 Then TotalTriple += 1
                    If NumberUtilities = 4 Then TotalQuad += 1
                    If NumberUtilities = 5 Then TotalQuint += 1

                    ' ProductCode
                    TempDataRow("ProductCode") = GetBellProductCode(TempDataRow("TicketType"), NumberUtilities, TempDateTransmit)

                    TempDataRow("NumOfUtilities") = NumberUtilities

                    If Not IsDBNull(TempDataRow("DateCompleted")) Then
                        FirstCompletedDate = TempDateComplete
                        TempDataRow("TimeCompleted") = FormatDateTime(FirstCompletedDate, DateFormat.ShortTime)
                    Else
                        TempDataRow("TimeCompleted") = String.Empty
                    End If

                    If Not IsDBNull(TempDataRow("TimeIn")) And Not IsDBNull(TempDataRow("Timeout")) Then
                        Dim StartTime As DateTime
                        Dim EndTime As DateTime
                        Dim TheTimeSpan As TimeSpan
                        StartTime = CType(TempDataRow("TimeIn"), DateTime)
                        EndTime = CType(TempDataRow("TimeOut"), DateTime)

                        TheTimeSpan = EndTime.Subtract(StartTime)
                        ' Same hours-plus-fraction rule: 1 h 45 min gives 1.75.
                        TempDataRow("OnPremise") = TheTimeSpan.Hours + (TheTimeSpan.Minutes / 60)

                    Else
                        TempDataRow("OnPremise") = String.Empty
                    End If

                    TempDataRow("FirstCompletedDate") = FormatDateTime(CType(TempDataRow("DateCompleted"), DateTime), DateFormat.ShortDate)

                    If FoundPreviouslyCharged = True Then
                        TempDataRow("BilledUnits") = 0
                    Else
                        TempDataRow("BilledUnits") = BilledUnits
                    End If
                    If TempDataRow("TicketType") = "Emergency" Then
                        TempDataRow("EmergArrivedWithinTwoHrs") = EmergArrivedWithinTwoHrs(TempDataRow, TempDateTransmit)
                    Else
                        TempDataRow("EmergArrivedWithinTwoHrs") = String.Empty
                    End If

                    TempDataRow("StreetNum") = String.Empty

                    ' Same order as in the loop: index 20 wins over 4 and 79.
                    If (AllData(20) = 1) Then
                        TempDataRow("CompanyLocateFor") = "aliant"
                    ElseIf (AllData(4) = 1) Then
                        TempDataRow("CompanyLocateFor") = "bell"
                    ElseIf (AllData(79) = 1) Then
                        TempDataRow("CompanyLocateFor") = "bell"
                    Else
                        MsgBox("Error No such company")
                    End If

                    ' The same exclusivity applies here: an emergency row is always Y and a
                    ' non-emergency row has empty text, so at most one Add fires.
                    If LatesOnly = True Then

                        If TempDataRow("LocatedBeforeWorkBeginDate") = "N" Then
                            RecDataSet.Tables(0).Rows.Add(TempDataRow)
                        End If ' Was late

                        'Count the Emergency late with Two Hour
                        If Not IsDBNull(TempDataRow("EmergArrivedWithinTwoHrs")) Then
                            If TempDataRow("EmergArrivedWithinTwoHrs") = "N" Then
                                RecDataSet.Tables(0).Rows.Add(TempDataRow)
                            End If
                        End If

                    ElseIf BilledUnits > 0 And FoundPreviouslyCharged = False Then
                        ' As in the loop, previously-charged tickets are tallied but not returned.
                        RecDataSet.Tables(0).Rows.Add(TempDataRow)
                    End If

                    Select Case CallType
                        Case CallTypes.Emergency
                            Dim AfterHoursTicket As Boolean
                            TotalEmergRequests += 1
                            AfterHoursTicket = IsAfterHours(TempDateTransmit)
                            If AfterHoursTicket = True Then
                                AfterHoursEmergTickets += 1
                            Else
                                TotalEmergAfterHours += 1
                            End If
                        Case CallTypes.Highpriority To CallTypes.EmergencyEvening
                            If TempWorkBeginDate <> TempRenegDate Then
                                PriorityRows += 1
                            End If
                            TotalPriorityRequests += 1
                        Case CallTypes.Project
                            If TempWorkBeginDate <> TempRenegDate Then
                                ProjectRows += 1
                            End If
                            TotalProjectRequests += 1
                        Case CallTypes.Standard
                            If TempWorkBeginDate <> TempRenegDate Then
                                StandardRows += 1
                            End If
                            TotalStandardRequests += 1
                        Case CallTypes.SewerLateral
                            TotalSewerLateralRequests += 1
                    End Select
                    ' The last finalized ticket is counted here as well.
                    TicketCount += 1
                    ' This copy skips the late counts when the lateness flag is unset, as it is
                    ' for an unknown call type.
                    If Not IsDBNull(TempDataRow("LocatedBeforeWorkBeginDate")) Then
                        If TempDataRow("LocatedBeforeWorkBeginDate") = "N" And (CallType >= CallTypes.Standard And CallType < CallTypes.EveningShift) Then
                            LateTickets += 1
                            UserTicketList = UserTicketList & vbNewLine & RecordedRequestNumber
                        End If

                        If TempDataRow("LocatedBeforeWorkBeginDate") = "N" And (CallType >= CallTypes.Highpriority And CallType <= CallTypes.EmergencyEvening) Then
                            NumOfTickets += 1
                        End If
                    End If

                    ' Same split of N results by after-hours transmit time as in the loop.
                    If Not IsDBNull(TempDataRow("EmergArrivedWithinTwoHrs")) Then
                        If TempDataRow("EmergArrivedWithinTwoHrs") = "N" And IsAfterHours(TempDateTransmit) = True Then
                            NumArriveWithinTwoHrs += 1
                        ElseIf TempDataRow("EmergArrivedWithinTwoHrs") = "N" Then
                            NumNotArriveTwoHrs += 1
                        End If
                    End If
                End If
            End If
            ' numRecords gets the count of finalized tickets, which can exceed the table's row
            ' count when on-time or previously-charged tickets are left out.
            numRecords = TicketCount

            ' Returns the report table itself, not the DataSet.
            Return RecDataSet.Tables(0)


        Catch ex As Exception
            ' Any exception ends the report: the error is reported only in reportError mode, and
            ' the caller receives Nothing and must handle it.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "CreateNewBellLAc: System was unable to complete the operation", "ERROR IN CreateNewBellLAc")
            Return Nothing
        End Try
    End Function


End Class
