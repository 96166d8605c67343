' Builds invoicing reports from the completions database and stores the generated files in the
' InvoiceReports table. CreateSuperReportInvoicePrivate takes every billable, not-yet-invoiced
' completion up to the end date for the chosen utilities and fills in two computed columns per
' row. It writes the rows to a CSV under LateReports in the startup folder, and when Save is set
' it also flags the matching auxiliary details as invoiced and stores that CSV through
' SaveInvoiceReport, which returns the new InvoiceID. SaveLateReport, SaveComplianceReport,
' SavePopupReport and SaveLACReport each attach a whole file to an InvoiceReports row that already
' exists, found by that InvoiceID. CreateZeroUnits, CreateBellClears and CreateOutstanding return
' further uninvoiced or open-ticket tables. When an exception occurs, each method shows it or
' reports it and then returns the default value for its type.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Threading
Imports System.Text
Imports MySql.Data.MySqlClient
Imports Torrivex.modStartup
Imports System.IO
Imports System.IO.Compression
Imports VelviDex

Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns one row per qualifying billing record. The utility IDs in the collection become a
    ''' SQL IN list: for 4 and 72 the builder holds "(4,72," and, once the trailing comma is removed
    ''' and the bracket closed, "(4,72)". That same list is reused later to choose which details get
    ''' flagged as invoiced.
    ''' </summary>
    Private Function CreateSuperReportInvoicePrivate(ByVal Utilities As Collection, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Save As Boolean, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable
        Try
            Dim sbUtils As New StringBuilder
            sbUtils.Append("(")
            For Each Utility As Integer In Utilities
                sbUtils.Append(Utility & ",")
            Next
            sbUtils.Remove(sbUtils.Length - 1, 1)
            sbUtils.Append(")")

            Dim Query As String = String.Empty

            ' This is only an upper bound on the completion time, and the comparison is strict, so
            ' a completion stamped exactly 23:59:59 on EndDate is left out. Month and day are not
            ' zero-padded, so month 3 is written as "-3-".
            Dim DateRange As String = " DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 23:59:59'"

            Dim Cond1 As Integer = 0
            Dim Cond2 As Integer = 0
            Dim Cond3 As Integer = 0
            Dim Cond4 As Integer = 0
            Dim Cond5 As Integer = 0
            Dim Cond6 As String = String.Empty
            Dim Unbilled As Integer = 0
            Dim IDs As String = String.Empty

            ' The query joins down to tbCompletions_Billing, so a ticket with several billing rows
            ' appears several times. "On Premise" and "Number of Utilities" are placeholders that
            ' the loop below fills in. For CallTypeID other than 1, the planned-date column is
            ' "NO" only when DATEDIFF exceeds 1: a completion one day after ExcavationDate still
            ' gives "YES", two days after gives "NO". For CallTypeID 1, the two-hour column is
            ' "YES" when TimeIn minus two hours is earlier than TransmitDate; for example, a
            ' transmit at 10:00 with arrival at 11:30 gives 9:30, which is earlier, so "YES". The
            ' left join keeps rows whose area is missing, leaving Territory null, and PrimaryID is
            ' selected only to link rows to LateDt.
            Query = "SELECT  tbCompletions_Assignments.RequestNumber as `Request #`,tbAdmin_Utilities.UtilityName as `Locate Co`,DATE_FORMAT(tbCompletions_Assignments.CallDate,'%m/%d/%Y') as `Call in date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y') as `Transmit date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%T') as `Transmit time`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`,DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Renegotiated Date`, tbCompletions_Assignments.LocateSubRegionName as `City`,LocateSubDivision as Subdivision, StartHouseNumber as `Street #`,tbCompletions_Assignments.LocateAddress as `Street`,LocateCrossStreet as `Intersection1`,LocateSecondCrossStreet as `Intersection2`,LocateTypeDesc as `Ticket Priority`,CallTypeDesc as `Ticket Type`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `Complete Date`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `First Complete Date`,DATE_FORMAT(TimeIn,'%T') as `Arrive Time`, DATE_FORMAT(TimeOut,'%T') as `Complete Time`, EmployeeID as LocatorID,0.0 as `On Premise`,0 as `Number of Utilities`,if(tbCompletions_Assignments.CallTYpeID<>1,if(DATEDIFF(DateCompleted,ExcavationDate)>1,'NO','YES'),'N/A') as `Work Completed before Work Planned for Date`, if(tbCompletions_Assignments.CallTypeID=1,if(DATE_ADD(TimeIn,Interval -2 Hour )<TransmitDate,'YES','NO'),'N/A') as `Emergency Completed Within 2 Hours`,tbCompletions_Billing.FieldValue as `Billed Units`,CONCAT(LastName,', ',FirstName) as `Locator Name`, AreaNameShort as Territory,FieldTypeCat as `Status`, BillingID as `BB Id`,ExcavatorName as `Contractor`, 'ALRONIA' as `Station Code`,CommentsToDispatch as `Locate Notes`, tbCompletions_Primary.PrimaryID FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID inner join DispatchNNX on tbCompletions_Assignments.MapReference = DispatchNNX.NNX  left join DispatchAreas on DispatchNNX.AreaID = DispatchAreas.AreaID WHERE" & DateRange & " and tbCompletions_Billing.UtilityBillingCatID<>20 And FieldValue <> 0 and isInvoiced=0 and DateCompleted is not null and tbCompletions_AuxiliaryDetails.UtilityID in " & sbUtils.ToString

            Call modStartup_ConnectToServerDatabase()
            Dim dt As DataTable = cnn.SelectTable(Query, True, False)

            Dim j As Integer = 0
            Dim row As DataRow
            If dt.Rows.Count > 0 Then
                row = dt.Rows(0)
            End If
            Dim row2 As DataRow
            ' Returns one row per AuxiliaryDetailID that has positive units in the listed billing
            ' categories. It has no date or utility filter, so the per-ticket counts taken from it
            ' cover every uninvoiced completed detail of that ticket, not just those in this
            ' report.
            Dim LateReportQuery As String = "Select AuxiliaryDetailID,PrimaryID from tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary using(PrimaryID) inner join tbCompletions_Billing using(AuxiliaryDetailID) where DateCompleted is not null and isInvoiced=0 and UtilityID not in(2,3,5,17,71,82,175) and UtilityBillingCatiD in (1,3,13,15,16,17,18,23) and FieldValue>0 group by AuxiliaryDetailID"

            Dim dbr As DBResult = cnnServerConnection.SelectTable(LateReportQuery, True, False)
            If dbr.success = False Then
                ' When this lookup finds nothing, dt is returned as it came from the first query:
                ' the placeholders are unfilled, PrimaryID is still present, no CSV is written and
                ' nothing is flagged.
                If dbr.errorCode = errTypes.NO_RECORDS_FOUND Then
                    Return dt
                Else
                    Throw New Exception(dbr.errorMessage)
                End If
            End If
            Dim LateDt As DataTable = CType(dbr.result, DataTable)

            Dim sbBBIDs As New StringBuilder
            sbBBIDs.Append("(")

            Do While j < dt.Rows.Count
                row2 = dt.Rows(j)
                sbBBIDs.Append(row2.Item("BB Id") & ",")

                row2.Item("On Premise") = getOnPremise(row2.Item("Arrive Time"), row2.Item("Complete Time"))

                ' This counts the distinct qualifying details that share the row's PrimaryID, so a
                ' ticket with three such details yields 3 on each of its billing rows.
                Dim NumOfUtilities As DataRow() = LateDt.Select("PrimaryID=" & row2("PrimaryID"))
                ' The checks run in order, so a utility name containing "LN01" forces 1 even when
                ' the status would otherwise force 0. The statuses "Plant Correction", "Office
                ' Clear" and "Hourly" force 0, and any other row takes the count from LateDt.
                If row2.Item("Locate Co").ToString.Contains("LN01") Then
                    row2.Item("Number of Utilities") = 1
                ElseIf row2.Item("Status").ToString = "Plant Correction" Then
                    row2.Item("Number of Utilities") = 0
                ElseIf row2.Item("Status").ToString = "Office Clear" Then
                    row2.Item("Number of Utilities") = 0
                ElseIf row2.Item("Status").ToString = "Hourly" Then
                    row2.Item("Number of Utilities") = 0
                Else
                    row2.Item("Number of Utilities") = NumOfUtilities.Length
                End If

                j += 1
            Loop

            ' PrimaryID is dropped only after the loop has used it, so it does not appear in the
            ' CSV or in the returned table.
            dt.Columns.Remove("PrimaryID")

            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                ' The folder must exist before DataTable2CSV writes into it. The file name changes
                ' only per day, so runs on the same day use the same path.
                Dim Path As String = System.Windows.Forms.Application.StartupPath & "\LateReports\"
                If Not Directory.Exists(Path) Then
                    Directory.CreateDirectory(Path)
                End If
                If Save Then
                    DataTable2CSV(dt, Application.StartupPath & "\LateReports\Invoice" & Now.ToString("dMMMyyyy") & ".csv", ",")
                Else
                    DataTable2CSV(dt, Application.StartupPath & "\LateReports\InvoicePreCheck" & Now.ToString("dMMMyyyy") & ".csv", ",")
                End If
            End If

            ' Flagging and archiving only happen when Save is set and rows exist. A pre-check run
            ' writes the InvoicePreCheck file and changes nothing in the database.
            If dt.Rows.Count > 0 And Save Then

                ' Details are chosen by utility, completion and invoice flag, without the
                ' billing-category and FieldValue conditions of the report query. Any uninvoiced
                ' completed detail of these utilities up to EndDate is therefore flagged, whether
                ' or not the report listed it.
                Dim Query2 As String = "Select distinct AuxiliaryDetailID from tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary using(PrimaryID)  where isInvoiced=0 and DateCompleted is not null and " & DateRange & " and UtilityID in " & sbUtils.ToString
                ' dbr.success is always True at this point, because the earlier failure paths
                ' either returned or threw.
                dbr = cnnServerConnection.SelectTable(Query2, dbr.success, False)
                If dbr.success = False Then
                    If dbr.errorCode = errTypes.NO_RECORDS_FOUND Then
                        Return dt
                    Else
                        Throw New Exception(dbr.errorMessage)
                    End If
                End If
                Dim IDTable As DataTable = CType(dbr.result, DataTable)

                Dim sbIDs As New StringBuilder
                sbIDs.Append("(")

                Dim IDR As DataRow
                For Each IDR In IDTable.Rows
                    sbIDs.Append(IDR.Item("AuxiliaryDetailID") & ",")
                Next
                sbIDs.Remove(sbIDs.Length - 1, 1)
                sbIDs.Append(")")

                ' Once this update runs, the flagged details no longer meet isInvoiced=0, so a
                ' later run will not bill them again.
                Dim UpdateQuery As String = "Update tbCompletions_AuxiliaryDetails set isInvoiced=1 where AuxiliaryDetailID in " & sbIDs.ToString

                cnnServerConnection.ExecuteNonQuery(UpdateQuery)

                ' The path is rebuilt from Now rather than reused from the write above, so it
                ' names the same file only while the date has not changed between the two calls.
                SaveInvoiceReport(sbUtils.ToString, EndDate, Application.StartupPath & "\LateReports\Invoice" & Now.ToString("dMMMyyyy") & ".csv", "Invoice" & Now.ToString("dMMMyyyy") & ".csv")

            End If
            Return dt

        Catch ex As Exception
            ' The error is reported only in the reportError debug mode. Either way the function
            ' then returns Nothing.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CreateSuperReport: System was unable to complete the operation", "ERROR IN CreateSuperReport")
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole file into memory and inserts it as a new InvoiceReports row, with the file,
    ''' file name and utility list passed as parameters. The appended "select last_insert_id()"
    ''' makes ExecuteScalar return the new row's ID, which is then narrowed to the Integer return
    ''' type. After a failure the result is 0.
    ''' </summary>
    Private Function SaveInvoiceReport(ByVal Utilities As String, ByVal EndDate As Date, ByVal File As String, ByVal FileName As String) As Integer
        Try
            Dim sr As IO.FileStream
            sr = New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
            Dim length As Long
            length = sr.Length
            ' A VB array bound is its upper index, so length - 1 gives exactly length bytes. A
            ' zero-byte file gives data(-1), which is an empty array.
            Dim data(length - 1) As Byte
            sr.Read(data, 0, length)
            sr.Close()

            cnnServerConnection.ManualOpen(False)
            ' EndDate is formatted into the SQL through ConvertDateAndTime, while the file, name
            ' and utility list are bound as ?-prefixed parameters. UserID is concatenated in as it
            ' stands.
            Dim objCmd As New MySqlCommand("Insert into InvoiceReports (InvoiceID,InvoiceFile,DateCreated,UserID,InvoiceFileName,Utilities,EndDate) values (0,?File,null," & UserID & ",?FileName,?Utilities,'" & cnnServerConnection.ConvertDateAndTime(EndDate) & "');select last_insert_id()", cnnServerConnection.Connection)
            objCmd.Parameters.AddWithValue("?File", data)
            objCmd.Parameters.AddWithValue("?FileName", FileName)
            objCmd.Parameters.AddWithValue("?Utilities", Utilities.ToString())
            Dim ID As Long = objCmd.ExecuteScalar()
            cnnServerConnection.ManualClose()
            Return ID
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Writes the file into the LateFile columns of the row with this InvoiceID. An ID that matches
    ''' no row updates nothing and raises no error.
    ''' </summary>
    Private Sub SaveLateReport(ByVal InvoiceID As Long, ByVal File As String, ByVal FileName As String)
        Try
            Dim sr As IO.FileStream
            sr = New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
            Dim length As Long
            length = sr.Length
            Dim data(length - 1) As Byte
            sr.Read(data, 0, length)
            sr.Close()

            cnnServerConnection.ManualOpen(False)
            Dim objCmd As New MySqlCommand("update InvoiceReports set LateFile=?LateFile, LateFileName=?LateFileName where InvoiceID=" & InvoiceID, cnnServerConnection.Connection)
            objCmd.Parameters.AddWithValue("?LateFile", data)
            objCmd.Parameters.AddWithValue("?LateFileName", FileName)
            objCmd.ExecuteNonQuery()
            cnnServerConnection.ManualClose()
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Works like SaveLateReport, but fills the ComplianceFile and ComplianceFileName columns of
    ''' the same row.
    ''' </summary>
    Private Sub SaveComplianceReport(ByVal InvoiceID As Long, ByVal File As String, ByVal FileName As String)
        Try
            Dim sr As IO.FileStream
            sr = New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
            Dim length As Long
            length = sr.Length
            Dim data(length - 1) As Byte
            sr.Read(data, 0, length)
            sr.Close()

            cnnServerConnection.ManualOpen(False)
            Dim objCmd As New MySqlCommand("update InvoiceReports set ComplianceFile=?ComplianceFile, ComplianceFileName=?ComplianceFileName where InvoiceID=" & InvoiceID, cnnServerConnection.Connection)
            objCmd.Parameters.AddWithValue("?ComplianceFile", data)
            objCmd.Parameters.AddWithValue("?ComplianceFileName", FileName)
            objCmd.ExecuteNonQuery()
            cnnServerConnection.ManualClose()
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Works like SaveLateReport, but targets the PopupFile and PopupFileName columns.
    ''' </summary>
    Private Sub SavePopupReport(ByVal InvoiceID As Long, ByVal File As String, ByVal FileName As String)
        Try
            Dim sr As IO.FileStream
            sr = New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
            Dim length As Long
            length = sr.Length
            Dim data(length - 1) As Byte
            sr.Read(data, 0, length)
            sr.Close()

            cnnServerConnection.ManualOpen(False)
            Dim objCmd As New MySqlCommand("update InvoiceReports set PopupFile=?PopupFile, PopupFileName=?PopupFileName where InvoiceID=" & InvoiceID, cnnServerConnection.Connection)
            objCmd.Parameters.AddWithValue("?PopupFile", data)
            objCmd.Parameters.AddWithValue("?PopupFileName", FileName)
            objCmd.ExecuteNonQuery()
            cnnServerConnection.ManualClose()
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Works like SaveLateReport, but targets the LACFile and LACFileName columns.
    ''' </summary>
    Private Sub SaveLACReport(ByVal InvoiceID As Long, ByVal File As String, ByVal FileName As String)
        Try
            Dim sr As IO.FileStream
            sr = New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
            Dim length As Long
            length = sr.Length
            Dim data(length - 1) As Byte
            sr.Read(data, 0, length)
            sr.Close()

            cnnServerConnection.ManualOpen(False)
            Dim objCmd As New MySqlCommand("update InvoiceReports set LACFile=?LACFile, LACFileName=?LACFileName where InvoiceID=" & InvoiceID, cnnServerConnection.Connection)
            objCmd.Parameters.AddWithValue("?LACFile", data)
            objCmd.Parameters.AddWithValue("?LACFileName", FileName)
            objCmd.ExecuteNonQuery()
            cnnServerConnection.ManualClose()
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Returns uninvoiced completions whose summed units are zero, with one row per ticket and
    ''' utility.
    ''' </summary>
    Private Function CreateZeroUnits(ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable
        Try

            Dim DateRange As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 23:59:59'"

            Dim Query As String = String.Empty

            ' The inner query sums FieldValue per PrimaryID and UtilityID, and the outer query
            ' keeps only sums of 0. A pair with billing rows of 0 and 0 is listed, while a pair
            ' with a single row of 1 is not. The three BB DT columns all carry DateCompleted.
            Query = "Select * from (select 'OOC' as OneCall,RequestNumber as `Ticket#`,'ALRONIA' as `Station Code`,LocateTypeDesc as `Type`,LocateStatusDesc as 'Status',UtilityName as `BB Contract`,UtilityBillingCatID as `BB Status`, sum(FieldValue) as `BB Units`, DateCompleted as `BB DT`,tbCompletions_Primary.PrimaryID,DateCompleted as `BB DT Start`, DateCompleted as `BB DT End`,CONCAT(LastName,', ',FirstName) as `Locator`,'ALRONIA' as `Locator Cie` from tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID inner join tbCompletions_Billing on tbCompletions_Billing.AuxiliaryDetailID = tbCompletions_AuxiliaryDetails.AuxiliaryDetailID inner join tbAdmin_Utilities on tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID     inner join tbAdmin_LocateStatus on tbCompletions_Assignments.LocateStatusID = tbAdmin_LocateStatus.LocateStatusID  inner join tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID               where DateCompleted is not null and isInvoiced=0 group by tbCompletions_Primary.PrimaryID,tbAdmin_Utilities.UtilityID) t where `BB Units` =0 order by `Ticket#`"

            Call modStartup_ConnectToServerDatabase()
            Dim dt As DataTable = cnn.SelectTable(Query, True, False)
            Return dt
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Returns autolog explanations with DescID 2 that mention BELL or NT01, for tickets that have
    ''' uninvoiced details among the listed utilities.
    ''' </summary>
    Private Function CreateBellClears(ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable
        Try

            Dim DateRange As String = " DateCompleted >= '" & StartDate.Year & "-" & StartDate.Month & "-" & StartDate.Day & " 00:00:00' and DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 23:59:59'"

            Dim Query As String = String.Empty

            ' The join to AuxiliaryDetails repeats an autolog entry once per matching detail, and
            ' DISTINCT collapses those repeats into one row per ticket, explanation and locator.
            Query = "SELECT distinct RequestNumber, Explaination, CONCAT(FirstName,' ',LastName) as Locator  FROM `tbCompletions_Autolog`  inner join tbCompletions_Assignments using (AssignmentID) inner join tbCompletions_Primary using(AssignmentID)  inner join tbLogin_Users on tbCompletions_Autolog.UserID = tbLogin_Users.UserID  inner join tbCompletions_AuxiliaryDetails on tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID WHERE `DescID` = 2 and (Explaination like '%BELL%' or Explaination like '%NT01%') and isInvoiced=0 and UtilityID in (4,72,73,102,104,105,106,107,209)"

            Call modStartup_ConnectToServerDatabase()
            Dim dt As DataTable = cnn.SelectTable(Query, True, False)
            Return dt
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Lists open tickets that are not archived, not completed, not in LocateStatusID 25 and not
    ''' invoiced, then marks each LAC area that covers any of a ticket's utilities. Unlike the other
    ''' query methods, it uses cnn without calling modStartup_ConnectToServerDatabase first, so the
    ''' connection must already be set up.
    ''' </summary>
    Private Function CreateOutstanding(ByVal StartDate As DateTime, ByVal EndDate As DateTime, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable
        Try
            Dim Query As String = String.Empty

            ' Timing is "On Time" only when the work date is at least a day away: due tomorrow
            ' gives DATEDIFF 1 and "On Time", due today gives 0 and "Late". Grouping by PrimaryID
            ' gives one row per ticket, so UtilityID lists all the ticket's utilities, comma-separated.
            Query = "SELECT  CONCAT(LastName,', ',FirstName) as `Locator Name`, DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y %T') as `Transmit date`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`, DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Work Date`, tbCompletions_Assignments.RequestNumber as `Ticket #`, SubRequestNumber as `WAP#`, CallTypeDesc as `Priority`, SubStatusDesc as `Status`,tbCompletions_Assignments.LocateSubRegionName as `City`, LocateSubDivision as `County/Neighborhood`,tbCompletions_Assignments.LocateAddress as `Locate Address`,ExcavatorName as `Contractor`, GROUP_CONCAT(tbCompletions_AuxiliaryDetails.UtilityID) as UtilityID,AreaNameShort as 'Territory',if(DATEDIFF(ExcavationDate,NOW())>0,'On Time', 'Late') as Timing FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID inner join DispatchNNX on tbCompletions_Assignments.MapReference = DispatchNNX.NNX  inner join DispatchAreas on DispatchNNX.AreaID = DispatchAreas.AreaID  inner join tbAdmin_SubStatus on tbCompletions_Assignments.SubStatusID = tbAdmin_SubStatus.SubStatusID WHERE tbCompletions_Primary.Archived=0 and DateCompleted Is null and tbCompletions_Assignments.LocateStatusID<>25 and isInvoiced=0 group by tbCompletions_Primary.PrimaryID"

            Dim dt As DataTable = cnn.SelectTable(Query, True, False)

            ' One string column is added per LACArea, in list order. Two areas with the same
            ' ColName would make Columns.Add throw, which ends in the message box.
            For Each LAC As LACArea In LACAreas
                dt.Columns.Add(LAC.ColName, Type.GetType("System.String"))
            Next

            For Each row As DataRow In dt.Rows
                For Each LAC As LACArea In LACAreas
                    ' The UtilityIDs are compared as strings; cells for areas that do not match stay
                    ' DBNull rather than holding an empty string.
                    If CStr(row.Item("UtilityID")).Split(","c).Any(Function(id) LAC.Utilities.Contains(id)) Then
                        row.Item(LAC.ColName) = "X"
                    End If
                Next

            Next
            ' Territory is moved after the added area columns so that it ends up last. UtilityID
            ' is removed only once the marks have been set, since that is its only use.
            dt.Columns("Territory").SetOrdinal(dt.Columns.Count - 1)
            dt.Columns.Remove("UtilityID")
            Return dt
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Function

End Class
