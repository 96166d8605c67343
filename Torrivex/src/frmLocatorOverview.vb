' Shows the logged-in locator's unarchived assignments in a grid, a block of per-locator counts in
' a summary grid and, when enabled, a browser-hosted map of assignments. Load reads any saved
' column layout, binds the grid, and then builds the header context menu. The grid's
' DataBindingComplete handler applies widths, visibility and display order from the shared
' dictionaries. Column events keep those dictionaries current, and they are written back to an XML
' file on exit. Double-clicking a row or calling openTicketByAssignmentID hands the assignment to
' the completions form, which must be set through SetCompletionsForm before either path or exit
' runs. Clicks inside the map page call RefreshLabels, which re-queries by the page's date range.
Imports VelviDex

Public Class frmLocatorOverview
    ''' <summary>
    ''' Shared completions form. Double-click, openTicketByAssignmentID, RefreshAfterNewPrivate and
    ''' ExitLocatorOverview all dereference it, so it has to be assigned before any of them runs.
    ''' </summary>
    Private frmCompletion As frmCompletions
#Region "Location Colours"
    Public EmergColour As Color = Color.Yellow
    Public LateColour As Color = Color.Red
    Public DoneColour As Color = Color.Blue
    Public AppointmentColour As Color = Color.Green
    Public PriorityCallColour As Color = Color.Orange
    Public MeetReqColour As Color = Color.Green
    Public ReadyForDispatchingColour As Color = Color.LightSeaGreen
    Public RevisedAlreadyColour As Color = Color.LightPink
#End Region
    ''' <summary>
    ''' Takes an Object and assigns it to a frmCompletions field, so the conversion happens when the
    ''' value is set. A value of another type throws at this point.
    ''' </summary>
    Public WriteOnly Property SetCompletionsForm() As Object
        Set(ByVal value As Object)
            Me.frmCompletion = value
        End Set
    End Property
    ''' <summary>
    ''' Set to True by ExitLocatorOverview just before the completions form is closed. It is public,
    ''' so code outside this form can read that state.
    ''' </summary>
    Public exitingCompletions As Boolean = False
    ''' <summary>
    ''' Created in Load with this form as its argument. ShowMap hands it to the browser as
    ''' ObjectForScripting, which lets page script call into it.
    ''' </summary>
    Public myMapConnecter As mapConnecter = Nothing
    ''' <summary>
    ''' While True, ColumnDisplayIndexChanged ignores index changes, so the reordering that
    ''' SetupGrid performs during binding is not recorded as a user move. RefreshFormData sets it
    ''' True before binding and False after.
    ''' </summary>
    Private DontReorderColumns As Boolean = True
    ''' <summary>
    ''' AssignmentIDs that were selected when a column header was pressed. RestoreRowsAfterSorting
    ''' reselects them after the sort.
    ''' </summary>
    Private temporarySelectedTickets As New List(Of Long)
    ''' <summary>
    ''' These columns never get a context-menu item, so the user can't show them. HiddenColumns
    ''' starts as the same list and then gains the user's choices; SetupGrid and
    ''' SaveColumnInformation read HiddenColumns, not this list.
    ''' </summary>
    Private AlwaysHiddenColumns As New List(Of String) From {"AssignmentID", "Archived", "Latitude", "Longitude", "CallTypeID", "TransmitDate", "EntryDate", "RegionID", "AutologgedComments", "LocateStatusID", "SubStatusID", "Remarks", "ExtentOfWork", "AreaID", "bSiteMeetRequired", "CurrentLocatorID", "isPrinted", "CLID", "Assigned ID"}
    Private HiddenColumns As New List(Of String) From {"AssignmentID", "Archived", "Latitude", "Longitude", "CallTypeID", "TransmitDate", "EntryDate", "RegionID", "AutologgedComments", "LocateStatusID", "SubStatusID", "Remarks", "ExtentOfWork", "AreaID", "bSiteMeetRequired", "CurrentLocatorID", "isPrinted", "CLID", "Assigned ID"}
    ''' <summary>
    ''' Maps a column name to its display index. It decides which columns get menu items, the order
    ''' SetupGrid applies and which columns are saved. LoadColumnInformation replaces it when the
    ''' layout file has rows.
    ''' </summary>
    Private ColumnOrderDict As New Dictionary(Of String, Integer) From {{"Call Date", 0}, {"Work to Begin Date", 1}, {"Orig. Excavation Date", 2}, {"Call Type", 3}, {"RequestNum", 4}, {"SubNum", 5}, {"Status", 6}, {"SubStatus", 7}, {"City", 8}, {"Excavator", 9}, {"ThirdParty", 10}, {"MapRef", 11}, {"InternalMapRef", 12}, {"House #", 13}, {"Street Name", 14}, {"Type of Work", 15}, {"Trans. Type", 16}, {"WAP", 17}, {"Region", 18}, {"Community", 19}, {"Date Completed", 20}, {"Assigned Name", 21}, {"Meeting Req", 22}, {"App Date", 23}, {"Township", 24}, {"LocateStatusDesc", 25}}
    ''' <summary>
    ''' Width per column name, defaulting to 100. SaveColumnInformation looks up a width for every
    ''' key in ColumnOrderDict, so both dictionaries must hold the same names.
    ''' </summary>
    Private ColumnWidth As New Dictionary(Of String, Integer) From {{"Call Date", 100}, {"Work to Begin Date", 100}, {"Orig. Excavation Date", 100}, {"Call Type", 100}, {"RequestNum", 100}, {"SubNum", 100}, {"Status", 100}, {"SubStatus", 100}, {"City", 100}, {"Excavator", 100}, {"ThirdParty", 100}, {"MapRef", 100}, {"InternalMapRef", 100}, {"House #", 100}, {"Street Name", 100}, {"Type of Work", 100}, {"Trans. Type", 100}, {"WAP", 100}, {"Region", 100}, {"Community", 100}, {"Date Completed", 100}, {"Assigned Name", 100}, {"Meeting Req", 100}, {"App Date", 100}, {"Township", 100}, {"LocateStatusDesc", 100}}

    ''' <summary>
    ''' Builds one checkable item per column, in ColumnOrderDict order, and skips the always-hidden
    ''' ones. A checked item means the column is visible. Load calls this last, after the saved
    ''' layout and the SubStatus setting have updated HiddenColumns, so the checks match what the
    ''' grid shows.
    ''' </summary>
    Private Sub BuildContextMenuStrip()
        Me.CMSDataGridView.Items.Clear()
        For Each pair In ColumnOrderDict
            'place the exclusively hidden columns here
            If AlwaysHiddenColumns.Contains(pair.Key) Then
                Continue For
            End If
            Dim newMenuItem As New ToolStripMenuItem(pair.Key)
            If Not HiddenColumns.Contains(pair.Key) Then
                newMenuItem.Checked = True
            End If
            ' CheckOnClick flips Checked before Click fires, so ShowHideColumns sees the state the
            ' user just chose.
            newMenuItem.CheckOnClick = True
            AddHandler newMenuItem.Click, AddressOf ShowHideColumns
            Me.CMSDataGridView.Items.Add(newMenuItem)
        Next
    End Sub

    ''' <summary>
    ''' Finds the grid through the menu's SourceControl, which is the control the menu was opened
    ''' on. The column is then looked up late-bound by the item's text, which equals the column
    ''' name.
    ''' </summary>
    Private Sub ShowHideColumns(sender As Object, e As EventArgs)
        Dim menuItem As ToolStripMenuItem = sender
        Dim menu As ContextMenuStrip = menuItem.GetCurrentParent
        Dim sourceControl As Object = menu.SourceControl
        If menuItem.Checked Then
            HiddenColumns.Remove(menuItem.Text)
            sourceControl.Columns(menuItem.Text).Visible = True
        Else
            ' Counts the visible columns so the last one can't be hidden. For example, with 2
            ' visible the count is 2 > 1 and the column hides; with 1 visible the check is put
            ' back and nothing changes.
            Dim visibleCounter As Integer = 0
            For Each gridColumn As DataGridViewColumn In sourceControl.Columns
                If gridColumn.Visible Then
                    visibleCounter += 1
                End If
            Next
            If visibleCounter > 1 Then
                HiddenColumns.Add(menuItem.Text)
                sourceControl.Columns(menuItem.Text).Visible = False
            Else
                'It is the last column, can't hide the last column
                menuItem.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds one SELECT that joins assignments to their primary record and the lookup tables,
    ''' appends whereClause and orderbyClause verbatim, and returns the result table, or Nothing
    ''' after any failure. The last join line ends without a space, so each clause must start with a
    ''' space and its keyword.
    ''' </summary>
    Private Function PopulateGrid(ByVal grid As CustomDataGridView, ByVal whereClause As String, ByVal orderbyClause As String, Optional ByVal selectedTickets As ArrayList = Nothing) As DataTable
        Try
            'This handles extra user customizable columns.
            Dim sExtraColumns As String = ""
            ' Each optional column ends in ", " because it is spliced in before EntryDate in the
            ' column list. With both settings equal to 1, InternalMapRef and then Township are
            ' added.
            If modGV.Settings.ContainsKey(Setting.ShowMapRefInApps) AndAlso modGV.Settings(Setting.ShowMapRefInApps) = 1 Then
                sExtraColumns = " tbCompletions_Assignments.InternalMapRef, "
            End If
            If modGV.Settings.ContainsKey(Setting.ShowTownshipInAppsPages) AndAlso modGV.Settings(Setting.ShowTownshipInAppsPages) = 1 Then
                sExtraColumns += " tbCompletions_Assignments.Township, "
            End If
            ' The quoted aliases become grid column names and must match the keys of
            ' ColumnOrderDict, ColumnWidth and HiddenColumns, because SetupGrid matches columns by
            ' name. 'Meeting Req' is 'Required' when ExtentOfWork or Remarks contains "meet" or
            ' bSiteMeetRequired is 'true', and 'None' otherwise. The inner joins drop any
            ' assignment that lacks a matching lookup row.
            Dim query As String = "SELECT  tbCompletions_Assignments.AssignmentID, tbCompletions_Primary.PrimaryID as 'SubNum', tbCompletions_Assignments.RequestNumber as 'RequestNum', tbCompletions_Primary.DateCompleted as 'Date Completed', " & _
                                                " tbCompletions_Assignments.AppointmentDate as 'App Date', tbCompletions_Assignments.SubRequestNumber as 'WAP', tbCompletions_Assignments.ExcavationDate as 'Work to Begin Date', tbCompletions_Assignments.OriginalExcavationDate as 'Orig. Excavation Date', " & _
                                                " tbCompletions_Assignments.CallDate as 'Call Date', tbCompletions_Assignments.LocateSubDivision as 'Community', tbCompletions_Assignments.LocateAddress as 'Street Name', tbCompletions_Assignments.MapReference as 'MapRef'," & _
                                              sExtraColumns & _
                                                " tbCompletions_Assignments.EntryDate, tbCompletions_Assignments.RegionID, tbCompletions_Assignments.CurrentLocatorID, tbCompletions_Assignments.ExtentOfWork, tbCompletions_Assignments.TypeOfWork as 'Type of Work', tbCompletions_Assignments.LocateStatusID, tbAdmin_LocateStatus.LocateStatusDesc, tbAdmin_Excavators.ExcavatorName as 'Excavator', tbAdmin_RegionList.RegionDesc as 'Region', " & _
                                                " tbAdmin_SubRegionsList.SubRegionDesc as 'City', tbAdmin_CallType.CallTypeDesc as 'Call Type', tbAdmin_LocateType.LocateTypeDesc as 'Trans. Type', tbLogin_Users.FirstName || ' ' || tbLogin_Users.LastName as 'Assigned Name', tbCompletions_Assignments.bSiteMeetRequired, tbCompletions_Assignments.Remarks, tbCompletions_Assignments.StartHouseNumber As 'House #', tbCompletions_Assignments.SubStatusID, tbAdmin_SubStatus.SubStatusDesc as 'SubStatus', tbCompletions_Assignments.CallTypeID, tbCompletions_Assignments.CurrentLocatorID as 'Assigned ID', tbAdmin_LocateStatus.LocateStatusDesc as 'Status', " & _
                                                " tbCompletions_Assignments.TransmitDate, " & _
                                                " case when ExtentOfWork like '%meet%' then 'Required' else case when Remarks like '%meet%' then 'Required' else case when bSiteMeetRequired='true' then 'Required' else 'None' end end end as 'Meeting Req' " & _
                                                "from tbCompletions_Assignments JOIN tbAdmin_SubStatus USING (SubStatusID) inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & _
                                                "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID " & _
                                                "inner join tbAdmin_RegionList on tbCompletions_Assignments.RegionID = tbAdmin_RegionList.RegionID " & _
                                                "inner join tbLogin_Users on tbCompletions_Assignments.CurrentLocatorID = tbLogin_Users.UserID " & _
                                                "inner join tbAdmin_SubRegionsList on tbCompletions_Assignments.SubRegionID = tbAdmin_SubRegionsList.SubRegionID " & _
                                                "inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID " & _
                                                "inner join tbAdmin_LocateStatus on tbCompletions_Assignments.LocateStatusID = tbAdmin_LocateStatus.LocateStatusID " & _
                                                "inner join tbAdmin_Excavators on tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID" & _
                                                whereClause & _
                                                orderbyClause
            Dim OutstandingWorkTable As DataTable = cnn.SelectTable(query, True, False)
            Return OutstandingWorkTable
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLocatorOverview.PopulateGrid: System was unable to complete the operation", "ERROR IN frmLocatorOverview.PopulateGrid")
            End If
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Scans the selected tab and returns the last control whose type is exactly
    ''' CustomDataGridView. It returns Nothing when the tab holds no grid, for example the map tab.
    ''' </summary>
    Private Function DetermineActiveGrid() As CustomDataGridView
        Dim activeDataGrid As CustomDataGridView = Nothing
        For Each currentControl As Control In Me.tcLeadHandFunctions.SelectedTab.Controls
            If currentControl.GetType = GetType(CustomDataGridView) Then
                activeDataGrid = currentControl
            End If
        Next
        Return activeDataGrid
    End Function

    ''' <summary>
    ''' Reloads only when the selected tab holds a grid, but returns True either way.
    ''' DontReorderColumns stays True during binding so SetupGrid's reorder isn't captured, and it
    ''' is cleared once the data and summary are in place.
    ''' </summary>
    Public Function RefreshFormData() As Boolean
        Try
            DontReorderColumns = True
            Dim grid As CustomDataGridView = DetermineActiveGrid()
            If grid IsNot Nothing Then
                txtLocator.Text = modGV.UserName
                ' Limits the rows to the current user's unarchived assignments, earliest
                ' ExcavationDate first.
                grid.DataSource = PopulateGrid(dgvOutstandingWork, " WHERE CurrentLocatorID =" & modGV.UserID & " and tbCompletions_Primary.Archived=" & 0, " Order By ExcavationDate ")
                PopulateLocatorSummary()
                DontReorderColumns = False
            End If
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLeadHand.RefreshFormData: System was unable to complete the operation", "ERROR IN frmLeadHand.RefreshFormData")
            End If
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Reloads this form's grid, then the completions form's request list with argument 0. The
    ''' result of RefreshFormData is ignored, so this returns True unless the second call throws.
    ''' </summary>
    Public Function RefreshAfterNewPrivate() As Boolean
        Try
            RefreshFormData()
            Me.frmCompletion.LoadListViewWithRequestNumbers(0)
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLeadHand.RefreshFormData: System was unable to complete the operation", "ERROR IN frmLeadHand.RefreshFormData")
            End If
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Load runs in this order: create the connector, set TopMost until Shown, set the header
    ''' fonts, read the saved layout, apply the SubStatus setting, bind the grid, set up or remove
    ''' the map, and build the context menu.
    ''' </summary>
    Private Sub frmLocatorOverview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.myMapConnecter = New mapConnecter(Me)
            Me.TopMost = True
            For Each tab As TabPage In tcLeadHandFunctions.TabPages
                For Each ctl As Control In tab.Controls
                    If ctl.GetType = GetType(CustomDataGridView) Then
                        Dim grid As CustomDataGridView = ctl
                        grid.ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point)
                    End If
                Next ctl
            Next tab
            LoadColumnInformation()
            ' Setting 51 equal to 0 hides SubStatus. It runs after LoadColumnInformation, which
            ' only adds hidden names, so the saved file can't re-show the column.
            If modGV.Settings.ContainsKey(51) AndAlso modGV.Settings(51) = 0 Then
                HiddenColumns.Add("SubStatus")
            End If
            RefreshFormData()
            If modGV.Settings.ContainsKey(63) AndAlso modGV.Settings(63) = 1 Then
                'if the server is accessible then 
                Dim isServerAccessible As Boolean = False
                Try
                    ' Connectivity probe: it opens and closes a connection, and any exception
                    ' means the server is unreachable. tpLocalMap_Enter and RefreshLabels repeat
                    ' the same probe.
                    Dim test As New MySql.Data.MySqlClient.MySqlConnection(modGV.ServerConnectionString)
                    test.Open()
                    test.Close()
                    isServerAccessible = True
                Catch
                    isServerAccessible = False
                End Try

                If isServerAccessible Then
                    ' The handler is attached once the page has finished loading. It then
                    ' runs RefreshLabels on every click in the page.
                    AddHandler wbMap.DocumentCompleted, Sub(s As Object, ev As WebBrowserDocumentCompletedEventArgs) Me.wbMap.Document.AttachEventHandler("onclick", New EventHandler(AddressOf RefreshLabels))
                    ShowMap()
                End If
            Else
                ' When setting 63 isn't 1 the map tab is removed. When it is 1 but the server
                ' can't be reached, the tab stays but nothing is navigated, so wbMap.Document
                ' stays Nothing and tpLocalMap_Enter exits early.
                Me.tcLeadHandFunctions.Controls.Remove(Me.tpLocalMap)
            End If
            'Set up the context menu strip
            BuildContextMenuStrip()
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLocatorOverview_Load: System was unable to complete the operation", "ERROR IN frmLocatorOverview_Load")
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Counts work per locator across all locators, not only the current user. Rows arrive sorted
    ''' by LastName and then UserID, so each user's rows are contiguous. A control-break loop keeps
    ''' one pending result row and commits it whenever UserID changes.
    ''' </summary>
    Private Function PopulateLocatorSummary() As Boolean
        Try
            Dim assignmentRows As DataTable
            Dim row As DataRow
            Dim resultTable As New DataTable
            resultTable.Columns.Add("LocatorID", System.Type.GetType("System.Int32"))
            resultTable.Columns.Add("LocatorFirstName", System.Type.GetType("System.String"))
            resultTable.Columns.Add("LocatorLastName", System.Type.GetType("System.String"))
            resultTable.Columns.Add("NumAssignments", System.Type.GetType("System.Int32"))
            resultTable.Columns.Add("NumMeets", System.Type.GetType("System.Int32"))
            resultTable.Columns.Add("NumProjects", System.Type.GetType("System.Int32"))
            resultTable.Columns.Add("NumLates", System.Type.GetType("System.Int32"))
            resultTable.Columns.Add("NumNearLates", System.Type.GetType("System.Int32"))
            Dim locateSummaryTableQuery As String = "SELECT bSiteMeetRequired,tbLogin_Users.UserID, tbLogin_Users.FirstName,tbLogin_Users.LastName, tbCompletions_Assignments.AssignmentID, tbCompletions_Assignments.CallTypeID, tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AppointmentDate  FROM tbLogin_Users inner JOIN tbCompletions_Assignments ON tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID  INNER JOIN tbAdmin_RegionList ON tbAdmin_RegionList.RegionID = tbCompletions_Assignments.RegionID inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID where tbCompletions_Primary.Archived = 0 and ExcavatorID<>0 " & _
                "ORDER BY LastName, tbLogin_Users.UserID"
            assignmentRows = cnn.SelectTable(locateSummaryTableQuery, True, False)
            ' Holds the string "-1" as a no-user-yet marker. Comparisons with -1 and with UserID
            ' values are coerced numerically.
            Dim currentLocatorID As String = -1
            Dim resultRow As DataRow = resultTable.NewRow
            resultRow.BeginEdit()
            resultRow("LocatorID") = currentLocatorID

            For Each row In assignmentRows.Rows
                ' Only the first data row takes this branch. It fills the pending row with that
                ' user and zeroes the counts.
                If currentLocatorID = -1 Then
                    resultRow("LocatorID") = row("UserID")
                    resultRow("LocatorFirstName") = row("FirstName")
                    resultRow("LocatorLastName") = row("LastName")
                    currentLocatorID = row("UserID")
                    resultRow("NumAssignments") = 0
                    resultRow("NumMeets") = 0
                    resultRow("NumProjects") = 0
                    resultRow("NumLates") = 0
                    resultRow("NumNearLates") = 0
                End If
                currentLocatorID = resultRow("LocatorID")
                ' A new user means the pending row is complete: it is added to the table and a
                ' fresh zeroed row is started. The final pending row is added after the loop.
                If row("UserID") <> currentLocatorID Then
                    resultRow.EndEdit()
                    resultTable.Rows.Add(resultRow)
                    resultRow = resultTable.NewRow
                    resultRow("LocatorID") = row("UserID")
                    resultRow("LocatorFirstName") = row("FirstName")
                    resultRow("LocatorLastName") = row("LastName")
                    resultRow("NumAssignments") = 0
                    resultRow("NumMeets") = 0
                    resultRow("NumProjects") = 0
                    resultRow("NumLates") = 0
                    resultRow("NumNearLates") = 0
                End If
                If Not IsDBNull(row("AssignmentID")) Then
                    resultRow("NumAssignments") = resultRow("NumAssignments") + 1
                End If

                ' Counts a meet when the flag reads as True or as 1.
                If row("bSiteMeetRequired") = True Or row("bSiteMeetRequired") = 1 Then
                    resultRow("NumMeets") = resultRow("NumMeets") + 1
                End If
                If Not IsDBNull(row("CallTypeID")) AndAlso row("CallTypeID") = modGV.CallType.ProjectWork Then
                    resultRow("NumProjects") = resultRow("NumProjects") + 1
                End If

                If Not IsDBNull(row("ExcavationDate")) Then
                    ' Late means ExcavationDate is already past; near-late means it falls within
                    ' the next 24 hours. For example, at 10:00 an excavation at 09:00 is late. One
                    ' at 08:00 tomorrow is 120 minutes before now+1 day, so it is near-late. One
                    ' two days out is neither.
                    If DateDiff(DateInterval.Minute, Now, CDate(row("ExcavationDate"))) < 0 Then
                        resultRow("NumLates") = resultRow("NumLates") + 1
                    Else
                        If DateDiff(DateInterval.Minute, DateAdd(DateInterval.Day, 1, Now), CDate(row("ExcavationDate"))) < 0 Then
                            resultRow("NumNearLates") = resultRow("NumNearLates") + 1
                        End If
                    End If
                End If
            Next
            resultTable.Rows.Add(resultRow)
            ' With no data rows the pending row still holds -1. The grid is then neither cleared
            ' nor refilled and keeps whatever it showed before.
            If resultRow("LocatorID") <> -1 Then
                Me.dgvLocatorSummary.Rows.Clear()
                ' Each locator adds five rows. locatorSummaryCount is the index of the next row to
                ' be added, which gives the Lates and Near Lates rows their positions; for the
                ' first locator those are 3 and 4, and for the second 8 and 9.
                Dim locatorSummaryCount As Integer = 0
                For i = 0 To resultTable.Rows.Count - 1
                    ' The rows carry labels and values but no locator name, so with several
                    ' locators the five-row blocks simply follow one another in query order.
                    Me.dgvLocatorSummary.Rows.Add(New String() {"Num:", resultTable.Rows(i)("NumAssignments")})
                    locatorSummaryCount += 1
                    Me.dgvLocatorSummary.Rows.Add(New String() {"Meet Rq'd:", resultTable.Rows(i)("NumMeets")})
                    locatorSummaryCount += 1
                    Me.dgvLocatorSummary.Rows.Add(New String() {"Projects:", resultTable.Rows(i)("NumProjects")})
                    locatorSummaryCount += 1
                    Me.dgvLocatorSummary.Rows.Add(New String() {"Lates:", resultTable.Rows(i)("NumLates")})
                    If resultTable.Rows(i)("NumLates") <> 0 Then
                        Me.dgvLocatorSummary.Rows(locatorSummaryCount).Cells(1).Style.BackColor = modGV.LateColour
                        Me.dgvLocatorSummary.Rows(locatorSummaryCount).Cells(1).Style.ForeColor = Color.White
                    End If
                    locatorSummaryCount += 1
                    Me.dgvLocatorSummary.Rows.Add(New String() {"Near Lates:", resultTable.Rows(i)("NumNearLates")})
                    If resultTable.Rows(i)("NumNearLates") <> 0 Then
                        Me.dgvLocatorSummary.Rows(locatorSummaryCount).Cells(1).Style.BackColor = Color.Orange
                        Me.dgvLocatorSummary.Rows(locatorSummaryCount).Cells(1).Style.ForeColor = Color.White
                    End If
                    locatorSummaryCount += 1
                Next
            End If
            ' Invalidate followed by Update repaints the summary immediately instead of waiting
            ' for the next paint cycle.
            Me.dgvLocatorSummary.Invalidate()
            Me.dgvLocatorSummary.Update()
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLeadHand.PopulateLocatorSummary: System was unable to complete the operation", "ERROR IN frmLeadHand.PopulateLocatorSummary")
            End If
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Closing the window and clicking Exit both go through ExitLocatorOverview.
    ''' </summary>
    Private Sub frmLocatorOverview_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ExitLocatorOverview()
    End Sub
    Private Sub cmdExit_Click(sender As Object, e As System.EventArgs) Handles cmdExit.Click
        ExitLocatorOverview()
    End Sub
    ''' <summary>
    ''' Saves the column layout first, so it is written even if handling the completions form
    ''' throws. Both branches show the main form, close the completions form and dispose this one.
    ''' The only difference is that a loaded assignment is saved through UpdateAssignment first.
    ''' </summary>
    Private Sub ExitLocatorOverview()
        Try
            SaveColumnInformation()
            exitingCompletions = True
            If Me.frmCompletion.Assignment IsNot Nothing Then
                Me.frmCompletion.UpdateAssignment()
                frmMain.DefInstance.Show()
                Me.frmCompletion.Close()
                Me.Dispose()
            Else
                frmMain.DefInstance.Show()
                Me.frmCompletion.Close()
                Me.Dispose()
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLeadHand.cmdExit_Click: System was unable to complete the operation", "ERROR IN frmLeadHand.cmdExit_Click")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A header double-click (RowIndex -1) is ignored. Otherwise the first selected row's hidden
    ''' AssignmentID and SubNum columns pick the record. If the completions form already shows that
    ''' assignment and primary, it is only brought forward. If not, the current record is saved
    ''' before the new one is loaded. Finally resets the cursor on every path, including the early
    ''' exit.
    ''' </summary>
    Private Sub CellDoubleClick(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOutstandingWork.CellDoubleClick
        Try
            If e.RowIndex = -1 Then Exit Sub
            Dim localGrid As CustomDataGridView = DetermineActiveGrid()
            Me.Cursor = Cursors.WaitCursor
            If localGrid.SelectedRows.Count > 0 Then

                Dim AssignmentID As String = localGrid.SelectedRows(0).Cells("AssignmentID").Value
                Dim SubNum As String = localGrid.SelectedRows(0).Cells("SubNum").Value
                frmCompletion.Show()
                ' Plain And evaluates both null checks before AndAlso guards the field
                ' comparisons, so those comparisons run only when both objects exist.
                If frmCompletion.Assignment IsNot Nothing And frmCompletion.Primary IsNot Nothing AndAlso (frmCompletion.Assignment.GetFieldValue("AssignmentID") = AssignmentID And frmCompletion.Primary.GetFieldValue("PrimaryID") = SubNum) Then
                    frmCompletion.RestoreWindowState()

                    frmCompletion.Activate()
                    Exit Sub
                End If
                frmCompletion.UpdateAssignment()

                frmCompletion.LoadAssignment(AssignmentID, SubNum)
                frmCompletion.DisplayAssignmentIfPossible(True)
                frmCompletion.UpdateDisplay()
                frmCompletion.RestoreWindowState()
                frmCompletion.Activate()
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLeadHand.fgOutstandingWork_Click: System was unable to complete the operation", "ERROR IN frmLeadHand.fgOutstandingWork_Click")
            End If
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens a new private-field form and gives it a reference back to this form.
    ''' </summary>
    Private Sub btnNewPrivate_Click(sender As Object, e As EventArgs) Handles btnNewPrivate.Click
        Dim frmPrivate As New frmPrivateField
        frmPrivate.LocatorOverviewForm = Me
        frmPrivate.Show()
    End Sub

    ''' <summary>
    ''' Each time the map tab is entered, it reloads markers for the current user's assignments with
    ''' AssignmentType 1 and a nonzero ExcavatorID. It does so only if the server answers and the
    ''' map page has loaded.
    ''' </summary>
    Private Sub tpLocalMap_Enter() Handles tpLocalMap.Enter
        Dim isServerAccessible As Boolean = False
        Try
            Dim test As New MySql.Data.MySqlClient.MySqlConnection(modGV.ServerConnectionString)
            test.Open()
            test.Close()
            isServerAccessible = True
        Catch
            isServerAccessible = False
        End Try

        If isServerAccessible Then
            If wbMap.Document Is Nothing Then Exit Sub
            Dim LocatorOnlyDataTable As DataTable = cnn.SelectTable("SELECT * FROM tbCompletions_Assignments WHERE AssignmentType = 1 and ExcavatorID <> 0 AND CurrentLocatorID = " & modGV.UserID, True, False)
            PopulateMap(LocatorOnlyDataTable)
        End If
    End Sub

#Region "GoogleMaps"
    ''' <summary>
    ''' Turns off drag-drop, the browser context menu and shortcuts, exposes the connector to page
    ''' script, and loads the local HTML page from the Utility folder. Failures show a message box
    ''' instead of going through ReportError.
    ''' </summary>
    Private Sub ShowMap()
        Try
            wbMap.AllowWebBrowserDrop = False
            wbMap.IsWebBrowserContextMenuEnabled = False
            wbMap.WebBrowserShortcutsEnabled = False
            wbMap.ObjectForScripting = myMapConnecter


            wbMap.Navigate(System.IO.Path.GetFullPath(Application.StartupPath & "\Utility\HTMLPage1.html"))

        Catch ex As Exception
            MsgBox(" Error, an error occurred while launching the Map." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "ERROR LAUNCHING MAP")
        End Try
    End Sub
    ''' <summary>
    ''' Centres the map on the first row of the first non-empty load only, so later loads keep the
    ''' current view.
    ''' </summary>
    Private iswbMapCenterChosen As Boolean = False
    ''' <summary>
    ''' Clears the markers, centres once, then adds one marker per row. AddMarker receives eleven
    ''' values in a fixed order that the page script reads by position, so the table must contain
    ''' every named column. An empty table just clears the markers and skips the resize.
    ''' </summary>
    Private Sub PopulateMap(ByVal data As DataTable)
        Try
            wbMap.Document.InvokeScript("ClearMarkers", New Object() {})
            If data.Rows.Count > 0 Then
                If Not iswbMapCenterChosen Then
                    wbMap.Document.InvokeScript("CenterMap", New Object() {data.Rows(0)("Latitude"), data.Rows(0)("Longitude")})
                    iswbMapCenterChosen = True
                End If
                For Each row As DataRow In data.Rows
                    wbMap.Document.InvokeScript("AddMarker", New Object() {row("Latitude"), row("Longitude"), row("RequestNumber"), row("AssignmentID"), row("StartHouseNumber"), row("LocateAddress"), row("LocateSubRegionName"), row("LocateSubDivision"), row("CallTypeID"), row("LocateStatusID"), row("ExcavationDate")})
                Next
                ' Passes the browser size less 16 pixels in each direction; the Resize handler
                ' uses the same margin.
                wbMap.Document.InvokeScript("resizeMap", New Object() {wbMap.Width - 16, wbMap.Height - 16})
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLocatorOverview.PopulateMap: System was unable to complete the operation", "ERROR IN frmLocatorOverview.PopulateMap")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The last start and end dates used for a map query, starting as "TEST". RefreshLabels queries
    ''' again only when the page's dates differ from these.
    ''' </summary>
    Private MapSearchedStartDate As String = "TEST"
    Private MapSearchedEndDate As String = "TEST"
    ''' <summary>
    ''' Runs on every click in the map page. It asks the page to update its date fields, reads their
    ''' text and remembers them. If neither date reads "TEST", it loads all locators' assignments in
    ''' that EntryDate range; otherwise it loads the current user's. On the first click with both
    ''' fields reading "TEST" the stored pair matches, so nothing is queried.
    ''' </summary>
    Private Sub RefreshLabels()
        Try
            Dim StartDateString As String
            Dim EndDateString As String
            If wbMap IsNot Nothing Then
                If wbMap.Document IsNot Nothing Then
                    wbMap.Document.InvokeScript("updateDates", New Object() {})
                End If
            End If

            ' These reads are outside the Document check above, so a missing document or element
            ' throws here and is reported by the Catch.
            StartDateString = wbMap.Document.GetElementById("StartDate").InnerText
            EndDateString = wbMap.Document.GetElementById("EndDate").InnerText
            If StartDateString <> "TEST" And EndDateString <> "TEST" Then
                If MapSearchedStartDate <> StartDateString Or MapSearchedEndDate <> EndDateString Then
                    MapSearchedStartDate = StartDateString
                    MapSearchedEndDate = EndDateString
                    'Only populate the Map and have it refresh if the server is accessible
                    Dim IsServerAccessible As Boolean = False
                    Try
                        Dim test As New MySql.Data.MySqlClient.MySqlConnection(modGV.ServerConnectionString)
                        test.Open()
                        test.Close()
                        IsServerAccessible = True
                    Catch
                        IsServerAccessible = False
                    End Try
                    If IsServerAccessible Then
                        If Me.wbMap.Document Is Nothing Then Exit Sub
                        ' Covers whole days. Start text S and end text E give EntryDate BETWEEN 'S
                        ' 00:00:00' AND 'E 23:59:59', with any single quote in the text doubled.
                        Dim DateRangeDataTable As DataTable = cnn.SelectTable("SELECT * FROM tbCompletions_Assignments WHERE AssignmentType = 1 and ExcavatorID <> 0 AND (EntryDate BETWEEN '" & StartDateString.Replace("'", "''") & " 00:00:00' AND '" & EndDateString.Replace("'", "''") & " 23:59:59')", True, False)
                        PopulateMap(DateRangeDataTable)
                    End If
                End If
            Else
                If MapSearchedStartDate <> StartDateString Or MapSearchedEndDate <> EndDateString Then
                    MapSearchedStartDate = StartDateString
                    MapSearchedEndDate = EndDateString
                    'Only populate the Map and have it refresh if the server is accessible
                    Dim IsServerAccessible As Boolean = False
                    Try
                        Dim test As New MySql.Data.MySqlClient.MySqlConnection(modGV.ServerConnectionString)
                        test.Open()
                        test.Close()
                        IsServerAccessible = True
                    Catch
                        IsServerAccessible = False
                    End Try
                    If IsServerAccessible Then
                        If Me.wbMap.Document Is Nothing Then Exit Sub
                        Dim OutstandingFieldWorkDataTable As DataTable = cnn.SelectTable("SELECT * FROM tbCompletions_Assignments WHERE AssignmentType = 1 and ExcavatorID <> 0 AND CurrentLocatorID = " & modGV.UserID, True, False)
                        PopulateMap(OutstandingFieldWorkDataTable)
                    End If
                End If
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLocatorOverview.RefreshLabels: System was unable to complete the operation", "ERROR IN frmLocatorOverview.RefreshLabels")
            End If
        Finally
            ' Resets the cursor on every exit path.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Reads the saved layout if the file exists and has rows. The row position becomes the display
    ''' index and the stored width is kept. Rows marked "False" add to HiddenColumns, which is only
    ''' added to, so default hidden columns stay hidden. A duplicate ColumnName throws on Add and
    ''' leaves the new dictionaries partly filled.
    ''' </summary>
    Private Sub LoadColumnInformation()
        Try
            If IO.File.Exists(Application.StartupPath & "\ColumnInformationLocator.xml") Then
                Dim dt As New DataTable("ColumnLocator")
                dt.Columns.Add("ColumnName", GetType(String))
                dt.Columns.Add("ColumnWidth", GetType(Int32))
                dt.Columns.Add("Visible", GetType(String))
                ' The columns are typed before reading, so ColumnWidth comes back as Int32 and can
                ' go straight into the width dictionary.
                dt.ReadXml(Application.StartupPath & "\ColumnInformationLocator.xml")
                If dt.Rows.Count > 0 Then
                    ColumnOrderDict = New Dictionary(Of String, Integer)
                    ColumnWidth = New Dictionary(Of String, Integer)
                    Dim count As Integer = 0
                    For Each row As DataRow In dt.Rows
                        ColumnOrderDict.Add(row("ColumnName"), count)
                        ColumnWidth.Add(row("ColumnName"), row("ColumnWidth"))
                        If row("Visible") = "False" Then
                            HiddenColumns.Add(row("ColumnName"))
                        End If
                        count += 1
                    Next
                End If
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, " LoadColumnInformation: System was unable to complete the operation", "ERROR IN LoadColumnInformation")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes the columns in ascending display-index order because LoadColumnInformation rebuilds
    ''' the order from row position. For example, {Call Date:2, City:0, Status:1} is written as
    ''' City, Status, Call Date and reloads as 0, 1, 2. A name missing from ColumnWidth throws, and
    ''' the file is not written.
    ''' </summary>
    Private Sub SaveColumnInformation()
        Try
            Dim sortedDict = From pair In ColumnOrderDict Order By pair.Value Ascending
            Dim sortedDictionary = sortedDict.ToDictionary(Function(p) p.Key, Function(p) p.Value)
            Dim dt As New DataTable("ColumnLocator")
            dt.Columns.Add("ColumnName")
            dt.Columns.Add("ColumnWidth")
            dt.Columns.Add("Visible")
            For Each pair In sortedDictionary
                Dim dr As DataRow = dt.NewRow
                dr("ColumnName") = pair.Key
                dr("ColumnWidth") = ColumnWidth.Item(pair.Key)
                If HiddenColumns.Contains(pair.Key) Then
                    dr("Visible") = "False"
                Else
                    dr("Visible") = "True"
                End If
                dt.Rows.Add(dr)
            Next
            dt.WriteXml(Application.StartupPath & "\ColumnInformationLocator.xml")
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, " SaveColumnInformation: System was unable to complete the operation", "ERROR IN SaveColumnInformation")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Records the new width by column name. The Item setter adds names not yet present, but only
    ''' names in ColumnOrderDict are saved.
    ''' </summary>
    Private Sub dgvOutstandingWork_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvOutstandingWork.ColumnWidthChanged
        ColumnWidth.Item(e.Column.Name) = e.Column.Width
    End Sub
    ''' <summary>
    ''' Runs after each bind. Visible columns get the header context menu. The order is then
    ''' applied, and the colouring runs after visibility is set.
    ''' </summary>
    Private Sub SetupGrid(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs) Handles dgvOutstandingWork.DataBindingComplete
        'implement the 3 functions: reordering the columns, setting the column width, hiding the correct columns
        Dim grid As CustomDataGridView = CType(sender, CustomDataGridView)
        Try
            For Each column As DataGridViewColumn In grid.Columns
                If ColumnWidth.ContainsKey(column.Name) Then
                    column.Width = ColumnWidth(column.Name)
                End If
                If HiddenColumns.Contains(column.Name) Then
                    column.Visible = False
                Else
                    column.Visible = True
                    column.HeaderCell.ContextMenuStrip = Me.CMSDataGridView
                End If
            Next
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, " SetupGrid: System was unable to complete the operation", "ERROR IN SetupGrid")
            End If
        End Try
        ReorderColumns(grid)
        RecolorRows(grid)
    End Sub
    ''' <summary>
    ''' A press on a header (RowIndex -1) starts a sort, which clears the selection, so the selected
    ''' AssignmentIDs are captured here first.
    ''' </summary>
    Private Sub SaveRowsBeforeSorting(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvOutstandingWork.CellMouseDown
        If e.RowIndex = -1 Then
            Dim grid As CustomDataGridView = CType(sender, CustomDataGridView)
            temporarySelectedTickets = New List(Of Long)
            For Each row As DataGridViewRow In grid.SelectedRows
                temporarySelectedTickets.Add(row.Cells("AssignmentID").Value)
            Next
        End If
    End Sub
    ''' <summary>
    ''' After the sort, reselects every row whose AssignmentID was captured, then drops the snapshot
    ''' so a later sort doesn't reuse it.
    ''' </summary>
    Private Sub RestoreRowsAfterSorting(ByVal sender As Object, ByVal e As EventArgs) Handles dgvOutstandingWork.Sorted
        If Not temporarySelectedTickets.Count > 0 Then Return

        Dim grid As CustomDataGridView = CType(sender, CustomDataGridView)
        grid.ClearSelection()
        For Each row As DataGridViewRow In grid.Rows
            If temporarySelectedTickets.Contains(row.Cells("AssignmentID").Value) Then
                row.Selected = True
            End If
        Next
        temporarySelectedTickets = Nothing
    End Sub
    ''' <summary>
    ''' Sets DisplayIndex in ascending order. Each assignment shifts the other columns, and going
    ''' from lowest to highest keeps the earlier placements intact. Each column has its own Try, so
    ''' one out-of-range index doesn't stop the rest.
    ''' </summary>
    Private Sub ReorderColumns(ByVal grid As CustomDataGridView)
        Dim sortedDict = From pair In ColumnOrderDict Order By pair.Value Ascending
        Dim sortedDictionary = sortedDict.ToDictionary(Function(p) p.Key, Function(p) p.Value)
        For Each pair In sortedDictionary
            Try
                If grid.Columns.Contains(pair.Key) Then
                    grid.Columns(pair.Key).DisplayIndex = pair.Value
                End If
            Catch ex As Exception
                If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                    CodeConstructionTools.ReportError(ex, " ReorderColumns: System was unable to complete the operation", "ERROR IN ReorderColumns")
                End If
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Moving one column shifts the DisplayIndex of others, so every known column's index is
    ''' re-read, not only the moved one. The loop walks a copy because changing values while
    ''' enumerating the dictionary itself would throw. Columns not already in the dictionary are
    ''' never added.
    ''' </summary>
    Private Sub ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvOutstandingWork.ColumnDisplayIndexChanged
        Dim grid As CustomDataGridView = CType(sender, CustomDataGridView)
        If DontReorderColumns Then Exit Sub
        Try
            Dim copyDictList As New List(Of KeyValuePair(Of String, Integer))(ColumnOrderDict)
            For Each oldPair As KeyValuePair(Of String, Integer) In copyDictList
                If grid.Columns.Contains(oldPair.Key) Then
                    ColumnOrderDict.Item(oldPair.Key) = grid.Columns(oldPair.Key).DisplayIndex
                End If
            Next
            If ColumnOrderDict.ContainsKey(e.Column.Name) Then
                ColumnOrderDict.Item(e.Column.Name) = e.Column.DisplayIndex
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, " ColumnDisplayIndexChanged: System was unable to complete the operation", "ERROR IN ColumnDisplayIndexChanged")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears any selection in the summary grid at once, so it never shows a highlight.
    ''' </summary>
    Private Sub PerformanceGrids_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvLocatorSummary.SelectionChanged
        sender.ClearSelection()
    End Sub
    ''' <summary>
    ''' Draws a 2-pixel frame around each run of selected rows. The top line is drawn only when the
    ''' row above isn't selected, and the bottom line only when the row below isn't. Here top = Top
    ''' + 1 and bottom = Bottom − 2. The first Try swallows errors silently; the second reports
    ''' them.
    ''' </summary>
    Private Sub RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvOutstandingWork.RowPostPaint
        If Not sender.Rows(e.RowIndex).Selected = True Then Exit Sub
        Dim rowSelectedPen As New Pen(SystemColors.WindowFrame)
        Dim rowSelectedWeight As Integer = 2
        rowSelectedPen.Width = rowSelectedWeight

        Dim left As Integer = e.RowBounds.Left
        Dim right As Integer = e.RowBounds.Right
        Dim top As Integer = e.RowBounds.Top + rowSelectedWeight / 2
        Dim bottom As Integer = e.RowBounds.Bottom - rowSelectedWeight
        Try
            If e.RowIndex = 0 OrElse sender.Rows(e.RowIndex - 1).Selected = False Then
                e.Graphics.DrawLine(rowSelectedPen, left, top, right, top)
            End If
        Catch
            'Do nothing, just suppress error
        End Try
        Try
            If e.RowIndex = sender.Rows.Count - 1 OrElse sender.Rows(e.RowIndex + 1).Selected = False Then
                e.Graphics.DrawLine(rowSelectedPen, left, bottom, right, bottom)
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, " RowPostPaint: System was unable to complete the operation", "ERROR IN RowPostPaint")
            End If
        End Try
        rowSelectedPen.Dispose()
    End Sub
    ''' <summary>
    ''' Repaints the selected rows so RowPostPaint redraws their frame lines for the new selection.
    ''' </summary>
    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvOutstandingWork.SelectionChanged
        For i As Integer = 0 To sender.SelectedRows.Count - 1
            sender.InvalidateRow(sender.SelectedRows(i).Index)
        Next
    End Sub

#Region "Map Update Event Handlers"
    ''' <summary>
    ''' TopMost was set during Load so the form opens in front. Clearing it once shown stops the
    ''' form staying above other windows.
    ''' </summary>
    Private Sub frmLocatorOverview_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.TopMost = False
    End Sub
    ''' <summary>
    ''' Keeps the map page's size in step with the browser control, using the same 16-pixel margin
    ''' as PopulateMap.
    ''' </summary>
    Private Sub frmLocatorOverview_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            If wbMap IsNot Nothing Then
                If wbMap.Document IsNot Nothing Then
                    wbMap.Document.InvokeScript("resizeMap", New Object() {wbMap.Width - 16, wbMap.Height - 16})
                End If
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmLocatorOverview_Resize: System was unable to complete the operation", "ERROR IN frmLocatorOverview_Resize")
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Finds the first PrimaryID for the assignment and does nothing if there is none. Otherwise it
    ''' follows the same flow as a row double-click, plus BringToFront: reuse the open record if it
    ''' matches, or save it and load the new one.
    ''' </summary>
    Public Sub openTicketByAssignmentID(AssignmentID As Integer)
        Dim query As String = "SELECT PrimaryID FROM tbCompletions_Primary WHERE AssignmentID=" & AssignmentID
        Dim AssignmentTable As DataTable = cnn.SelectTable(query, True, False)
        Dim PrimaryID As String = ""
        If AssignmentTable IsNot Nothing Then
            For Each row As DataRow In AssignmentTable.Rows
                If PrimaryID = "" Then
                    PrimaryID = row("PrimaryID")
                End If
            Next
        End If
        If PrimaryID IsNot "" Then
            frmCompletion.Show()
            If frmCompletion.Assignment IsNot Nothing And frmCompletion.Primary IsNot Nothing AndAlso (frmCompletion.Assignment.GetFieldValue("assignmentid") = AssignmentID And frmCompletion.Primary.GetFieldValue("primaryid") = PrimaryID) Then
                frmCompletion.RestoreWindowState()
                frmCompletion.Activate()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            frmCompletion.UpdateAssignment()
            frmCompletion.LoadAssignment(AssignmentID, PrimaryID)
            frmCompletion.DisplayAssignmentIfPossible(True)
            frmCompletion.UpdateDisplay()
            frmCompletion.RestoreWindowState()
            frmCompletion.BringToFront()
            frmCompletion.Activate()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Shows only the items whose column exists in the active grid, so columns missing from the
    ''' bound data aren't offered.
    ''' </summary>
    Private Sub CMSDataGridView_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CMSDataGridView.Opening
        Dim activeGrid As CustomDataGridView = DetermineActiveGrid()
        For Each menuItem As ToolStripMenuItem In Me.CMSDataGridView.Items
            If Not activeGrid.Columns.Contains(menuItem.Text) Then
                'invisible, don't include in contextMenu
                menuItem.Visible = False
            Else
                menuItem.Visible = True
            End If
        Next
    End Sub
End Class
