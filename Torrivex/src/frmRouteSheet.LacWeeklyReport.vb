' Builds a one-row DataTable of weekly locate statistics for a fixed group of utilities, using a
' layout loaded from an XSD in the application's Reports folder. CreateLacWeekly takes the week
' start from calStartDate and works out date windows around it. For each metric it builds a SQL
' query over the assignment, primary and auxiliary-detail tables joined on their IDs, runs it
' through cnn.SelectTable, and stores the number of returned rows in a named column of the single
' row. The caller's region fragment is appended straight after other conditions, so a non-empty
' value must begin with a space and its own connector such as " and ".
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports DataTable = System.Data.DataTable
Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports System.Windows.Forms
Imports System.Net.Mail

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a table holding exactly one row. Each count column is filled by its own query, and
    ''' each query selects DISTINCT IDs, so the row count of its result is the number of distinct
    ''' assignments or locators that match.
    ''' </summary>
    Private Function CreateLacWeekly(ByVal utilityID As Integer, ByVal utilityName As String, ByVal regionSTr As String) As DataTable

        Dim tmpds As New DataSet
        ' The dataset takes its table and column layout from this schema file, so every column
        ' name assigned below must exist in it, or the row indexer throws.
        tmpds.ReadXml(Application.StartupPath & "\Reports\XSD\LacWeeklyReport.xsd")
        ' Clearing makes the final Rows.Add leave the returned table with only the row built here.
        tmpds.Tables(0).Clear()
        Dim SQLstring As String = String.Empty
        Dim dr As DataRow
        Dim dt As DataTable
        Dim dt2 As DataTable
        Dim dt3 As DataTable
        Dim dt4 As DataTable
        Dim dt5 As DataTable
        Dim dt6 As DataTable
        Dim dt7 As DataTable
        Dim dt8 As DataTable
        Dim dt9 As DataTable
        Dim dt10 As DataTable
        Dim dt11 As DataTable
        Dim dt12 As DataTable
        Dim dt13 As DataTable
        Dim dt14 As DataTable

        Dim startDate As DateTime
        Dim PreviousWeekStart As DateTime
        Dim PreviousWeekEnd As DateTime
        Dim tempstr As String
        Dim projectWorkTempStr As String
        Dim newtempstr As String
        Dim ProjectWorkNewTempStr As String

        ' Every window below is measured from this date at midnight, and most bounds are
        ' half-open: the lower bound uses >= and the upper bound uses <.
        startDate = calStartDate.SelectedDate
        ' With startDate as day 0, the previous week runs from day -7 through day -1. These two
        ' values are written to the row for display before the variables are reused as scratch
        ' bounds.
        PreviousWeekStart = DateAdd(DateInterval.Day, -7, startDate)
        PreviousWeekEnd = DateAdd(DateInterval.Day, -1, startDate)

        ' Shared filter that limits every query to the same fixed list of UtilityID values on the
        ' auxiliary-details table. The parentheses keep the ORs from mixing with the ANDs that
        ' follow.
        projectWorkTempStr = "(tbCompletions_AuxiliaryDetails.UtilityID = 4 or tbCompletions_AuxiliaryDetails.UtilityID =  12 or tbCompletions_AuxiliaryDetails.UtilityID =  11 or tbCompletions_AuxiliaryDetails.UtilityID =  20 or tbCompletions_AuxiliaryDetails.UtilityID =  1 )"

        dr = Nothing
        ' The row is filled column by column and attached to the table only at the end, so a query
        ' that fails partway leaves the table empty.
        dr = tmpds.Tables(0).NewRow
        dr.Item("UtilityName") = "LAC Group"
        ' DateTime is a value type, so later changes to PreviousWeekStart do not change what has
        ' already been stored here.
        dr.Item("PreviousWeekStart") = (PreviousWeekStart)
        dr.Item("PreviousWeekEnd") = (PreviousWeekEnd)

        'Collect data for group locators
        PreviousWeekStart = DateAdd(DateInterval.Day, -7, startDate)

        ' Completion window from day -7 up to, but not including, day 0. Month and Day are joined
        ' without zero padding, so the 5th appears as "5" in the literal.
        tempstr = " DateCompleted < '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day & _
                                  "  00:00:00'  and DateCompleted >= '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & "  00:00:00'"

        'totaL locators 
        SQLstring = "SELECT distinct (tbCompletions_Primary.CompletingLocatorID) as TotalLocators " & _
                                " FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " and " & tempstr & regionSTr & _
                                " GROUP BY tbCompletions_Primary.CompletingLocatorID"

        ' One row comes back per locator who completed at least one matching record in the week.
        ' The row count is therefore the number of active locators, and zero when nothing matched.
        dt = cnn.SelectTable(SQLstring, True, False)
        If dt.Rows.Count > 0 Then
            dr.Item("TotalLocators") = dt.Rows.Count

        Else
            dr.Item("TotalLocators") = 0

        End If

        'Project New
        PreviousWeekStart = DateAdd(DateInterval.Day, 7, startDate)

        ' Excavation window for the coming week: from day 0 up to, but not including, day +7.
        newTempstr = " ExcavationDate >= '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day &
                                "  00:00:00'  and ExcavationDate < '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                "  00:00:00'"

        ' Counts upcoming assignments whose call type equals CallTypeEnum.ProjectCall, excluding
        ' Deleted and InPrep statuses and the WorkOrder locate type. The same exclusions repeat in
        ' most of the queries below.
        ProjectWorkNewTempStr = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as ProjectWorkNew " & _
                                        "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                        "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                        "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                        "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.Deleted & " and " & _
                                        "tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.InPrepStatus & " and tbCompletions_Assignments.locatetypeID <>" & LocateTypeEnum.WorkOrder & " AND tbCompletions_Assignments.CallTypeID= " & CallTypeEnum.ProjectCall & " and " & newtempstr & regionSTr

        SQLstring = ProjectWorkNewTempStr
        dt2 = cnn.SelectTable(SQLstring, True, False)
        If dt2.Rows.Count > 0 Then
            dr.Item("ProjectWorkNew") = dt2.Rows.Count

        Else
            dr.Item("ProjectWorkNew") = 0
        End If


        ' Upcoming assignments with call type other than 8 that have no completion date yet. They
        ' fall in the same coming-week excavation window as the project count above.
        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as StandardNew " & _
                                    "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                    "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                    "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.Deleted & " and " & _
                                    "tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.InPrepStatus & " and tbCompletions_Assignments.locatetypeID <>" & LocateTypeEnum.WorkOrder & " AND tbCompletions_Assignments.CallTypeID <> 8 and DateCompleted is NULL  and " & newtempstr & regionSTr

        dt11 = cnn.SelectTable(SQLstring, True, False)
        If dt11.Rows.Count > 0 Then
            dr.Item("StandardNew") = dt11.Rows.Count

        Else
            dr.Item("StandardNew") = 0
        End If

        'Lives in Previous Weekly report for content so must duplicate.

        'Previous backlog outstanding - ExcavationDate before the previous week and DateCompleted is null
        PreviousWeekStart = DateAdd(DateInterval.Day, -7, startDate)

        ' Backlog means excavation due before day -7 and still not completed. The fixed CallDate
        ' cutoff keeps older calls out of the count.
        tempstr = " ExcavationDate < '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                        "  00:00:00'  and DateCompleted is NULL and CallDate > '2007-01-01 00:00:00'"


        ' Uses the same status and locate-type exclusions as the new-work queries, but only for
        ' call types other than 8.
        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as PreviousBacklogOutstanding " & _
                                    "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                    "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                    "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.Deleted & " and " & _
                                    "tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.InPrepStatus & " and tbCompletions_Assignments.locatetypeID <>" & LocateTypeEnum.WorkOrder & " AND tbCompletions_Assignments.CallTypeID <> 8  and " & tempstr & regionSTr

        dt8 = cnn.SelectTable(SQLstring, True, False)
        If dt8.Rows.Count > 0 Then
            dr.Item("PreviousBacklogOutstanding") = dt8.Rows.Count

        Else
            dr.Item("PreviousBacklogOutstanding") = 0
        End If
        'Previous backlog completed

        PreviousWeekStart = DateAdd(DateInterval.Day, -7, startDate)

        ' Assignments due before the reporting week (excavation before day -7) that were completed
        ' inside it: DateCompleted from day -7 up to day 0.
        tempstr = " ExcavationDate < '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day &
                                      "  00:00:00'  and DateCompleted >= '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                      "  00:00:00' and DateCompleted < '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day & "  00:00:00'"

        ' Unlike the outstanding backlog count, this query applies no status or locate-type
        ' exclusions, only the utility, call-type and region filters.
        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as PreviousBacklogCompleted " & _
                                    "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                    "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                    "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " AND tbCompletions_Assignments.CallTypeID <> 8  and " & tempstr & regionSTr

        dt3 = cnn.SelectTable(SQLstring, True, False)
        If dt3.Rows.Count > 0 Then
            dr.Item("PreviousBacklogCompleted") = dt3.Rows.Count

        Else
            dr.Item("PreviousBacklogCompleted") = 0

        End If

        'Standard completed - ExcavationDate in the last 7 days and DateCompleted is not null

        PreviousWeekStart = DateAdd(DateInterval.Day, -7, startDate)

        ' Assignments whose excavation date fell in the reporting week (day -7 up to day 0) and
        ' that have any completion date, whether inside the week or after it.
        tempstr = " ExcavationDate < '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day &
                                         "  00:00:00'  and ExcavationDate >= '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                        "  00:00:00' and DateCompleted is not NULL"

        ' The GROUP BY on the same column as the DISTINCT still yields one row per assignment, so
        ' Rows.Count remains a count of assignments.
        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as StandardCompleted " & _
                                    "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                    "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                    "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " AND tbCompletions_Assignments.CallTypeID <> 8  and " & tempstr & regionSTr & _
                                    " GROUP BY tbCompletions_Assignments.AssignmentID"

        dt13 = cnn.SelectTable(SQLstring, True, False)
        If dt13.Rows.Count > 0 Then
            dr.Item("StandardCompleted") = dt13.Rows.Count

        Else
            dr.Item("StandardCompleted") = 0

        End If


        'Standard outstanding  - ExcavationDate < startdate And datecompleted is null 
        PreviousWeekStart = DateAdd(DateInterval.Day, -7, startDate)

        ' Same excavation window as the completed count, restricted to rows with no completion
        ' date. For a given assignment the two counts split on whether DateCompleted is null.
        tempstr = " ExcavationDate < '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day & _
                                        "  00:00:00'  and ExcavationDate >= '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                        "  00:00:00' and DateCompleted is NULL"

        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as StandardOutstanding " & _
                                   "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                   "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                   "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                   "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " and tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.Deleted & " and " & _
                                   "tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.InPrepStatus & " and tbCompletions_Assignments.locatetypeID <>" & LocateTypeEnum.WorkOrder & " AND tbCompletions_Assignments.CallTypeID <> 8  and " & tempstr & regionSTr & _
                                   " GROUP BY tbCompletions_Assignments.AssignmentID"

        dt14 = cnn.SelectTable(SQLstring, True, False)
        ' Rows.Count cannot be negative, so the <> 0 test behaves the same as the > 0 tests used
        ' elsewhere.
        If dt14.Rows.Count <> 0 Then
            dr.Item("StandardOutstanding") = dt14.Rows.Count

        Else
            dr.Item("StandardOutstanding") = 0
        End If
        'Project Work Completed
        PreviousWeekStart = DateAdd(DateInterval.Day, -7, startDate)

        ' Here the window is on DateCompleted, not ExcavationDate: anything with call type 8
        ' finished during day -7 up to day 0, whenever it was due.
        tempstr = " DateCompleted < '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day &
                                      "  00:00:00'  and DateCompleted >= '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                      "  00:00:00'"

        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as ProjectWorkCompleted " & _
                                    "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                    "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                    "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " AND tbCompletions_Assignments.CallTypeID = 8  and " & tempstr & regionSTr

        dt12 = cnn.SelectTable(SQLstring, True, False)
        If dt12.Rows.Count > 0 Then
            dr.Item("ProjectWorkCompleted") = dt12.Rows.Count

        Else
            dr.Item("ProjectWorkCompleted") = 0

        End If
        'Project Work Outstanding - ExcavationDate < STartdate And datecompleted is null  
        PreviousWeekStart = DateAdd(DateInterval.Day, -7, startDate)

        ' Every call-type-8 assignment due before day 0 that is still open. There is no lower
        ' bound on excavation date apart from the fixed cutoff added at the end of the query.
        tempstr = " DateCompleted is null and  excavationDate < '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day & _
                                  "  00:00:00' "


        ' The region fragment sits before the extra ExcavationDate condition and GROUP BY, so it
        ' must leave the WHERE clause open for a following " and ".
        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as ProjectWorkOutstanding " & _
                                    "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                    "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                    "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " AND tbCompletions_Assignments.CallTypeID = 8  and tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.Deleted & " and " & _
                                    "tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.InPrepStatus & " and tbCompletions_Assignments.locatetypeID <>" & LocateTypeEnum.WorkOrder & " and " & tempstr & regionSTr & " and ExcavationDate > '2007-01-01 00:00:00' GROUP BY tbCompletions_Assignments.AssignmentID"

        dt10 = cnn.SelectTable(SQLstring, True, False)
        If dt10.Rows.Count > 0 Then
            dr.Item("ProjectWorkOutstanding") = dt10.Rows.Count

        Else
            dr.Item("ProjectWorkOutstanding") = 0
        End If


        'Standard overdue 1-2 -- 
        PreviousWeekStart = DateAdd(DateInterval.Day, -2, startDate)

        ' 1-2 bucket: excavation from day -2 up to day 0. For example, an assignment due one day
        ' before the start date lands here.
        tempstr = " ExcavationDate < '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day & _
                                         "  00:00:00'  and ExcavationDate >= '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                         "  00:00:00' and DateCompleted is NULL"

        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as Overdue_OneToTwo " & _
                                    "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                    "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                    "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " AND tbCompletions_Assignments.CallTypeID <> 8  and tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.Deleted & " and " & _
                                    "tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.InPrepStatus & " and tbCompletions_Assignments.locatetypeID <>" & LocateTypeEnum.WorkOrder & " and " & tempstr & regionSTr

        dt4 = cnn.SelectTable(SQLstring, True, False)
        If dt4.Rows.Count > 0 Then
            dr.Item("Overdue_OneToTwo") = dt4.Rows.Count

        Else
            dr.Item("Overdue_OneToTwo") = 0
        End If

        ' From here on, PreviousWeekStart holds the later (upper) bound and PreviousWeekEnd the
        ' earlier (lower) bound of each bucket.
        PreviousWeekStart = DateAdd(DateInterval.Day, -2, startDate)
        PreviousWeekEnd = DateAdd(DateInterval.Day, -5, startDate)

        ' 3-5 bucket: excavation from day -5 up to day -2. An assignment due 4 days before the
        ' start date is counted here and in no other bucket.
        tempstr = " ExcavationDate < '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                         "  00:00:00'  and ExcavationDate >= '" & PreviousWeekEnd.Year & "-" & PreviousWeekEnd.Month & "-" & PreviousWeekEnd.Day & _
                                         "  00:00:00' and DateCompleted is NULL"

        'Standard overdue 3-5 -- 

        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as Overdue_ThreeToFive " & _
                                   "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                   "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                   "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                   "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " AND tbCompletions_Assignments.CallTypeID <> 8  and tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.Deleted & " and " & _
                                   "tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.InPrepStatus & " and tbCompletions_Assignments.locatetypeID <>" & LocateTypeEnum.WorkOrder & " and " & tempstr & regionSTr & " GROUP BY tbCompletions_Assignments.AssignmentID"
        ' Only open assignments in the bucket are counted, because tempstr requires DateCompleted
        ' to be null.
        dt5 = cnn.SelectTable(SQLstring, True, False)
        If dt5.Rows.Count > 0 Then
            dr.Item("Overdue_ThreeToFive") = dt5.Rows.Count

        Else
            dr.Item("Overdue_ThreeToFive") = 0
        End If


        'Standard overdue 6-10 -

        PreviousWeekStart = DateAdd(DateInterval.Day, -5, startDate)
        PreviousWeekEnd = DateAdd(DateInterval.Day, -10, startDate)

        ' Excavation from day -10 up to day -5, still uncompleted. Unlike the two later buckets,
        ' there is no CallDate cutoff here.
        tempstr = " ExcavationDate < '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                         "  00:00:00'  and ExcavationDate >= '" & PreviousWeekEnd.Year & "-" & PreviousWeekEnd.Month & "-" & PreviousWeekEnd.Day & _
                                         "  00:00:00' and DateCompleted is NULL"

        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as Overdue_SixToTen " & _
                                    "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                    "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                    "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " AND tbCompletions_Assignments.CallTypeID <> 8  and tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.Deleted & " and " & _
                                    "tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.InPrepStatus & " and tbCompletions_Assignments.locatetypeID <>" & LocateTypeEnum.WorkOrder & " and " & tempstr & regionSTr
        ' The result stored in Overdue_SixToTen is the number of distinct assignment IDs returned.
        dt6 = cnn.SelectTable(SQLstring, True, False)
        If dt6.Rows.Count > 0 Then
            dr.Item("Overdue_SixToTen") = dt6.Rows.Count

        Else
            dr.Item("Overdue_SixToTen") = 0
        End If

        'Standard overdue 11-16- CallDate > 2007 

        PreviousWeekStart = DateAdd(DateInterval.Day, -10, startDate)
        PreviousWeekEnd = DateAdd(DateInterval.Day, -16, startDate)

        ' Excavation from day -10 back to day -16, with the same fixed CallDate cutoff that the
        ' backlog and 17+ queries use.
        tempstr = " ExcavationDate < '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                         "  00:00:00'  and ExcavationDate >= '" & PreviousWeekEnd.Year & "-" & PreviousWeekEnd.Month & "-" & PreviousWeekEnd.Day & _
                                         "  00:00:00' and CallDate > '2007-01-01 00:00:00'  and DateCompleted is NULL"

        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as Overdue_ElevenToSixteen " & _
                                    "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                    "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                    "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " AND tbCompletions_Assignments.CallTypeID <> 8  and tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.Deleted & " and " & _
                                    "tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.InPrepStatus & " and tbCompletions_Assignments.locatetypeID <>" & LocateTypeEnum.WorkOrder & " and " & tempstr & regionSTr & " GROUP BY tbCompletions_Assignments.AssignmentID"

        ' Grouped by assignment ID, so each open assignment adds one to the count.
        dt7 = cnn.SelectTable(SQLstring, True, False)
        If dt7.Rows.Count > 0 Then
            dr.Item("Overdue_ElevenToSixteen") = dt7.Rows.Count

        Else
            dr.Item("Overdue_ElevenToSixteen") = 0
        End If

        'Standard overdue 17 + 

        PreviousWeekStart = DateAdd(DateInterval.Day, -16, startDate)

        ' Together with the CallDate cutoff, this is the catch-all that makes the five buckets
        ' cover every open non-type-8 assignment due before day 0.
        tempstr = " ExcavationDate < '" & PreviousWeekStart.Year & "-" & PreviousWeekStart.Month & "-" & PreviousWeekStart.Day & _
                                         "  00:00:00'  and DateCompleted is NULL and CallDate > '2007-01-01 00:00:00'"

        ' Stored under Overdue_SixteenPlus, although the bound starts at day -16, matching the "17
        ' +" heading above.
        SQLstring = "SELECT distinct (tbCompletions_Assignments.AssignmentID) as Overdue_SixteenPlus " & _
                                    "FROM (tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " & _
                                    "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                                    "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
                                    "tbCompletions_AuxiliaryDetails.PrimaryID Where " & projectWorkTempStr & " AND tbCompletions_Assignments.CallTypeID <> 8  and tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.Deleted & " and " & _
                                    "tbCompletions_Assignments.LocateStatusID <> " & LocateStatusEnum.InPrepStatus & " and tbCompletions_Assignments.locatetypeID <>" & LocateTypeEnum.WorkOrder & " and " & tempstr & regionSTr & " GROUP BY tbCompletions_Assignments.AssignmentID"

        ' Last query; after it, every count column named in this method has been given a value.
        dt9 = cnn.SelectTable(SQLstring, True, False)
        If dt9.Rows.Count > 0 Then
            dr.Item("Overdue_SixteenPlus") = dt9.Rows.Count

        Else
            dr.Item("Overdue_SixteenPlus") = 0
        End If


        ' The fully populated row is attached only now, after all fifteen queries have succeeded.
        tmpds.Tables(0).Rows.Add(dr)

        ' The table is still owned by tmpds, so the caller receives the dataset's table itself,
        ' not a standalone copy.
        Return tmpds.Tables(0)
    End Function

   
End Class
