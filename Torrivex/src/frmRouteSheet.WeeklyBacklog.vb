' Builds a one-row summary of ticket workload between two dates: how many tickets were entered,
' how many were completed, and how many open tickets fall into each of six age bands.
' WeeklyBacklog composes five SQL strings, either across all utilities or filtered to one. It runs
' them through the shared modGV.cnnServerConnection object, folds the grouped age rows into
' counters and copies every figure into a new DataTable. The three open-ticket queries are each
' binned by an identical Select block, so the band boundaries have to change in all three places
' together. Each call also writes the table's XML schema to the application folder.
Imports System.Text.RegularExpressions
Imports Torrivex.modGV
Imports System.Drawing.Printing

Partial Public Class frmRouteSheet
    Inherits Form

    ''' <summary>
    ''' Returns a table named WeeklyBacklog with exactly one row. UtilityId -1 selects all
    ''' utilities, and any other value restricts every query to auxiliary detail rows with that
    ''' UtilityID. StartDate bounds only the new and completed counts, while EndDate supplies the
    ''' upper cut-off for all five queries. The open-ticket queries have no lower bound, so their
    ''' counts cover everything still open that was entered before the cut-off.
    ''' </summary>
    Private Function WeeklyBacklog(ByVal UtilityId As Integer, ByVal StartDate As DateTime, _
                          ByVal EndDate As DateTime) As DataTable
        ' The cut-off is the last second of EndDate's calendar day, whatever time EndDate carries,
        ' so an EndDate at 09:15 still takes in entries made at 18:00 that day. The queries use a
        ' strict less-than against this value, so a row stamped at 23:59:59 or later in that
        ' second falls outside.
        Dim todaysDate As New DateTime(EndDate.Year, EndDate.Month, EndDate.Day, 23, 59, 59)
        ' Exactly one branch of the If below fills in each of the five strings. The two branches
        ' differ only by the extra UtilityID predicate, so any change to the joins or filters has
        ' to be mirrored in both.
        Dim todaysNew As String
        Dim todaysComplete As String
        Dim todaysHome As String
        Dim todaysProject As String
        Dim todaysTotal As String
        ' -1 is the only value treated as all utilities. Zero or an unknown ID simply filters to
        ' that ID, which leaves every count and bucket at 0 when nothing matches.
        If UtilityId = -1 Then
            ' Counts distinct request numbers entered strictly between StartDate and the cut-off.
            ' The chain of inner joins fans each assignment out over its billing rows, which is
            ' why DISTINCT is needed. It also means an assignment lacking a matching row in any
            ' joined table, such as billing or excavator, is not counted at all. Status 25 is
            ' excluded in every query of this method.
            todaysNew = "SELECT count( distinct tbCompletions_Assignments.RequestNumber) FROM " & _
            "   tbCompletions_Assignments " & _
                            "INNER JOIN tbCompletions_Primary  ON " & _
            "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  " & _
                           "INNER JOIN tbCompletions_AuxiliaryDetails ON " & _
            "tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID " & _
                            "INNER JOIN tbCompletions_Billing ON  " & _
             "tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  " & _
                            "INNER JOIN tbAdmin_UtilityBillingCategories ON " & _
            "tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID" & _
                            " INNER JOIN tbAdmin_Utilities ON  " & _
             "tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON " & _
            " tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  " & _
            "tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  " & _
            "inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
            "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  WHERE " & _
            "tbCompletions_Assignments.LocateStatusID<>25 and EntryDate>'" & _
            modGV.cnnServerConnection.ConvertDateAndTime(StartDate) & "' and " & _
            "EntryDate<'" & modGV.cnnServerConnection.ConvertDateAndTime(todaysDate) & "'"

            ' The completed count is windowed on DateCompleted rather than EntryDate. A ticket
            ' entered before StartDate but closed inside the window is therefore counted here and
            ' not in todaysNew.
            todaysComplete = "SELECT count( distinct tbCompletions_Assignments.RequestNumber) FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
                    "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  WHERE  DateCompleted Is not null and " & _
                               "tbCompletions_Assignments.LocateStatusID<>25 and " & _
                    "DateCompleted>'" & modGV.cnnServerConnection.ConvertDateAndTime(StartDate) & _
                    "' and DateCompleted<'" & modGV.cnnServerConnection.ConvertDateAndTime(todaysDate) & "'"

            ' Selects open tickets (DateCompleted null, Archived 0) with RequesterTypeID 2 that
            ' were entered before the cut-off, grouped by age. The two-argument DateDiff counts
            ' calendar days from EntryDate to now(), plus one. A ticket entered earlier today
            ' therefore gets DaysPast 1, and one entered yesterday gets 2. Age is measured from
            ' the server's current time, not from EndDate, so running the report for an earlier
            ' week still shows present-day ages. Each result row is one DaysPast and Tickets pair,
            ' ordered by age.
            todaysHome = "SELECT count(distinct tbCompletions_Assignments.AssignmentID) as Tickets, DateDiff(now(),EntryDate)+1 as DaysPast FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
                    "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  WHERE tbCompletions_Primary.Archived=0 and DateCompleted Is null and " & _
                    "tbCompletions_Assignments.LocateStatusID<>25 and EntryDate<'" & modGV.cnnServerConnection.ConvertDateAndTime(todaysDate) & _
                    "'  and RequesterTypeID=2 group by DateDiff(now(),EntryDate)+1 order by DateDiff(now(),EntryDate)+1"

            ' This is the same aging query, selecting CallTypeID 8 with no requester filter. A
            ' ticket with both RequesterTypeID 2 and CallTypeID 8 is therefore counted in the Home
            ' buckets and in the Project buckets.
            todaysProject = "SELECT count(distinct tbCompletions_Assignments.AssignmentID) as Tickets, DateDiff(now(),EntryDate)+1 as DaysPast FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
                    "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  WHERE tbCompletions_Primary.Archived=0 and DateCompleted Is null and " & _
                    "tbCompletions_Assignments.LocateStatusID<>25 and EntryDate<'" & modGV.cnnServerConnection.ConvertDateAndTime(todaysDate) & _
                    "' and tbCompletions_Assignments.CallTypeID=8 group by DateDiff(now(),EntryDate)+1 order by DateDiff(now(),EntryDate)+1"

            ' Covers open tickets that have neither RequesterTypeID 2 nor CallTypeID 8. A ticket
            ' matching either value goes only to the Home or Project results, or both, and never
            ' here.
            todaysTotal = "SELECT count(distinct tbCompletions_Assignments.AssignmentID) as Tickets, DateDiff(now(),EntryDate)+1 as DaysPast FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
                    "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  WHERE tbCompletions_Primary.Archived=0 and DateCompleted Is null and " & _
                    "tbCompletions_Assignments.LocateStatusID<>25 and EntryDate<'" & modGV.cnnServerConnection.ConvertDateAndTime(todaysDate) & _
                    "'  and RequesterTypeID<>2 and tbCompletions_Assignments.CallTypeID<>8 group by DateDiff(now(),EntryDate)+1 order by DateDiff(now(),EntryDate)+1"
        Else
            ' The per-utility variants use identical joins and predicates plus a test that
            ' tbCompletions_AuxiliaryDetails.UtilityID equals the integer argument. Because the
            ' filter sits on auxiliary detail rows, an assignment counts once when any of its
            ' auxiliary details belongs to that utility, since the counts are DISTINCT.
            todaysNew = "SELECT count( distinct tbCompletions_Assignments.RequestNumber) FROM " & _
                   "   tbCompletions_Assignments " & _
                      "INNER JOIN tbCompletions_Primary  ON " & _
                   "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  " & _
                     "INNER JOIN tbCompletions_AuxiliaryDetails ON " & _
                   "tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID " & _
                               "INNER JOIN tbCompletions_Billing ON  " & _
                    "tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  " & _
                               "INNER JOIN tbAdmin_UtilityBillingCategories ON " & _
                    "tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID" & _
                               " INNER JOIN tbAdmin_Utilities ON  " & _
                    "tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON " & _
                    " tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  " & _
                    "tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  " & _
                               "inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
                               "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  WHERE " & _
                               "tbCompletions_Assignments.LocateStatusID<>25 and " & _
               "tbCompletions_AuxiliaryDetails.UtilityID=" & UtilityId & _
               " and EntryDate>'" & modGV.cnnServerConnection.ConvertDateAndTime(StartDate) & _
               "' and EntryDate<'" & modGV.cnnServerConnection.ConvertDateAndTime(todaysDate) & "'"

            ' Counts completions for one utility, windowed on DateCompleted exactly as in the
            ' all-utilities branch.
            todaysComplete = "SELECT count( distinct tbCompletions_Assignments.RequestNumber) FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
                    "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  WHERE  DateCompleted Is not null and " & _
                               "tbCompletions_Assignments.LocateStatusID<>25 and " & _
                    "tbCompletions_AuxiliaryDetails.UtilityID=" & UtilityId & _
                   " and DateCompleted>'" & modGV.cnnServerConnection.ConvertDateAndTime(StartDate) & _
                   "' and DateCompleted<'" & modGV.cnnServerConnection.ConvertDateAndTime(todaysDate) & "'"

            ' The predicates appear in a different order from the all-utilities version, but they
            ' select the same rows with the UtilityID filter added. The age grouping and ordering
            ' are unchanged.
            todaysHome = "SELECT count(distinct tbCompletions_Assignments.AssignmentID) as Tickets, DateDiff(now(),EntryDate)+1 as DaysPast FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
                    "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  WHERE tbCompletions_Primary.Archived=0 and " & _
                    "tbCompletions_AuxiliaryDetails.UtilityID=" & UtilityId & _
                    " and DateCompleted Is null and tbCompletions_Assignments.LocateStatusID<>25 and EntryDate<'" & modGV.cnnServerConnection.ConvertDateAndTime(todaysDate) & _
                    "' and RequesterTypeID=2 group by DateDiff(now(),EntryDate)+1 order by DateDiff(now(),EntryDate)+1"

            todaysProject = "SELECT count(distinct tbCompletions_Assignments.AssignmentID) as Tickets, DateDiff(now(),EntryDate)+1 as DaysPast FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
                    "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  WHERE tbCompletions_Primary.Archived=0 and " & _
                    "tbCompletions_AuxiliaryDetails.UtilityID=" & UtilityId & _
                    " and DateCompleted Is null and tbCompletions_Assignments.LocateStatusID<>25 and EntryDate<'" & modGV.cnnServerConnection.ConvertDateAndTime(todaysDate) & _
                    "'  and tbCompletions_Assignments.CallTypeID=8 group by DateDiff(now(),EntryDate)+1 order by DateDiff(now(),EntryDate)+1"

            ' Counts the remaining open tickets for one utility, excluding RequesterTypeID 2 and
            ' CallTypeID 8 as in the other branch.
            todaysTotal = "SELECT count(distinct tbCompletions_Assignments.AssignmentID) as Tickets, DateDiff(now(),EntryDate)+1 as DaysPast FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
                    "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  WHERE tbCompletions_Primary.Archived=0 and " & _
                    "tbCompletions_AuxiliaryDetails.UtilityID=" & UtilityId & _
                    " and DateCompleted Is null and tbCompletions_Assignments.LocateStatusID<>25 and EntryDate<'" & modGV.cnnServerConnection.ConvertDateAndTime(todaysDate) & _
                    "' and RequesterTypeID<>2 and tbCompletions_Assignments.CallTypeID<>8 group by DateDiff(now(),EntryDate)+1 order by DateDiff(now(),EntryDate)+1"
        End If

        ' A COUNT with no matching rows still returns a single row holding 0, so the new and
        ' completed totals come out as 0 rather than empty.
        Dim todaysNewTotal As Long = modGV.cnnServerConnection.SelectScalar(todaysNew, True, False)
        Dim todaysCompleteTotal As Long = modGV.cnnServerConnection.SelectScalar(todaysComplete, True, False)
        ' The grouped query returns one row per distinct DaysPast value. Ages with no open tickets
        ' produce no row, so their band simply keeps its initial 0.
        Dim todaysHomeDataTable As DataTable = modGV.cnnServerConnection.SelectTable(todaysHome, True, False)
        ' These are six counters, one per age band, each named after its band's first day: 1-5,
        ' 6-7, 8-10, 11-15, 16-21, and 22 onward.
        Dim HomeOne As Integer = 0
        Dim HomeSix As Integer = 0
        Dim HomeEight As Integer = 0
        Dim HomeEleven As Integer = 0
        Dim HomeSixteen As Integer = 0
        Dim HomeTwentyOne As Integer = 0
        For Each row As DataRow In todaysHomeDataTable.Rows
            ' DaysPast and Tickets are read as Object and are compared and added through late
            ' binding, so the integer Case lists match whatever numeric type comes back. For
            ' example, rows (1,3), (4,2), (7,5) and (30,1) give HomeOne 5, HomeSix 5 and
            ' HomeTwentyOne 1.
            Select Case row.Item("DaysPast")
                Case 1, 2, 3, 4, 5
                    HomeOne = HomeOne + row.Item("Tickets")
                Case 6, 7
                    HomeSix = HomeSix + row.Item("Tickets")
                Case 8, 9, 10
                    HomeEight = HomeEight + row.Item("Tickets")
                Case 11, 12, 13, 14, 15
                    HomeEleven = HomeEleven + row.Item("Tickets")
                Case 16, 17, 18, 19, 20, 21
                    HomeSixteen = HomeSixteen + row.Item("Tickets")
                ' Case Else takes every value not listed above. That means 22 days and older, and
                ' also any DaysPast of 0 or below, which arises when EntryDate is later than the
                ' server's current time.
                Case Else
                    HomeTwentyOne = HomeTwentyOne + row.Item("Tickets")
            End Select
        Next

        ' Project rows are binned with the same boundaries as the Home rows, into their own set of
        ' counters.
        Dim todaysProjectDataTable As DataTable = modGV.cnnServerConnection.SelectTable(todaysProject, True, False)

        Dim ProjectOne As Integer = 0
        Dim ProjectSix As Integer = 0
        Dim ProjectEight As Integer = 0
        Dim ProjectEleven As Integer = 0
        Dim ProjectSixteen As Integer = 0
        Dim ProjectTwentyOne As Integer = 0

        For Each row As DataRow In todaysProjectDataTable.Rows
            ' The band mapping here matches the Home loop case for case.
            Select Case row.Item("DaysPast")
                Case 1, 2, 3, 4, 5
                    ProjectOne = ProjectOne + row.Item("Tickets")
                Case 6, 7
                    ProjectSix = ProjectSix + row.Item("Tickets")
                Case 8, 9, 10
                    ProjectEight = ProjectEight + row.Item("Tickets")
                Case 11, 12, 13, 14, 15
                    ProjectEleven = ProjectEleven + row.Item("Tickets")
                Case 16, 17, 18, 19, 20, 21
                    ProjectSixteen = ProjectSixteen + row.Item("Tickets")
                Case Else
                    ProjectTwentyOne = ProjectTwentyOne + row.Item("Tickets")
            End Select
        Next


        ' These aging rows cover tickets outside both the Home and Project sets, and they fill the
        ' unprefixed One through TwentyOne counters.
        Dim todaysTotalDataTable As DataTable = modGV.cnnServerConnection.SelectTable(todaysTotal, True, False)
        Dim One As Integer = 0
        Dim Six As Integer = 0
        Dim Eight As Integer = 0
        Dim Eleven As Integer = 0
        Dim Sixteen As Integer = 0
        Dim TwentyOne As Integer = 0

        For Each row As DataRow In todaysTotalDataTable.Rows
            Select Case row.Item("DaysPast")
                Case 1, 2, 3, 4, 5
                    One = One + row.Item("Tickets")
                Case 6, 7
                    Six = Six + row.Item("Tickets")
                Case 8, 9, 10
                    Eight = Eight + row.Item("Tickets")
                Case 11, 12, 13, 14, 15
                    Eleven = Eleven + row.Item("Tickets")
                Case 16, 17, 18, 19, 20, 21
                    Sixteen = Sixteen + row.Item("Tickets")
                Case Else
                    TwentyOne = TwentyOne + row.Item("Tickets")
            End Select
        Next

        ' The result table is built fresh on each call. Its Int32 columns are named after the
        ' counter variables, and the schema written below records those names and their order, so
        ' renaming a column changes that file as well.
        Dim BacklogTable As New DataTable
        BacklogTable.TableName = "WeeklyBacklog"
        BacklogTable.Columns.Add("NewTickets", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("Completed", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("HomeOne", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("HomeSix", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("HomeEight", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("HomeEleven", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("HomeSixteen", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("HomeTwentyOne", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("ProjectOne", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("ProjectSix", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("ProjectEight", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("ProjectEleven", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("ProjectSixteen", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("ProjectTwentyOne", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("One", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("Six", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("Eight", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("Eleven", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("Sixteen", System.Type.GetType("System.Int32"))
        BacklogTable.Columns.Add("TwentyOne", System.Type.GetType("System.Int32"))
        ' Exactly one row is added. The Long totals and Integer counters are stored into Int32
        ' columns, and the DataRow converts them on assignment, so a value outside Int32 range
        ' would raise an exception there.
        Dim newRow As DataRow = BacklogTable.NewRow
        newRow("NewTickets") = todaysNewTotal
        newRow("Completed") = todaysCompleteTotal
        newRow("HomeOne") = HomeOne
        newRow("HomeSix") = HomeSix
        newRow("HomeEight") = HomeEight
        newRow("HomeEleven") = HomeEleven
        newRow("HomeSixteen") = HomeSixteen
        newRow("HomeTwentyOne") = HomeTwentyOne
        newRow("ProjectOne") = ProjectOne
        newRow("ProjectSix") = ProjectSix
        newRow("ProjectEight") = ProjectEight
        newRow("ProjectEleven") = ProjectEleven
        newRow("ProjectSixteen") = ProjectSixteen
        newRow("ProjectTwentyOne") = ProjectTwentyOne
        newRow("One") = One
        newRow("Six") = Six
        newRow("Eight") = Eight
        newRow("Eleven") = Eleven
        newRow("Sixteen") = Sixteen
        newRow("TwentyOne") = TwentyOne
        BacklogTable.Rows.Add(newRow)
        ' Writes the table's schema to WeeklyBacklog.xsd in the application's startup folder on
        ' every call, replacing any existing file. If the file cannot be written, the exception
        ' escapes and the caller receives no table.
        BacklogTable.WriteXmlSchema(Application.StartupPath & "\WeeklyBacklog.xsd")
        ' The caller receives the same instance whose schema was just written, holding its single
        ' populated row.
        Return BacklogTable

    End Function


End Class
