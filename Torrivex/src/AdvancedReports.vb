' Builds report data by assembling MySQL text from month/year integers or date ranges, running it
' through cnn.SelectTable or cnn.SelectScalar, and returning a DataTable. Some functions reshape
' the result in memory before returning it: LocatorCompletionsReport merges separate locate and
' clear tables, VelvoTroBillingReport pivots per-call-type counts into fixed columns, and the
' Lanralix reports force OnTime for emergencies. Most functions report an exception through
' U2Error.DisplayError and return Nothing, but the two billing reports catch silently and return
' whatever table they hold. The parameterless Subs at the end hand one of these functions,
' together with a .rpt path under the startup folder's Reports directory, to a selector form and
' show it modally.
Imports VelviDex
Imports CrystalDecisions.CrystalReports.Engine
Public Class AdvancedReports

    ''' <summary>
    ''' Returns one row per assignment whose ExcavationDate equals the given day and whose
    ''' LocateStatusID is outside the excluded list, ordered by ticket number. 'Utilities Missing'
    ''' is produced as a literal empty string, so the column exists in the result but holds '' on
    ''' every row.
    ''' </summary>
    Public Shared Function LanralixPendingReport(ByVal StartDate As Date) As DataTable

        Dim sSql As String
        ' StartDate passes through cnn.ConvertDateOnly before being quoted into the SQL, so only
        ' its date part is compared against ExcavationDate with plain equality.
        sSql = "SELECT ExcavationDate as 'Legal Date', CallTypeDesc as 'Priority', '' as 'Utilities Missing', RequestNumber as 'Ticket Number' from tbCompletions_Assignments Join tbAdmin_CallType using (CallTypeID) Where LocateStatusID Not In (18,19,20,25,27) and ExcavationDate = '" & cnn.ConvertDateOnly(StartDate) & "' order by RequestNumber"

        Try
            Dim dt As DataTable
            ' The table is returned exactly as the query produced it, with no post-processing.
            dt = cnn.SelectTable(sSql)
            Return dt
        Catch ex As Exception
            ' After the error is shown the caller receives Nothing rather than an empty table, so
            ' callers must test for Nothing before binding.
            U2Error.DisplayError(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Lists assignments with utilityID 0 whose FaxCreation falls in the given month and year,
    ''' joined through primary, HazardQueue and call type. MonthName and YearDigits are constants
    ''' repeated on every row.
    ''' </summary>
    Public Shared Function WeldeDorHydroLocatesReport(ByVal Month As Integer, ByVal Year As Integer) As DataTable

        Dim sSql As String
        ' Month and Year are Integers, so only digits are concatenated into the SQL. STR_TO_DATE
        ' with '%m' followed by MONTHNAME turns the month number into its name; for example, 3
        ' becomes March.
        sSql = "SELECT FaxCreation, RequestNumber, StartHouseNumber, LocateAddress, CallTypeDesc, " & _
               "(SELECT MONTHNAME(STR_TO_DATE(" & Month & ", '%m'))) As 'MonthName', " & _
               "(SELECT " & Year & ") As 'YearDigits' " & _
               "FROM tbCompletions_Assignments JOIN tbCompletions_Primary USING (AssignmentID) JOIN HazardQueue USING (PrimaryID) JOIN tbAdmin_CallType USING (CallTypeID) " & _
               "WHERE utilityID = 0 and MONTH(FaxCreation) = " & Month & " and YEAR(FaxCreation) = " & Year
        ' Any failure in the query goes to U2Error.DisplayError and returns Nothing, the same
        ' pattern used by LanralixPendingReport.
        Try
            Dim dt As DataTable
            dt = cnn.SelectTable(sSql)
            Return dt
        Catch ex As Exception
            U2Error.DisplayError(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Produces one row per sub-region that had any completion in the month. The region list comes
    ''' from derived table t1, and each correlated subquery recomputes its count for the outer row's
    ''' Location. If nothing was completed in that month, t1 is empty and the report has no rows.
    ''' </summary>
    Public Shared Function BradarioCompletionsReport(ByVal Month As Integer, ByVal Year As Integer) As DataTable
        'This report is fufilling the monthly requirement that we report back to Bradario with a breakdown of the number of locates completed by area
        Dim sSql As String
        ' LocatesCompleted counts assignments, and Segments sums NoSegments. LocatesCompleted5Days
        ' keeps only completions strictly before a deadline. For CallTypeID 1 through 6 that
        ' deadline is TransmitDate plus 7 days, and for any other type it is ExcavationDate. For
        ' example, with type 3 and a TransmitDate on the 2nd, the deadline is the 9th, so a
        ' completion on the 8th counts and one on the 9th does not. Emergencies counts CallTypeID
        ' 1 only.
        sSql = "SELECT " & _
               "LocateSubRegionName as 'Location', " & _
               "(select count(`AssignmentID`)  FROM `tbCompletions_Assignments` join tbCompletions_Primary using (AssignmentID) where MONTH(DateCompleted)=" & Month & _
               " and YEAR(DateCompleted)=" & Year & " and DateCompleted is not null and `LocateSubRegionName` = Location) as 'LocatesCompleted', " & _
               "(select sum(`NoSegments`) FROM `tbCompletions_Assignments` join tbCompletions_Primary using (AssignmentID) where MONTH(DateCompleted)=" & Month & _
               " and YEAR(DateCompleted)=" & Year & " and DateCompleted is not null and `LocateSubRegionName` = Location) as 'Segments', " & _
               "(select count(assignmentid) from tbCompletions_Assignments  join tbCompletions_Primary using (AssignmentID) where MONTH(DateCompleted)=" & Month & " and YEAR(DateCompleted)=" & Year & _
               " and DateCompleted is not null and LocateSubRegionName = Location and DateCompleted < if(CallTypeID >= 1 and CallTypeID <= 6, TransmitDate + INTERVAL 7 DAY, ExcavationDate)) as 'LocatesCompleted5Days', " & _
               "(SELECT count(AssignmentID) FROM tbCompletions_Assignments join tbCompletions_Primary using (AssignmentID) WHERE MONTH(DateCompleted)=" & Month & " and YEAR(DateCompleted)=" & Year & _
               " and CallTypeID = 1 and DateCompleted is not null and LocateSubRegionName = Location) As 'Emergencies', " & _
               "(SELECT MONTHNAME(STR_TO_DATE(" & Month & ", '%m'))) As 'Month', " & _
               "(SELECT " & Year & ") As 'Year' FROM " & _
               "(Select Distinct LocateSubRegionName From `tbCompletions_Assignments` join tbCompletions_Primary using (AssignmentID) where MONTH(DateCompleted)=" & Month & _
               " and YEAR(DateCompleted)=" & Year & " and DateCompleted is not null) as t1"

        ' Returns the query result unchanged; on an exception it shows the error and returns
        ' Nothing.
        Try
            Dim dt As DataTable
            dt = cnn.SelectTable(sSql)
            Return dt
        Catch ex As Exception
            U2Error.DisplayError(ex)
            Return Nothing
        End Try
        
    End Function

    ''' <summary>
    ''' Builds a table of per-locator, per-day counts with separate Locate and Clear columns. Two
    ''' queries split assignments by whether they have an autolog entry with DescID 40. The rows are
    ''' then merged in memory so that each LastName and Date pair appears once. The window is
    ''' DateCompleted after StartDate and before EndDate plus one day, so the whole EndDate is
    ''' included; for example, an EndDate of the 7th compares against the 8th.
    ''' </summary>
    Public Shared Function LocatorCompletionsReport(ByVal StartDate As Date, ByVal EndDate As Date) As DataTable
        'Selects the sum of all assignments that started between the start and end date ignoring housekeeping clears (autolog = clear)
        Dim sSql2, sSql3 As String
        ' The locates query counts distinct RequestNumbers per LastName and completion date,
        ' excluding DescID 40 assignments, and sets Clear to a literal 0 so its columns line up
        ' with the clears query. Filtering on Locate Is Not null turns the left join into a match,
        ' so only users with at least one locate appear, and UserID 0 is always excluded.
        sSql2 = "Select day(DateCompleted) as `Day`,Date(DateCompleted) AS 'Date', LastName, if(Locate is null,0,Locate) as Locate, " & _
                "0 as Clear from  tbLogin_Users left join (select DateCompleted, CompletingLocatorID, count(distinct RequestNumber) as Locate from " & _
                "tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID " & _
                "inner join tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID where DateCompleted is not null and " & _
                "DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & _
                "' and tbCompletions_Assignments.AssignmentID not in (Select AssignmentID from tbCompletions_Autolog where DescID=40) group by LastName, Date(DateCompleted)) as " & _
                "Locates " & _
                "on tbLogin_Users.UserID = Locates.CompletingLocatorID where UserID <> 0 And Locate Is Not null"

        ' This query mirrors sSql2 but keeps only DescID 40 assignments, with Locate fixed at 0
        ' and the count placed in Clear. Both queries produce the same five column names in the
        ' same order, which is what allows ImportRow to work later.
        sSql3 = "Select day(DateCompleted) as `Day`, Date(DateCompleted) AS 'Date', LastName, 0 as Locate, if(Clear is null,0,Clear) as Clear from  " & _
                "tbLogin_Users left join (select DateCompleted, CompletingLocatorID, count(distinct RequestNumber) as Clear from tbCompletions_Assignments " & _
                "inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID inner join " & _
                "tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID where DateCompleted is not null and " & _
                "DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & _
                "' and tbCompletions_Assignments.AssignmentID in (Select AssignmentID from tbCompletions_Autolog where DescID=40) group by LastName, Date(DateCompleted)) as " & _
                "Clears " & _
                "on tbLogin_Users.UserID = Clears.CompletingLocatorID where UserID <> 0 And Clear Is Not null"

        Try
            Dim dt2 As DataTable
            Dim dt3 As DataTable
            ' Both tables are loaded before any merging. An exception from either query skips the
            ' merge and leads to the error path below.
            dt2 = cnn.SelectTable(sSql2)
            dt3 = cnn.SelectTable(sSql3)

            'Coding for the locates and clears report, which brings more columns to include the clears with the locates.
            Dim found As Boolean = False

            ' First pass: every locate row takes the Clear count from any clears row with the same
            ' LastName and Date. If several clears rows matched, the last one would win. For
            ' example, a locate row of 5/0 and a clears row of 0/2 for the same locator and day
            ' become 5/2.
            For Each row1 As DataRow In dt2.Rows   'each row in the Locates'
                For Each row2 As DataRow In dt3.Rows 'each row in the clears'
                    If row1("LastName") = row2("LastName") And row1("Date") = row2("Date") Then 'if the row has locator and day'
                        row1("Clear") = row2("Clear") 'set clears equal to clears'
                    End If
                Next
            Next
            ' Second pass: each clears row is checked for a locate row with the same locator and
            ' day. Only clears rows without such a match are added, so merged days are never
            ' duplicated.
            For Each row2 As DataRow In dt3.Rows
                found = False

                For Each row1 As DataRow In dt2.Rows
                    If row2("LastName") = row1("LastName") And row2("Date") = row1("Date") Then 'if row has locator and day'
                        found = True
                    End If
                Next

                If found = False Then
                    ' ImportRow copies the clears row as it is, including its Locate value of 0. A
                    ' locator who only cleared on a day therefore appears as 0/N.
                    dt2.ImportRow(row2)
                End If
            Next

            ' End Coding for the locates and clears report
            Return dt2
        Catch ex As Exception
            ' dt3 has only been used for lookups and copies, so the returned table is dt2 alone.
            U2Error.DisplayError(ex)
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Returns the distinct RequestNumbers that meet any one of three OR'ed billing-category
    ''' conditions for the month. Each condition links categories through AuxiliaryDetailID
    ''' membership in a subquery. The result has a single RequestNumber column.
    ''' </summary>
    Public Shared Function VelvoTroBillingErrorReport(ByVal Month As Integer, ByVal Year As Integer) As DataTable

        'This report will go over each and every completion for the selected month.
        'It will be comparing fields on completion information (static stuff) to the dynamic questions that the locators answer.
        'Ideally if we ask them the same question in different formats they should have the same answer.
        'Currently checking the following-
        '   *Is primary complete and secondary not complete
        '   *Is primary not complete and secondary complete
        '   *Is the fault Issue type for the whole property when they reported they did not do a full property
        'No parameters necessary because we are going over all completions for the month regardless of call type
        Dim sSql As String
        ' Because AND binds tighter than OR, the outer month and year filter applies only to the
        ' first condition (category 8 equal to 1 together with category 1 below .5). The second
        ' condition (category 8 equal to 0 together with category 4 equal to 0) and the third
        ' (category 8 equal to 1 together with category 4 equal to 1) rely on the month and year
        ' filters inside their own subqueries.
        sSql = "SELECT RequestNumber FROM tbCompletions_Assignments join tbCompletions_Primary using (AssignmentID) " & _
               "join tbCompletions_AuxiliaryDetails Using (PrimaryID) join tbCompletions_Billing Using (AuxiliaryDetailID) " & _
               "where UtilityBillingCatID = 8 and fieldvalue = 1 and MONTH(DateCompleted) = " & Month & " and YEAR(DateCompleted) = " & Year & _
               " and AuxiliaryDetailID in (SELECT AuxiliaryDetailID FROM tbCompletions_Assignments join tbCompletions_Primary using (AssignmentID) join " & _
               "tbCompletions_AuxiliaryDetails Using (PrimaryID) join tbCompletions_Billing Using (AuxiliaryDetailID) where UtilityBillingCatID = 1 " & _
               "and fieldvalue < .5 and MONTH(DateCompleted) = " & Month & " and YEAR(DateCompleted) = " & Year & _
               ") or AuxiliaryDetailID in (SELECT AuxiliaryDetailID  " & _
               "FROM tbCompletions_Assignments join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
               "join tbCompletions_Billing Using (AuxiliaryDetailID) where UtilityBillingCatID = 8 and fieldvalue = 0 and MONTH(DateCompleted) = " & Month & _
               " and YEAR(DateCompleted) = " & Year & " and AuxiliaryDetailID in (SELECT AuxiliaryDetailID  " & _
               "FROM tbCompletions_Assignments join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID)  " & _
               "join tbCompletions_Billing Using (AuxiliaryDetailID) where UtilityBillingCatID = 4 and fieldvalue = 0 and MONTH(DateCompleted) = " & Month & _
               " and YEAR(DateCompleted) = " & Year & ")) or AuxiliaryDetailID in (SELECT AuxiliaryDetailID  " & _
               "FROM tbCompletions_Assignments join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
               "join tbCompletions_Billing Using (AuxiliaryDetailID) where UtilityBillingCatID = 8 and fieldvalue = 1 and MONTH(DateCompleted) = " & Month & _
               " and YEAR(DateCompleted) = " & Year & " and AuxiliaryDetailID in (SELECT AuxiliaryDetailID  " & _
               "FROM tbCompletions_Assignments join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID)  " & _
               "join tbCompletions_Billing Using (AuxiliaryDetailID) where UtilityBillingCatID = 4 and fieldvalue = 1 and MONTH(DateCompleted) = " & Month & _
               " and YEAR(DateCompleted) = " & Year & ")) group by RequestNumber"
        ' dt starts as an empty DataTable. If SelectTable throws, the empty Catch leaves it as a
        ' table with no columns, and that table is returned instead of Nothing.
        Dim dt As New DataTable
        Try
            dt = cnn.SelectTable(sSql)
        Catch ex As Exception

        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Builds a fixed 13-column table with one row per locator, identified by the text
    ''' CONCAT(FirstName, ' ', LastName). For each call-type group it fills three columns: the
    ''' category 4 count, the category 8 count, and the summed category 1 hours above .5. Names are
    ''' matched by string equality, and results for a name that was not seeded at the start are
    ''' discarded.
    ''' </summary>
    Public Shared Function VelvoTroBillingReport(ByVal StartDate As Date, ByVal EndDate As Date) As DataTable
        'This report will show all of the added appointments and standard locates for each locator in order to help verify billing totals.
        Dim sSql1, sSql2, sSql3, sSql4, sSql5, TicketType As String
        ' TicketType starts out empty, so the first sSql1 and sSql2 span every call type. It is
        ' reassigned to a CallTypeID filter before each group's queries are rebuilt.
        TicketType = ""
        ' This query and sSql2 below seed the locator list. Together they cover every locator with
        ' either a category 4 or a category 8 value of 1 in the range.
        sSql1 = "SELECT CONCAT(FirstName, ' ', LastName) as Locator, count(assignmentID) FROM tbCompletions_Assignments " & _
               "join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
               " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
               "where UtilityBillingCatID = 4 and fieldvalue = 1 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Locator"
        sSql2 = "SELECT CONCAT(FirstName, ' ', LastName) as Locator, count(assignmentID) FROM tbCompletions_Assignments " & _
               "join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
               " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
               "where UtilityBillingCatID = 8 and fieldvalue = 1 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Locator"
        ' In the hours query, the outer SELECT lists only names that have some category 1 value of
        ' .5 or less. The correlated subquery then sums that name's category 1 values above .5. A
        ' locator with no value at or below .5 is absent from this result, so their hours cell
        ' stays empty until the final pass.
        sSql3 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, (select Sum(fieldValue) as Hours FROM tbCompletions_Assignments join " & _
                "tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                "where `UtilityBillingCatID` = 1 and fieldvalue > .5 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " and  " & _
                "CONCAT(FirstName, ' ', LastName) = Name group by Name) as 'NSL Hours' FROM tbCompletions_Assignments join tbCompletions_Primary using " & _
                "(AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID)  join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on" & _
                " CompletingLocatorID = tbLogin_Users.UserID where `UtilityBillingCatID` = 1 and fieldvalue <=.5 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted <" & _
                " '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"

        ' Columns are written by index further down, from 0 for Locator to 12 for
        ' EmergencyNSLHours. Adding or reordering a column here shifts every Item(n) assignment
        ' below.
        Dim dt1 As New DataTable
        dt1.Columns.Add("Locator", Type.GetType("System.String"))
        dt1.Columns.Add("ProjectSL", Type.GetType("System.Int32"))
        dt1.Columns.Add("ProjectNSL", Type.GetType("System.Int32"))
        dt1.Columns.Add("ProjectNSLHours", Type.GetType("System.Double"))
        dt1.Columns.Add("StandardSL", Type.GetType("System.Int32"))
        dt1.Columns.Add("StandardNSL", Type.GetType("System.Int32"))
        dt1.Columns.Add("StandardNSLHours", Type.GetType("System.Double"))
        dt1.Columns.Add("PrioritySL", Type.GetType("System.Int32"))
        dt1.Columns.Add("PriorityNSL", Type.GetType("System.Int32"))
        dt1.Columns.Add("PriorityNSLHours", Type.GetType("System.Double"))
        dt1.Columns.Add("EmergencySL", Type.GetType("System.Int32"))
        dt1.Columns.Add("EmergencyNSL", Type.GetType("System.Int32"))
        dt1.Columns.Add("EmergencyNSLHours", Type.GetType("System.Double"))

        Try
            Dim dt2 As DataTable

            ' Each distinct locator from the first seed query becomes a new row with only the name
            ' set; all other cells start as DBNull.
            dt2 = cnn.SelectTable(sSql1)
            For Each dr1 As DataRow In dt2.Rows
                Dim newRow As DataRow = dt1.NewRow
                newRow.Item(0) = dr1.Item(0)
                dt1.Rows.Add(newRow)
            Next

            ' Names from the second seed query are added only if no existing row already has that
            ' name, so a locator present in both queries is not duplicated.
            dt2 = cnn.SelectTable(sSql2, True)
            For Each dr1 As DataRow In dt2.Rows
                Dim found As Boolean = False
                For Each dr2 As DataRow In dt1.Rows
                    If dr2.Item(0) = dr1.Item(0) Then
                        found = True
                    End If
                Next

                If found = False Then
                    Dim newRow As DataRow = dt1.NewRow
                    newRow.Item(0) = dr1.Item(0)
                    dt1.Rows.Add(newRow)
                End If
            Next


            ' CallTypeID 8 fills the Project columns 1 to 3. The three queries are rebuilt with
            ' this filter appended to every WHERE clause, including the one inside the hours
            ' subquery.
            TicketType = " And CallTypeID = 8"
            sSql1 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, count(assignmentID) FROM tbCompletions_Assignments " & _
                   "join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                   " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                   "where UtilityBillingCatID = 4 and fieldvalue = 1 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"
            sSql2 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, count(assignmentID) FROM tbCompletions_Assignments " & _
                   "join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                   " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                   "where UtilityBillingCatID = 8 and fieldvalue = 1 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"
            sSql3 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, (select Sum(fieldValue) as Hours FROM tbCompletions_Assignments join " & _
                    "tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                    " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                    "where `UtilityBillingCatID` = 1 and fieldvalue > .5 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " and  " & _
                    "CONCAT(FirstName, ' ', LastName) = Name group by Name) as 'NSL Hours' FROM tbCompletions_Assignments join tbCompletions_Primary using " & _
                    "(AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID)  join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on" & _
                    " CompletingLocatorID = tbLogin_Users.UserID where `UtilityBillingCatID` = 1 and fieldvalue <=.5 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted <" & _
                    " '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"

            ' Each result row's count from its second column is copied into column 1 of the row
            ' with the same name. A name not found in dt1 is ignored.
            dt2 = cnn.SelectTable(sSql1, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(1) = dr2.Item(1)
                    End If
                Next
            Next

            dt2 = cnn.SelectTable(sSql2, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(2) = dr2.Item(1)
                    End If
                Next
            Next

            ' Here the second column is the NSL Hours subquery value. It may be DBNull when there
            ' is nothing above .5, and the final pass then converts it to 0.
            dt2 = cnn.SelectTable(sSql3, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(3) = dr2.Item(1)
                    End If
                Next
            Next


            ' CallTypeID 7 fills the Standard columns 4 to 6, using the same three-query and copy
            ' pattern as the Project group.
            TicketType = " And CallTypeID = 7"
            sSql1 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, count(assignmentID) FROM tbCompletions_Assignments " & _
                   "join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                   " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                   "where UtilityBillingCatID = 4 and fieldvalue = 1 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"
            sSql2 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, count(assignmentID) FROM tbCompletions_Assignments " & _
                   "join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                   " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                   "where UtilityBillingCatID = 8 and fieldvalue = 1 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"
            sSql3 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, (select Sum(fieldValue) as Hours FROM tbCompletions_Assignments join " & _
                    "tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                    " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                    "where `UtilityBillingCatID` = 1 and fieldvalue > .5 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " and  " & _
                    "CONCAT(FirstName, ' ', LastName) = Name group by Name) as 'NSL Hours' FROM tbCompletions_Assignments join tbCompletions_Primary using " & _
                    "(AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID)  join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on" & _
                    " CompletingLocatorID = tbLogin_Users.UserID where `UtilityBillingCatID` = 1 and fieldvalue <=.5 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted <" & _
                    " '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"

            dt2 = cnn.SelectTable(sSql1, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(4) = dr2.Item(1)
                    End If
                Next
            Next

            dt2 = cnn.SelectTable(sSql2, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(5) = dr2.Item(1)
                    End If
                Next
            Next

            dt2 = cnn.SelectTable(sSql3, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(6) = dr2.Item(1)
                    End If
                Next
            Next


            ' CallTypeIDs 2 through 6 are combined into the Priority columns 7 to 9, so each count
            ' here covers all five types together.
            TicketType = " And CallTypeID >= 2 and CallTypeID <= 6"
            sSql1 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, count(assignmentID) FROM tbCompletions_Assignments " & _
                   "join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                   " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                   "where UtilityBillingCatID = 4 and fieldvalue = 1 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"
            sSql2 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, count(assignmentID) FROM tbCompletions_Assignments " & _
                   "join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                   " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                   "where UtilityBillingCatID = 8 and fieldvalue = 1 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"
            sSql3 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, (select Sum(fieldValue) as Hours FROM tbCompletions_Assignments join " & _
                    "tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                    " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                    "where `UtilityBillingCatID` = 1 and fieldvalue > .5 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " and  " & _
                    "CONCAT(FirstName, ' ', LastName) = Name group by Name) as 'NSL Hours' FROM tbCompletions_Assignments join tbCompletions_Primary using " & _
                    "(AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID)  join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on" & _
                    " CompletingLocatorID = tbLogin_Users.UserID where `UtilityBillingCatID` = 1 and fieldvalue <=.5 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted <" & _
                    " '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"

            dt2 = cnn.SelectTable(sSql1, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(7) = dr2.Item(1)
                    End If
                Next
            Next

            dt2 = cnn.SelectTable(sSql2, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(8) = dr2.Item(1)
                    End If
                Next
            Next

            dt2 = cnn.SelectTable(sSql3, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(9) = dr2.Item(1)
                    End If
                Next
            Next

            ' CallTypeID 1 fills the Emergency columns 10 to 12. This is the last group before the
            ' empty cells are normalised.
            TicketType = " And CallTypeID = 1"
            sSql1 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, count(assignmentID) FROM tbCompletions_Assignments " & _
                   "join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                   " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                   "where UtilityBillingCatID = 4 and fieldvalue = 1 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"
            sSql2 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, count(assignmentID) FROM tbCompletions_Assignments " & _
                   "join tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                   " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                   "where UtilityBillingCatID = 8 and fieldvalue = 1 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"
            sSql3 = "SELECT CONCAT(FirstName, ' ', LastName) as Name, (select Sum(fieldValue) as Hours FROM tbCompletions_Assignments join " & _
                    "tbCompletions_Primary using (AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID) " & _
                    " join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on CompletingLocatorID = tbLogin_Users.UserID " & _
                    "where `UtilityBillingCatID` = 1 and fieldvalue > .5 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted < '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " and  " & _
                    "CONCAT(FirstName, ' ', LastName) = Name group by Name) as 'NSL Hours' FROM tbCompletions_Assignments join tbCompletions_Primary using " & _
                    "(AssignmentID) join tbCompletions_AuxiliaryDetails Using (PrimaryID)  join tbCompletions_Billing Using (AuxiliaryDetailID) join tbLogin_Users on" & _
                    " CompletingLocatorID = tbLogin_Users.UserID where `UtilityBillingCatID` = 1 and fieldvalue <=.5 and DateCompleted >'" & cnn.ConvertDateOnly(StartDate) & "' and DateCompleted <" & _
                    " '" & cnn.ConvertDateOnly(EndDate.AddDays(1)) & "'" & TicketType & " group by Name"

            dt2 = cnn.SelectTable(sSql1, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(10) = dr2.Item(1)
                    End If
                Next
            Next

            dt2 = cnn.SelectTable(sSql2, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(11) = dr2.Item(1)
                    End If
                Next
            Next

            dt2 = cnn.SelectTable(sSql3, True)
            For Each dr2 As DataRow In dt2.Rows
                For Each dr1 As DataRow In dt1.Rows
                    If dr1.Item(0) = dr2.Item(0) Then
                        dr1.Item(12) = dr2.Item(1)
                    End If
                Next
            Next


            ' Final pass: every cell is read into a String. Converting DBNull to String throws,
            ' and the Catch writes 0 into that cell, so every column a locator had no data for
            ' ends up as 0 instead of empty.
            Dim ColumnContent As String
            For Each dr1 As DataRow In dt1.Rows
                For Each column As DataColumn In dt1.Columns
                    Try
                        ColumnContent = dr1.Item(column)
                    Catch
                        dr1.Item(column) = 0
                    End Try
                Next
            Next


        Catch
        End Try
        ' The outer Catch is empty. If an error occurs partway through, the table is returned with
        ' whatever groups were already filled and without the zero-filling pass.
        Return dt1
    End Function

    ''' <summary>
    ''' Lists category 1 billing rows completed in the month, one row per RequestNumber because of
    ''' the group by.
    ''' </summary>
    Public Shared Function VelvoTroMonthlySummaryReport(ByVal Month As Integer, ByVal Year As Integer) As DataTable
        'This Report shows details of all of the standard locates that have been done during a certain Month and Year
        'This can be used for billing and or managment purposes. Comparing lengths of locates between different locators and for different utilities.
        Dim sSql As String
        ' Type is 'Emergency' for CallTypeID 1, 'Non-Standard' when FieldValue is above .5, and
        ' 'Standard' otherwise. Time replaces a 0 with .5. For example, a value of 0 shows as
        ' Standard with a Time of .5, while 1.5 shows as Non-Standard with a Time of 1.5.
        sSql = "SELECT if(calltypeid = 1, 'Emergency', if(FieldValue > .5, 'Non-Standard', 'Standard')) as 'Type', CONCAT(FirstName, ' ', LastName) as 'Locator', " & _
               "RequestNumber, if(FieldValue = 0, .5, FieldValue) As 'Time', DateCompleted, " & _
               "(SELECT MONTHNAME(STR_TO_DATE(" & Month & ", '%m'))) As 'Month', " & _
               "(SELECT " & Year & ") As 'Year' " & _
               "FROM tbCompletions_Assignments  join tbCompletions_Primary Using(AssignmentID) " & _
               "join tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID " & _
               "join tbCompletions_AuxiliaryDetails Using(PrimaryID) join tbCompletions_Billing Using(AuxiliaryDetailID) " & _
               "Where UtilityBillingCatID = 1 and MONTH(DateCompleted) = " & Month & " and YEAR(DateCompleted) = " & Year & " group by RequestNumber"

        Try
            Dim dt As DataTable
            dt = cnn.SelectTable(sSql)
            Return dt
        Catch ex As Exception
            U2Error.DisplayError(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' This overload adds PrimaryID and PolygonCode and can limit the rows to a single polygon. It
    ''' groups by PrimaryID, so one row appears per primary record, ordered by completion time.
    ''' </summary>
    Public Shared Function LanralixMonthlyHydroReport(ByVal Month As Integer, ByVal Year As Integer, ByVal Polygon As String) As DataTable
        'We are giving this report to Lanralix who need monthly reports on a polygon basis
        Dim Limit As String = ""
        ' The text "All Station Codes" means no polygon filter. Any other value is matched exactly
        ' against PolygonCode.
        If Not Polygon = "All Station Codes" Then
            ' Backslashes are doubled first, then single quotes are doubled, before the code is
            ' placed inside quotes. For example, A'B becomes A''B in the SQL.
            Limit = " AND PolygonCode = '" & Replace(Replace(Polygon, "\", "\\"), "'", "''") & "' "
        End If
        Dim sSql As String
        ' ExcavationDate is blanked when it equals OriginalExcavationDate, so only changed dates
        ' show. OnTime is Y when the completion date is on or before the excavation date.
        ' Within5Days is Y when completion comes before CallDate plus 7 days; with a call on the
        ' 1st, a completion on the 7th gives Y and one on the 8th gives N. TotalCost is 70 for
        ' emergencies, 24 when FieldValue is .5 or less, and otherwise FieldValue times 60, so 1.5
        ' gives 90.
        sSql = "Select RequestNumber, PrimaryID, PolygonCode, CallDate, OriginalExcavationDate, if(ExcavationDate = OriginalExcavationDate, '', ExcavationDate) as ExcavationDate, " & _
               "StartHouseNumber, LocateAddress, CallTypeDesc, DateCompleted, if(DATE(DateCompleted) <= DATE(ExcavationDate),'Y','N') as OnTime, " & _
               " if(DATE(DateCompleted) < date_add(DATE(CallDate), interval 7 day),'Y','N') as Within5Days, ExcavatorName as WorkingBeingDoneFor, " & _
               "if(tbCompletions_Assignments.calltypeid = 1, 'Emergency', if(FieldValue > .5, 'NSL', 'SL')) as 'Type', " & _
               "if(FieldValue = 0, .5, FieldValue) As 'Time', " & _
               "if (tbCompletions_Assignments.calltypeid = 1, 70, if(FieldValue <= .5, 24, FieldValue * 60)) As 'TotalCost', " & _
               "(SELECT MONTHNAME(STR_TO_DATE(" & Month & ", '%m'))) As 'Month', " & _
               "(SELECT " & Year & ") As 'Year' from tbCompletions_Assignments inner join tbCompletions_Primary Using(AssignmentID) " & _
               "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID " & _
               "inner join tbAdmin_Excavators on tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
               "join tbCompletions_AuxiliaryDetails Using(PrimaryID) join tbCompletions_Billing Using(AuxiliaryDetailID) " & _
               "inner join tbAdmin_UtilityPolygons Using(UtilityID) " & _
               "where UtilityBillingCatID = 1 and DateCompleted is not null  and MONTH(DateCompleted) = " & Month & " and YEAR(DateCompleted) = " & Year & Limit & _
               " group by PrimaryID order by DateCompleted"

        Try
            Dim dt As DataTable
            dt = cnn.SelectTable(sSql)
            ' Rows whose CallTypeDesc text is "Emergency" are set to OnTime Y whatever their dates
            ' were. This check works on the description text, not on CallTypeID.
            For Each row As DataRow In dt.Rows
                If row.Item("CallTypeDesc") = "Emergency" Then
                    row.Item("OnTime") = "Y"
                End If
            Next
            Return dt
        Catch ex As Exception
            U2Error.DisplayError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This overload has no polygon join or filter, always shows ExcavationDate, and groups by
    ''' RequestNumber instead of PrimaryID. Its Type, Time, TotalCost, OnTime and Within5Days rules
    ''' are the same as the polygon overload's.
    ''' </summary>
    Public Shared Function LanralixMonthlyHydroReport(ByVal Month As Integer, ByVal Year As Integer) As DataTable
        'Returns all locates from Lanralix by month
        Dim sSql As String
        ' The month filter, billing category 1, and the ordering by DateCompleted match the
        ' polygon overload.
        sSql = "Select RequestNumber, CallDate, OriginalExcavationDate, ExcavationDate, StartHouseNumber, LocateAddress, CallTypeDesc, " & _
               "DateCompleted, if(DATE(DateCompleted) <= DATE(ExcavationDate),'Y','N') as OnTime, " & _
               " if(DATE(DateCompleted) < date_add(DATE(CallDate), interval 7 day),'Y','N') as Within5Days, ExcavatorName as WorkingBeingDoneFor, " & _
               "if(tbCompletions_Assignments.calltypeid = 1, 'Emergency', if(FieldValue > .5, 'NSL', 'SL')) as 'Type', " & _
               "if(FieldValue = 0, .5, FieldValue) As 'Time', " & _
               "if (tbCompletions_Assignments.calltypeid = 1, 70, if(FieldValue <= .5, 24, FieldValue * 60)) As 'TotalCost', " & _
               "(SELECT MONTHNAME(STR_TO_DATE(" & Month & ", '%m'))) As 'Month', " & _
               "(SELECT " & Year & ") As 'Year' from tbCompletions_Assignments inner join tbCompletions_Primary Using(AssignmentID) " & _
               "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID " & _
               "inner join tbAdmin_Excavators on tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
               "join tbCompletions_AuxiliaryDetails Using(PrimaryID) join tbCompletions_Billing Using(AuxiliaryDetailID) " & _
               "where UtilityBillingCatID = 1 and DateCompleted is not null and MONTH(DateCompleted) = " & Month & " and YEAR(DateCompleted) = " & Year & _
               " group by RequestNumber order by DateCompleted"

        Try
            Dim dt As DataTable
            dt = cnn.SelectTable(sSql)
            ' As in the other overload, emergency rows are marked on time after the query has run.
            For Each row As DataRow In dt.Rows
                If row.Item("CallTypeDesc") = "Emergency" Then
                    row.Item("OnTime") = "Y"
                End If
            Next
            Return dt
        Catch ex As Exception
            U2Error.DisplayError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a single row of counts for the month and year of CallDate, split by InternalMapRef
    ''' into the GSBY01 and GSBY02 column sets. It also includes the month name and the year.
    ''' </summary>
    Public Shared Function TellatroLSPReport(ByVal Month As Integer, ByVal Year As Integer) As DataTable
        'This report is a monthly summary report for Tellatro Hydro 
        'Columns:
        'Assignment Received -- total number of tickets Cytevio receives from Dig Test x 2(Tellatro Hydro and Bell)
        'Released to Tellatro -- total number of tickets released to Cytevio from either Mapping or GIS Location Repo
        'Cleared -- total number of tickets cleared by either Mapping or GIS Repo
        'Total Cancelled -- total number of tickets cancelled that were given to Cytevio to do but were closed in U2 because LSP brings them in
        Dim sSql As String
        ' The outer SELECT has no FROM clause, so exactly one row comes back. GSBY02TotalReceived
        ' uses <> 'Cytevio', which excludes rows whose InternalMapRef is NULL. GSBY02SentToLSP
        ' matches 'Tellatro'. GSBY02Clears applies no InternalMapRef filter. GSBY01Cancel counts
        ' CANCEL entries whose RequestNumber never appears in LSP_Queue with status CLEAR or TO BE
        ' LOCATED.
        sSql = "SELECT (SELECT count(Distinct AssignmentID) FROM tbCompletions_Assignments WHERE InternalMapRef = 'Cytevio' AND MONTH(CallDate) = " & Month & " AND YEAR(CallDate) = " & Year & ") As 'GSBY01TotalReceived', " & _
               "(SELECT count(Distinct AssignmentID) FROM `tbCompletions_Assignments` WHERE LocateStatusID = 28 and  InternalMapRef = 'Cytevio' AND MONTH(CallDate) = " & Month & " AND YEAR(CallDate) = " & Year & ") As 'GSBY01SentToLSP', " & _
               "(SELECT count(Distinct AssignmentID) FROM tbCompletions_Assignments WHERE AssignmentID in (SELECT Distinct AssignmentID FROM tbCompletions_Autolog WHERE DescID = 40) AND InternalMapRef = 'Cytevio' AND MONTH(CallDate) = " & Month & " AND YEAR(CallDate) = " & Year & ") As 'GSBY01Clears', " & _
               "(SELECT count(Distinct AssignmentID) FROM tbCompletions_Assignments JOIN LSP_Queue USING (RequestNumber) WHERE InternalMapRef = 'Cytevio' AND Status = 'CANCEL' AND RequestNumber NOT IN (SELECT RequestNumber FROM LSP_Queue WHERE Status = 'CLEAR' OR Status = 'TO BE LOCATED') AND MONTH(CallDate) = " & Month & " AND YEAR(CallDate) = " & Year & ") As 'GSBY01Cancel', " & _
               "(SELECT count(Distinct AssignmentID) FROM tbCompletions_Assignments WHERE InternalMapRef <> 'Cytevio' AND MONTH(CallDate) = " & Month & " AND YEAR(CallDate) = " & Year & ") As 'GSBY02TotalReceived', " & _
               "(SELECT count(Distinct AssignmentID) FROM tbCompletions_Assignments WHERE LocateStatusID = 28 AND InternalMapRef = 'Tellatro' AND MONTH(CallDate) = " & Month & " AND YEAR(CallDate) = " & Year & ") As 'GSBY02SentToLSP', " & _
               "(SELECT count(Distinct AssignmentID) FROM tbCompletions_Assignments JOIN tbCompletions_Autolog USING (AssignmentID) WHERE DescID = 40 AND MONTH(CallDate) = " & Month & " AND YEAR(CallDate) = " & Year & ") As 'GSBY02Clears', " & _
               "(SELECT MONTHNAME(STR_TO_DATE(" & Month & ", '%m'))) As 'Month', " & _
               "(SELECT " & Year & ") As 'Year'"

        Try
            Dim dt As DataTable
            dt = cnn.SelectTable(sSql)
            Return dt
        Catch ex As Exception
            U2Error.DisplayError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a one-row, nine-column summary, filling each cell from a scalar query and then a
    ''' Total. The queries filter on MONTH() only, so Year reaches the output only as the Year
    ''' column.
    ''' </summary>
    Public Shared Function RalmetroMonthlySummaryReport(ByVal Month As Integer, ByVal Year As Integer) As DataTable
        ' Each string is a query that returns one count; the results are written into row 0 by
        ' column index below.
        Dim sSqlE, sSqlOC, sSqlFC, sSqlC, sSqlL, sSqlCX As String
        sSqlE = "Select COUNT(Distinct AssignmentID) As Emergency from tbCompletions_Assignments join " & _
                        "tbCompletions_Primary Using (AssignmentID) where CallTypeID = 1 and DateCompleted is not null and " & _
                        "MONTH(DateCompleted) = " & Month

        ' OfficeCleared counts DescID 40 assignments completed by users in UserCategoryID 4,
        ' excluding any assignment that is a completed CallTypeID 1.
        sSqlOC = "Select COUNT(Distinct AssignmentID) As 'OfficeCleared' from tbCompletions_Autolog join tbCompletions_Primary Using (AssignmentID) join " & _
                    "tbLogin_Users on tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID where DescID=40 and DateCompleted is not null " & _
                    " and UserCategoryID = 4 AND AssignmentID Not In (Select Distinct AssignmentID from tbCompletions_Assignments join " & _
                        "tbCompletions_Primary Using (AssignmentID) where CallTypeID = 1 and DateCompleted is not null) " & _
                    "and MONTH(DateCompleted) = " & Month

        ' FieldCleared counts DescID 40 assignments completed by users in UserCategoryID 1 and has
        ' no emergency exclusion.
        sSqlFC = "Select COUNT(Distinct AssignmentID) As 'FieldCleared' from tbCompletions_Autolog join tbCompletions_Primary Using (AssignmentID) " & _
                    "join tbLogin_Users on tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID where DescID=40 and DateCompleted is not null " & _
                    " and UserCategoryID = 1 and MONTH(DateCompleted) = " & Month

        sSqlC = "Select COUNT(Distinct AssignmentID) As Contracting from tbCompletions_Assignments join " & _
                        "tbCompletions_Primary Using (AssignmentID) where RequesterTypeID = 1 and DateCompleted is not null and " & _
                        "MONTH(DateCompleted) = " & Month

        ' Located counts non-emergency assignments completed in the month that have at least one
        ' autolog entry and no DescID 40 entry.
        sSqlL = "select count(distinct tbCompletions_Assignments.AssignmentID) from tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID " & _
                " = tbCompletions_Primary.AssignmentID inner join tbCompletions_Autolog on tbCompletions_Assignments.AssignmentID = " & _
                " tbCompletions_Autolog.AssignmentID where month(dateCompleted)=" & Month & _
                " and tbCompletions_Assignments.AssignmentID not in (select distinct tbCompletions_Assignments.AssignmentID from tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID " & _
                " = tbCompletions_Primary.AssignmentID inner join tbCompletions_Autolog on tbCompletions_Assignments.AssignmentID = " & _
                " tbCompletions_Autolog.AssignmentID where DescID=40) and CallTypeID<>1"

        ' Cancelled is based on EntryDate instead of DateCompleted and counts LocateTypeID 15.
        sSqlCX = "Select COUNT(Distinct AssignmentID) As Cancelled from tbCompletions_Assignments join tbCompletions_Primary Using (AssignmentID) " & _
                    "Where LocateTypeID = 15 and MONTH(EntryDate) = " & Month

        ' Columns are added without a type, so each defaults to String and the counts are stored
        ' as text. Total therefore has to parse them back into integers.
        Dim dt As New DataTable
        dt.Columns.Add("Emergency")
        dt.Columns.Add("OfficeCleared")
        dt.Columns.Add("FieldCleared")
        dt.Columns.Add("Contracting")
        dt.Columns.Add("Located")
        dt.Columns.Add("Cancelled")
        dt.Columns.Add("Total")
        dt.Columns.Add("MonthName")
        dt.Columns.Add("Year")
        ' A single empty row is added so that Rows(0) exists before any cell is assigned.
        dt.Rows.Add()
        Try
            dt.Rows(0)(0) = cnn.SelectScalar(sSqlE).result
            dt.Rows(0)(1) = cnn.SelectScalar(sSqlOC).result
            dt.Rows(0)(2) = cnn.SelectScalar(sSqlFC).result
            ' The Contracting cell is set to 0 instead of a query result, so it adds nothing to
            ' Total.
            dt.Rows(0)(3) = 0
            dt.Rows(0)(4) = cnn.SelectScalar(sSqlL).result
            dt.Rows(0)(5) = cnn.SelectScalar(sSqlCX).result
            ' Total is the parsed sum of columns 0 to 5. For example, 3 + 10 + 4 + 0 + 20 + 1
            ' gives 38. A value that does not parse as an integer throws, and the method then
            ' returns Nothing.
            dt.Rows(0)(6) = Integer.Parse(dt.Rows(0)(0)) + Integer.Parse(dt.Rows(0)(1)) + Integer.Parse(dt.Rows(0)(2)) + Integer.Parse(dt.Rows(0)(3)) + Integer.Parse(dt.Rows(0)(4)) + Integer.Parse(dt.Rows(0)(5))
            ' The Visual Basic MonthName function gives the full month name, so 3 becomes "March".
            dt.Rows(0)(7) = MonthName(Month)
            dt.Rows(0)(8) = Year
            Return dt
        Catch ex As Exception
            U2Error.DisplayError(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Passes WeldeDorHydroLocatesReport as a delegate, along with its .rpt path, to a month
    ''' selector. ShowDialog blocks until that form is closed.
    ''' </summary>
    Public Shared Sub WeldeDorHydroLocates()
        Dim r As New frmMonthSelector(AddressOf AdvancedReports.WeldeDorHydroLocatesReport, Application.StartupPath & "\Reports\WeldeDorHydroLocates.rpt")
        r.ShowDialog()
    End Sub

    Public Shared Sub TellatroLSP()
        Dim r As New frmMonthSelector(AddressOf AdvancedReports.TellatroLSPReport, Application.StartupPath & "\Reports\TellatroLSP.rpt")
        r.ShowDialog()
    End Sub

    Public Shared Sub BillingReport()
        ' The report function and the .rpt file name differ here. Any change to
        ' VelvoTroBillingReport's thirteen columns must still match the layout in
        ' VelvoTroWeeklyLocatorCompletions.rpt.
        Dim r As New frmDateRangeSelector(AddressOf AdvancedReports.VelvoTroBillingReport, Application.StartupPath & "\Reports\VelvoTroWeeklyLocatorCompletions.rpt")
        r.ShowDialog()
    End Sub

    Public Shared Sub VelvoTroMonthlySummary()
        ' VelvoTroMonthlySummaryReport is paired with LanralixMonthly.rpt, so that layout has to
        ' keep matching this function's columns.
        Dim r As New frmMonthSelector(AddressOf AdvancedReports.VelvoTroMonthlySummaryReport, Application.StartupPath & "\Reports\LanralixMonthly.rpt")
        r.ShowDialog()
    End Sub

    Public Shared Sub LanralixMonthlyHydro()
        ' Two LanralixMonthlyHydroReport overloads exist; AddressOf picks the one whose parameters
        ' match the delegate frmMonthYearPolygon expects.
        Dim r As New frmMonthYearPolygon(AddressOf AdvancedReports.LanralixMonthlyHydroReport, Application.StartupPath & "\Reports\LanralixMonthlyHydro.rpt")
        r.ShowDialog()
    End Sub

    Public Shared Sub RalmetroMonthlySummary()
        ' RalmetroMonthlySummaryReport can return Nothing on error, and this form receives that
        ' delegate like the others.
        Dim r As New frmMonthSelector(AddressOf AdvancedReports.RalmetroMonthlySummaryReport, Application.StartupPath & "\Reports\RalmetroMonthlySummary.rpt")
        r.ShowDialog()
    End Sub

    Public Shared Sub LocatorCompletions()
        ' LocatorCompletionsReport takes a start and end date, so it is paired with the date-range
        ' selector rather than the month selector.
        Dim r As New frmDateRangeSelector(AddressOf AdvancedReports.LocatorCompletionsReport, Application.StartupPath & "\Reports\LocatorCompletionsReport.rpt")
        r.ShowDialog()
    End Sub

    Public Shared Sub BradarioCompletions()
        Dim r As New frmMonthSelector(AddressOf AdvancedReports.BradarioCompletionsReport, Application.StartupPath & "\Reports\BradarioCompletions.rpt")
        r.ShowDialog()
    End Sub

    Public Shared Sub BillingErrors()
        ' VelvoTroBillingErrorReport returns only a RequestNumber column, and it is paired with
        ' LocatorCompletions.rpt.
        Dim r As New frmMonthSelector(AddressOf AdvancedReports.VelvoTroBillingErrorReport, Application.StartupPath & "\Reports\LocatorCompletions.rpt")
        r.ShowDialog()
    End Sub

End Class
