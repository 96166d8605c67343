' Builds street-lighting report tables for a route sheet, with one builder per utility variant.
' Each builder returns a DataTable shaped by the StreetLighting.xsd schema and covers completions
' between the form's start and end calendar dates. Every builder follows the same path: load the
' schema, query completed billing lines for one utility and one billing category, and copy each
' hit into a report row stamped with the utility name and the date range. A second pass then
' counts the auxiliary-detail rows that share each PrimaryID and stores that count, capped at
' five, in NumUtilities. A separate helper maps a locate type and a utility count to a product
' code string.
Imports VelviDex
Imports ComponentGo.Calendars

Partial Public Class frmRouteSheet
    Inherits Form

#Region "Street Lighting"

    ''' <summary>
    ''' Sorts the utility's category-15 completions into three labels. A category-15 line with a
    ''' positive FieldValue starts a row, and a follow-up query on categories 1 to 6 then picks
    ''' "Street Lighting Only" or "Street Lighting and Hydro Work". A category-15 line whose
    ''' FieldValue is exactly 0 yields a "Hydro Work Only" row. The calendars are read once, so
    ''' every row carries the same StartDate and EndDate.
    ''' </summary>
    Private Function CreateStreetLighting(ByVal utilityID As Integer, ByVal utilityName As String) As DataTable
        Dim ds As New DataSet
        ' ReadXml on the schema file gives the DataSet its table layout. Tables(0) is the report
        ' table that every later NewRow and the final Return use, so each column written below
        ' (UtilityName, Desc, Units, NumUtilities and the rest) must exist in that schema.
        ds.ReadXml(Application.StartupPath & "\Reports\XSD\StreetLighting.xsd")
        ' Removes any rows that came in with the file, so the returned table holds only rows added
        ' by this call.
        ds.Tables(0).Clear()

        Dim strSQL As String = String.Empty
        ' Both dates are read from the form's calendar controls at call time. They feed the SQL
        ' range and are also copied into every report row.
        Dim DateStart As Date = calStartDate.SelectedDate
        Dim DateEnd As Date = calEndDate.SelectedDate
        Dim wrkdr As DataRow = Nothing


        ' Builds the completion-date filter as text from Year, Month and Day only, so any time
        ' part of the selection is dropped. Month and day are not zero-padded: a month of 3 and a
        ' day of 7 appear as -3-7. The lower bound includes midnight of the start day. The upper
        ' bound is strictly before midnight of the end day, so completions on the end day itself
        ' fall outside the range.
        Dim strClause As String = " DateCompleted >= '" & DateStart.Year & "-" & DateStart.Month & _
                                  "-" & DateStart.Day & " 00:00:00' and DateCompleted < '" & _
                                   DateEnd.Year & "-" & DateEnd.Month & "-" & _
                                  DateEnd.Day & " 00:00:00'"


        ' Returns one row per billing line in category 15 with a positive FieldValue. Each line is
        ' joined back through its auxiliary detail and primary completion to the assignment that
        ' supplies RequestNumber. Only records with a non-null DateCompleted, for the given
        ' utility and inside the range, qualify. A completion with several such billing lines
        ' therefore produces several rows.
        strSQL = "SELECT tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber, tbCompletions_Primary.PrimaryID," _
                                             & " tbCompletions_AuxiliaryDetails.UtilityID, tbCompletions_Billing.UtilityBillingCatID," _
                                             & " tbCompletions_Billing.FieldValue, tbCompletions_AuxiliaryDetails.AuxiliaryDetailID " _
                                             & " FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON" _
                                             & " tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER" _
                                             & " JOIN (tbCompletions_AuxiliaryDetails INNER JOIN tbCompletions_Billing ON" _
                                             & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID =" _
                                             & " tbCompletions_Billing.AuxiliaryDetailID) ON" _
                                             & " tbCompletions_Primary.PrimaryID =" _
                                             & " tbCompletions_AuxiliaryDetails.PrimaryID " _
                                             & "WHERE tbCompletions_Primary.DateCompleted Is Not Null" _
                                             & " AND tbCompletions_AuxiliaryDetails.UtilityID=" & utilityID _
                                             & " AND tbCompletions_Billing.UtilityBillingCatID=15 AND tbCompletions_Billing.FieldValue>0" _
                                             & " AND " & strClause

        ' Each row of this street-lighting result becomes exactly one report row in the loop
        ' below.
        Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)

        For Each dr As DataRow In dt.Rows
            ' Looks only at billing lines of the same AuxiliaryDetailID as the hit. Other work is
            ' therefore detected on that auxiliary-detail record alone, not elsewhere on the
            ' completion.
            strSQL = "SELECT tbCompletions_AuxiliaryDetails.AuxiliaryDetailID," _
                    & " tbCompletions_Billing.UtilityBillingCatID," _
                    & " tbCompletions_Billing.FieldValue," _
                    & " tbCompletions_Billing.UtilityBillingCatID" _
                    & " FROM tbCompletions_AuxiliaryDetails" _
                    & " INNER JOIN tbCompletions_Billing ON" _
                    & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID =" _
                    & " tbCompletions_Billing.AuxiliaryDetailID" _
                    & " WHERE tbCompletions_AuxiliaryDetails.AuxiliaryDetailID= " & dr("AuxiliaryDetailID") _
                    & " AND "

            ' A billing line in categories 1 to 6 counts as other work only when its FieldValue is
            ' above 0. A line in those categories with a FieldValue of 0 is ignored.
            strSQL = strSQL & "(tbCompletions_Billing.UtilityBillingCatID=1 Or tbCompletions_Billing.UtilityBillingCatID=2 Or " _
                            & "tbCompletions_Billing.UtilityBillingCatID=3 Or tbCompletions_Billing.UtilityBillingCatID=4 Or " _
                            & "tbCompletions_Billing.UtilityBillingCatID=5 Or tbCompletions_Billing.UtilityBillingCatID=6 " _
                            & ") and tbCompletions_Billing.FieldValue > 0"

            ' Only the row count of this result is used below; none of its columns are read.
            Dim dtBill As DataTable = cnn.SelectTable(strSQL, True, False)

            ' No rows means no other billable work on that auxiliary detail, so the hit is
            ' labelled street lighting only. Any row at all, such as a single category-3 line with
            ' FieldValue 2, selects the combined label instead.
            If dtBill.Rows.Count = 0 Then
                wrkdr = ds.Tables(0).NewRow()
                wrkdr("UtilityName") = utilityName
                wrkdr("Desc") = "Street Lighting Only"
                wrkdr("RequestNumber") = dr("RequestNumber")
                wrkdr("PrimaryID") = dr("PrimaryID")
                wrkdr("DateCompleted") = dr("DateCompleted")
                ' Units is the category-15 FieldValue from the outer query, not a value from the
                ' follow-up query; the same holds in the other branch.
                wrkdr("Units") = dr("FieldValue")
                wrkdr("StartDate") = DateStart
                wrkdr("EndDate") = DateEnd
                ds.Tables(0).Rows.Add(wrkdr)
            Else
                ' Sets the same fields as the branch above, and only Desc differs. A column change
                ' must therefore be made in both branches and in the hydro-only loop.
                wrkdr = ds.Tables(0).NewRow()
                wrkdr("UtilityName") = utilityName
                wrkdr("Desc") = "Street Lighting and Hydro Work"
                wrkdr("RequestNumber") = dr("RequestNumber")
                wrkdr("PrimaryID") = dr("PrimaryID")
                wrkdr("DateCompleted") = dr("DateCompleted")
                wrkdr("Units") = dr("FieldValue")
                wrkdr("StartDate") = DateStart
                wrkdr("EndDate") = DateEnd
                ds.Tables(0).Rows.Add(wrkdr)
            End If

        Next

        'Now do only hydro work
        strSQL = "SELECT tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber, tbCompletions_Primary.PrimaryID," _
                                             & " tbCompletions_AuxiliaryDetails.UtilityID, tbCompletions_Billing.UtilityBillingCatID," _
                                             & " tbCompletions_Billing.FieldValue, tbCompletions_AuxiliaryDetails.AuxiliaryDetailID " _
                                             & " FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON" _
                                             & " tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER" _
                                             & " JOIN (tbCompletions_AuxiliaryDetails INNER JOIN tbCompletions_Billing ON" _
                                             & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID =" _
                                             & " tbCompletions_Billing.AuxiliaryDetailID) ON" _
                                             & " tbCompletions_Primary.PrimaryID =" _
                                             & " tbCompletions_AuxiliaryDetails.PrimaryID " _
                                             & "WHERE tbCompletions_Primary.DateCompleted Is Not Null" _
                                             & " AND tbCompletions_AuxiliaryDetails.UtilityID=" & utilityID _
                                             & " AND tbCompletions_Billing.UtilityBillingCatID=15 AND tbCompletions_Billing.FieldValue=0" _
                                             & " AND " & strClause

        ' Fetches category-15 lines whose FieldValue is exactly 0 for the same utility and range.
        ' The earlier query required FieldValue above 0, so no billing line is reported twice.
        Dim dt3 As DataTable = cnn.SelectTable(strSQL, True, False)

        For Each dr As DataRow In dt3.Rows
            wrkdr = ds.Tables(0).NewRow()
            wrkdr("UtilityName") = utilityName
            ' This label depends solely on the zero FieldValue; no check of categories 1 to 6 is
            ' made for these rows.
            wrkdr("Desc") = "Hydro Work Only"
            wrkdr("RequestNumber") = dr("RequestNumber")
            wrkdr("PrimaryID") = dr("PrimaryID")
            wrkdr("DateCompleted") = dr("DateCompleted")
            ' Units is always 0 for these rows, because the query returns only FieldValue=0 lines.
            wrkdr("Units") = dr("FieldValue")
            wrkdr("StartDate") = DateStart
            wrkdr("EndDate") = DateEnd
            ds.Tables(0).Rows.Add(wrkdr)

        Next

        ' A second pass over every report row from both loops fills NumUtilities. It must run
        ' after all rows are added, because any row added later would be left without a count.
        For Each dr As DataRow In ds.Tables(0).Rows
            ' Counts every auxiliary-detail row for the completion whatever its UtilityID, so the
            ' figure covers all utilities recorded on that PrimaryID.
            strSQL = "SELECT tbCompletions_AuxiliaryDetails.UtilityID," _
                    & " tbCompletions_AuxiliaryDetails.PrimaryID" _
                    & " FROM tbCompletions_AuxiliaryDetails" _
                    & " WHERE tbCompletions_AuxiliaryDetails.PrimaryID=" _
                    & dr("PrimaryID")

            Dim dtBill As DataTable = cnn.SelectTable(strSQL, True, False)
            ' Caps the count at five: 3 rows gives 3, while 6 or 9 rows give 5. Each report row
            ' came from an inner join on this PrimaryID, so the count is at least 1 while the data
            ' is unchanged between queries.
            If dtBill.Rows.Count < 6 Then
                dr("NumUtilities") = dtBill.Rows.Count
            Else
                dr("NumUtilities") = 5
            End If
        Next

        ' Rows are in insertion order: all positive street-lighting hits first, in query order,
        ' then the hydro-only rows.
        Return ds.Tables(0)

    End Function

    ''' <summary>
    ''' Lists only category-15 lines with a positive FieldValue and labels each one "Street Lighting
    ''' Only", with no check of categories 1 to 6. It also fills an Address column and produces no
    ''' hydro-only rows.
    ''' </summary>
    Private Function CreateStreetLighting_Alnodor(ByVal utilityID As Integer, ByVal utilityName As String) As DataTable
        Dim ds As New DataSet
        ds.ReadXml(Application.StartupPath & "\Reports\XSD\StreetLighting.xsd")
        ds.Tables(0).Clear()

        Dim strSQL As String = String.Empty
        Dim DateStart As Date = calStartDate.SelectedDate
        Dim DateEnd As Date = calEndDate.SelectedDate
        Dim wrkdr As DataRow = Nothing


        ' Uses the same unpadded, end-exclusive date filter as the other builders.
        Dim strClause As String = " DateCompleted >= '" & DateStart.Year & "-" & DateStart.Month & _
                                  "-" & DateStart.Day & " 00:00:00' and DateCompleted < '" & _
                                   DateEnd.Year & "-" & DateEnd.Month & "-" & _
                                  DateEnd.Day & " 00:00:00'"


        ' Uses the same joins and filters as the first query of CreateStreetLighting, plus
        ' LocateAddress and LocateSubDivision for the address. There is no ORDER BY, so rows come
        ' back in whatever order the database returns.
        strSQL = "SELECT tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber," _
                                             & " tbCompletions_Assignments.LocateAddress," _
                                             & " tbCompletions_Assignments.LocateSubDivision," _
                                             & " tbCompletions_Primary.PrimaryID," _
                                             & " tbCompletions_AuxiliaryDetails.UtilityID, tbCompletions_Billing.UtilityBillingCatID," _
                                             & " tbCompletions_Billing.FieldValue, tbCompletions_AuxiliaryDetails.AuxiliaryDetailID " _
                                             & " FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON" _
                                             & " tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER" _
                                             & " JOIN (tbCompletions_AuxiliaryDetails INNER JOIN tbCompletions_Billing ON" _
                                             & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID =" _
                                             & " tbCompletions_Billing.AuxiliaryDetailID) ON" _
                                             & " tbCompletions_Primary.PrimaryID =" _
                                             & " tbCompletions_AuxiliaryDetails.PrimaryID " _
                                             & "WHERE tbCompletions_Primary.DateCompleted Is Not Null" _
                                             & " AND tbCompletions_AuxiliaryDetails.UtilityID=" & utilityID _
                                             & " AND tbCompletions_Billing.UtilityBillingCatID=15 AND tbCompletions_Billing.FieldValue>0" _
                                             & " AND " & strClause

        Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)

        For Each dr As DataRow In dt.Rows
            wrkdr = ds.Tables(0).NewRow()
            wrkdr("UtilityName") = utilityName
            ' Every row gets this label because the other-work lookup is not done here.
            wrkdr("Desc") = "Street Lighting Only"
            wrkdr("RequestNumber") = dr("RequestNumber")
            ' Joins the two assignment fields with a comma and a space, so values A and B become
            ' "A, B".
            wrkdr("Address") = dr("LocateAddress") & ", " & dr("LocateSubDivision")
            wrkdr("PrimaryID") = dr("PrimaryID")
            wrkdr("DateCompleted") = dr("DateCompleted")
            wrkdr("Units") = dr("FieldValue")
            wrkdr("StartDate") = DateStart
            wrkdr("EndDate") = DateEnd
            ds.Tables(0).Rows.Add(wrkdr)
        Next

        ' Fills NumUtilities the same way as CreateStreetLighting, after all rows exist.
        For Each dr As DataRow In ds.Tables(0).Rows
            strSQL = "SELECT tbCompletions_AuxiliaryDetails.UtilityID," _
                    & " tbCompletions_AuxiliaryDetails.PrimaryID" _
                    & " FROM tbCompletions_AuxiliaryDetails" _
                    & " WHERE tbCompletions_AuxiliaryDetails.PrimaryID=" _
                    & dr("PrimaryID")

            Dim dtBill As DataTable = cnn.SelectTable(strSQL, True, False)
            ' Caps the count at five; 2 rows stores 2, and 8 rows stores 5.
            If dtBill.Rows.Count < 6 Then
                dr("NumUtilities") = dtBill.Rows.Count
            Else
                dr("NumUtilities") = 5
            End If
        Next


        Return ds.Tables(0)

    End Function

    ''' <summary>
    ''' This is the same as CreateStreetLighting_Alnodor, except that rows are ordered by
    ''' RequestNumber.
    ''' </summary>
    Private Function CreateStreetLighting_SoldaliaTown(ByVal utilityID As Integer, ByVal utilityName As String) As DataTable
        Dim ds As New DataSet
        ds.ReadXml(Application.StartupPath & "\Reports\XSD\StreetLighting.xsd")
        ds.Tables(0).Clear()

        Dim strSQL As String = String.Empty
        Dim DateStart As Date = calStartDate.SelectedDate
        Dim DateEnd As Date = calEndDate.SelectedDate
        Dim wrkdr As DataRow = Nothing


        Dim strClause As String = " DateCompleted >= '" & DateStart.Year & "-" & DateStart.Month & _
                                  "-" & DateStart.Day & " 00:00:00' and DateCompleted < '" & _
                                   DateEnd.Year & "-" & DateEnd.Month & "-" & _
                                  DateEnd.Day & " 00:00:00'"


        ' The ORDER BY is appended after strClause, so it must stay the final fragment; any extra
        ' filter has to be added before it.
        strSQL = "SELECT tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber," _
                                             & " tbCompletions_Assignments.LocateAddress," _
                                             & " tbCompletions_Assignments.LocateSubDivision," _
                                             & " tbCompletions_Primary.PrimaryID," _
                                             & " tbCompletions_AuxiliaryDetails.UtilityID, tbCompletions_Billing.UtilityBillingCatID," _
                                             & " tbCompletions_Billing.FieldValue, tbCompletions_AuxiliaryDetails.AuxiliaryDetailID " _
                                             & " FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON" _
                                             & " tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER" _
                                             & " JOIN (tbCompletions_AuxiliaryDetails INNER JOIN tbCompletions_Billing ON" _
                                             & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID =" _
                                             & " tbCompletions_Billing.AuxiliaryDetailID) ON" _
                                             & " tbCompletions_Primary.PrimaryID =" _
                                             & " tbCompletions_AuxiliaryDetails.PrimaryID " _
                                             & "WHERE tbCompletions_Primary.DateCompleted Is Not Null" _
                                             & " AND tbCompletions_AuxiliaryDetails.UtilityID=" & utilityID _
                                             & " AND tbCompletions_Billing.UtilityBillingCatID=15 AND tbCompletions_Billing.FieldValue>0" _
                                             & " AND " & strClause & " order by RequestNumber"


        Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)

        ' Rows are copied in query order, so the report table keeps RequestNumber order. The
        ' NumUtilities pass below only updates rows in place and never reorders them.
        For Each dr As DataRow In dt.Rows
            wrkdr = ds.Tables(0).NewRow()
            wrkdr("UtilityName") = utilityName
            wrkdr("Desc") = "Street Lighting Only"
            wrkdr("RequestNumber") = dr("RequestNumber")
            wrkdr("Address") = dr("LocateAddress") & ", " & dr("LocateSubDivision")
            wrkdr("PrimaryID") = dr("PrimaryID")
            wrkdr("DateCompleted") = dr("DateCompleted")
            wrkdr("Units") = dr("FieldValue")
            wrkdr("StartDate") = DateStart
            wrkdr("EndDate") = DateEnd
            ds.Tables(0).Rows.Add(wrkdr)
        Next

        ' Updates NumUtilities on the rows already in the table, leaving their RequestNumber order
        ' intact.
        For Each dr As DataRow In ds.Tables(0).Rows
            strSQL = "SELECT tbCompletions_AuxiliaryDetails.UtilityID," _
                    & " tbCompletions_AuxiliaryDetails.PrimaryID" _
                    & " FROM tbCompletions_AuxiliaryDetails" _
                    & " WHERE tbCompletions_AuxiliaryDetails.PrimaryID=" _
                    & dr("PrimaryID")

            Dim dtBill As DataTable = cnn.SelectTable(strSQL, True, False)
            If dtBill.Rows.Count < 6 Then
                dr("NumUtilities") = dtBill.Rows.Count
            Else
                dr("NumUtilities") = 5
            End If
        Next


        Return ds.Tables(0)

    End Function

    ''' <summary>
    ''' Has the same shape as CreateStreetLighting_SoldaliaTown but filters billing category 17
    ''' instead of 15. Rows are still labelled "Street Lighting Only" and sorted by RequestNumber.
    ''' </summary>
    Private Function CreateStreetLighting_RegionMitator(ByVal utilityID As Integer, ByVal utilityName As String) As DataTable
        Dim ds As New DataSet
        ds.ReadXml(Application.StartupPath & "\Reports\XSD\StreetLighting.xsd")
        ds.Tables(0).Clear()

        Dim strSQL As String = String.Empty
        Dim DateStart As Date = calStartDate.SelectedDate
        Dim DateEnd As Date = calEndDate.SelectedDate
        Dim wrkdr As DataRow = Nothing


        Dim strClause As String = " DateCompleted >= '" & DateStart.Year & "-" & DateStart.Month & _
                                  "-" & DateStart.Day & " 00:00:00' and DateCompleted < '" & _
                                   DateEnd.Year & "-" & DateEnd.Month & "-" & _
                                  DateEnd.Day & " 00:00:00'"


        ' Selects category-17 lines with a positive FieldValue. ORDER BY RequestNumber must remain
        ' the last fragment after strClause.
        strSQL = "SELECT tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber," _
                                             & " tbCompletions_Assignments.LocateAddress," _
                                             & " tbCompletions_Assignments.LocateSubDivision," _
                                             & " tbCompletions_Primary.PrimaryID," _
                                             & " tbCompletions_AuxiliaryDetails.UtilityID, tbCompletions_Billing.UtilityBillingCatID," _
                                             & " tbCompletions_Billing.FieldValue, tbCompletions_AuxiliaryDetails.AuxiliaryDetailID " _
                                             & " FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON" _
                                             & " tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER" _
                                             & " JOIN (tbCompletions_AuxiliaryDetails INNER JOIN tbCompletions_Billing ON" _
                                             & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID =" _
                                             & " tbCompletions_Billing.AuxiliaryDetailID) ON" _
                                             & " tbCompletions_Primary.PrimaryID =" _
                                             & " tbCompletions_AuxiliaryDetails.PrimaryID " _
                                             & "WHERE tbCompletions_Primary.DateCompleted Is Not Null" _
                                             & " AND tbCompletions_AuxiliaryDetails.UtilityID=" & utilityID _
                                             & " AND tbCompletions_Billing.UtilityBillingCatID=17 AND tbCompletions_Billing.FieldValue>0" _
                                             & " AND " & strClause & " order by RequestNumber"


        Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)

        ' Each category-17 hit becomes one report row; Units holds that line's FieldValue.
        For Each dr As DataRow In dt.Rows
            wrkdr = ds.Tables(0).NewRow()
            wrkdr("UtilityName") = utilityName
            wrkdr("Desc") = "Street Lighting Only"
            wrkdr("RequestNumber") = dr("RequestNumber")
            wrkdr("Address") = dr("LocateAddress") & ", " & dr("LocateSubDivision")
            wrkdr("PrimaryID") = dr("PrimaryID")
            wrkdr("DateCompleted") = dr("DateCompleted")
            wrkdr("Units") = dr("FieldValue")
            wrkdr("StartDate") = DateStart
            wrkdr("EndDate") = DateEnd
            ds.Tables(0).Rows.Add(wrkdr)
        Next

        ' Fills the same capped per-PrimaryID count as the other builders.
        For Each dr As DataRow In ds.Tables(0).Rows
            strSQL = "SELECT tbCompletions_AuxiliaryDetails.UtilityID," _
                    & " tbCompletions_AuxiliaryDetails.PrimaryID" _
                    & " FROM tbCompletions_AuxiliaryDetails" _
                    & " WHERE tbCompletions_AuxiliaryDetails.PrimaryID=" _
                    & dr("PrimaryID")

            Dim dtBill As DataTable = cnn.SelectTable(strSQL, True, False)
            If dtBill.Rows.Count < 6 Then
                dr("NumUtilities") = dtBill.Rows.Count
            Else
                dr("NumUtilities") = 5
            End If
        Next


        Return ds.Tables(0)

    End Function

    ''' <summary>
    ''' Picks a product code constant from the locate type and the utility count. "Emergency" is
    ''' split by IsAfterHours into after-hours and regular code sets. "Private" always yields
    ''' SURVEY_CODE whatever the count. Any other type string, including an empty one, uses the
    ''' standard set. Within each set, counts 1 to 5 map to their own constant, and every other
    ''' count falls back to the five-utility code. For example, Emergency with 7 utilities outside
    ''' after-hours gives LOCATE_EMERG_REG_5_UTIL.
    ''' </summary>
    Private Function GetBellProductCode(ByVal type As String, ByVal totalUtilities As Integer, ByVal transmitDate As DateTime) As String
        Try

            Dim locateCode As String = String.Empty

            Dim isWeekend As Integer = Weekday(transmitDate, FirstDayOfWeek.Sunday)
            Dim transmitHr As Integer = Hour(transmitDate)

            ' Type strings are matched exactly against "Emergency" and "Private"; anything else
            ' reaches the standard branch.
            If type = "Emergency" Then
                ' The choice between the two emergency code sets rests entirely on IsAfterHours
                ' for the transmit time.
                If IsAfterHours(transmitDate) Then
                    Select Case totalUtilities
                        Case 1
                            locateCode = LOCATE_EMERG_AFTER_1_UTIL
                        Case 2
                            locateCode = LOCATE_EMERG_AFTER_2_UTIL
                        Case 3
                            locateCode = LOCATE_EMERG_AFTER_3_UTIL
                        Case 4
                            locateCode = LOCATE_EMERG_AFTER_4_UTIL
                        Case 5
                            locateCode = LOCATE_EMERG_AFTER_5_UTIL
                        ' Case Else also catches 0 and negative counts, so they receive the
                        ' five-utility after-hours code as well.
                        Case Else
                            locateCode = LOCATE_EMERG_AFTER_5_UTIL
                    End Select
                Else

                    Select Case totalUtilities
                        Case 1
                            locateCode = LOCATE_EMERG_REG_1_UTIL
                        Case 2
                            locateCode = LOCATE_EMERG_REG_2_UTIL
                        Case 3
                            locateCode = LOCATE_EMERG_REG_3_UTIL
                        Case 4
                            locateCode = LOCATE_EMERG_REG_4_UTIL
                        Case 5
                            locateCode = LOCATE_EMERG_REG_5_UTIL
                        ' As in the after-hours set, any count outside 1 to 4 ends with the
                        ' five-utility regular code.
                        Case Else
                            locateCode = LOCATE_EMERG_REG_5_UTIL
                    End Select

                End If
            ElseIf type = "Private" Then

                ' Ignores totalUtilities and transmitDate entirely.
                locateCode = SURVEY_CODE
            Else
                Select Case totalUtilities
                    Case 1
                        locateCode = LOCATE_STANDARD_1
                    Case 2
                        locateCode = LOCATE_STANDARD_2
                    Case 3
                        locateCode = LOCATE_STANDARD_3
                    Case 4
                        locateCode = LOCATE_STANDARD_4
                    Case 5
                        locateCode = LOCATE_STANDARD_5
                    ' A count of 0, a negative count or one above 5 gets the five-utility standard
                    ' code.
                    Case Else
                        locateCode = LOCATE_STANDARD_5
                End Select

            End If
            ' locateCode starts as String.Empty, but every branch assigns it, so a normal return
            ' is one of the constants.
            Return locateCode

        Catch ex As Exception
            ' The exception is reported only when the debug mode is reportError; in any other mode
            ' it is dropped without notice.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "GetBellProductCode: System was unable to complete the operation", "ERROR IN GetBellProductCode")
            End If
            ' On failure the method returns String.Empty instead of throwing, so the caller sees
            ' an empty code.
            Return String.Empty
        End Try
    End Function
#End Region
End Class
