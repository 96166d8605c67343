' Builds locate-ticket reports for a chosen date range from the server database and writes each
' one as a CSV file in the application's LateReports folder. Each report button disables the two
' panels, starts a marquee and passes a ReportThreadArguments holding the calendar dates and a
' report kind to the threadRunLacDetails background worker. DoWork calls the matching Create
' method and writes the returned DataTable with DataTable2CSV. It always reports 100 percent, so
' ProgressChanged restores the controls. The Super and invoice builders fill per-row columns
' through helper lookups for on-site hours and utility counts. SaveReport and ViewInvoice move
' report files into and out of the InvoiceReports table as binary data.
Imports ComponentGo.Core
Imports ComponentGo.Layout
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.IO

Imports VelviDex
Imports System.Data.OleDb
Public Class frmAlroniaEVBENORReports

    Enum Report
        EVBENORWorkForceExport
        EVBENORWorkForceSuper
        EVBENORWorkForceSuperOutstanding
        EVBENORInvoiceSuper
        BellClears
        ZeroUnits
        EVBENORInvoiceSuperPreCheck
        WeeklyLACReceived
    End Enum



    Private _EVBENORTotalUtilities As Integer = 69
    Private LateUtilities As New Dictionary(Of String, Integer)



    ''' <summary>
    ''' Returns one row per distinct ticket that was entered in the range and has any status except
    ''' 25. DISTINCT folds together the duplicate rows that appear when an assignment joins to
    ''' several primary or auxiliary rows. The query filters only on EntryDate and status, so the
    ''' Utilities collection passed in does not narrow the result.
    ''' </summary>
    Private Function CreateExportListReport(ByVal Utilities As Collection, ByVal StartDate As Date, ByVal EndDate As Date) As DataTable

        Dim dt As DataTable
        ' Date parts are not zero-padded, so month 3 and day 5 become "-3-5". The range runs from
        ' StartDate at 00:00:00 up to, but not including, EndDate at 23:59:59.
        Dim whereclause As String = " EntryDate >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and EntryDate < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 23:59:59'"

        ' The left join on DispatchAreas keeps tickets that have no area; their Dispatch Area cell
        ' is empty in the CSV.
        dt = cnn.SelectTable("SELECT distinct CallTypeDesc as 'Ticket Type', '' as 'Col',LocateTypeDesc as 'Type',RequestNumber as 'Ticket', StartHouseNumber as 'Civic - from',LocateAddress as 'Street',TransmitDate as 'Reception date',ExcavationDate as 'Work date',LocateSubDivision as 'County/Neighbourhood',tbCompletions_Assignments.LocateSubRegionName as `City`,CONCAT(LastName, ',', FirstName) as 'Locator', AreaNameShort as `Dispatch Area` FROM `tbCompletions_Assignments` JOIN tbCompletions_Primary using (AssignmentID) JOIN tbAdmin_RegionList Using (RegionID) JOIN tbAdmin_Excavators using (ExcavatorID) JOIN tbAdmin_CallType using (CallTypeID) JOIN tbAdmin_LocateStatus using (LocateStatusID) JOIN tbAdmin_LocateType using (LocateTypeID) JOIN tbLogin_Users on CurrentLocatorID = tbLogin_Users.UserID join tbCompletions_AuxiliaryDetails using(PrimaryID) left join DispatchAreas using(AreaID) WHERE tbCompletions_Assignments.LocateStatusID<>25 and " & whereclause, True, False)

        Return dt
    End Function

    ''' <summary>
    ''' Lists the distinct tickets transmitted in the range, with the call date formatted as
    ''' day-abbreviated month-two-digit year. The inner join to tbAdmin_SubRegionsList drops tickets
    ''' whose SubRegionID has no match.
    ''' </summary>
    Private Function CreateWeeklyLACReceived(ByVal StartDate As Date, ByVal EndDate As Date) As DataTable

        Dim dt As DataTable
        Dim whereclause As String = " TransmitDate >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and TransmitDate < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 23:59:59'"

        dt = cnn.SelectTable("SELECT distinct RequestNumber as 'TICKET NO',DATE_FORMAT(tbCompletions_Assignments.CallDate,'%d-%b-%y') as 'CALL DATE',CallTypeDesc as PRIORITY,SubRegionDesc as 'CITY' FROM `tbCompletions_Assignments` JOIN tbCompletions_Primary using (AssignmentID)JOIN tbAdmin_LocateStatus using (LocateStatusID) join tbCompletions_AuxiliaryDetails using (PrimaryID) join tbAdmin_CallType using(CallTypeID) join tbAdmin_SubRegionsList using(SubRegionID) WHERE " & whereclause, True, False)

        Dim dt2 As DataTable = cnn.SelectTable("SELECT RequestNumber ,UtilityID FROM `tbCompletions_Assignments` JOIN tbCompletions_Primary using (AssignmentID)JOIN tbAdmin_LocateStatus using (LocateStatusID) join tbCompletions_AuxiliaryDetails using (PrimaryID) join tbAdmin_CallType using(CallTypeID) join tbAdmin_SubRegionsList using(SubRegionID) WHERE " & whereclause, True, False)

        dt.AcceptChanges()

        Return dt
    End Function
    ''' <summary>
    ''' Produces one row per nonzero billing entry completed in the range. Three placeholder columns
    ''' are then filled row by row from separate lookups. On any exception the Catch falls through,
    ''' so the function returns Nothing and the worker shows "No Tickets".
    ''' </summary>
    Private Function CreateSuperReport(ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable

        Try
            Dim strSQL As String = String.Empty
            Dim whereclause As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 23:59:59'"
            Dim dt As DataTable
            Dim utilitycount, requestcount, ticketcount, auxcount, primecount As Integer
            utilitycount = 0
            Dim passes As Integer = 0
            Dim request As Integer = 0
            Dim lastrequest As String = String.Empty
            Dim billingid As String = String.Empty
            Dim instructions As String = String.Empty
            ' Every join is an inner join, including DispatchNNX on MapReference, so a completion
            ' with no matching map reference or area is left out. Work Completed is NO only when
            ' DateCompleted is more than one day past ExcavationDate; one day late still gives
            ' YES. For call type 1, Emergency is YES when DateCompleted minus 2 hours is before
            ' TransmitDate, which means the locate was completed within 2 hours of transmit. On
            ' Premise and Number of Utilities start as 0.0 and 0 and are filled in by the loop
            ' below.
            strSQL = "SELECT  tbCompletions_Assignments.RequestNumber as `Request #`,tbAdmin_Utilities.UtilityName as `Locate Co`,DATE_FORMAT(tbCompletions_Assignments.CallDate,'%m/%d/%Y') as `Call in date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y') as `Transmit date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%T') as `Transmit time`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`,DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Renegotiated Date`, tbCompletions_Assignments.LocateSubRegionName as `City`,LocateSubDivision as Subdivision, StartHouseNumber as `Street #`,tbCompletions_Assignments.LocateAddress as `Street`,LocateCrossStreet as `Intersection1`,LocateSecondCrossStreet as `Intersection2`,LocateTypeDesc as `Ticket Priority`,CallTypeDesc as `Ticket Type`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `Complete Date`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `First Complete Date`,DATE_FORMAT(TimeIn,'%T') as `Arrive Time`, DATE_FORMAT(TimeOut,'%T') as `Complete Time`, EmployeeID as LocatorID,0.0 as `On Premise`,0 as `Number of Utilities`,if(DATEDIFF(DateCompleted,ExcavationDate)>1,'NO','YES') as `Work Completed before Work Planned for Date`, if(tbCompletions_Assignments.CallTypeID=1,if(DATE_ADD(DateCompleted,Interval -2 Hour )<TransmitDate,'YES','NO'),'N/A') as `Emergency Completed Within 2 Hours`,tbCompletions_Billing.FieldValue as `Billed Units`,CONCAT(LastName,',',FirstName) as `Locator Name`, AreaNameShort as Territory,FieldTypeCat as `Status`, BillingID as `BB Id`,ExcavatorName as `Contractor`, 'ALRONIA' as `Station Code`,CommentsToDispatch as `Locate Notes` FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID inner join DispatchNNX on tbCompletions_Assignments.MapReference = DispatchNNX.NNX  inner join DispatchAreas on DispatchNNX.AreaID = DispatchAreas.AreaID WHERE" & whereclause & " And FieldValue <> 0               ORDER BY tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.RequestNumber"
            modStartup.modStartup_ConnectToServerDatabase()
            dt = cnn.SelectTable(strSQL, True, False)
            Dim row As DataRow = Nothing
            Dim i As Integer = 0

            If dt.Rows.Count > 0 Then
                row = dt.Rows(0)
            End If
            ' Each row issues two more server queries, so the run time grows with the number of
            ' billing rows in the range.
            Do While i < dt.Rows.Count
                Dim row1 As DataRow = dt.Rows(i)

                ' Arrive Time and Complete Time are '%T' time strings, so getOnPremise measures
                ' hours within a single day.
                row1("On Premise") = getOnPremise(row1("Arrive Time"), row1("Complete Time"))
                ' The count comes from all auxiliary details of the request, not only the billed
                ' row shown here.
                row1("Number of Utilities") = getNumberOfUtilities(row1("Request #"))
                ' Replaces the completion date with the earliest non-null DateCompleted for the
                ' whole request number, so a ticket that was completed again shows its first
                ' completion.
                row1("First Complete date") = getFirstCompleteDate(row1("Request #"))

                i += 1

            Loop

            Return dt
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "CreateSuperReport: System was unable to complete the operation", "ERROR IN CreateSuperReport")
            End If

        End Try
    End Function
    ''' <summary>
    ''' Builds the invoice table for completions in the range with nonzero billed units. It saves
    ''' the table to a dated CSV and also returns it, so the worker writes it a second time under
    ''' the report's own name. Save selects only the file name prefix: Invoice when True,
    ''' InvoicePreCheck when False. On an exception the function returns Nothing.
    ''' </summary>
    Private Function CreateSuperReportInvoice(ByVal Utilities As Collection, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Save As Boolean, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable
        Try
            Dim strSQL As String = String.Empty
            Dim whereclause As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 23:59:59'"
            Dim dt As DataTable
            Dim utilitycount, requestcount, ticketcount, auxcount, primecount As Integer
            utilitycount = 0
            Dim passes As Integer = 0
            Dim request As Integer = 0
            Dim lastrequest As String = String.Empty
            Dim billingid As String = String.Empty
            Dim instructions As String = String.Empty

            ' This query differs from CreateSuperReport in three ways. Work Completed is N/A for
            ' call type 1. Emergency compares the arrival TimeIn, not DateCompleted, with
            ' TransmitDate plus 2 hours. DispatchAreas is left-joined, so rows with no area are
            ' kept. PrimaryID is selected only so that each row can be matched to its auxiliary
            ' details below.
            strSQL = "SELECT  tbCompletions_Assignments.RequestNumber as `Request #`,tbAdmin_Utilities.UtilityName as `Locate Co`,DATE_FORMAT(tbCompletions_Assignments.CallDate,'%m/%d/%Y') as `Call in date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y') as `Transmit date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%T') as `Transmit time`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`,DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Renegotiated Date`, tbCompletions_Assignments.LocateSubRegionName as `City`,LocateSubDivision as Subdivision, StartHouseNumber as `Street #`,tbCompletions_Assignments.LocateAddress as `Street`,LocateCrossStreet as `Intersection1`,LocateSecondCrossStreet as `Intersection2`,LocateTypeDesc as `Ticket Priority`,CallTypeDesc as `Ticket Type`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `Complete Date`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `First Complete Date`,DATE_FORMAT(TimeIn,'%T') as `Arrive Time`, DATE_FORMAT(TimeOut,'%T') as `Complete Time`, EmployeeID as LocatorID,0.0 as `On Premise`,0 as `Number of Utilities`,if(tbCompletions_Assignments.CallTYpeID<>1,if(DATEDIFF(DateCompleted,ExcavationDate)>1,'NO','YES'),'N/A') as `Work Completed before Work Planned for Date`, if(tbCompletions_Assignments.CallTypeID=1,if(DATE_ADD(TimeIn,Interval -2 Hour )<TransmitDate,'YES','NO'),'N/A') as `Emergency Completed Within 2 Hours`,tbCompletions_Billing.FieldValue as `Billed Units`,CONCAT(LastName,',',FirstName) as `Locator Name`,FieldTypeCat as `Status`, BillingID as `BB Id`,ExcavatorName as `Contractor`, 'EVBENOR' as `Station Code`,CommentsToDispatch as `Locate Notes`, tbCompletions_Primary.PrimaryID, AreaNameShort as `Dispatch Area` FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID left join DispatchAreas using(AreaID) WHERE" & whereclause & " And FieldValue <> 0 and DateCompleted is not null"
            modStartup.modStartup_ConnectToServerDatabase()
            dt = cnn.SelectTable(strSQL, True, False)
            Dim counter As Integer = 0
            Dim row As DataRow = Nothing
            If dt.Rows.Count > 0 Then
                row = dt.Rows(0)
            End If

            ' Selects every completed auxiliary detail in the same date range, except utilities 2,
            ' 3, 5 and 17. The rows are counted per PrimaryID to give Number of Utilities.
            Dim getAllZeroUnitsSQL As String = "Select AuxiliaryDetailID,PrimaryID from tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary using(PrimaryID) where DateCompleted is not null and UtilityID not in(2,3,5,17) and " & whereclause

            ' This lookup uses cnnServerConnection and reads its table from the DBResult, while
            ' the main query goes through cnn.
            Dim newDT As VelviDex.DBResult = cnnServerConnection.SelectTable(getAllZeroUnitsSQL, True, False)
            Dim zeroUnitsDT As DataTable = CType(newDT.result, DataTable)

            Dim AuxiliaryDetailIDs As New System.Text.StringBuilder

            AuxiliaryDetailIDs.Append("(")


            While counter < dt.Rows.Count
                Dim row1 As DataRow = dt.Rows(counter)

                AuxiliaryDetailIDs.Append(row1("BB Id") & ",")

                row1("On Premise") = getOnPremise(row1("Arrive Time"), row1("Complete Time"))

                ' Uses a DataTable filter expression to find this completion's auxiliary rows. For
                ' example, a completion with four details, one of them for UtilityID 3, matches 3
                ' rows.
                Dim selrows() As System.Data.DataRow = zeroUnitsDT.Select("PrimaryID=" & row1("PrimaryID"))

                ' Any Locate Co name that contains "LN01" is counted as exactly one utility,
                ' whatever the detail count.
                If row1("Locate Co").ToString.Contains("LN01") Then
                    row1("Number of Utilities") = 1
                Else
                    row1("Number of Utilities") = selrows.Length
                End If

                counter += 1
            End While

            ' PrimaryID must stay until the loop is finished because the filter above needs it. It
            ' is dropped here so it does not reach either CSV.
            dt.Columns.Remove("PrimaryID")

            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    If Not System.IO.Directory.Exists(Application.StartupPath + "\LateReports\") Then
                        System.IO.Directory.CreateDirectory(Application.StartupPath + "\LateReports\")
                    End If
                    ' The "dMMMyyyy" stamp has no padding on the day and uses the current
                    ' culture's month abbreviation. A second run on the same day overwrites the
                    ' file of the same name.
                    If Save = True Then
                        DataTable2CSV(dt, Application.StartupPath + "\LateReports\Invoice" & Now.ToString("dMMMyyyy") & ".csv", ",")
                    Else
                        DataTable2CSV(dt, Application.StartupPath + "\LateReports\InvoicePreCheck" & Now.ToString("dMMMyyyy") & ".csv", ",")
                    End If

                Else
                    ' An empty result is still returned as a table, not Nothing, so after this
                    ' message the worker writes a CSV that holds only the header row.
                    MsgBox("No Tickets")
                End If
            Else
                MsgBox("No Tickets")
            End If

            Return dt
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "CreateSuperReport: System was unable to complete the operation", "ERROR IN CreateSuperReport")
            End If

        End Try
    End Function

    ''' <summary>
    ''' Reads a report file from disk and inserts its bytes, with the file name, the utilities text,
    ''' the current UserID and EndDate, as a new InvoiceReports row that ViewInvoice can later read
    ''' back.
    ''' </summary>
    Private Sub SaveReport(ByVal Utilities As String, ByVal EndDate As Date, ByVal File As String, ByVal FileName As String)

        Try

            Dim fs As New FileStream(File, FileMode.Open, FileAccess.Read)
            Dim numBytes As Long = fs.Length
            ' The upper bound is numBytes - 1, so a zero-length file gives an empty array and an
            ' empty stored value.
            Dim report_file(numBytes - 1) As Byte
            fs.Read(report_file, 0, numBytes)

            fs.Close()
            ' The Finally closes the manually opened connection even when the insert throws. The
            ' outer Catch then shows the message and stack trace.
            Try
            cnnServerConnection.ManualOpen(False)
            ' The file bytes, file name and utilities are bound as ?-named parameters. UserID and
            ' the converted EndDate are placed directly in the SQL text.
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("Insert into InvoiceReports (InvoiceID,File,DateCreated,UserID,FileName,Utilities,EndDate) values (0,?File,null," & UserID & ",?FileName,?Utilities,'" & cnnServerConnection.ConvertDateAndTime(EndDate) & "')", cnnServerConnection.Connection)
            cmd.Parameters.AddWithValue("?File", report_file)
            cmd.Parameters.AddWithValue("?FileName", FileName)
            cmd.Parameters.AddWithValue("?Utilities", Utilities.ToString)
            cmd.ExecuteNonQuery()
            Finally
                cnnServerConnection.ManualClose()
            End Try

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Lists completed, not-yet-invoiced locates whose billing units sum to zero for a utility. A
    ''' message box shows any error, and the function then returns Nothing.
    ''' </summary>
    Private Function CreateZeroUnits(ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable

        Try
            Dim strSQL As String = String.Empty
            Dim whereclause As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 23:59:59'"
            Dim dt As DataTable

            ' The inner query sums FieldValue for each completion and utility pair, and the outer
            ' query keeps the sums equal to 0. Units of 2 and -2 on the same pair therefore
            ' qualify, as do all-zero entries. Rows are filtered only by completion and
            ' isInvoiced, not by the date range.
            strSQL = "Select * from (select 'OOC' as OneCall,RequestNumber as `Ticket#`,'ALRONIA' as `Station Code`,LocateTypeDesc as `Type`,LocateStatusDesc as 'Status',UtilityName as `BB Contract`,UtilityBillingCatID as `BB Status`, sum(FieldValue) as `BB Units`, DateCompleted as `BB DT`,tbCompletions_Primary.PrimaryID,DateCompleted as `BB DT Start`, DateCompleted as `BB DT End`,CONCAT(LastName,',',FirstName) as `Locator`,'ALRONIA' as `Locator Cie` from tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID inner join tbCompletions_Billing on tbCompletions_Billing.AuxiliaryDetailID = tbCompletions_AuxiliaryDetails.AuxiliaryDetailID inner join tbAdmin_Utilities on tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = " & _
               "tbAdmin_LocateType.LocateTypeID inner join tbAdmin_LocateStatus on tbCompletions_Assignments.LocateStatusID = tbAdmin_LocateStatus.LocateStatusID  inner join tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID               where DateCompleted is not null and isInvoiced=0 group by tbCompletions_Primary.PrimaryID,tbAdmin_Utilities.UtilityID) t where `BB Units` =0 order by `Ticket#`"

            modStartup.modStartup_ConnectToServerDatabase()
            dt = cnn.SelectTable(strSQL, True, False)

            Return dt
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try


    End Function

    ''' <summary>
    ''' Lists distinct autolog explanations with DescID 2 that contain "BELL", for tickets with a
    ''' not-invoiced auxiliary detail. DISTINCT collapses the copies produced by joining every
    ''' auxiliary detail. As written, the query applies no date filter.
    ''' </summary>
    Private Function CreateBellClears(ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable

        Try
            Dim strSQL As String = String.Empty
            Dim whereclause As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 23:59:59'"
            Dim dt As DataTable

            strSQL = "SELECT distinct RequestNumber, Explaination, CONCAT(FirstName,' ',LastName) as Locator  FROM `tbCompletions_Autolog`  inner join tbCompletions_Assignments using (AssignmentID) inner join tbCompletions_Primary using(AssignmentID)  inner join tbLogin_Users on tbCompletions_Autolog.UserID = tbLogin_Users.UserID  inner join tbCompletions_AuxiliaryDetails on tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID WHERE `DescID` = 2 and Explaination like '%BELL%' and isInvoiced=0"


            modStartup.modStartup_ConnectToServerDatabase()
            dt = cnn.SelectTable(strSQL, True, False)

            Return dt
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try


    End Function
    ''' <summary>
    ''' Lists every open completion: not archived, DateCompleted null and status not 25. The dates
    ''' passed in are not used. GROUP BY PrimaryID gives each completion one row even when it has
    ''' several auxiliary or billing rows. Because the billing join is an inner join, completions
    ''' with no billing rows are left out. The locator shown is the one currently assigned.
    ''' </summary>
    Private Function CreateOutstanding(ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable

        Try
            Dim dt As DataTable
            Dim strSQL As String = String.Empty

            ' Timing is On Time only when ExcavationDate is at least one calendar day after today.
            ' A work date of tomorrow gives 1 and On Time, while today or any earlier date gives
            ' Late.
            strSQL = "SELECT  CONCAT(LastName,',',FirstName) as `Locator Name`, DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y %T') as `Transmit date`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`, DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Work Date`, tbCompletions_Assignments.RequestNumber as `Ticket #`, SubRequestNumber as `WAP#`, CallTypeDesc as `Priority`,tbCompletions_Assignments.LocateSubRegionName as `City`, LocateSubDivision as `County/Neighborhood`,tbCompletions_Assignments.LocateAddress as `Locate Address`,ExcavatorName as `Contractor`, tbCompletions_AuxiliaryDetails.UtilityID as UtilityID,if(DATEDIFF(ExcavationDate,NOW())>0,'On Time', 'Late') as Timing, AreaNameShort as `Dispatch Area` FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID  left join DispatchAreas using(AreaID) WHERE tbCompletions_Primary.Archived=0 and DateCompleted Is null and tbCompletions_Assignments.LocateStatusID<>25 group by tbCompletions_Primary.PrimaryID"


            dt = cnn.SelectTable(strSQL, True, False)
            ' UtilityID is selected by the grouped query but is removed here so it does not appear
            ' in the export.
            dt.Columns.Remove("UtilityID")
            Return dt
        Catch ex As Exception

            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Returns True for transmit times before 07:00 or from 17:00 onward, for Saturdays and
    ''' Sundays, and for days listed in tbAdmin_Holidays. For example, 16:59 on a weekday is within
    ''' hours and 17:00 is after hours.
    ''' </summary>
    Private Function IsAfterHours(ByVal transDate As DateTime) As Boolean
        Dim isAftHours As Boolean = False

        Try
            If (transDate.Hour < 7) Or (transDate.Hour > 16) Then
                isAftHours = True

            Else
                If (transDate.DayOfWeek = DayOfWeek.Saturday) Or (transDate.DayOfWeek = DayOfWeek.Sunday) Then
                    isAftHours = True
                Else
                    isAftHours = False
                End If

            End If

            Dim dt As DataTable
            ' Matches a holiday stored at midnight of the transmit day, with the date parts
            ' unpadded as in the report range strings.
            Dim strSQL As String = " HolidayDate = '" & transDate.Year & "-" & transDate.Month & "-" & transDate.Day & "  00:00:00'"

            Dim complexSQL As String = "select * from tbAdmin_Holidays where " & strSQL

            dt = cnn.SelectTable(complexSQL, True, False)

            ' Only exactly one matching holiday row changes the result. With zero rows, the hour
            ' and weekend result stands.
            If dt.Rows.Count = 1 Then
                isAftHours = True
            End If


            Return isAftHours
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "IsAfterHours: System was unable to complete the operation", "ERROR IN IsAfterHours")
            End If
            ' Any failure returns the hour and weekend result determined so far.
            Return isAftHours
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns False for billing categories 0, 3, 4, 6, 12, 14, 16 and 21, and True for any other
    ''' value.
    ''' </summary>
    Private Function IsBillingCategory(ByVal billingCat As Integer) As Boolean

        If billingCat = 0 Or billingCat = 12 Or billingCat = 3 Or billingCat = 16 Or billingCat = 14 Or billingCat = 4 Or billingCat = 6 Or billingCat = 21 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Runs on the worker thread. It builds the requested report and writes it to LateReports under
    ''' the report member's name, and in every case signals completion with progress 100.
    ''' </summary>
    Private Sub threadRunLacDetails_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles threadRunLacDetails.DoWork


        Dim arg As ReportThreadArguments = CType(e.Argument, ReportThreadArguments)


        ' The folder must exist before the builders run, because CreateSuperReportInvoice writes
        ' its dated CSV there before this method writes its own.
        If Not System.IO.Directory.Exists(Application.StartupPath + "\LateReports\") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath + "\LateReports\")
        End If

        Dim dt As DataTable = Nothing


        Try
        ' The two invoice cases differ only in the Save argument: True writes the Invoice file and
        ' False writes the InvoicePreCheck file.
        Select Case arg.Report
            Case frmAlroniaReports.Report.WorkForceExport
                dt = CreateExportListReport(arg.Utilities, arg.StartDate, arg.EndDate)
            Case frmAlroniaReports.Report.BellClears
                dt = CreateBellClears(arg.StartDate, arg.EndDate, False, True)

            Case frmAlroniaReports.Report.WorkForceSuper
                dt = CreateSuperReport(arg.StartDate, arg.EndDate, False, True)
            Case frmAlroniaReports.Report.WorkForceSuperOutstanding
                dt = CreateOutstanding(arg.StartDate, arg.EndDate, False, True)
            Case frmAlroniaReports.Report.ZeroUnits
                dt = CreateZeroUnits(arg.StartDate, arg.EndDate, False, True)
            Case frmAlroniaReports.Report.InvoiceSuper
                dt = CreateSuperReportInvoice(arg.Utilities, arg.StartDate, arg.EndDate, True, False, True)
            Case frmAlroniaReports.Report.InvoiceSuperPreCheck
                dt = CreateSuperReportInvoice(arg.Utilities, arg.StartDate, arg.EndDate, False, False, True)
            Case frmAlroniaReports.Report.WeeklyLACReceived
                dt = CreateWeeklyLACReceived(arg.StartDate, arg.EndDate)
        End Select
        ' A builder that fails returns Nothing, so an error shows up here as "No Tickets" rather
        ' than as an empty file.
        If Not IsNothing(dt) Then
            If Not System.IO.Directory.Exists(Application.StartupPath + "\LateReports\") Then
                System.IO.Directory.CreateDirectory(Application.StartupPath + "\LateReports\")
            End If

            ' The enum member name becomes the file name. For example, ZeroUnits gives
            ' LateReports\ZeroUnits.csv, which is overwritten on every run of that report.
            DataTable2CSV(dt, Application.StartupPath + "\LateReports\" & arg.Report.ToString() & ".csv", ",")

        Else
            MsgBox("No Tickets")
        End If
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "threadRunLacDetails_DoWork: System was unable to complete the operation", "ERROR IN threadRunLacDetails_DoWork")
            End If
        End Try

        ' This call sits outside the Try, so it runs even after a failure, and the panels are
        ' re-enabled either way.
        threadRunLacDetails.ReportProgress(100)
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises ProgressChanged on the thread that started it, so the form's
    ''' controls can be changed here. Only the final 100 signal is acted on.
    ''' </summary>
    Private Sub threadRunLacDetails_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles threadRunLacDetails.ProgressChanged
        Try
            If e.ProgressPercentage = 100 Then
                ProgressBarLacDetails.Style = ProgressBarStyle.Blocks
                ProgressBarLacDetails.Value = 100
                lblLacDetails.Text = "Reports complete"
                Panel1.Enabled = True
                Panel2.Enabled = True
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Writes the column names as an unquoted header line and then one line per row. Each value is
    ''' wrapped in double quotes and the sepChar separates fields. An existing file is overwritten.
    ''' </summary>
    Public Sub DataTable2CSV(table As DataTable, filename As String, sepChar As String)

        Using writer = New System.IO.StreamWriter(filename)

            Dim sep As String = ""
            Dim builder As New System.Text.StringBuilder

            For Each col As DataColumn In table.Columns
                builder.Append(sep).Append(col.ColumnName)
                sep = sepChar
            Next
            writer.WriteLine(builder.ToString())

            For Each row As DataRow In table.Rows
                sep = ""
                builder = New System.Text.StringBuilder

                For Each col As DataColumn In table.Columns
                    ' CRLF is replaced before LF, so a CRLF becomes one space instead of a CR
                    ' followed by a space. A lone CR is left in place. Inner quotes are doubled,
                    ' so He said "hi" is written as "He said ""hi""". A DBNull value becomes "".
                    builder.Append(sep).Append("""" + row(col.ColumnName).ToString().Replace(vbCrLf, " ").Replace(vbLf, " ").Replace("""", """""") + """")
                    sep = sepChar
                Next
                writer.WriteLine(builder.ToString())
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Returns the earliest non-null completion time of any completion for the request number. On
    ''' an error, including a request with no completed row, the Catch falls through and the
    ''' function returns the default DateTime.
    ''' </summary>
    Private Function getFirstCompleteDate(ByVal RequestNumber As Long) As DateTime


        Try
            Dim SQL As String

            SQL = "Select DateCompleted from tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID where RequestNumber=" & RequestNumber.ToString & " and DateCompleted is not null order by DateCompleted asc limit 0,1"

            Return CDate(cnnServerConnection.SelectScalar(SQL, True, False).result)

        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "getFirstCompleteDate: System was unable to complete the operation", "ERROR IN getFirstCompleteDate")
            End If
        End Try
    End Function

    ''' <summary>
    ''' Counts auxiliary details for the request, grouped per completion, so a request with several
    ''' completions gives several counts to the scalar call. Without a Try, any failure propagates
    ''' to CreateSuperReport's handler and that report returns Nothing.
    ''' </summary>
    Private Function getNumberOfUtilities(ByVal RequestNumber As Long) As Integer

        Dim SQL As String


        SQL = "Select count(AuxiliaryDetailID) from tbCompletions_Assignments INNER JOIN tbCompletions_Primary                     ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID where RequestNumber=" & RequestNumber.ToString & " group by tbCompletions_Primary.PrimaryID"

        Return CInt(cnnServerConnection.SelectScalar(SQL, True, False))

    End Function
    ''' <summary>
    ''' Counts the auxiliary detail rows of a single completion.
    ''' </summary>
    Private Function getNumberOfUtilities2(ByVal PrimaryID As Long) As Integer

        Dim SQL As String


        SQL = "Select count(AuxiliaryDetailID) from tbCompletions_AuxiliaryDetails where PrimaryID=" & PrimaryID

        Return CInt(cnnServerConnection.SelectScalar(SQL, True, False))

    End Function

    ''' <summary>
    ''' Returns the time on site in decimal hours. It is 0 when either time is DBNull and also when
    ''' parsing fails, since the Catch falls through.
    ''' </summary>
    Private Function getOnPremise(ByVal TimeIn As Object, ByVal TimeOut As Object) As Decimal

        Try
            If Not IsDBNull(TimeIn) And Not IsDBNull(TimeOut) Then
                Dim timeinDate As DateTime = CDate(TimeIn)
                Dim timeoutDate As DateTime = CDate(TimeOut)
                Dim totals As TimeSpan = timeoutDate.Subtract(timeinDate)
                ' Seconds are dropped. For example, 08:15:00 to 10:45:30 gives 2 hours and 30
                ' minutes, so 2 + 30/60 = 2.5.
                Return New Decimal(totals.Hours + totals.Minutes / 60)
            Else
                Return 0D
            End If
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "getOnPremise: System was unable to complete the operation", "ERROR IN getOnPremise")
            End If

        End Try

    End Function

    ''' <summary>
    ''' Queues the WorkForceSuper report. The panels are disabled because RunWorkerAsync throws when
    ''' the worker is already busy, and they stay disabled until ProgressChanged receives 100.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs)
        Panel1.Enabled = False
        Panel2.Enabled = False

        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ' The marquee style is used because the worker reports no intermediate progress, only the
        ' final 100.
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Super Workforce reports"
        ProgressBarLacDetails.Step = 1
        Dim arg As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arg.Report = frmAlroniaReports.Report.WorkForceSuper
        threadRunLacDetails.RunWorkerAsync(arg)
    End Sub

    ''' <summary>
    ''' Queues the BellClears report with the same disable-and-marquee steps as the other report
    ''' buttons.
    ''' </summary>
    Private Sub btnBellClears_Click(sender As System.Object, e As System.EventArgs) Handles btnBellClears.Click
        Panel1.Enabled = False
        Panel2.Enabled = False

        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Bell report"
        ProgressBarLacDetails.Step = 1
        Dim arg As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arg.Report = frmAlroniaReports.Report.BellClears
        threadRunLacDetails.RunWorkerAsync(arg)

    End Sub

    ''' <summary>
    ''' Queues the ZeroUnits report. The calendar dates are passed along but do not filter its
    ''' query.
    ''' </summary>
    Private Sub btnZeroUnits_Click(sender As System.Object, e As System.EventArgs) Handles btnZeroUnits.Click
        Panel1.Enabled = False
        Panel2.Enabled = False

        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Zero Units report"
        ProgressBarLacDetails.Step = 1
        Dim arg As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arg.Report = frmAlroniaReports.Report.ZeroUnits
        threadRunLacDetails.RunWorkerAsync(arg)


    End Sub

    ''' <summary>
    ''' Queues the WorkForceSuperOutstanding report, which lists open completions regardless of the
    ''' calendar dates.
    ''' </summary>
    Private Sub btnSuperOutstanding_Click(sender As System.Object, e As System.EventArgs) Handles btnSuperOutstanding.Click
        Panel1.Enabled = False
        Panel2.Enabled = False

        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Super Outstanding report"
        ProgressBarLacDetails.Step = 1
        Dim arg As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arg.Report = frmAlroniaReports.Report.WorkForceSuperOutstanding
        threadRunLacDetails.RunWorkerAsync(arg)

    End Sub

    ''' <summary>
    ''' Queues the WorkForceExport report with no utilities collection, so it is built from the date
    ''' range alone.
    ''' </summary>
    Private Sub btnExport_Click(sender As System.Object, e As System.EventArgs) Handles btnExport.Click
        Panel1.Enabled = False
        Panel2.Enabled = False

        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Export Search report"
        ProgressBarLacDetails.Step = 1
        Dim arg As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arg.Report = frmAlroniaReports.Report.WorkForceExport
        threadRunLacDetails.RunWorkerAsync(arg)


    End Sub

    ''' <summary>
    ''' Both calendars start on today, so the default range is a single day.
    ''' </summary>
    Private Sub frmAlroniaEVBENORReports_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        calStartDate.SelectedDate = Now
        calEndDate.SelectedDate = Now


    End Sub

    ''' <summary>
    ''' Reads a stored invoice file from InvoiceReports, writes it into LateReports under its stored
    ''' name, replacing any file of that name, and opens it with the program associated with its
    ''' extension. If the user aborts, the method returns quietly. Other query failures, and an ID
    ''' that matches no row, end in the Catch.
    ''' </summary>
    Private Sub ViewInvoice(ByVal InvoiceID As Long)
        Try
            Dim SQL As String = "Select `File`, FileName from InvoiceReports where InvoiceID=" & InvoiceID
            Dim result As VelviDex.DBResult = cnnServerConnection.SelectTable(SQL, True, False)
            Dim dt As DataTable = CType(result.result, DataTable)
            If result.success = False Then
                If result.errorCode = DBErrorCode.UserAbort Then
                    Exit Sub
                Else
                    Throw New System.Exception(result.errorMessage)
                End If

            End If

            Dim dr As DataRow = dt.Rows(0)


            Dim fs As New System.IO.FileStream(Application.StartupPath & "\LateReports\" & dr("FileName"), System.IO.FileMode.Create, System.IO.FileAccess.Write)

            Dim report_file() As Byte = CType(dr.Item("File"), Byte())

            fs.Write(report_file, 0, report_file.Length)
            fs.Close()


            System.Diagnostics.Process.Start(Application.StartupPath & "\LateReports\" & dr("FileName"))


        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "ViewInvoice: System was unable to complete the operation", "ERROR IN ViewInvoice")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Queues InvoiceSuperPreCheck, which calls CreateSuperReportInvoice with Save set to False and
    ''' writes the InvoicePreCheck dated file.
    ''' </summary>
    Private Sub btnSuperNotInvoiced_Click(sender As System.Object, e As System.EventArgs) Handles btnSuperNotInvoiced.Click
        Panel1.Enabled = False
        Panel2.Enabled = False

        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Super Invoice report"
        ProgressBarLacDetails.Step = 1

        Dim args As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        args.Report = frmAlroniaReports.Report.InvoiceSuperPreCheck
        threadRunLacDetails.RunWorkerAsync(args)

    End Sub

    ''' <summary>
    ''' Queues InvoiceSuper, which calls CreateSuperReportInvoice with Save set to True and writes
    ''' the Invoice dated file.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Panel1.Enabled = False
        Panel2.Enabled = False

        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running Super Invoice Pre-Check report"
        ProgressBarLacDetails.Step = 1

        Dim args As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        args.Report = frmAlroniaReports.Report.InvoiceSuper
        threadRunLacDetails.RunWorkerAsync(args)
    End Sub

    ''' <summary>
    ''' Queues the WeeklyLACReceived report, which selects tickets by TransmitDate rather than by
    ''' completion date.
    ''' </summary>
    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Panel1.Enabled = False
        Panel2.Enabled = False

        ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        ProgressBarLacDetails.Value = 0
        lblLacDetails.Text = "Running LAC Received Report"
        ProgressBarLacDetails.Step = 1

        Dim arg As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arg.Report = frmAlroniaReports.Report.WeeklyLACReceived
        threadRunLacDetails.RunWorkerAsync(arg)
    End Sub
End Class
