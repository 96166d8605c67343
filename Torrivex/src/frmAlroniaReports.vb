' Runs a set of database reports for a Windows form. Each button reads a date range from two
' calendars and, for some reports, the utility IDs selected in a grid. It packs these into a
' ReportThreadArguments and starts the worker threadRunLacDetails. DoWork picks the report builder
' from the Report value and writes the returned DataTable to a CSV named after that value in the
' LateReports folder. Its Finally always reports 100, which re-enables the panels and reloads the
' invoice list. The invoice builder can also mark billing details as invoiced and store its CSV in
' InvoiceReports, where the invoice grid can open it again.
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports VelviDex

''' <summary>
''' One worker serves every report button, so only one report runs at a time. The shared LACAreas
''' array must be filled by the Load handler before the weekly received or outstanding reports run,
''' because both add one column per area from it.
''' </summary>
Public Class frmAlroniaReports

#Region "Members"
    ''' <summary>
    ''' The member chosen here picks the builder in threadRunLacDetails_DoWork. Its ToString also
    ''' names the output CSV, so renaming a member renames its file: ZeroUnits writes
    ''' LateReports\ZeroUnits.csv. RunsInvoiceLac has no Case in DoWork, so it would produce no file
    ''' but would still report completion.
    ''' </summary>
    Enum Report
        WorkForceExport = 0
        WorkForceSuper = 1
        WorkForceSuperOutstanding = 2
        InvoiceSuper = 3
        BellClears = 4
        ZeroUnits = 5
        InvoiceSuperPreCheck = 6
        WeeklyLACReceived = 7
        CancelledTickets = 8
        AuditPrivate = 9
        RunsInvoiceLac = 10
    End Enum
    ''' <summary>
    ''' Shared by every instance of the form and by the Shared report functions. LoadLACAreas
    ''' rebuilds it from the LACAreas table on each form load. Each element supplies the ColName
    ''' used as a report column and the Utilities list tested against ticket utility IDs.
    ''' </summary>
    Private Shared LACAreas() As LACArea
    Private _EVBENORTotalUtilities As Integer = 69
    ''' <summary>
    ''' Maps utility name to UtilityID for filling the utility grid. Because the key is the name,
    ''' Dictionary.Add throws if the query returns two utilities with the same name.
    ''' </summary>
    Private LateUtilities As New Dictionary(Of String, Integer)

#End Region

#Region "Startup/Closing"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

#Region "Events"

#Region "Buttons"

    ''' <summary>
    ''' Every report button follows the same sequence. It disables both panels, switches the bar to
    ''' marquee, sets the label and starts the worker. The panels stay disabled until
    ''' ProgressChanged receives 100 from the Finally block in DoWork. The marquee style animates
    ''' regardless of Value, because no intermediate progress is ever reported.
    ''' </summary>
    Private Sub btnBellClears_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBellClears.Click
        Panel1.Enabled = False
        Panel2.Enabled = False
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        Me.ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        Me.ProgressBarLacDetails.Value = 0
        Me.lblLacDetails.Text = "Running Bell report"
        Me.ProgressBarLacDetails.Step = 1
        ' No utility list is passed. The builder for this report filters by a fixed list of
        ' utility IDs inside its own query and has no date condition, so the calendar dates do not
        ' change its result.
        Dim arguments As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = Report.BellClears
        Me.threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' The zero-units query takes no utility list and has no date condition. It covers every
    ''' completed, uninvoiced line, whatever the calendars show.
    ''' </summary>
    Private Sub btnZeroUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeroUnits.Click
        Panel1.Enabled = False
        Panel2.Enabled = False
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        Me.ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        Me.ProgressBarLacDetails.Value = 0
        Me.lblLacDetails.Text = "Running Zero Units report"
        Me.ProgressBarLacDetails.Step = 1
        Dim arguments As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = Report.ZeroUnits
        Me.threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' The outstanding report lists every open, unarchived, uninvoiced ticket and tags its LAC
    ''' areas. It needs no utility selection.
    ''' </summary>
    Private Sub btnSuperOutstanding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuperOutstanding.Click
        Panel1.Enabled = False
        Panel2.Enabled = False
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        Me.ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        Me.ProgressBarLacDetails.Value = 0
        Me.lblLacDetails.Text = "Running Super Outstanding report"
        Me.ProgressBarLacDetails.Step = 1
        Dim arguments As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = Report.WorkForceSuperOutstanding
        Me.threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' An empty grid selection is accepted here. CreateExportListReport then drops the utility
    ''' filter and returns tickets for all utilities within the date range.
    ''' </summary>
    Private Sub btnExport_Click(sender As System.Object, e As System.EventArgs) Handles btnExport.Click

        Dim utilityCollection As New Collection
        ' Cells(0) holds the UtilityID because PopulateUtilityGrid adds each row as (ID, name).
        ' Reordering the grid columns would send names instead of IDs to the SQL IN list.
        For Each row As DataGridViewRow In fgLateUtilities.SelectedRows
            utilityCollection.Add(row.Cells(0).Value)
        Next

        Panel1.Enabled = False
        Panel2.Enabled = False
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        Me.ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        Me.ProgressBarLacDetails.Value = 0
        Me.lblLacDetails.Text = "Running Export Search report"
        Me.ProgressBarLacDetails.Step = 1
        Dim arguments As New ReportThreadArguments(utilityCollection, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = Report.WorkForceExport
        Me.threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

#End Region

    ''' <summary>
    ''' LoadLACAreas runs first so the shared area array is ready before any report can be started.
    ''' Both calendars start on the current day, so a report run without changing them covers a
    ''' single day.
    ''' </summary>
    Private Sub frmAlroniaReports_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        LoadLACAreas()

        calStartDate.SelectedDate = Now
        calEndDate.SelectedDate = Now
        LoadInvoicesListing()
        PopulateUtilityGrid()
    End Sub

    ''' <summary>
    ''' Rebuilds both the grid and the LateUtilities map from tbAdmin_Utilities, sorted by name.
    ''' Clearing the rows also clears any selection, so the user must reselect utilities after
    ''' toggling the archived checkbox.
    ''' </summary>
    Private Sub PopulateUtilityGrid()

        fgLateUtilities.Rows.Clear()
        LateUtilities.Clear()

        Dim Filter As String = ""
        Dim showArchivedUts = cbArchivedUtilities.Checked

        ' With the checkbox unchecked, only rows with Archived = 0 are loaded. Checked, the WHERE
        ' clause is omitted and archived utilities appear as well.
        If Not showArchivedUts Then
            Filter &= " Where Archived = 0 "
        End If

        Dim dbr As DBResult = cnnServerConnection.SelectTable("Select UtilityID, UtilityName from tbAdmin_Utilities " & Filter & " order by UtilityName ASC", True, False)
        Dim dt As DataTable = dbr.result

        For Each dr As DataRow In dt.Rows
            LateUtilities.Add(dr.Item("UtilityName"), dr.Item("UtilityID"))
        Next

        ' The grid is filled from the dictionary rather than the DataTable. Column 0 gets the ID
        ' and column 1 the name, which the selection loops in the button handlers depend on.
        For Each part As KeyValuePair(Of String, Integer) In LateUtilities
            fgLateUtilities.Rows.Add(part.Value, part.Key)
        Next

    End Sub

    ''' <summary>
    ''' Loads one stored invoice CSV by InvoiceID. It writes the bytes to LateReports under the
    ''' stored FileName and opens that file with the application associated with its extension.
    ''' </summary>
    Private Sub ViewInvoice(ByVal InvoiceID As Long)
        Try
            Dim sql As String = "Select `File`, FileName from InvoiceReports where InvoiceID=" & InvoiceID
            Dim dbr As DBResult = cnnServerConnection.SelectTable(sql, True, False)
            If Not dbr.success Then
                ' A user abort leaves quietly. Any other database failure becomes an exception
                ' handled by the Catch below.
                If dbr.errorCode = DBErrorCode.UserAbort Then
                    Exit Sub
                Else
                    Throw New Exception(dbr.errorMessage)
                End If
            End If
            Dim dt As DataTable = dbr.result
            ' If no row matches the InvoiceID, Rows(0) throws. The Catch handles it, so nothing
            ' opens and a message appears only in reportError debug mode.
            Dim dr As DataRow = dt.Rows(0)

            ' FileMode.Create overwrites an earlier copy with the same name. The LateReports
            ' folder must already exist, which DoWork and the invoice builders ensure; otherwise
            ' the constructor throws into the Catch.
            Dim fstream As FileStream = New FileStream(Application.StartupPath & "\LateReports\" & dr.Item("FileName"), FileMode.Create, FileAccess.Write)
            Dim tempFile As Byte() = CType(dr.Item("File"), Byte())
            fstream.Write(tempFile, 0, tempFile.Length)
            fstream.Close()

            ' Process.Start with a file path opens it through the shell, so the associated program
            ' (for example a spreadsheet for .csv) shows the invoice.
            System.Diagnostics.Process.Start(Application.StartupPath & "\LateReports\" & dr.Item("FileName"))
        Catch ex As Exception
            ' Errors are shown only when the debug mode is reportError. In any other mode a failed
            ' view does nothing visible.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "ViewInvoice: System was unable to complete the operation", "ERROR IN ViewInvoice")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Binds the stored invoices to gridInvoices, newest first. The inner join with tbLogin_Users
    ''' drops invoices whose UserID has no user row. The first column is InvoiceID under the alias
    ''' #, which the double-click handler reads.
    ''' </summary>
    Private Sub LoadInvoicesListing()
        Try
            Dim sql As String = "Select InvoiceID as `#`,FileName as Filename,DateCreated as `Date Created`, ConCat(FirstName,' ',LastName) as User, Utilities as Utility,EndDate as `To Date` from InvoiceReports  inner join tbLogin_Users using(UserID) order by DateCreated Desc"
            Dim dbr As DBResult = cnnServerConnection.SelectTable(sql, True, False)
            Dim dt As DataTable = dbr.result
            gridInvoices.DataSource = dt
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "LoadInvoicesListing: System was unable to complete the operation", "ERROR IN LoadInvoicesListing")
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Runs the invoice pre-check: the same builder as the saving run, but with Save False. It
    ''' writes LateReports\InvoicePreCheck plus the day's date as a CSV and marks nothing as
    ''' invoiced.
    ''' </summary>
    Private Sub btnSuperNotInvoiced_Click(sender As System.Object, e As System.EventArgs) Handles btnSuperNotInvoiced.Click
        Dim utilityCollection As New Collection
        For Each row As DataGridViewRow In fgLateUtilities.SelectedRows
            utilityCollection.Add(row.Cells(0).Value)
        Next
        ' At least one utility must be selected, because the invoice builder puts the IDs into an
        ' SQL IN list and needs one or more entries.
        If utilityCollection.Count = 0 Then MsgBox("You must select a specific utility from the list to" & vbCrLf & _
                                      "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
        If utilityCollection.Count = 0 Then
            Exit Sub
        End If

        Panel1.Enabled = False
        Panel2.Enabled = False
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        Me.ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        Me.ProgressBarLacDetails.Value = 0
        Me.lblLacDetails.Text = "Running Super Invoice report"
        Me.ProgressBarLacDetails.Step = 1
        Dim arguments As New ReportThreadArguments(utilityCollection, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        ' InvoiceSuperPreCheck maps in DoWork to CreateSuperReportInvoice with Save False and
        ' PrivateAddresses False.
        arguments.Report = Report.InvoiceSuperPreCheck

        Me.threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' e.RowIndex is -1 for a header double-click, which has no row to read.
    ''' </summary>
    Private Sub gridInvoices_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridInvoices.CellDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        ' Cell 0 is the # column, which LoadInvoicesListing fills from InvoiceID.
        Dim InvoiceID As Integer = gridInvoices.Rows(e.RowIndex).Cells(0).Value
        Me.ViewInvoice(InvoiceID)
    End Sub

    ''' <summary>
    ''' Only OK in the confirmation box continues. Cancel or closing the box returns without
    ''' starting anything.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim result As Microsoft.VisualBasic.MsgBoxResult = MsgBox("Warning: DO NOT RUN THIS REPORT UNLESS YOU ARE ALICE OR BEATRICE OR CAROL!  CLICK CANCEL TO EXIT!", MsgBoxStyle.OkCancel, "Caution")
        If result = MsgBoxResult.Ok Then
            Dim utilityCollection As New Collection
            For Each row As DataGridViewRow In fgLateUtilities.SelectedRows
                utilityCollection.Add(row.Cells(0).Value)
            Next
            If utilityCollection.Count = 0 Then MsgBox("You must select a specific utility from the list to" & vbCrLf & _
                                          "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO UTILITY SELECTED")
            If utilityCollection.Count = 0 Then
                Exit Sub
            End If

            Panel1.Enabled = False
            Panel2.Enabled = False
            Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 20
            Me.ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
            Me.ProgressBarLacDetails.Value = 0
            Me.lblLacDetails.Text = "Running Super Invoice Pre-Check report"
            Me.ProgressBarLacDetails.Step = 1
            Dim arguments As New ReportThreadArguments(utilityCollection, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
            ' Report.InvoiceSuper is the only case that calls CreateSuperReportInvoice with Save
            ' True. That run writes the Invoice CSV, sets isInvoiced=1 on the matching auxiliary
            ' details and stores the CSV through SaveReport, so a second run finds those lines
            ' already invoiced.
            arguments.Report = Report.InvoiceSuper

            Me.threadRunLacDetails.RunWorkerAsync(arguments)
        End If
    End Sub

    ''' <summary>
    ''' The weekly received report takes only the dates. Utility filtering comes from the shared
    ''' LACAreas instead of the grid.
    ''' </summary>
    Private Sub btnLacReceived_Click(sender As System.Object, e As System.EventArgs) Handles btnLacReceived.Click
        Panel1.Enabled = False
        Panel2.Enabled = False
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        Me.ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        Me.ProgressBarLacDetails.Value = 0
        Me.lblLacDetails.Text = "Running LAC Received Report"
        Me.ProgressBarLacDetails.Step = 1
        Dim arguments As New ReportThreadArguments(Nothing, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = Report.WeeklyLACReceived
        Me.threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' Runs the cancelled-tickets report. An empty grid selection is accepted and means all
    ''' utilities, as in the export report.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click

        Dim utilityCollection As New Collection
        For Each row As DataGridViewRow In fgLateUtilities.SelectedRows
            utilityCollection.Add(row.Cells(0).Value)
        Next

        Panel1.Enabled = False
        Panel2.Enabled = False
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        Me.ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        Me.ProgressBarLacDetails.Value = 0
        Me.lblLacDetails.Text = "Running Export Search report"
        Me.ProgressBarLacDetails.Step = 1
        Dim arguments As New ReportThreadArguments(utilityCollection, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        arguments.Report = Report.CancelledTickets
        Me.threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub


    ''' <summary>
    ''' Runs the invoice builder over a fixed utility list instead of the grid selection. It passes
    ''' PrivateAddresses True, which swaps the work-detail columns for contractor address columns,
    ''' and Save False, so nothing is marked invoiced.
    ''' </summary>
    Private Sub btnPrivate_Click(sender As System.Object, e As System.EventArgs) Handles btnPrivate.Click
        Dim utilityCollection As New Collection
        ' The second argument is the Collection key and must be unique, so repeating an ID here
        ' would make Add throw. The builder reads only the item values.
        utilityCollection.Add(17, 17)
        utilityCollection.Add(95, 95)
        utilityCollection.Add(198, 198)
        utilityCollection.Add(199, 199)
        utilityCollection.Add(200, 200)
        utilityCollection.Add(201, 201)
        utilityCollection.Add(202, 202)
        utilityCollection.Add(203, 203)
        utilityCollection.Add(207, 207)
        utilityCollection.Add(213, 213)
        utilityCollection.Add(214, 214)
        Panel1.Enabled = False
        Panel2.Enabled = False
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 20
        Me.ProgressBarLacDetails.Style = ProgressBarStyle.Marquee
        Me.ProgressBarLacDetails.Value = 0
        Me.lblLacDetails.Text = "Running Super Invoice report - Private Version"
        Me.ProgressBarLacDetails.Step = 1
        Dim arguments As New ReportThreadArguments(utilityCollection, calStartDate.SelectedDate, calEndDate.SelectedDate, 0)
        ' AuditPrivate writes both the InvoicePreCheck CSV from the builder and AuditPrivate.csv
        ' from DoWork.
        arguments.Report = Report.AuditPrivate

        Me.threadRunLacDetails.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' Reloads the grid so the list follows the archived checkbox at once.
    ''' </summary>
    Private Sub cbArchivedUtilities_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbArchivedUtilities.CheckedChanged
        PopulateUtilityGrid()
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Fills the shared LACAreas array with one LACArea per row of the LACAreas table, built from
    ''' LACAreaID and ColName. A user abort leaves the array as it was; any other failure throws to
    ''' the caller.
    ''' </summary>
    Private Sub LoadLACAreas()
        Dim sql As String = "Select * from LACAreas"
        Dim dbr As DBResult = cnnServerConnection.SelectTable(sql, True, False)
        If Not dbr.success Then
            If dbr.errorCode = DBErrorCode.UserAbort Then
                Exit Sub
            Else
                Throw New Exception(dbr.errorMessage)
            End If
        End If
        Dim dt As DataTable = dbr.result
        ' The array is sized to the row count. Three rows give indexes 0 to 2; zero rows give
        ' ReDim(-1), an empty array, so the area loops in the reports simply do nothing.
        ReDim Preserve LACAreas(dt.Rows.Count - 1)
        Dim dc As Integer = 0
        For Each dr As DataRow In dt.Rows
            Dim new_lacArea As New LACArea(dr.Item("LACAreaID"), dr.Item("ColName"))
            LACAreas(dc) = new_lacArea
            dc += 1
        Next
    End Sub


    ''' <summary>
    ''' Returns the ticket export for a date range on EntryDate, optionally limited to a set of
    ''' UtilityIDs. It is Shared and runs the query on cnn. An empty Utilities collection means no
    ''' utility filter.
    ''' </summary>
    Friend Shared Function CreateExportListReport(ByVal Utilities As Collection, ByVal StartDate As Date, ByVal EndDate As Date) As DataTable

        Dim sb As New Text.StringBuilder
        sb.Append("(")
        Dim util As Integer
        ' Each item is converted to Integer as it is read, so a non-numeric item throws
        ' InvalidCastException. IDs 17, 95 and 198 build the text "(17,95,198".
        For Each util In Utilities
            sb.Append(util & ",")
        Next
        ' Drops the trailing comma before the closing bracket, giving "(17,95,198)". With no items
        ' the builder ends as a lone ")", which only the unused filter branch would contain.
        sb.Remove(sb.Length - 1, 1)
        sb.Append(")")

        ' The window runs from midnight of the start day up to, but not including, 23:59:59 of the
        ' end day. For month 3, day 5 the lower bound reads 'Y-3-5 00:00:00', with unpadded month
        ' and day.
        Dim temp As String = " EntryDate >= '" & StartDate.Year & "-" & StartDate.Month & "-" _
            & StartDate.Day & " 00:00:00' and EntryDate < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day _
            & " 23:59:59'"

        ' Zero selected utilities selects the query without the UtilityID IN clause, so every
        ' utility's tickets in the window are returned.
        If Utilities.Count = 0 Then
            ' DISTINCT collapses duplicate rows from the many joins, such as one ticket with
            ' several auxiliary details. The empty Col column is a blank first column in the
            ' output. Rows with LocateStatusID 25 are excluded; the cancelled report selects them
            ' instead.
            Dim dt As DataTable = cnn.SelectTable("SELECT distinct '' as 'Col',LocateTypeDesc as 'Type',RequestNumber as 'Ticket', StartHouseNumber as 'Civic - from',LocateAddress as 'Street',EntryDate as 'Reception date',ExcavationDate as 'Work date',LocateSubDivision as 'County/Neighbourhood',AreaNameShort as 'Territory',CONCAT(LastName, ', ', FirstName) as 'Locator',CallTypeDesc as `Ticket Type` FROM `tbCompletions_Assignments` JOIN tbCompletions_Primary using (AssignmentID) JOIN DispatchNNX on DispatchNNX.NNX = tbCompletions_Assignments.MapReference JOIN DispatchAreas on DispatchAreas.AreaID = DispatchNNX.AreaID JOIN tbAdmin_RegionList Using (RegionID) JOIN tbAdmin_Excavators using (ExcavatorID) JOIN tbAdmin_CallType using (CallTypeID) JOIN tbAdmin_LocateStatus using (LocateStatusID) JOIN tbAdmin_LocateType using (LocateTypeID) JOIN tbLogin_Users on CurrentLocatorID = tbLogin_Users.UserID join tbCompletions_AuxiliaryDetails using(PrimaryID) WHERE tbCompletions_Assignments.LocateStatusID<>25 and " & temp, True, False)
            Return dt
        Else
            Dim dt As DataTable = cnn.SelectTable("SELECT distinct '' as 'Col',LocateTypeDesc as 'Type',RequestNumber as 'Ticket', StartHouseNumber as 'Civic - from',LocateAddress as 'Street',EntryDate as 'Reception date',ExcavationDate as 'Work date',LocateSubDivision as 'County/Neighbourhood',AreaNameShort as 'Territory',CONCAT(LastName, ', ', FirstName) as 'Locator',CallTypeDesc as `Ticket Type` FROM `tbCompletions_Assignments` JOIN tbCompletions_Primary using (AssignmentID) JOIN DispatchNNX on DispatchNNX.NNX = tbCompletions_Assignments.MapReference JOIN DispatchAreas on DispatchAreas.AreaID = DispatchNNX.AreaID JOIN tbAdmin_RegionList Using (RegionID) JOIN tbAdmin_Excavators using (ExcavatorID) JOIN tbAdmin_CallType using (CallTypeID) JOIN tbAdmin_LocateStatus using (LocateStatusID) JOIN tbAdmin_LocateType using (LocateTypeID) JOIN tbLogin_Users on CurrentLocatorID = tbLogin_Users.UserID join tbCompletions_AuxiliaryDetails using(PrimaryID) WHERE tbCompletions_Assignments.LocateStatusID<>25 and UtilityID in " & sb.ToString() & " and " & temp, True, False)
            Return dt
        End If

    End Function

    ''' <summary>
    ''' Mirrors CreateExportListReport but filters on TransmitDate. It keeps the tickets the export
    ''' leaves out: LocateStatusID 25, or LocateTypeID 15. The same empty-list rule applies.
    ''' </summary>
    Friend Shared Function CreateCancelledReport(ByVal Utilities As Collection, ByVal StartDate As Date, ByVal EndDate As Date) As DataTable

        Dim sb As New Text.StringBuilder
        sb.Append("(")
        Dim util As Integer
        For Each util In Utilities
            sb.Append(util & ",")
        Next
        sb.Remove(sb.Length - 1, 1)
        sb.Append(")")

        Dim temp As String = " TransmitDate >= '" & StartDate.Year & "-" & StartDate.Month & "-" _
            & StartDate.Day & " 00:00:00' and TransmitDate < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day _
            & " 23:59:59'"

        ' As in the export, an empty collection removes the utility filter so the report covers
        ' all utilities.
        If Utilities.Count = 0 Then
            Dim dt As DataTable = cnn.SelectTable("SELECT distinct '' as 'Col',LocateTypeDesc as 'Type',RequestNumber as 'Ticket', StartHouseNumber as 'Civic - from',LocateAddress as 'Street',TransmitDate as 'Reception date',ExcavationDate as 'Work date',LocateSubDivision as 'County/Neighbourhood',AreaNameShort as 'Territory',CONCAT(LastName, ', ', FirstName) as 'Locator',CallTypeDesc as `Ticket Type` FROM `tbCompletions_Assignments` JOIN tbCompletions_Primary using (AssignmentID) JOIN DispatchNNX on DispatchNNX.NNX = tbCompletions_Assignments.MapReference JOIN DispatchAreas on DispatchAreas.AreaID = DispatchNNX.AreaID JOIN tbAdmin_RegionList Using (RegionID) JOIN tbAdmin_Excavators using (ExcavatorID) JOIN tbAdmin_CallType using (CallTypeID) JOIN tbAdmin_LocateStatus using (LocateStatusID) JOIN tbAdmin_LocateType using (LocateTypeID) JOIN tbLogin_Users on CurrentLocatorID = tbLogin_Users.UserID join tbCompletions_AuxiliaryDetails using(PrimaryID) WHERE (tbCompletions_Assignments.LocateStatusID=25 or LocateTypeID=15) and " & temp, True, False)
            Return dt
        Else
            Dim dt As DataTable = cnn.SelectTable("SELECT distinct '' as 'Col',LocateTypeDesc as 'Type',RequestNumber as 'Ticket', StartHouseNumber as 'Civic - from',LocateAddress as 'Street',TransmitDate as 'Reception date',ExcavationDate as 'Work date',LocateSubDivision as 'County/Neighbourhood',AreaNameShort as 'Territory',CONCAT(LastName, ', ', FirstName) as 'Locator',CallTypeDesc as `Ticket Type` FROM `tbCompletions_Assignments` JOIN tbCompletions_Primary using (AssignmentID) JOIN DispatchNNX on DispatchNNX.NNX = tbCompletions_Assignments.MapReference JOIN DispatchAreas on DispatchAreas.AreaID = DispatchNNX.AreaID JOIN tbAdmin_RegionList Using (RegionID) JOIN tbAdmin_Excavators using (ExcavatorID) JOIN tbAdmin_CallType using (CallTypeID) JOIN tbAdmin_LocateStatus using (LocateStatusID) JOIN tbAdmin_LocateType using (LocateTypeID) JOIN tbLogin_Users on CurrentLocatorID = tbLogin_Users.UserID join tbCompletions_AuxiliaryDetails using(PrimaryID) WHERE (tbCompletions_Assignments.LocateStatusID=25 or LocateTypeID=15) and UtilityID in " & sb.ToString() & " and " & temp, True, False)
            Return dt
        End If

    End Function


    ''' <summary>
    ''' Builds one row per ticket transmitted in the window, with an integer column per LAC area. It
    ''' sets 1 in each area that contains one of the ticket's utilities and removes tickets that
    ''' match no area. It relies on LACAreas being loaded.
    ''' </summary>
    Friend Shared Function CreateWeeklyLACReceived(ByVal StartDate As Date, ByVal EndDate As Date) As DataTable

        Dim whereclause As String = " TransmitDate >= '" & StartDate.Year & "-" & StartDate.Month & "-" _
            & StartDate.Day & " 00:00:00' and TransmitDate < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day _
            & " 23:59:59'"

        ' The main query gives one distinct row per ticket. The second query, with the same joins
        ' and window, gives one row per ticket and utility pair for the area matching below.
        Dim mainDT As DataTable = cnn.SelectTable("SELECT distinct RequestNumber as 'TICKET NO',DATE_FORMAT(tbCompletions_Assignments.CallDate,'%d-%b-%y') as 'CALL DATE',CallTypeDesc as `PRIORITY`,SubRegionDesc as 'CITY' FROM `tbCompletions_Assignments` JOIN tbCompletions_Primary using (AssignmentID)JOIN tbAdmin_LocateStatus using (LocateStatusID) join tbCompletions_AuxiliaryDetails using (PrimaryID) join tbAdmin_CallType using(CallTypeID) join tbAdmin_SubRegionsList using(SubRegionID) WHERE " & whereclause, True, False)
        Dim ticketUtilitiesDT As DataTable = cnn.SelectTable("SELECT RequestNumber ,UtilityID FROM `tbCompletions_Assignments` JOIN tbCompletions_Primary using (AssignmentID)JOIN tbAdmin_LocateStatus using (LocateStatusID) join tbCompletions_AuxiliaryDetails using (PrimaryID) join tbAdmin_CallType using(CallTypeID) join tbAdmin_SubRegionsList using(SubRegionID) WHERE " & whereclause, True, False)
        ' The area columns are appended after the four fixed columns, in array order, and start as
        ' DBNull. A ticket with no match in an area therefore shows an empty value in the CSV.
        For Each lac In LACAreas
            mainDT.Columns.Add(lac.ColName, Type.GetType("System.Int32"))
        Next

        ' Rows are collected and removed after the loop, because removing a row while For Each
        ' walks mainDT.Rows would change the collection being enumerated and throw.
        Dim deleteList As New Collection

        For Each row As DataRow In mainDT.Rows
            ' Finds every utility row for this ticket. The ticket number is placed in the filter
            ' unquoted, so it is compared as a number.
            Dim rows As DataRow() = ticketUtilitiesDT.Select("RequestNumber=" & row("TICKET NO"))
            Dim count As Integer = 0
            For Each ticketUtilityRow In rows
                For Each lac In LACAreas
                    ' A ticket with utilities 4 and 72, where area A contains "4" and area B
                    ' contains neither, gets A = 1, B empty and count 1. The count adds one per
                    ' area per matching utility, so only whether it is zero matters.
                    If lac.Utilities.Contains(CStr(ticketUtilityRow("UtilityID"))) Then
                        row(lac.ColName) = "1"
                        count += 1
                    End If
                Next
            Next
            If count = 0 Then
                deleteList.Add(row)
            End If
        Next

        'Remove rows that do not belong to any LAC area
        For Each row As DataRow In deleteList
            mainDT.Rows.Remove(row)
        Next
        ' AcceptChanges commits the removals and additions so the returned table has no pending
        ' row states.
        mainDT.AcceptChanges()

        Return mainDT

    End Function

    ''' <summary>
    ''' Builds the invoice report: one row per billed line, grouped by code and with a computed
    ''' Number of Utilities. It writes the CSV, and when Save is True marks details invoiced and
    ''' stores the file. Lines completed before the end of EndDate are included; StartDate is not
    ''' part of the filter. Any error returns Nothing.
    ''' </summary>
    Private Function CreateSuperReportInvoice(ByVal Utilities As Collection, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Save As Boolean, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True, Optional PrivateAddresses As Boolean = False) As DataTable

        Try
            Dim lacSb As New Text.StringBuilder
            lacSb.Append("(")

            Dim u As Integer
            ' Callers pass at least one ID: both grid paths refuse an empty selection and the
            ' private path adds eleven. The trailing-comma removal below needs that.
            For Each u In Utilities
                lacSb.Append(u & ",")
            Next
            lacSb.Remove(lacSb.Length - 1, 1)
            lacSb.Append(")")

            Dim sqlMain As String = String.Empty

            ' Only an upper bound on DateCompleted is applied, so every uninvoiced completed line
            ' up to the end day is picked up, however old.
            Dim f As String = " DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" _
                & EndDate.Day & " 23:59:59'"

            ' Both queries return one row per billing line with FieldValue not 0, a category other
            ' than 20 and isInvoiced = 0. The standard form adds depth, type of work and private
            ' or public property; the private form adds the contractor address columns instead.
            If PrivateAddresses = False Then
                ' On Premise and Number of Utilities start as placeholders and are filled in the
                ' loop further down. For CallTypeID other than 1, Work Completed is YES when the
                ' completion is at most one day after ExcavationDate. For CallTypeID 1, arriving
                ' at 11:30 on a 10:00 transmit gives 9:30 < 10:00, so YES; arriving at 12:30 gives
                ' NO.
                sqlMain = "SELECT  tbCompletions_Assignments.RequestNumber as `Request #`,tbAdmin_Utilities.UtilityName as `Locate Co`,DATE_FORMAT(tbCompletions_Assignments.CallDate,'%m/%d/%Y') as `Call in date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y') as `Transmit date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%T') as `Transmit time`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`,DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Renegotiated Date`, tbCompletions_Assignments.LocateSubRegionName as `City`,LocateSubDivision as Subdivision, StartHouseNumber as `Street #`,tbCompletions_Assignments.LocateAddress as `Street`,LocateCrossStreet as `Intersection1`,LocateSecondCrossStreet as `Intersection2`,LocateTypeDesc as `Ticket Priority`,CallTypeDesc as `Ticket Type`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `Complete Date`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `First Complete Date`,DATE_FORMAT(TimeIn,'%T') as `Arrive Time`, DATE_FORMAT(TimeOut,'%T') as `Complete Time`, EmployeeID as LocatorID,0.0 as `On Premise`,0 as `Number of Utilities`,if(tbCompletions_Assignments.CallTYpeID<>1,if(DATEDIFF(DateCompleted,ExcavationDate)>1,'NO','YES'),'N/A') as `Work Completed before Work Planned for Date`, if(tbCompletions_Assignments.CallTypeID=1,if(DATE_ADD(TimeIn,Interval -2 Hour )<TransmitDate,'YES','NO'),'N/A') as `Emergency Completed Within 2 Hours`,tbCompletions_Billing.FieldValue as `Billed Units`,CONCAT(LastName,', ',FirstName) as `Locator Name`, AreaNameShort as Territory,FieldTypeCat as `Status`, BillingID as `BB Id`,ExcavatorName as `Contractor`, 'ALRONIA' as `Station Code`,CommentsToDispatch as `Locate Notes`, tbCompletions_Primary.PrimaryID,DepthOfWork, TypeOfWork,if (bPrivateProperty=1,'Yes','No') as `Private Property`,if(bPublicProperty=1,'Yes','No') as `Public Property` FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID inner join DispatchNNX on tbCompletions_Assignments.MapReference = DispatchNNX.NNX  left join DispatchAreas on DispatchNNX.AreaID = DispatchAreas.AreaID WHERE" & f & " and tbCompletions_Billing.UtilityBillingCatID<>20 And FieldValue <> 0 and isInvoiced=0 and DateCompleted is not null and tbCompletions_AuxiliaryDetails.UtilityID in " & lacSb.ToString()
            Else
                sqlMain = "SELECT  tbCompletions_Assignments.RequestNumber as `Request #`,tbAdmin_Utilities.UtilityName as `Locate Co`,DATE_FORMAT(tbCompletions_Assignments.CallDate,'%m/%d/%Y') as `Call in date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y') as `Transmit date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%T') as `Transmit time`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`,DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Renegotiated Date`, tbCompletions_Assignments.LocateSubRegionName as `City`,LocateSubDivision as Subdivision, StartHouseNumber as `Street #`,tbCompletions_Assignments.LocateAddress as `Street`,LocateCrossStreet as `Intersection1`,LocateSecondCrossStreet as `Intersection2`,LocateTypeDesc as `Ticket Priority`,CallTypeDesc as `Ticket Type`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `Complete Date`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `First Complete Date`,DATE_FORMAT(TimeIn,'%T') as `Arrive Time`, DATE_FORMAT(TimeOut,'%T') as `Complete Time`, EmployeeID as LocatorID,0.0 as `On Premise`,0 as `Number of Utilities`,if(tbCompletions_Assignments.CallTYpeID<>1,if(DATEDIFF(DateCompleted,ExcavationDate)>1,'NO','YES'),'N/A') as `Work Completed before Work Planned for Date`, if(tbCompletions_Assignments.CallTypeID=1,if(DATE_ADD(TimeIn,Interval -2 Hour )<TransmitDate,'YES','NO'),'N/A') as `Emergency Completed Within 2 Hours`,tbCompletions_Billing.FieldValue as `Billed Units`,CONCAT(LastName,', ',FirstName) as `Locator Name`, AreaNameShort as Territory,FieldTypeCat as `Status`, BillingID as `BB Id`,ExcavatorName as `Contractor`, 'ALRONIA' as `Station Code`,CommentsToDispatch as `Locate Notes`, tbCompletions_Primary.PrimaryID,ExcavatorAddress,ExcavatorCity,ExcavatorPostalCode,Province FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID inner join DispatchNNX on tbCompletions_Assignments.MapReference = DispatchNNX.NNX  left join DispatchAreas on DispatchNNX.AreaID = DispatchAreas.AreaID WHERE" & f & " and tbCompletions_Billing.UtilityBillingCatID<>20 And FieldValue <> 0 and isInvoiced=0 and DateCompleted is not null and tbCompletions_AuxiliaryDetails.UtilityID in " & lacSb.ToString()
            End If


            modStartup_ConnectToServerDatabase()

            Dim temp As DataTable = cnn.SelectTable(sqlMain, True, False)

            ' Returning Nothing makes DoWork skip its CSV. No invoice or pre-check file is written
            ' for an empty result.
            If temp.Rows.Count = 0 Then
                MsgBox("No Tickets")
                Return Nothing
            End If


            ' Rows whose utility name contains none of the seven codes pass through unchanged and
            ' are merged back after the loop.
            Dim dtRows As DataRow() = temp.Select("`Locate Co` not like '%A006%' and `Locate Co` not like '%CHKA01%' and `Locate Co` not like '%ETP01%' and `Locate Co` not like '%KU02%' and `Locate Co` not like '%KU01%' and `Locate Co` not like '%LMBTN01%' and `Locate Co` not like '%STHSL01%'")
            Dim tempTemp As DataTable = temp.Clone()
            ' Rows for the seven codes are collapsed to one row per request number and code. If
            ' any collapsed line has status Marked, the kept row gets MARKED. Two lines for
            ' request 1001 containing KU01, with statuses Clear then Marked, become one row with
            ' MARKED.
            For Each rowTemp As DataRow In temp.Select("`Locate Co` like '%A006%' or `Locate Co` like '%CHKA01%' or `Locate Co` like '%ETP01%' or `Locate Co` like '%KU02%'  or `Locate Co` like '%KU01%' or `Locate Co` like '%LMBTN01%' or `Locate Co` like '%STHSL01%'")
                Dim Id = CStr(rowTemp.Item("Locate Co"))
                Dim main As String

                ' The first matching code wins. Because the Select above is not case-sensitive but
                ' Contains is, a row whose code appears in other letter case gets an empty code
                ' and is kept as is.
                If Id.Contains("A006") Then
                    main = "A006"
                ElseIf Id.Contains("CHKA01") Then
                    main = "CHKA01"
                ElseIf Id.Contains("ETP01") Then
                    main = "ETP01"
                ElseIf Id.Contains("KU02") Then
                    main = "KU02"
                ElseIf Id.Contains("KU01") Then
                    main = "KU01"
                ElseIf Id.Contains("LMBTN01") Then
                    main = "LMBTN01"
                ElseIf Id.Contains("STHSL01") Then
                    main = "STHSL01"
                Else
                    main = String.Empty
                End If
                If main = String.Empty Then
                    tempTemp.ImportRow(rowTemp)
                    Continue For
                End If

                ' The request number is placed unquoted and the code is matched anywhere in the
                ' utility name, so variants of one code on the same request fall together.
                Dim key As String = " `Request #`=" & rowTemp.Item("Request #") & " and `Locate Co` like '%" & main & "%'"

                If tempTemp.Select(key).Length = 0 Then
                    tempTemp.ImportRow(rowTemp)
                    Continue For
                Else
                    ' Only the first row already kept for the key is updated; the current row is
                    ' dropped either way.
                    If rowTemp.Item("Status").ToString.ToUpper = "MARKED" Then
                        tempTemp.Select(key)(0).Item("Status") = "MARKED"
                    End If
                End If
            Next
            ' tempTemp is a Clone of temp with no primary key, so Merge appends the untouched rows
            ' after the collapsed ones.
            If dtRows.Length <> 0 Then
                tempTemp.Merge(dtRows.CopyToDataTable)
            End If

            ' Builds the IN list of PrimaryIDs for the per-ticket utility query. tempTemp holds at
            ' least one row here because temp was not empty, so removing the trailing comma is
            ' always valid.
            Dim sb2 As New Text.StringBuilder
            For Each r As DataRow In tempTemp.Rows
                sb2.Append(r.Item("PrimaryID") & ",")
            Next
            sb2.Remove(sb2.Length - 1, 1)


            Dim pids As String = "(" & sb2.ToString & ")"


            ' Lists the qualifying utility lines of the reported tickets, grouped by
            ' AuxiliaryDetailID so several billing lines on one detail count once. It excludes a
            ' fixed set of UtilityIDs, keeps only the listed billing categories and requires a
            ' positive FieldValue.
            Dim sql As String = "Select AuxiliaryDetailID,PrimaryID,UtilityID, UtilityName from tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary using(PrimaryID) inner join tbCompletions_Billing using(AuxiliaryDetailID) inner join tbAdmin_Utilities using(UtilityID) where UtilityID not in (17,95,173,198,199,200,201,202,203,207,213,214) and DateCompleted is not null and UtilityBillingCatiD in (1,3,6,13,15,16,17,18,23,24,25,26,27,29,38,40,41) and FieldValue>0 and PrimaryID in " & pids & " group by AuxiliaryDetailID"
            Dim lacP As DataTable = cnnServerConnection.SelectTable(sql, True, False)
            ' The two Select filters use the same ID list, once with NOT IN and once with IN.
            ' Every lacP row therefore goes either to lacKeep, counted as is, or to the grouping
            ' loop below.
            Dim lacKeep As DataRow() = lacP.Select("UtilityID not in (1,2,3,5,71,80,82,108,109,110,111,112,113,137,138,139,140,144,145,146,147,150,151,152,171,172,174,175,211,212,217,218)")
            Dim PDV As DataTable = lacP.Clone
            ' Collapses lines of the listed utilities to one per PrimaryID and code group, so each
            ' group counts once in Number of Utilities. A row that finds its key already in PDV
            ' falls off the end of the loop and is dropped.
            For Each rowTemp As DataRow In lacP.Select("UtilityID in (1,2,3,5,71,80,82,108,109,110,111,112,113,137,138,139,140,144,145,146,147,150,151,152,171,172,174,175,211,212,217,218)")
                Dim Id = CStr(rowTemp.Item("UtilityName"))
                Dim main As String

                ' Several names share a group: the three BRAS01-style codes count as BRAS01 and
                ' the two BRAP01-style codes as BRAP01. The keys below match every name in the
                ' group, not just the one found.
                If Id.Contains("A006") Then
                    main = "A006"
                ElseIf Id.Contains("BRAS01") Or Id.Contains("BRASL01") Or Id.Contains("BRATL01") Then
                    main = "BRAS01"
                ElseIf Id.Contains("BRAP01") Or Id.Contains("BPNOF01") Then
                    main = "BRAP01"
                ElseIf Id.Contains("CHKA01") Then
                    main = "CHKA01"
                ElseIf Id.Contains("ETP01") Then
                    main = "ETP01"
                ElseIf Id.Contains("KU02") Then
                    main = "KU02"
                ElseIf Id.Contains("KU01") Then
                    main = "KU01"
                ElseIf Id.Contains("LKLNP01") Then
                    main = "LKLNP01"
                ElseIf Id.Contains("LMBTN01") Then
                    main = "LMBTN01"
                ElseIf Id.Contains("LN01") Then
                    main = "LN01"
                ElseIf Id.Contains("NFLK02") Then
                    main = "NFLK02"
                ElseIf Id.Contains("OLVPPG01") Then
                    main = "OLVPPG01"
                ElseIf Id.Contains("STHSL01") Then
                    main = "STHSL01"
                ElseIf Id.Contains("STTE02") Then
                    main = "STTE02"
                Else
                    main = String.Empty
                End If
                If main = String.Empty Then
                    PDV.ImportRow(rowTemp)
                    Continue For
                ElseIf main = "BRAS01" Then
                    ' Any BRAS01, BRASL01 or BRATL01 line already kept for this ticket blocks the
                    ' current one, so the three variants count as one utility.
                    Dim key As String = " `PrimaryID`=" & rowTemp.Item("PrimaryID") & " and (UtilityName like '%BRAS01%' or UtilityName like '%BRASL01%' or UtilityName like '%BRATL01%')"
                    If PDV.Select(key).Length = 0 Then
                        PDV.ImportRow(rowTemp)
                        Continue For
                    End If
                ElseIf main = "BRAP01" Then
                    Dim key As String = " `PrimaryID`=" & rowTemp.Item("PrimaryID") & " and (UtilityName like '%BPNOF01%' or UtilityName like '%BRAP01%')"
                    If PDV.Select(key).Length = 0 Then
                        PDV.ImportRow(rowTemp)
                        Continue For
                    End If
                ElseIf main = "NFLK02" Then
                    'THIS LOOKS TO SEE IF THE TICKET IS IN THE PDV TABLE YET, IF IT IS NOT IT IS ADDED, IF IT IS IT IS SKIPPED BUT THE NUMBER OF UTILITIES LATER CALCULATES THE CORRECT NUMBER FOR TICKETS WITH MORE THEN ONE
                    Dim key As String = " `PrimaryID`=" & rowTemp.Item("PrimaryID")
                    ' The key is the PrimaryID alone, so any grouped row already imported for the
                    ' ticket blocks this one. lacKeep rows are merged only after the loop, so they
                    ' never block an NFLK02 line.
                    If PDV.Select(key).Length = 0 Then
                        PDV.ImportRow(rowTemp)
                        Continue For
                    End If
                Else
                    ' For the other codes, one line per ticket and code is kept; a second line
                    ' whose name contains the same code is dropped.
                    Dim key As String = " `PrimaryID`=" & rowTemp.Item("PrimaryID") & " and `UtilityName` like '%" & main & "%'"
                    If PDV.Select(key).Length = 0 Then
                        PDV.ImportRow(rowTemp)
                        Continue For
                    End If
                End If
            Next
            ' The ungrouped lines are added back after the loop so they never affect the dedup
            ' keys above.
            If lacKeep.Length <> 0 Then
                PDV.Merge(lacKeep.CopyToDataTable)
            End If

            ' Counts PDV rows per PrimaryID, which is the number of distinct utility groups on the
            ' ticket. Two KU01 lines plus one ungrouped line leave two PDV rows, so the count is
            ' 2.
            Dim pdvPrimaryIDnos As New Dictionary(Of Long, Integer)
            For Each row As DataRow In PDV.Rows
                Dim tempPrimaryID As Long = row.Item("PrimaryID")
                Dim utCount As Integer
                If pdvPrimaryIDnos.TryGetValue(tempPrimaryID, utCount) Then
                    pdvPrimaryIDnos(tempPrimaryID) = utCount + 1
                Else
                    pdvPrimaryIDnos.Add(tempPrimaryID, 1)
                End If
            Next


            ' Counted from lacP, not PDV, so these five name patterns are not collapsed. A ticket
            ' with BRAS01, BRASL01 and BRAP01 lines counts 3 here, though PDV holds 2 rows for it.
            Dim bpBraIDNos As New Dictionary(Of Long, Integer)
            For Each row As DataRow In lacP.Select("UtilityName like '%BPNOF01%' or UtilityName like '%BRAP01%' or UtilityName like '%BRAS01%' or UtilityName like '%BRASL01%' or UtilityName like '%BRATL01%'")
                Dim tempPrimaryID As Long = row.Item("PrimaryID")
                Dim utCount As Integer
                If bpBraIDNos.TryGetValue(tempPrimaryID, utCount) Then
                    bpBraIDNos(tempPrimaryID) = utCount + 1
                Else
                    bpBraIDNos.Add(tempPrimaryID, 1)
                End If
            Next

            ' Also counted from the full lacP, so every NFLK02 line on a ticket adds one.
            Dim nflkIDNos As New Dictionary(Of Long, Integer)
            For Each row As DataRow In lacP.Select("UtilityName like '%NFLK02%'")
                Dim tempPrimaryID As Long = row.Item("PrimaryID")
                Dim utCount As Integer
                If nflkIDNos.TryGetValue(tempPrimaryID, utCount) Then
                    nflkIDNos(tempPrimaryID) = utCount + 1
                Else
                    nflkIDNos.Add(tempPrimaryID, 1)
                End If
            Next

            ' Select() with no filter returns every row as an array. It is used to set the two
            ' placeholder columns on each row.
            For Each row As DataRow In tempTemp.Select
                Dim currPrimaryId As Long = row.Item("PrimaryID")


                ' Arrive Time and Complete Time are the %T strings from the query; getOnPremise
                ' turns them into decimal hours.
                row("On Premise") = getOnPremise(row.Item("Arrive Time"), row.Item("Complete Time"))
                ' The branches are checked in order, so an LN01 row is 1 even when its status is
                ' Hourly. Status texts are compared exactly and case-sensitively, and a status of
                ' NAQ gives 1 whatever the utilities.
                If row.Item("Locate Co").ToString.Contains("LN01") Then
                    row.Item("Number of Utilities") = 1
                ElseIf row.Item("Status").ToString = "Plant Correction" Then
                    row.Item("Number of Utilities") = 0
                ElseIf row.Item("Status").ToString = "Office Clear" Then
                    row.Item("Number of Utilities") = 0
                ElseIf row.Item("Status").ToString = "Hourly" Then
                    row.Item("Number of Utilities") = 0
                ElseIf row.Item("Status").ToString = "Sent to LSP" Then
                    row.Item("Number of Utilities") = 0
                ElseIf row.Item("Status").ToString = "PDFs" Then
                    row.Item("Number of Utilities") = 0
                ElseIf row.Item("Status").ToString = "NAQ" Then
                    row.Item("Number of Utilities") = 1
                ElseIf row.Item("Locate Co").contains("Brantford") Then 'This if handles the number of utilities for Brantford which is based on how many utilities the ticket is marked for
                    ' Counts all five grouped name patterns for the ticket from bpBraIDNos. Three
                    ' such lines give 3, and a ticket with none gives 0 through GetCountOrZero.
                    row.Item("Number of Utilities") = GetCountOrZero(bpBraIDNos, currPrimaryId)
                ElseIf row.Item("Locate Co").contains("NFLK02") Then 'This if handles the number of utilities for NFLK02 which is based on how many utilities the ticket is marked for
                    ' Three NFLK02 lines plus a PDV count of 2 (one NFLK02 row and one other
                    ' group) give 3 + (2 - 1) = 4. With no PDV rows, 0 - 1 is clamped to 0.
                    row.Item("Number of Utilities") = GetCountOrZero(nflkIDNos, currPrimaryId) + Math.Max(0, GetCountOrZero(pdvPrimaryIDnos, currPrimaryId) - 1) 'Unexpected sql result may cause errors on this line DO NOT REMOVE THE Math.Max() arguments
                Else
                    ' A PrimaryID with no qualifying lacP line counts as 0.
                    row.Item("Number of Utilities") = GetCountOrZero(pdvPrimaryIDnos, currPrimaryId)
                End If
            Next

            ' PrimaryID is needed only for the counts above and is dropped so it is not written to
            ' the CSV.
            tempTemp.Columns.Remove("PrimaryID")

            If Not IsNothing(tempTemp) Then
                If tempTemp.Rows.Count > 0 Then
                    If Not Directory.Exists(Application.StartupPath & "\LateReports\") Then
                        Directory.CreateDirectory(Application.StartupPath & "\LateReports\")
                    End If
                    ' The file name holds the day without padding, the month abbreviation in the
                    ' current culture and a four-digit year. A second run on the same day
                    ' overwrites the first file of the same kind.
                    If Save Then
                        DataTable2CSV(tempTemp, Application.StartupPath & "\LateReports\Invoice" & Now.ToString("dMMMyyyy") & ".csv", ",")
                    Else
                        DataTable2CSV(tempTemp, Application.StartupPath & "\LateReports\InvoicePreCheck" & Now.ToString("dMMMyyyy") & ".csv", ",")
                    End If
                End If
            End If

            ' Marking invoiced happens only on the saving run and only when there were rows to
            ' report.
            If tempTemp.Rows.Count > 0 And Save Then

                ' Selects details by the same date bound and utility list but without the
                ' FieldValue and billing-category conditions of the main query. Every uninvoiced
                ' completed detail of those utilities up to the end day is marked, including
                ' details with no billed line in the report.
                Dim Auxsql As String = "Select distinct AuxiliaryDetailID from tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary using(PrimaryID)  where isInvoiced=0 and DateCompleted is not null and " & f & " and UtilityID in " & lacSb.ToString()

                Dim auxDBR As DBResult = cnnServerConnection.SelectTable(Auxsql, True, False)

                If Not auxDBR.success Then
                    If auxDBR.errorCode = DBErrorCode.UserAbort Then
                        Return tempTemp
                    Else
                        Throw New Exception(auxDBR.errorMessage)
                    End If
                End If

                Dim auxDT As DataTable = auxDBR.result

                Dim asb As New Text.StringBuilder
                asb.Append("(")
                For Each aux As DataRow In auxDT.Rows
                    asb.Append(aux.Item("AuxiliaryDetailID").ToString & ",")
                Next

                asb.Remove(asb.Length - 1, 1)
                asb.Append(")")

                ' After this update, all these details fail the isInvoiced=0 condition, so they no
                ' longer appear in any of the uninvoiced reports.
                Dim aux_sql2 As String = "Update tbCompletions_AuxiliaryDetails set isInvoiced=1 where AuxiliaryDetailID in " & asb.ToString
                cnnServerConnection.ExecuteNonQuery(aux_sql2)
                ' Reads back the Invoice CSV written above and stores it. The utility list is
                ' stored in its bracketed form, for example "(17,95)", which the invoice grid
                ' shows as Utility.
                Me.SaveReport(lacSb.ToString, EndDate, Application.StartupPath & "\LateReports\Invoice" & Now.ToString("dMMMyyyy") & ".csv", "Invoice" & Now.ToString("dMMMyyyy") & ".csv")
            End If

            Return tempTemp

        Catch ex As Exception
            ' The function then ends with no Return, so it yields Nothing and DoWork writes no
            ' CSV. Database updates made before the failure are kept.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "CreateSuperReport: System was unable to complete the operation", "ERROR IN CreateSuperReport")
            End If
        End Try

    End Function

    ''' <summary>
    ''' Simpler invoice builder. It uses the same base query without the extra columns, skips the
    ''' code grouping and sets Number of Utilities to the count of matching lines per PrimaryID.
    ''' Saving and marking follow the same steps as CreateSuperReportInvoice.
    ''' </summary>
    Private Function CreateSuperReportInvoicePrivate(ByVal Utilities As Collection, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Save As Boolean, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As DataTable

        Try
            Dim lacSb As New Text.StringBuilder
            lacSb.Append("(")

            Dim u As Integer
            For Each u In Utilities
                lacSb.Append(u & ",")
            Next
            lacSb.Remove(lacSb.Length - 1, 1)
            lacSb.Append(")")

            Dim sqlMain As String = String.Empty

            ' As in the main builder, only the upper bound of the end day limits DateCompleted.
            Dim f As String = " DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" _
                & EndDate.Day & " 23:59:59'"


            sqlMain = "SELECT  tbCompletions_Assignments.RequestNumber as `Request #`,tbAdmin_Utilities.UtilityName as `Locate Co`,DATE_FORMAT(tbCompletions_Assignments.CallDate,'%m/%d/%Y') as `Call in date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y') as `Transmit date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%T') as `Transmit time`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`,DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Renegotiated Date`, tbCompletions_Assignments.LocateSubRegionName as `City`,LocateSubDivision as Subdivision, StartHouseNumber as `Street #`,tbCompletions_Assignments.LocateAddress as `Street`,LocateCrossStreet as `Intersection1`,LocateSecondCrossStreet as `Intersection2`,LocateTypeDesc as `Ticket Priority`,CallTypeDesc as `Ticket Type`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `Complete Date`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `First Complete Date`,DATE_FORMAT(TimeIn,'%T') as `Arrive Time`, DATE_FORMAT(TimeOut,'%T') as `Complete Time`, EmployeeID as LocatorID,0.0 as `On Premise`,0 as `Number of Utilities`,if(tbCompletions_Assignments.CallTYpeID<>1,if(DATEDIFF(DateCompleted,ExcavationDate)>1,'NO','YES'),'N/A') as `Work Completed before Work Planned for Date`, if(tbCompletions_Assignments.CallTypeID=1,if(DATE_ADD(TimeIn,Interval -2 Hour )<TransmitDate,'YES','NO'),'N/A') as `Emergency Completed Within 2 Hours`,tbCompletions_Billing.FieldValue as `Billed Units`,CONCAT(LastName,', ',FirstName) as `Locator Name`, AreaNameShort as Territory,FieldTypeCat as `Status`, BillingID as `BB Id`,ExcavatorName as `Contractor`, 'ALRONIA' as `Station Code`,CommentsToDispatch as `Locate Notes`, tbCompletions_Primary.PrimaryID FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID inner join DispatchNNX on tbCompletions_Assignments.MapReference = DispatchNNX.NNX  left join DispatchAreas on DispatchNNX.AreaID = DispatchAreas.AreaID WHERE" & f & " and tbCompletions_Billing.UtilityBillingCatID<>20 And FieldValue <> 0 and isInvoiced=0 and DateCompleted is not null and tbCompletions_AuxiliaryDetails.UtilityID in " & lacSb.ToString()

            modStartup_ConnectToServerDatabase()

            ' No empty-result check here: an empty table skips the CSV and the saving step and is
            ' returned as is, not as Nothing.
            Dim temp As DataTable = cnn.SelectTable(sqlMain, True, False)
            Dim current_temp As Integer = 0


            ' This query covers every completed, uninvoiced detail in the database, not just the
            ' reported tickets. It uses its own exclusion list and categories and groups by
            ' AuxiliaryDetailID to give one row per detail.
            Dim ulasql As String = "Select AuxiliaryDetailID,PrimaryID from tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary using(PrimaryID) inner join tbCompletions_Billing using(AuxiliaryDetailID) where DateCompleted is not null and isInvoiced=0 and UtilityID not in(2,3,5,17,71,82,175) and UtilityBillingCatiD in (1,3,13,15,16,17,18,23) and FieldValue>0 group by AuxiliaryDetailID"
            Dim lastlacDBR As DBResult = cnnServerConnection.SelectTable(ulasql, True, False)
            If Not lastlacDBR.success Then
                If lastlacDBR.errorCode = DBErrorCode.UserAbort Then
                    Return temp
                Else
                    Throw New Exception(lastlacDBR.errorMessage)
                End If
            End If
            Dim lacP As DataTable = lastlacDBR.result

            ' An index loop over the rows. Only item values change, so the row count stays fixed
            ' while it runs.
            Do While current_temp < temp.Rows.Count
                Dim BBrow As DataRow = temp.Rows(current_temp)
                BBrow.Item("On Premise") = getOnPremise(BBrow.Item("Arrive Time"), BBrow.Item("Complete Time"))
                Dim lacRows As DataRow() = lacP.Select("PrimaryID=" & BBrow.Item("PrimaryID"))
                If BBrow.Item("Locate Co").ToString.Contains("LN01") Then
                    BBrow.Item("Number of Utilities") = 1
                ElseIf BBrow.Item("Status").ToString = "Plant Correction" Then
                    BBrow.Item("Number of Utilities") = 0
                ElseIf BBrow.Item("Status").ToString = "Office Clear" Then
                    BBrow.Item("Number of Utilities") = 0
                ElseIf BBrow.Item("Status").ToString = "Hourly" Then
                    BBrow.Item("Number of Utilities") = 0
                Else
                    ' Any other status gets the number of lacP details for its PrimaryID: a ticket
                    ' with three qualifying details gets 3, one with none gets 0.
                    BBrow.Item("Number of Utilities") = lacRows.Length
                End If
                current_temp += 1
            Loop
            ' PrimaryID is dropped after the counts so it is not exported.
            temp.Columns.Remove("PrimaryID")


            If Not IsNothing(temp) Then
                If temp.Rows.Count > 0 Then
                    If Not Directory.Exists(Application.StartupPath & "\LateReports\") Then
                        Directory.CreateDirectory(Application.StartupPath & "\LateReports\")
                    End If
                    If Save Then
                        DataTable2CSV(temp, Application.StartupPath & "\LateReports\Invoice" & Now.ToString("dMMMyyyy") & ".csv", ",")
                    Else
                        DataTable2CSV(temp, Application.StartupPath & "\LateReports\InvoicePreCheck" & Now.ToString("dMMMyyyy") & ".csv", ",")
                    End If
                End If
            End If

            If temp.Rows.Count > 0 And Save Then

                Dim Auxsql As String = "Select distinct AuxiliaryDetailID from tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary using(PrimaryID)  where isInvoiced=0 and DateCompleted is not null and " & f & " and UtilityID in " & lacSb.ToString()

                ' lastlacDBR.success is necessarily True at this point, because a failed first
                ' query returned or threw above. The call therefore passes the same arguments as
                ' the other SelectTable calls.
                lastlacDBR = cnnServerConnection.SelectTable(Auxsql, lastlacDBR.success, False)

                If Not lastlacDBR.success Then
                    If lastlacDBR.errorCode = DBErrorCode.UserAbort Then
                        Return temp
                    Else
                        Throw New Exception(lastlacDBR.errorMessage)
                    End If
                End If

                Dim auxDT As DataTable = lastlacDBR.result

                Dim asb As New Text.StringBuilder
                asb.Append("(")
                For Each aux As DataRow In auxDT.Rows
                    asb.Append(aux.Item("AuxiliaryDetailID").ToString & ",")
                Next

                asb.Remove(asb.Length - 1, 1)
                asb.Append(")")

                Dim aux_sql2 As String = "Update tbCompletions_AuxiliaryDetails set isInvoiced=1 where AuxiliaryDetailID in " & asb.ToString
                cnnServerConnection.ExecuteNonQuery(aux_sql2)
                Me.SaveReport(lacSb.ToString, EndDate, Application.StartupPath & "\LateReports\Invoice" & Now.ToString("dMMMyyyy") & ".csv", "Invoice" & Now.ToString("dMMMyyyy") & ".csv")
            End If

            Return temp

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "CreateSuperReport: System was unable to complete the operation", "ERROR IN CreateSuperReport")
            End If
        End Try

    End Function

    ''' <summary>
    ''' Stores a finished report file as a new InvoiceReports row with the current UserID, file
    ''' name, bracketed utility list and end date. These rows are what LoadInvoicesListing shows and
    ''' ViewInvoice restores.
    ''' </summary>
    Private Sub SaveReport(ByVal Utilities As String, ByVal EndDate As Date, ByVal File As String, ByVal FileName As String)
        Try
            Dim Cmd As MySqlCommand
            ' The whole file is read into one byte array sized to its length. The inner Finally
            ' closes the stream even if reading fails.
            Dim reportStream As FileStream = New FileStream(File, FileMode.Open, FileAccess.Read)
            Dim tempFile As Byte() = Nothing
            Try
                Dim Filesize As Long = reportStream.Length
                tempFile = New Byte(CInt(Filesize) - 1) {}
                reportStream.Read(tempFile, 0, Filesize)
            Finally
                reportStream.Close()
            End Try
            ' The connection is opened by hand because the command runs on
            ' cnnServerConnection.Connection directly. The Finally closes it again whether or not
            ' the insert succeeds.
            cnnServerConnection.ManualOpen(False)
            Try
                ' The ?-prefixed parameters are bound by MySqlCommand, so the file bytes, name and
                ' utility text are sent as values, not spliced into the SQL text.
                Cmd = New MySqlCommand("Insert into InvoiceReports (InvoiceID,File,DateCreated,UserID,FileName,Utilities,EndDate) values (0,?File,null,?UserID,?FileName,?Utilities,?EndDate)", cnnServerConnection.Connection)
                Cmd.Parameters.AddWithValue("?File", tempFile)
                Cmd.Parameters.AddWithValue("?UserID", UserID)
                Cmd.Parameters.AddWithValue("?FileName", FileName)
                Cmd.Parameters.AddWithValue("?Utilities", Utilities.ToString)
                Cmd.Parameters.AddWithValue("?EndDate", cnnServerConnection.ConvertDateAndTime(EndDate))
                Cmd.ExecuteNonQuery()
            Finally
                cnnServerConnection.ManualClose()
            End Try
        Catch ex As Exception
            ' Any failure, including a missing CSV, only shows a message box. The details the
            ' caller already marked as invoiced stay marked, and no InvoiceReports row is added.
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Lists completed, uninvoiced utility lines whose billed units add up to zero. The query has
    ''' no date condition, so StartDate and EndDate do not change the result.
    ''' </summary>
    Private Function CreateZeroUnits(ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As System.Data.DataTable
        Dim sql As String

        Try

            ' The inner query sums FieldValue per PrimaryID and UtilityID; the outer query keeps
            ' sums of 0. Lines of 0 and 0 are kept, and so are lines of 1 and -1; 0 and 2 give 2
            ' and drop out.
            sql = "Select * from (select 'OOC' as OneCall,RequestNumber as `Ticket#`,'ALRONIA' as `Station Code`,LocateTypeDesc as `Type`,LocateStatusDesc as 'Status',UtilityName as `BB Contract`,UtilityBillingCatID as `BB Status`, sum(FieldValue) as `BB Units`, DateCompleted as `BB DT`,tbCompletions_Primary.PrimaryID,DateCompleted as `BB DT Start`, DateCompleted as `BB DT End`,CONCAT(LastName,', ',FirstName) as `Locator`,'ALRONIA' as `Locator Cie` from tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID inner join tbCompletions_Billing on tbCompletions_Billing.AuxiliaryDetailID = tbCompletions_AuxiliaryDetails.AuxiliaryDetailID inner join tbAdmin_Utilities on tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID inner join tbAdmin_LocateStatus on tbCompletions_Assignments.LocateStatusID = tbAdmin_LocateStatus.LocateStatusID inner join tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID               where DateCompleted is not null and isInvoiced=0 group by tbCompletions_Primary.PrimaryID,tbAdmin_Utilities.UtilityID) t where `BB Units` =0 order by `Ticket#`"

            modStartup_ConnectToServerDatabase()

            Dim dt As DataTable = cnn.SelectTable(sql, True, False)

            Return dt

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' Lists uninvoiced tickets for a fixed set of UtilityIDs whose Autolog entries have DescID 2
    ''' and an explanation matching either LIKE pattern.
    ''' </summary>
    Private Function CreateBellClears(ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As System.Data.DataTable
        Dim sql As String

        Try

            ' DISTINCT removes the repeats created by joining each log entry to every auxiliary
            ' detail of the ticket, leaving one row per ticket, explanation and locator.
            sql = "SELECT distinct RequestNumber, Explaination, CONCAT(FirstName,' ',LastName) as Locator  FROM `tbCompletions_Autolog`  inner join tbCompletions_Assignments using (AssignmentID) inner join tbCompletions_Primary using(AssignmentID)  inner join tbLogin_Users on tbCompletions_Autolog.UserID = tbLogin_Users.UserID  inner join tbCompletions_AuxiliaryDetails on tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID WHERE `DescID` = 2 and (Explaination like '%BELL%' or Explaination like '%NT01%') and isInvoiced=0 and UtilityID in (4,72,73,102,104,105,106,107,209,282,283,284,286,287,288,289)"

            modStartup_ConnectToServerDatabase()

            Dim dt As DataTable = cnn.SelectTable(sql, True, False)

            Return dt

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try


    End Function

    ''' <summary>
    ''' Lists every open ticket, with an X in each LAC area its utilities belong to. The query has
    ''' no date condition, and LACAreas must be loaded first.
    ''' </summary>
    Private Function CreateOutstanding(ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True) As System.Data.DataTable


        Dim temp As String

        Try

            ' With GROUP BY PrimaryID each row lists all the ticket's UtilityIDs, so each of their
            ' LAC areas gets an X. Timing is On Time only when the work date is at least a day
            ' ahead: tomorrow gives 1, on time; today gives 0, late.
            temp = "SELECT  CONCAT(LastName,', ',FirstName) as `Locator Name`, DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y %T') as `Transmit date`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`, DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Work Date`, tbCompletions_Assignments.RequestNumber as `Ticket #`, SubRequestNumber as `WAP#`, CallTypeDesc as `Priority`, SubStatusDesc as `Status`,tbCompletions_Assignments.LocateSubRegionName as `City`, LocateSubDivision as `County/Neighborhood`,tbCompletions_Assignments.LocateAddress as `Locate Address`,ExcavatorName as `Contractor`, GROUP_CONCAT(tbCompletions_AuxiliaryDetails.UtilityID) as UtilityID,AreaNameShort as 'Territory',if(DATEDIFF(ExcavationDate,NOW())>0,'On Time', 'Late') as Timing FROM    tbCompletions_Assignments INNER JOIN tbCompletions_Primary  ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID  INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID =  tbCompletions_AuxiliaryDetails.PrimaryID INNER JOIN tbCompletions_Billing ON  tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID  INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =  tbAdmin_UtilityBillingCategories.UtilityBillingCatID INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbLogin_Users ON  tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID INNER JOIN  tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID  inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID inner join DispatchNNX on tbCompletions_Assignments.MapReference = DispatchNNX.NNX  inner join DispatchAreas on DispatchNNX.AreaID = DispatchAreas.AreaID  inner join tbAdmin_SubStatus on tbCompletions_Assignments.SubStatusID = tbAdmin_SubStatus.SubStatusID WHERE tbCompletions_Primary.Archived=0 and DateCompleted Is null and tbCompletions_Assignments.LocateStatusID<>25 and isInvoiced=0 group by tbCompletions_Primary.PrimaryID"


            ' Area columns are typed String so they can hold X and stay empty where the ticket has
            ' no utility in that area.
            Dim dt As DataTable = cnn.SelectTable(temp, True, False)
            For Each lac In LACAreas
                dt.Columns.Add(lac.ColName, Type.GetType("System.String"))
            Next

            For Each r As DataRow In dt.Rows
                For Each lac In LACAreas
                    ' UtilityID is the GROUP_CONCAT text, for example "4,72". Splitting on commas
                    ' gives "4" and "72", and the area gets X if its utility list contains either.
                    If CStr(r("UtilityID")).Split(","c).Any(Function(id) lac.Utilities.Contains(id)) Then
                        r(lac.ColName) = "X"
                    End If
                Next
            Next
            ' Territory is moved to the last position after the area columns are appended. Then
            ' the helper UtilityID column is dropped so the raw ID list is not exported.
            dt.Columns.Item("Territory").SetOrdinal(dt.Columns.Count - 1)
            dt.Columns.Remove("UtilityID")
            Return dt

        Catch ex As Exception

            MsgBox(ex.Message & ex.StackTrace)

        End Try

    End Function

#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns True for a time before 07:00 or from 17:00 on, for any Saturday or Sunday, or for a
    ''' day listed in tbAdmin_Holidays. A Tuesday at 16:59 is within hours; 17:05 is after hours.
    ''' </summary>
    Private Function IsAfterHours(ByVal transDate As Date) As Boolean
        Dim afterHours As Boolean = False
        Try
            ' Hour 16 still counts as within hours, so the working window is 07:00 through 16:59.
            If transDate.Hour < 7 Or transDate.Hour > 16 Then
                afterHours = True
            ElseIf transDate.DayOfWeek = DayOfWeek.Saturday Or transDate.DayOfWeek = DayOfWeek.Sunday Then
                afterHours = True
            Else
                afterHours = False
            End If

            ' The holiday row must store exactly midnight of that day to match, because the
            ' comparison is an equality on the full date and time.
            Dim start As String = " HolidayDate = '" & transDate.Year & "-" & transDate.Month & "-" _
                & transDate.Day & "  00:00:00'"
            Dim sql As String = "select * from tbAdmin_Holidays where " & start

            Dim dt As DataTable = cnn.SelectTable(sql, True, False)

            ' Only a result of exactly one row marks a holiday. Two rows for the same day leave
            ' the hour and weekend result unchanged.
            If dt.Rows.Count = 1 Then
                afterHours = True
            End If

            Return afterHours

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "IsAfterHours: System was unable to complete the operation", "ERROR IN IsAfterHours")
            End If
            ' Any failure returns the hour and weekend result determined so far.
            Return afterHours
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns False for the eight listed billing categories and True for every other value,
    ''' including negative ones.
    ''' </summary>
    Private Function IsBillingCategory(ByVal billingCat As Integer) As Boolean
        If billingCat = 0 Or billingCat = 12 Or billingCat = 3 Or billingCat = 16 Or billingCat = 14 Or billingCat = 4 Or billingCat = 6 Or billingCat = 21 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Used for the Number of Utilities counts, so a PrimaryID with no entry counts as 0 instead of
    ''' throwing KeyNotFoundException.
    ''' </summary>
    Friend Shared Function GetCountOrZero(ByVal counts As Dictionary(Of Long, Integer), ByVal key As Long) As Integer
        Dim value As Integer = 0
        counts.TryGetValue(key, value)
        Return value
    End Function
#End Region

#Region "Threaded Functions"
    ''' <summary>
    ''' Runs on the worker thread. It builds the report chosen by arguments.Report, then writes any
    ''' non-Nothing result to LateReports\&lt;Report name&gt;.csv, overwriting the previous file of
    ''' that name.
    ''' </summary>
    Private Sub threadRunLacDetails_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles threadRunLacDetails.DoWork
        Dim arguments As ReportThreadArguments = e.Argument
        ' The folder is created first because the invoice builders also write their own CSV files
        ' into it during the Select Case below.
        If Not Directory.Exists(Application.StartupPath & "\LateReports\") Then
            Directory.CreateDirectory(Application.StartupPath & "\LateReports\")
        End If

        Dim dt As DataTable = Nothing
        Try
        ' The three invoice cases differ only in the Save and PrivateAddresses flags: InvoiceSuper
        ' saves, the pre-check does not, and AuditPrivate does neither but switches to the address
        ' columns.
        Select Case arguments.Report
            Case Report.WorkForceExport
                dt = CreateExportListReport(arguments.Utilities, arguments.StartDate, arguments.EndDate)
            Case Report.BellClears
                dt = CreateBellClears(arguments.StartDate, arguments.EndDate, False, True)
            Case Report.WorkForceSuperOutstanding
                dt = CreateOutstanding(arguments.StartDate, arguments.EndDate, False, True)
            Case Report.ZeroUnits
                dt = CreateZeroUnits(arguments.StartDate, arguments.EndDate, False, True)
            Case Report.InvoiceSuper
                dt = CreateSuperReportInvoice(arguments.Utilities, arguments.StartDate, arguments.EndDate, True, False, True, False)
            Case Report.InvoiceSuperPreCheck
                dt = CreateSuperReportInvoice(arguments.Utilities, arguments.StartDate, arguments.EndDate, False, False, True, False)
            Case Report.AuditPrivate
                dt = CreateSuperReportInvoice(arguments.Utilities, arguments.StartDate, arguments.EndDate, False, False, True, True)
            Case Report.WeeklyLACReceived
                dt = CreateWeeklyLACReceived(arguments.StartDate, arguments.EndDate)
            Case Report.CancelledTickets
                dt = CreateCancelledReport(arguments.Utilities, arguments.StartDate, arguments.EndDate)
        End Select
        ' Builders that fail or find nothing return Nothing, and then no CSV is written. An empty
        ' DataTable, such as from the weekly report with no matches, is still written as a
        ' header-only file.
        If Not IsNothing(dt) Then
            If Not Directory.Exists(Application.StartupPath & "\LateReports\") Then
                Directory.CreateDirectory(Application.StartupPath & "\LateReports\")
            End If
            Me.DataTable2CSV(dt, Application.StartupPath & "\LateReports\" & arguments.Report.ToString & ".csv", ",")
        End If
        Finally
        ' This is the only completion signal. It is sent even if a report throws out of DoWork,
        ' so both panels are enabled again.
        Me.threadRunLacDetails.ReportProgress(100)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the thread that started the worker, so it may update the controls. Only 100 is ever
    ''' reported, so every run ends here with the bar full, both panels enabled and the invoice list
    ''' reloaded to show a newly saved invoice.
    ''' </summary>
    Private Sub threadRunLacDetails_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles threadRunLacDetails.ProgressChanged
        Try
            If e.ProgressPercentage = 100 Then
                Me.ProgressBarLacDetails.Style = ProgressBarStyle.Blocks
                Me.ProgressBarLacDetails.Value = 100
                Me.lblLacDetails.Text = "Reports complete"
                Me.Panel1.Enabled = True
                Me.Panel2.Enabled = True
                ' Any exception while reloading the list is swallowed, so the panels stay enabled
                ' even if the refresh fails.
                Me.LoadInvoicesListing()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The header is written unquoted. Every value is quoted, with CRLF and LF replaced by a space
    ''' and embedded quotes doubled, and
    ''' DBNull is written as "". An existing file is overwritten.
    ''' </summary>
    Public Sub DataTable2CSV(ByVal table As DataTable, _
     ByVal filename As String, ByVal sepChar As String)
        ' StreamWriter opened by path uses UTF-8 and replaces any existing file. The Finally
        ' closes it even when a write fails, and the exception then passes to the caller.
        Dim writer As System.IO.StreamWriter = Nothing
        Try
            writer = New System.IO.StreamWriter(filename)

            ' first write a line with the columns name
            Dim sep As String = ""
            Dim builder As New System.Text.StringBuilder
            For Each col As DataColumn In table.Columns
                builder.Append(sep).Append(col.ColumnName)
                sep = sepChar
            Next
            writer.WriteLine(builder.ToString())

            ' then write all the rows
            For Each row As DataRow In table.Rows
                sep = ""
                builder = New System.Text.StringBuilder

                For Each col As DataColumn In table.Columns
                    ' CRLF is replaced before LF so a Windows line break becomes one space, not
                    ' two. A value reading He said "hi" is written as "He said ""hi""".
                    builder.Append(sep).Append("""" & row(col.ColumnName).ToString().Replace(vbCrLf, " ").Replace(vbLf, " ").Replace("""", """""") & """")
                    sep = sepChar
                Next
                writer.WriteLine(builder.ToString())
            Next
        Finally
            If Not writer Is Nothing Then writer.Close()
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Returns the earliest non-null DateCompleted across all assignments for the request number.
    ''' On any failure, including no matching row, it returns the default Date value.
    ''' </summary>
    Private Function getFirstCompleteDate(ByVal RequestNumber As Long) As Date
        Dim completeDate As Date

        Try
            Dim sql As String = "Select DateCompleted from tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID where RequestNumber=" & RequestNumber.ToString & " and DateCompleted is not null" & " order by DateCompleted asc limit 0,1"
            ' The scalar is turned into text and then parsed with CDate, so the result depends on
            ' the current culture's date format.
            completeDate = CDate(CStr(cnnServerConnection.SelectScalar(sql, True, False)))
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "getFirstCompleteDate: System was unable to complete the operation", "ERROR IN getFirstCompleteDate")
            End If
        End Try

        Return completeDate


    End Function

    ''' <summary>
    ''' Returns the hours between arrival and completion as a decimal, or 0 when either value is
    ''' DBNull. If the conversion fails, the function ends without a Return and so yields 0.
    ''' </summary>
    Private Function getOnPremise(ByVal TimeIn As Object, ByVal TimeOut As Object) As Decimal
        Try
            If Not IsDBNull(TimeIn) And Not IsDBNull(TimeOut) Then
                ' The inputs are the 'HH:MM:SS' strings produced by %T in the invoice queries.
                ' Converting both puts them on the same default date, so their difference is the
                ' time-of-day span.
                Dim TimeIn_Prepared As DateTime = TimeIn
                Dim TimeOut_Prepared As DateTime = TimeOut

                Dim Difference As TimeSpan = TimeOut_Prepared.Subtract(TimeIn_Prepared)
                ' Seconds are dropped: 09:15:00 to 11:45:00 gives 2 + 30/60 = 2.5, and 10:00:00 to
                ' 10:00:59 gives 0. A completion before arrival gives a negative value, such as
                ' -1.5.
                Return CDec(Difference.Hours + Difference.Minutes / 60)
            Else
                Return CDec(0.0)
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "getOnPremise: System was unable to complete the operation", "ERROR IN getOnPremise")
            End If
        End Try
    End Function

End Class
