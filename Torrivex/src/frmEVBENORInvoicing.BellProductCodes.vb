' These helpers serve the invoicing form: one builds a one-row compliance summary from ticket
' rows, one reshapes LAC detail rows for export, two pick a product code from ticket type, utility
' count and transmit time, one finds a locating area code, and one colours the invoice grid.
' CreateComplianceSummary and GetLocArea both query through the shared cnn connection. The code
' constants and IsAfterHours come from outside this class. On an error the code helpers return an
' empty string, GetLocArea returns "ERROR", and only the debug mode decides whether the error is
' reported.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports ComponentGo
Imports VelviDex.CodeConstructionTools


Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region " Report Enum "
    ''' <summary>
    ''' The type is Integer-backed and unlisted values follow declaration order, so reordering
    ''' members changes the number that any cast to or from Report yields.
    ''' </summary>
    Public Enum Report As Integer
        WorkForceExport = 0
        ''' <summary>
        ''' Members after this one continue from 2, so InvoiceSuper = 3 and CalvilixBilling = 12,
        ''' and no member has the value 1. Inserting a member here shifts every value after it.
        ''' </summary>
        WorkForceSuperOutstanding = 2
        InvoiceSuper
        BellClears
        ZeroUnits
        InvoiceSuperPreCheck
        WeeklyLACReceived
        CancelledTickets
        AuditPrivate
        EVBENORBilling
        BrateroBilling
        CalvilixBilling
    End Enum
    ''' <summary>
    ''' No value is given, so Invoice is 0, Late 1, Popup 2 and LacDetails 3.
    ''' </summary>
    Private Enum ReportType As Integer
        Invoice
        Late
        Popup
        LacDetails
    End Enum
#End Region

#Region " Rate Enum "

    ''' <summary>
    ''' Numbering starts at 1, so a RateType left at its default of 0 matches none of these members.
    ''' </summary>
    Private Enum RateType As Integer
        Units = 1
        Other = 2
        Curb = 3
        Reassign = 4
        UnmarkedClear = 5
    End Enum

#End Region

#Region " Create Compliance Summary "

    ''' <summary>
    ''' Returns a table with one row of counters for the utility named by UtilityID. For example,
    ''' rows with (utilities 2, units 3) and (utilities 9, units 1) give Utility2 = 3 and Utility6 =
    ''' 1, each counted once under NormalTickets when neither is an emergency. The bucket array has
    ''' slots 0 to 6 and the table has columns Utility1 to Utility6, so maxUtilities must stay at 6
    ''' or below.
    ''' </summary>
    Private Function CreateComplianceSummary(ByVal LACData As DataTable, ByVal EndDate As Date, ByVal UtilityID As Integer, Optional ByVal maxUtilities As Integer = 6) As DataTable

        Dim data As New DataTable
        Dim row As DataRow = data.NewRow
        Dim SQL As String
        ' An upper bound of 6 gives seven slots, 0 to 6, so slot i holds the units of tickets with
        ' i utilities.
        Dim unitsByUtilityCount(6) As Integer

        data.Columns.Add("Emergencies", GetType(Integer))
        data.Columns.Add("OnTimeEmergencies", GetType(Integer))
        data.Columns.Add("NormalTickets", GetType(Integer))
        data.Columns.Add("OnTimeNormalTickets", GetType(Integer))
        data.Columns.Add("PreviouslyChargedTickets", GetType(Integer))
        data.Columns.Add("EndDate", GetType(Date))
        data.Columns.Add("UtilityName", GetType(String))
        data.Columns.Add("Utility1", GetType(Integer))
        data.Columns.Add("Utility2", GetType(Integer))
        data.Columns.Add("Utility3", GetType(Integer))
        data.Columns.Add("Utility4", GetType(Integer))
        data.Columns.Add("Utility5", GetType(Integer))
        data.Columns.Add("Utility6", GetType(Integer))

        ' Every counter starts at 0 because the += updates below add to the cell's current value,
        ' and a DBNull cell would make that addition fail.
        row("Emergencies") = 0
        row("OnTimeEmergencies") = 0
        row("NormalTickets") = 0
        row("OnTimeNormalTickets") = 0
        row("PreviouslyChargedTickets") = 0
        row("EndDate") = EndDate

        row("Utility1") = 0
        row("Utility2") = 0
        row("Utility3") = 0
        row("Utility4") = 0
        row("Utility5") = 0
        row("Utility6") = 0

        Dim utName As String
        ' This lookup runs before the Try, so a failure here goes up to the caller rather than to
        ' the message box below.
        SQL = "Select UtilityName from tbAdmin_Utilities where UtilityID = " & UtilityID
        utName = cnn.SelectScalar(SQL, True, False)
        row("UtilityName") = utName

        ' If any ticket row fails to convert, the message box shows the error and the table is
        ' returned with its columns but no row, since the Add below is skipped.
        Try
            Dim ticketRow As DataRow
            For Each ticketRow In LACData.Rows

                ' Tickets are bucketed by utility count, capped at maxUtilities, so a ticket with
                ' 8 utilities and 3 billed units adds 3 to Utility6. A count of 0 lands in slot 0,
                ' which is never copied out. A ticket with a null NumOfUtilities or BilledUnits
                ' adds to no bucket.
                If Not IsDBNull(ticketRow("NumOfUtilities")) AndAlso Not IsDBNull(ticketRow("BilledUnits")) Then
                    ' Convert.ToInt32 accepts numeric or numeric-string cells; a value it cannot
                    ' parse throws and ends the loop through the Catch.
                    unitsByUtilityCount(Math.Min(Convert.ToInt32(ticketRow("NumOfUtilities")), maxUtilities)) += Convert.ToInt32(ticketRow("BilledUnits"))
                End If

                ' An on-time emergency flag or an "Emergency" TicketType takes precedence, so such a
                ' ticket is never counted as a normal or previously charged ticket. It only adds to
                ' Emergencies when its TicketType is "Emergency", and to OnTimeEmergencies when flagged.
                Dim onTimeEmergency As Boolean = Not IsDBNull(ticketRow("EmergArrivedWithinTwoHrs")) AndAlso ticketRow("EmergArrivedWithinTwoHrs") = "Y"
                ' The emergency test and the on-time flag are read separately, so a ticket flagged
                ' as on time but whose type is not "Emergency" adds to OnTimeEmergencies without
                ' adding to Emergencies.
                Dim emergency As Boolean = Not IsDBNull(ticketRow("TicketType")) AndAlso ticketRow("TicketType") = "Emergency"
                If onTimeEmergency OrElse emergency Then
                    If onTimeEmergency Then row("OnTimeEmergencies") += 1
                    If emergency Then row("Emergencies") += 1
                ElseIf Not IsDBNull(ticketRow("BilledUnits")) AndAlso Convert.ToInt32(ticketRow("BilledUnits")) > 0 Then
                    'only count tickets that have not been cleared by lac arrival
                    row("NormalTickets") += 1
                    ' OnTimeNormalTickets is a subset of NormalTickets: it can only grow inside
                    ' the branch that has just counted the ticket as normal.
                    If Not IsDBNull(ticketRow("LocatedBeforeWorkBeginDate")) AndAlso ticketRow("LocatedBeforeWorkBeginDate") = "Y" Then
                        row("OnTimeNormalTickets") += 1
                    End If
                ElseIf Not IsDBNull(ticketRow("BilledUnits")) AndAlso Convert.ToInt32(ticketRow("BilledUnits")) = 0 And Not IsDBNull(ticketRow("NumOfUtilities")) AndAlso Convert.ToInt32(ticketRow("NumOfUtilities")) > 0 Then
                    ' Reached only by non-emergency tickets with zero billed units and at least
                    ' one utility; a ticket with 0 units and 0 utilities is counted in none of the
                    ' ticket totals.
                    row("PreviouslyChargedTickets") += 1
                End If
            Next

            Dim i As Integer
            ' With maxUtilities = 4, tickets with four or more utilities share slot 4, so Utility5
            ' and Utility6 stay at 0.
            For i = 1 To maxUtilities
                row("Utility" & i) = unitsByUtilityCount(i)
            Next

            ' The row joins the table only after every ticket has been processed without error.
            data.Rows.Add(row)

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try

        Return data
    End Function

#End Region

#Region " Clean LAC Details Data "

    ''' <summary>
    ''' Works on the table passed in and returns that same instance, so the caller's table is
    ''' changed too. DataTable.Columns.Remove throws when a name is absent, so the input must carry
    ''' every column removed here.
    ''' </summary>
    Private Function CleanLacDetailsData(ByVal data As DataTable) As DataTable
        With data
            .Columns.Remove("TypeOfWork")
            .Columns.Remove("TimeOut")
            .Columns.Remove("TimeIn")
            .Columns.Remove("numTickets")
            .Columns.Remove("utilityName")
            .Columns.Remove("Marked")
            .Columns.Remove("Cleared")
            .Columns.Remove("InvoiceNum")
            .Columns.Remove("Company")
            .Columns.Remove("Excavator")

            ' The new column is added empty; nothing here fills it.
            .Columns.Add("Invoice #", GetType(String))

            ' Ordinal 2 makes it the third column among those left after the removals above.
            .Columns("Invoice #").SetOrdinal(2)

            ' Renaming keeps each column's data and position; only the header text that an export
            ' shows changes.
            .Columns("InvoiceYear").ColumnName = "Invoice Year"
            .Columns("InvoiceMonth").ColumnName = "Invoice Month"
            .Columns("RequestNum").ColumnName = "Request#"
            .Columns("CreateDate").ColumnName = "Create Date"
            .Columns("StreetNum").ColumnName = "StreetNo"
            .Columns("Address").ColumnName = "StreetName"
            .Columns("NumOfUtilities").DataType = GetType(String)
            .Columns("ExcavatorName").ColumnName = "Company Located For"

        End With

        Return data
    End Function

#End Region

#Region " Get Bell Product Code "

    ''' <summary>
    ''' Picks a code from three groups: "Emergency" splits by IsAfterHours and then by utility
    ''' count, "Private" always gets SURVEY_CODE whatever the count, and every other type gets a
    ''' standard code by count. Each Case Else covers any count outside 1 to 5, including 0 and
    ''' negatives, so 0 utilities on a standard ticket yields LOCATE_STANDARD_5.
    ''' </summary>
    Private Function GetBellProductCode(ByVal type As String, ByVal totalUtilities As Integer, ByVal transmitDate As DateTime) As String
        Try

            Dim BellCode As String = String.Empty
            Dim DayofWeek As Integer
            Dim HourofDay As Integer

            DayofWeek = Weekday(transmitDate)
            HourofDay = Hour(transmitDate)

            If type = "Emergency" Then

                ' IsAfterHours takes the whole transmit date and time, so the after-hours choice
                ' depends on how that function judges both the day and the hour.
                If IsAfterHours(transmitDate) Then


                    Select Case totalUtilities
                        Case 1
                            BellCode = LOCATE_EMERG_AFTER_1_UTIL

                        Case 2
                            BellCode = LOCATE_EMERG_AFTER_2_UTIL

                        Case 3
                            BellCode = LOCATE_EMERG_AFTER_3_UTIL

                        Case 4
                            BellCode = LOCATE_EMERG_AFTER_4_UTIL

                        Case 5
                            BellCode = LOCATE_EMERG_AFTER_5_UTIL

                        Case Else
                            BellCode = LOCATE_EMERG_AFTER_5_UTIL

                    End Select

                Else

                    Select Case totalUtilities
                        Case 1
                            BellCode = LOCATE_EMERG_REG_1_UTIL

                        Case 2
                            BellCode = LOCATE_EMERG_REG_2_UTIL

                        Case 3
                            BellCode = LOCATE_EMERG_REG_3_UTIL

                        Case 4
                            BellCode = LOCATE_EMERG_REG_4_UTIL

                        Case 5
                            BellCode = LOCATE_EMERG_REG_5_UTIL

                        Case Else
                            BellCode = LOCATE_EMERG_REG_5_UTIL

                    End Select

                End If

            ElseIf type = "Private" Then

                BellCode = SURVEY_CODE

            Else

                Select Case totalUtilities
                    Case 1
                        BellCode = LOCATE_STANDARD_1
                    Case 2
                        BellCode = LOCATE_STANDARD_2
                    Case 3
                        BellCode = LOCATE_STANDARD_3
                    Case 4
                        BellCode = LOCATE_STANDARD_4
                    Case 5
                        BellCode = LOCATE_STANDARD_5
                    Case Else
                        BellCode = LOCATE_STANDARD_5
                End Select

            End If

            ' If every branch ran, BellCode holds one of the constants here; it stays empty only
            ' when an exception leads to the Catch.
            Return BellCode

        Catch ex As Exception
            ' Outside reportError mode the failure is silent, and the caller only sees the empty
            ' string.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetBellProductCode: System was unable to complete the operation", "ERROR IN GetBellProductCode")
            End If

            Return String.Empty

        Finally

        End Try

    End Function

#End Region
#Region " Get Bell TORONTO Product Code "

    ''' <summary>
    ''' Works like GetBellProductCode, but isProject first chooses between the project and
    ''' non-project constant sets. Each set again splits emergencies by IsAfterHours and uses the
    ''' five-utility code for any count outside 1 to 4. "Private" maps to the same SURVEY_CODE in
    ''' both sets.
    ''' </summary>
    Private Function GetBellTorontoProductCode(ByVal type As String, ByVal totalUtilities As Integer, ByVal transmitDate As DateTime, ByVal isProject As Boolean) As String
        Try

            Dim BellCode As String = String.Empty
            Dim DayofWeek As Integer
            Dim HourofDay As Integer

            DayofWeek = Weekday(transmitDate)
            HourofDay = Hour(transmitDate)

            If isProject Then
                'Project TORONTO BELL CLEARS 

                If type = "Emergency" Then

                    ' Only this test differs between the emergency paths; counts outside 1 to 4
                    ' still fall to the _5 constant.
                    If IsAfterHours(transmitDate) Then


                        Select Case totalUtilities
                            Case 1
                                BellCode = TORONTO_PROJECT_EMERG_AFTER_1

                            Case 2
                                BellCode = TORONTO_PROJECT_EMERG_AFTER_2

                            Case 3
                                BellCode = TORONTO_PROJECT_EMERG_AFTER_3

                            Case 4
                                BellCode = TORONTO_PROJECT_EMERG_AFTER_4

                            Case 5
                                BellCode = TORONTO_PROJECT_EMERG_AFTER_5

                            Case Else
                                BellCode = TORONTO_PROJECT_EMERG_AFTER_5

                        End Select

                    Else

                        Select Case totalUtilities
                            Case 1
                                BellCode = TORONTO_PROJECT_EMERG_1

                            Case 2
                                BellCode = TORONTO_PROJECT_EMERG_2

                            Case 3
                                BellCode = TORONTO_PROJECT_EMERG_3

                            Case 4
                                BellCode = TORONTO_PROJECT_EMERG_4

                            Case 5
                                BellCode = TORONTO_PROJECT_EMERG_5

                            Case Else
                                BellCode = TORONTO_PROJECT_EMERG_5

                        End Select

                    End If

                ElseIf type = "Private" Then

                    BellCode = SURVEY_CODE

                Else

                    Select Case totalUtilities
                        Case 1
                            BellCode = TORONTO_PROJECT_1
                        Case 2
                            BellCode = TORONTO_PROJECT_2
                        Case 3
                            BellCode = TORONTO_PROJECT_3
                        Case 4
                            BellCode = TORONTO_PROJECT_4
                        Case 5
                            BellCode = TORONTO_PROJECT_5
                        Case Else
                            BellCode = TORONTO_PROJECT_5

                    End Select

                End If
            Else

                'NON Project Clears TORONTO BELL CLEARS 

                If type = "Emergency" Then

                    If IsAfterHours(transmitDate) Then


                        Select Case totalUtilities
                            Case 1
                                BellCode = TORONTO_EMERG_AFTER_1

                            Case 2
                                BellCode = TORONTO_EMERG_AFTER_2

                            Case 3
                                BellCode = TORONTO_EMERG_AFTER_3

                            Case 4
                                BellCode = TORONTO_EMERG_AFTER_4

                            Case 5
                                BellCode = TORONTO_EMERG_AFTER_5

                            Case Else
                                BellCode = TORONTO_EMERG_AFTER_5

                        End Select

                    Else

                        Select Case totalUtilities
                            Case 1
                                BellCode = TORONTO_EMERG_1

                            Case 2
                                BellCode = TORONTO_EMERG_2

                            Case 3
                                BellCode = TORONTO_EMERG_3

                            Case 4
                                BellCode = TORONTO_EMERG_4

                            Case 5
                                BellCode = TORONTO_EMERG_5

                            Case Else
                                BellCode = TORONTO_EMERG_5

                        End Select

                    End If

                ElseIf type = "Private" Then

                    BellCode = SURVEY_CODE

                Else

                    Select Case totalUtilities
                        Case 1
                            BellCode = TORONTO_STANDARD_1
                        Case 2
                            BellCode = TORONTO_STANDARD_2
                        Case 3
                            BellCode = TORONTO_STANDARD_3
                        Case 4
                            BellCode = TORONTO_STANDARD_4
                        Case 5
                            BellCode = TORONTO_STANDARD_5
                        Case Else
                            BellCode = TORONTO_STANDARD_5
                    End Select

                End If


            End If

            ' Project and non-project codes come from separate constant sets, so a change to one
            ' set leaves the other untouched.
            Return BellCode

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ' The text names GetBellProductCode, so reports from this function read the same
                ' as those from the non-Toronto version.
                ReportError(ex, "GetBellProductCode: System was unable to complete the operation", "ERROR IN GetBellProductCode")
            End If

            Return String.Empty

        Finally

        End Try

    End Function

#End Region

#Region " Get Localization Area "

    ''' <summary>
    ''' The Bell and Calvilix utilities use fixed area codes with no database lookup. All other
    ''' utilities take the polygon code shared between the utility's polygons and the assignment's
    ''' polygons.
    ''' </summary>
    Friend Shared Function GetLocArea(ByVal assignmentID As Integer, ByVal utilityID As Utilities) As String
        ' Returning "ERROR" rather than an empty string lets a caller tell a failed lookup from a
        ' fixed or looked-up code.
        Try
            Dim LocAreaCode As String = String.Empty
            Dim SQL As String = String.Empty
            ' Only these three utilities skip the query; the fixed codes do not depend on
            ' assignmentID.
            If utilityID = Utilities.BellAliant Or utilityID = Utilities.BellCanada Then
                LocAreaCode = "HN01"
            ElseIf utilityID = Utilities.CalvilixGas Then
                LocAreaCode = "EHN01"
            Else
                ' The inner join keeps only polygon codes that the assignment has and that are
                ' also listed for the utility, and SelectScalar supplies a single value from that
                ' result.
                SQL = " select tbCompletions_AssignmentPolygons.PolygonCode " & _
                " FROM tbAdmin_UtilityPolygons INNER JOIN tbCompletions_AssignmentPolygons ON tbAdmin_UtilityPolygons.PolygonCode = tbCompletions_AssignmentPolygons.PolygonCode " & _
                " WHERE tbAdmin_UtilityPolygons.UtilityID = " & utilityID & " And tbCompletions_AssignmentPolygons.AssignmentID = " & assignmentID
                LocAreaCode = cnn.SelectScalar(SQL, True, False)
            End If

            Return LocAreaCode

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ' The text names GetBillingRate, so this report reads as if it came from that
                ' function.
                ReportError(ex, "GetBillingRate: System was unable to complete the operation", "ERROR IN GetBillingRate")
            End If

            Return "ERROR"

        Finally

        End Try
    End Function

#End Region

#Region "Invoice Color"
    ''' <summary>
    ''' CellFormatting fires for each cell shown, so the row colour is set again for every cell of
    ''' the row, and the last result wins.
    ''' </summary>
    Private Sub gridInvoices_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridInvoices.CellFormatting
        ' A RowIndex of -1 is the header row, which has no data cells. While the listing is rebound,
        ' Mono formats the old rows as it removes their columns one by one.
        If e.RowIndex > -1 AndAlso gridInvoices.Columns.Contains("isInvoiced") Then
            Dim isInvoiced As String = gridInvoices.Rows(e.RowIndex).Cells("isInvoiced").Value
            Dim invoiceNum As String = gridInvoices.Rows(e.RowIndex).Cells(1).Value
            ' Only a value equal to 1 paints the row green; any other value, including an empty
            ' cell, goes to the Else.
            If gridInvoices.Rows(e.RowIndex).Cells("isInvoiced").Value = 1 Then
                gridInvoices.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.PaleGreen
            Else
                ' Resetting to the default colour removes the green from a row whose flag is no
                ' longer 1.
                gridInvoices.Rows(e.RowIndex).DefaultCellStyle.BackColor = Control.DefaultBackColor
            End If
        End If
    End Sub
#End Region

End Class
