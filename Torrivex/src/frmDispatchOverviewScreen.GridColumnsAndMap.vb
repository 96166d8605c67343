' Handles the dispatch overview's map panel, its ticket grids and their saved column layout.
' PopulateMap redraws manager area polygons in the embedded browser by passing coordinates one at
' a time to page scripts, RefreshLabels copies back what the page shows, and btnAssignByMap_Click
' assigns the shown ticket and then redraws. DetermineActiveGrid picks the grid on the current
' tab, and the export, auto-dispatch and on-hold actions work on that grid. Widths, order and
' hidden columns live in the form-level ColumnWidth, ColumnOrderDict and HiddenColumns
' collections: LoadColumnInformation fills them from XML, the grid handlers read and update them,
' and SaveColumnInformation writes them back. The mouse-down and Sorted handlers share
' temporarySelectedTickets to keep a selection across a header sort.
Imports ComponentGo
Imports System.Data.SqlClient
Imports DirectShowLib
Imports System.IO
Imports MySql.Data.MySqlClient
Imports ReportingModule.CustomCrystalReports
Imports ICSharpCode.SharpZipLib.Zip
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports VelviDex
Imports VelviDex.CodeConstructionTools
Imports Torrivex.modGlobalFunctions
Imports Torrivex.modNotifier
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Drawing.Printing
Imports System.Collections.Generic

Partial Public Class frmDispatchOverviewScreen
    Inherits Form

    ''' <summary>
    ''' Redraws every dispatch area from the database, not from the data argument, so it reflects
    ''' current areas whatever table is passed in.
    ''' </summary>
    Private Sub PopulateMap(ByVal data As DataTable)
        ' Clearing first keeps polygons from a previous call from piling up under the new ones.
        wbMap.Document.InvokeScript("ResetPolygons")
        ' Every GPS point of every area joined to its manager, scanned once per area below.
        Dim DispatchRegions As DataTable = cnn.SelectTable("Select * From DispatchAreaGPS Join DispatchManagerGPS Using (AreaID)", True, False)
        ' Only the distinct area IDs are used from this grouped query; its first column drives the
        ' loop and the count is not read.
        Dim Polygons As DataTable = cnn.SelectTable("Select AreaID, Count(*) From DispatchAreaGPS Join DispatchManagerGPS Using (AreaID) Group by AreaID", True, False)
        For Each R As DataRow In Polygons.Rows
            Dim areaID As Integer = 0
            Dim managerID As Integer = 0
            ' Scans the whole point table for each area, so cost grows as areas times points;
            ' points are pushed in the order the query returned them.
            For Each gpsRow As DataRow In DispatchRegions.Rows
                If gpsRow("AreaID") = R(0) Then
                    wbMap.Document.InvokeScript("AddLat", New Object() {gpsRow("Lat")})
                    wbMap.Document.InvokeScript("AddLng", New Object() {gpsRow("Lng")})
                    ' After the loop, areaID holds the area's ID and managerID holds the manager
                    ' from the last matching row.
                    areaID = CInt(gpsRow("AreaID"))
                    managerID = CInt(gpsRow("UserID"))
                End If
            Next

            ' Called once per area after its points were queued by AddLat and AddLng, so the
            ' script can close the shape from the queued points. Both IDs come from the same join
            ' as the grouping, so each area has at least one matching row and neither ID stays 0.
            wbMap.Document.InvokeScript("AddRegions", New Object() {areaID, managerID})
        Next
    End Sub

    ''' <summary>
    ''' Reads fields the map page has filled in for the clicked ticket or region; GetElementById
    ''' returns Nothing for a missing ID, so each element must exist in the page or this throws.
    ''' </summary>
    Private Sub RefreshLabels()
        lblRequest.Text = wbMap.Document.GetElementById("Request").InnerText
        lblAssign.Text = wbMap.Document.GetElementById("Assign").InnerText
        lblHouseNum.Text = wbMap.Document.GetElementById("House").InnerText
        lblAddress.Text = wbMap.Document.GetElementById("Street").InnerText
        lblCity.Text = wbMap.Document.GetElementById("City").InnerText
        lblSubDivision.Text = wbMap.Document.GetElementById("SubDiv").InnerText
        lblRegion.Text = wbMap.Document.GetElementById("Region").InnerText
        ' Deliberately shows the same Region text as lblRegion, here as the polygon's area ID.
        lblPolygonAreaID.Text = wbMap.Document.GetElementById("Region").InnerText
        ' Val turns empty or non-numeric Manager text into 0, so no manager name is found rather
        ' than a conversion error; the name comes back as "LastName, FirstName".
        lblPolygonManager.Text = cnn.SelectScalar("Select CONCAT(LastName, "", "", FirstName) From DispatchManagerGPS Join tbLogin_Users Using (UserID) Where UserID = " & CLng(Val(wbMap.Document.GetElementById("Manager").InnerText)), True, False)
    End Sub

    ''' <summary>
    ''' Assigns the ticket currently shown in lblAssign to a chosen person, then redraws the map.
    ''' </summary>
    Private Sub btnAssignByMap_Click(sender As Object, e As EventArgs) Handles btnAssignByMap.Click
        Using frmAssignTickets As New frmSelectPersonToAssignTicketTo
            frmAssignTickets.ShowDialog()
            If frmAssignTickets.bCancelled Then Exit Sub
            ' Val of the label text yields 0 when no ticket has been shown, so the update then
            ' targets AssignmentID 0.
            cnnServerConnection.ExecuteNonQuery("Update tbCompletions_Assignments Set CurrentLocatorID = " & frmAssignTickets.SelectedUserID & " Where AssignmentID = " & CLng(Val(lblAssign.Text)))
        End Using
        ' Optional location columns chosen by the two settings; each is added only when its
        ' setting exists and equals 1.
        Dim strLocations As String = ""

        If Settings.ContainsKey(Setting.ShowMapRefInApps) AndAlso
           Settings(Setting.ShowMapRefInApps) = 1 Then
            strLocations = " tbCompletions_Assignments.InternalMapRef, "
        End If
        If Settings.ContainsKey(Setting.ShowTownshipInAppsPages) AndAlso
           Settings(Setting.ShowTownshipInAppsPages) = 1 Then
            strLocations &= " tbCompletions_Assignments.Township, "
        End If

        ' Selects unassigned (CurrentLocatorID 0), unarchived tickets whose status is not 15, 21,
        ' 25 or 26, one row per PrimaryID, ordered by subdivision. Because all joins are inner, a
        ' ticket shows only when each lookup row exists, including a polygon row and a
        ' tbLogin_Users row for UserID 0. isPrinted is 1 when the ticket has an autolog entry with
        ' DescID 23.
        Dim strPrimaryRefreshQuery As String =
                    "SELECT tbCompletions_Assignments.AssignmentID, " & _
 " tbCompletions_Primary.PrimaryID, " & _
 " tbCompletions_Primary.Archived, " & _
 " tbCompletions_Assignments.CallDate, " & _
 " tbCompletions_Assignments.Latitude, " & _
 " tbCompletions_Assignments.Longitude, " & _
 " tbCompletions_Assignments.RequestNumber, " & _
 " tbCompletions_Primary.DateCompleted, " & _
 " tbCompletions_Assignments.CallTypeID, " & _
 " tbCompletions_Assignments.Remarks, " & _
 " tbCompletions_Assignments.TransmitDate, " & _
 " tbCompletions_Assignments.AppointmentDate, " & _
 " tbCompletions_Assignments.SubRequestNumber, " & _
 " tbCompletions_Assignments.ExcavationDate, " & _
 " tbCompletions_Assignments.OriginalExcavationDate, " & _
 " tbCompletions_Assignments.LocateSubDivision, " & _
 " tbCompletions_Assignments.LocateAddress, " & _
 " tbCompletions_Assignments.StartHouseNumber, " & _
 " tbCompletions_Assignments.SubRequestNumber, " & _
 " tbCompletions_Assignments.MapReference, " & _
 " tbCompletions_Assignments.EntryDate, " & _
 " tbCompletions_Assignments.RegionID, " & _
 " tbCompletions_Assignments.AutologgedComments, " & _
 " tbCompletions_Assignments.CurrentLocatorID, " & _
 " tbCompletions_Assignments.ExtentOfWork, " & _
 " tbCompletions_Assignments.LocateStatusID, " & _
 " tbCompletions_Assignments.SubStatusID, " & _
 " tbCompletions_Assignments.TypeOfWork, " & _
 " tbAdmin_LocateStatus.LocateStatusDesc, " & _
 " tbAdmin_SubStatus.SubStatusDesc, " & _
 " tbAdmin_Excavators.ExcavatorName, " & _
 " tbAdmin_RegionList.RegionDesc, " & _
 " tbAdmin_SubRegionsList.SubRegionDesc, " & _
 " tbAdmin_CallType.CallTypeDesc, " & _
 " tbAdmin_LocateType.LocateTypeDesc, " & _
 " tbLogin_Users.FirstName, tbLogin_Users.LastName," & _
 "tbCompletions_Assignments.bSiteMeetRequired, " & _
 " if(tbCompletions_Assignments.AssignmentID in (Select AssignmentID from tbCompletions_Autolog where DescID=23),1,0)" & _
     " as isPrinted" & _
" FROM tbCompletions_Assignments " & _
"JOIN tbAdmin_CallType USING (CallTypeID) " & _
"JOIN tbAdmin_RegionList USING (RegionID) " & _
"JOIN tbLogin_Users ON tbCompletions_Assignments.CurrentLocatorID =" & _
" tbLogin_Users.UserID " & _
"JOIN tbAdmin_SubRegionsList USING (SubRegionID) " & _
"JOIN tbAdmin_LocateType USING (LocateTypeID) " & _
"JOIN tbAdmin_LocateStatus USING (LocateStatusID) " & _
"JOIN tbCompletions_Primary USING (AssignmentID) " & _
"JOIN tbAdmin_Excavators USING (ExcavatorID) " & _
"JOIN tbCompletions_AssignmentPolygons USING (AssignmentID) " & _
"JOIN tbAdmin_SubStatus USING (SubStatusID) " & _
 " WHERE CurrentLocatorID = 0 and (tbCompletions_Primary.Archived =False or tbCompletions_Primary.Archived is Null) " & _
" And tbCompletions_Assignments.LocateStatusID <> 26 and tbCompletions_Assignments.LocateStatusID <> 21 " & _
" and tbCompletions_Assignments.LocateStatusID <> 25 and tbCompletions_Assignments.LocateStatusID <> 15  " & _
" Group By PrimaryID Order by LocateSubDivision Asc "

        Dim dsPrimaryRefresh As DBResult = cnnServerConnection.SelectTable(strPrimaryRefreshQuery, True, False)
        Dim data As DataTable = CType(dsPrimaryRefresh.result, DataTable)
        ' The query result is handed on, but the map is rebuilt from the area tables inside
        ' PopulateMap.
        PopulateMap(data)

    End Sub

    ''' <summary>
    ''' Returns the grid the user is looking at: on the search tab it is the first grid on the
    ''' selected search sub-tab, otherwise the first grid directly on the selected main tab; Nothing
    ''' when none is found.
    ''' </summary>
    Private Function DetermineActiveGrid() As Object
        Dim returnGrid As Object = Nothing
        ' Only direct child controls are inspected, so a grid nested in a panel or splitter is not
        ' found.
        For Each ctl As Control In tcOverviewScreen.SelectedTab.Controls
            ' The search branch runs on the first control and then leaves the outer loop, so the
            ' main tab only needs one control of any kind; an empty search tab yields Nothing.
            If tcOverviewScreen.SelectedTab.Name = "tpSearchScreen" Then
                For Each searchCTL As Control In tcSearchControl.SelectedTab.Controls
                    ' Exact type comparison: a class derived from either grid type, other than
                    ' CustomDataGridView itself, does not match.
                    If searchCTL.GetType() Is GetType(DataGridView) Then
                        returnGrid = searchCTL
                        Exit For
                    ElseIf searchCTL.GetType() Is GetType(CustomDataGridView) Then
                        returnGrid = searchCTL
                        Exit For
                    End If
                Next
                Exit For
            Else
                If ctl.GetType() Is GetType(DataGridView) Then
                    returnGrid = ctl
                    Exit For
                ElseIf ctl.GetType() Is GetType(CustomDataGridView) Then
                    returnGrid = ctl
                    Exit For
                End If
            End If
        Next
        Return returnGrid
    End Function

    ''' <summary>
    ''' Exports only when the active grid is a CustomDataGridView; a plain DataGridView or no grid
    ''' exits silently.
    ''' </summary>
    Private Sub btnExportCSV_Click(sender As Object, e As EventArgs) Handles btnExportCSV.Click
        Dim grid As Object = DetermineActiveGrid()
        If Not TypeOf grid Is CustomDataGridView Then Exit Sub

        Dim exportFileDialog As New SaveFileDialog()
        exportFileDialog.DefaultExt = "csv"
        exportFileDialog.Filter = "CSV (*.csv) | *.csv"
        exportFileDialog.AddExtension = True
        ' Default name is "Search_" followed by the day, month abbreviation and year joined by
        ' underscores.
        exportFileDialog.FileName = "Search_" & Now.Date.ToString("dd_MMM_yyyy") & ".csv"
        exportFileDialog.InitialDirectory = Application.StartupPath

        If exportFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ExportToCSV(grid, exportFileDialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Writes visible rows of the grid as CSV; the StreamWriter creates or overwrites the file.
    ''' </summary>
    Private Sub ExportToCSV(grid As CustomDataGridView, fileName As String)
        ' The columns
        Dim columns = grid.Columns.Cast(Of DataGridViewColumn)().Select(Function(x) x.HeaderText).ToArray()
        ' The values
        Dim values As Object = grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible).Select(Function(r) FromDataGridViewRowToStringArray(r))

        Using writer = New IO.StreamWriter(fileName)

            ' Write header
            writer.WriteLine(String.Join(",", columns))

            ' Each value is quoted with inner quotes doubled, so He said "hi" becomes "He said
            ' ""hi""". Every value, including the last, is followed by a comma, and data lines end
            ' with a bare LF.
            For Each strings As String() In values
                For Each value As String In strings
                    writer.Write("""")
                    writer.Write(If(value, "").Replace("""", """"""))
                    writer.Write("""")
                    writer.Write(",")
                Next
                writer.Write(vbLf)
            Next
        End Using
    End Sub


    ''' <summary>
    ''' Auto-dispatches each selected ticket in the active grid except those whose AssignmentID is
    ''' in ExcludeList, then refreshes the grid, reports the excluded tickets and restarts the
    ''' overview timer. An active grid must exist; with Nothing the late-bound SelectedRows access
    ''' throws.
    ''' </summary>
    Private Sub DispatchToAuto(Optional ByVal ExcludeList As List(Of TicketInformation) = Nothing)
        Dim grid As Object = DetermineActiveGrid()
        For Each item As DataGridViewRow In grid.SelectedRows
            Dim assignID As Long = CLng(item.Cells("AssignmentID").Value)
            If Not ExcludeList Is Nothing Then
                Dim bSkipTicket As Boolean = False
                ' Linear match on AssignmentID only, so a ticket is skipped if any excluded entry
                ' carries the same ID.
                For Each xTicket As TicketInformation In ExcludeList
                    If xTicket.AssignmentID = assignID Then
                        bSkipTicket = True
                        Exit For
                    End If
                Next
                If bSkipTicket Then Continue For
            End If
            ' The grid must have SubNum and MapRef columns as well as AssignmentID.
            Dim subNumber As Long = CLng(item.Cells("SubNum").Value)
            Dim MapRef As String = CStr(item.Cells("MapRef").Value)
            AutoDispatchTicket(assignID, subNumber, MapRef)
        Next

        If tcOverviewScreen.SelectedTab.Name = "tpSearchScreen" Then
            ' The flag is raised only while the search grid is rebound, then cleared.
            DontReorderColumns = True
            grid.DataSource = PopulateGrid(CType(grid, CustomDataGridView), searchClause, "", "")
            DontReorderColumns = False
        Else
            ' Other tabs are reloaded through the refresh button's own handler.
            cmdRefresh.PerformClick()
        End If

        InformUserOfProtectedTickets(ExcludeList)
        Me.timerRefreshOverview.Start()
    End Sub

    ''' <summary>
    ''' Shared by the on-hold button of every tab; acts on whichever grid is active.
    ''' </summary>
    Private Sub btnOnHoldLookup_Click(sender As System.Object, e As System.EventArgs) Handles btnOnHoldActive.Click, btnOnHoldLookup.Click, btnOnHoldProcessed.Click, btnOnHoldSearch.Click, btnOnHoldSpecial.Click, btnOnHoldUnassigned.Click, btnOnHoldUnprocessed.Click
        Try
            Dim grid As Object = DetermineActiveGrid()

            ' PlaceTicketOnHold catches its own errors and shows them, so one failing ticket does
            ' not stop the rest.
            For Each item As DataGridViewRow In grid.SelectedRows
                PlaceTicketOnHold(CType(item.Cells("AssignmentID").Value, Long))
            Next


            ' The grid's Tag is passed so the refresh can tell which grid to reload.
            RefreshFormData(True, False, False, grid.tag)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.btnHold_Click : System was unable to complete the operation", "ERROR IN frmDispatchOverview.btnHold_Click")
            End If
        Finally
            ' Runs after success or failure, so the auto-refresh timer always resumes.
            Me.timerRefreshOverview.Start()
        End Try

    End Sub

    ''' <summary>
    ''' Unassigns the ticket and sets it On Hold, then logs autolog entry 9 for the current user and
    ''' queues an "On Hold" note. If the update throws, the log and note are skipped.
    ''' </summary>
    Public Sub PlaceTicketOnHold(ByVal AssignmentID As Long)
        Try
            Dim strSQL As String = "Update tbCompletions_Assignments Set CurrentLocatorID = 0, LocateStatusID = " & LocateStatus.OnHold & " where AssignmentID = " & AssignmentID
            cnn.ExecuteNonQuery(strSQL)
            CreateNewAutolog(AssignmentID, UserID, 9, "Ticket has been Placed On Hold", Now, False)
            Queue360(AssignmentID, ThreeSixty.ThreeSixtyResponseType.SendNotes, "On Hold")

        Catch ex As Exception
            ' The inner exception's message is preferred when present.
            If ex.InnerException IsNot Nothing Then
                MsgBox(ex.InnerException.Message)
            Else
                MsgBox(ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Restores saved column layout: row order in the file becomes each column's position (0, 1,
    ''' 2...), plus its width and whether it is hidden. A missing or empty file leaves the existing
    ''' collections as they are.
    ''' </summary>
    Private Sub LoadColumnInformation()
        Try
            If File.Exists(Application.StartupPath & "\ColumnInformationDispatcher.xml") Then
                Dim dtColumns As New DataTable("Column")
                ' Columns are typed before ReadXml so ColumnWidth loads as an integer.
                dtColumns.Columns.Add("ColumnName", GetType(String))
                dtColumns.Columns.Add("ColumnWidth", GetType(Integer))
                dtColumns.Columns.Add("Visible", GetType(String))

                dtColumns.ReadXml(Application.StartupPath & "\ColumnInformationDispatcher.xml")
                If dtColumns.Rows.Count > 0 Then
                    ' Order and width dictionaries are replaced, but HiddenColumns is only
                    ' appended to, so earlier hidden names stay. A duplicate column name makes Add
                    ' throw, and the error is caught with the dictionaries partly filled.
                    ColumnOrderDict = New Dictionary(Of String, Integer)
                    ColumnWidth = New Dictionary(Of String, Integer)
                    Dim iColumnOrder As Integer = 0
                    For Each columnRow As DataRow In dtColumns.Rows
                        ColumnOrderDict.Add(CStr(columnRow("ColumnName")), iColumnOrder)
                        ColumnWidth.Add(CStr(columnRow("ColumnName")), CInt(columnRow("ColumnWidth")))
                        ' Only the exact text "False" hides a column.
                        If columnRow("Visible") = "False" Then
                            HiddenColumns.Add(CStr(columnRow("ColumnName")))
                        End If
                        iColumnOrder += 1
                    Next
                End If
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " LoadColumnInformation: System was unable to complete the operation", "ERROR IN LoadColumnInformation")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the layout back to the file LoadColumnInformation reads. Pairs are sorted by stored
    ''' position first, so gaps vanish on reload: positions 0, 3 and 7 come back as 0, 1 and 2.
    ''' </summary>
    Private Sub SaveColumnInformation()
        Try
            Dim dictOrderedList = From pair In ColumnOrderDict
                                  Order By pair.Value
            Dim dictConversion As Object = (dictOrderedList.ToDictionary(Function(x) x.Key, Function(x) x.Value))

            Dim dtColumns As New DataTable("Column")
            dtColumns.Columns.Add("ColumnName")
            dtColumns.Columns.Add("ColumnWidth")
            dtColumns.Columns.Add("Visible")

            ' Only names in ColumnOrderDict are saved; a width recorded for any other column is
            ' dropped.
            For Each pair As KeyValuePair(Of String, Integer) In dictConversion

                Dim columnRow As DataRow = dtColumns.NewRow
                columnRow("ColumnName") = pair.Key
                If ColumnWidth.ContainsKey(pair.Key) Then
                    columnRow("ColumnWidth") = ColumnWidth(pair.Key)
                Else
                    ' Columns with no recorded width get 100.
                    columnRow("ColumnWidth") = 100
                End If
                If HiddenColumns.Contains(pair.Key) Then
                    columnRow("Visible") = "False"
                Else
                    columnRow("Visible") = "True"
                End If


                dtColumns.Rows.Add(columnRow)

            Next
            dtColumns.WriteXml(Application.StartupPath & "\ColumnInformationDispatcher.xml")
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " SaveColumnInformation: System was unable to complete the operation", "ERROR IN SaveColumnInformation")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Records resized widths by column name in the one ColumnWidth dictionary, so a column name
    ''' appearing in several grids shares one width. dgvDamages is not wired here.
    ''' </summary>
    Private Sub Grid_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles dgvYourTickets_Unprocessed.ColumnWidthChanged, dgvYourTickets_Processed.ColumnWidthChanged, dgvActiveTickets.ColumnWidthChanged, dgvTicketsSpecial.ColumnWidthChanged, dgvSearch1.ColumnWidthChanged, dgvOverviewScreen.ColumnWidthChanged, dgvFax.ColumnWidthChanged, dgvLookupRequired.ColumnWidthChanged, dgvFaxed.ColumnWidthChanged, dgvFaxCheck.ColumnWidthChanged
        If ColumnWidth.ContainsKey(e.Column.Name) Then
            ColumnWidth(e.Column.Name) = e.Column.Width
        Else
            ColumnWidth.Add(e.Column.Name, e.Column.Width)
        End If
    End Sub

    ''' <summary>
    ''' Runs after each rebind: applies stored widths and hidden columns, gives visible headers the
    ''' shared context menu, then reorders and recolours rows. Every column not in HiddenColumns is
    ''' made visible again on each bind.
    ''' </summary>
    Private Sub SetupGrid(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvYourTickets_Unprocessed.DataBindingComplete, dgvYourTickets_Processed.DataBindingComplete, dgvActiveTickets.DataBindingComplete, dgvTicketsSpecial.DataBindingComplete, dgvSearch1.DataBindingComplete, dgvOverviewScreen.DataBindingComplete, dgvFax.DataBindingComplete, dgvLookupRequired.DataBindingComplete, dgvFaxed.DataBindingComplete, dgvFaxCheck.DataBindingComplete, dgvDamages.DataBindingComplete
        Dim Grid As Object = sender
        Try
            For Each column As DataGridViewColumn In Grid.Columns
                If ColumnWidth.ContainsKey(column.Name) Then
                    column.Width = ColumnWidth(column.Name)
                End If
                If HiddenColumns.Contains(column.Name) Then
                    column.Visible = False
                Else
                    column.Visible = True
                    column.HeaderCell.ContextMenuStrip = CMSDataGridView
                End If
                ' dgvFax also hides its own extra list; dgvDamages hides any column with no saved
                ' position.
                If Grid.Name = "dgvFax" Then
                    If FaxGridHiddenColumns.Contains(column.Name) Then
                        column.Visible = False
                    End If
                Else
                    If Grid.Name = "dgvDamages" Then
                        If Not ColumnOrderDict.Keys.Contains(column.Name) Then
                            column.Visible = False
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " SetupGrid: System was unable to complete the operation", "ERROR IN SetupGrid")
            End If
        End Try

        ' Outside the Try, so reordering and recolouring still run after a caught error.
        If Grid.name <> "dgvDamages" Then
            ReorderColumns(Grid)
        End If

        RecolorRows(Grid)
    End Sub

    ''' <summary>
    ''' A mouse-down on a column header (RowIndex -1) precedes a click sort, so the selected
    ''' AssignmentIDs are captured here for RestoreRowsAfterSorting.
    ''' </summary>
    Private Sub SaveRowsBeforeSorting(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvYourTickets_Unprocessed.CellMouseDown, dgvYourTickets_Processed.CellMouseDown, dgvActiveTickets.CellMouseDown, dgvTicketsSpecial.CellMouseDown, dgvSearch1.CellMouseDown, dgvOverviewScreen.CellMouseDown, dgvFax.CellMouseDown, dgvLookupRequired.CellMouseDown, dgvFaxed.CellMouseDown, dgvFaxCheck.CellMouseDown, dgvDamages.CellMouseDown
        If e.RowIndex = -1 Then
            Dim grid As Object = sender
            temporarySelectedTickets = New List(Of Long)
            For Each item As DataGridViewRow In grid.SelectedRows
                temporarySelectedTickets.Add(CLng(item.Cells("AssignmentID").Value))
            Next
        End If
    End Sub

    Private Sub RestoreRowsAfterSorting(sender As Object, e As EventArgs) Handles dgvYourTickets_Unprocessed.Sorted, dgvYourTickets_Processed.Sorted, dgvActiveTickets.Sorted, dgvTicketsSpecial.Sorted, dgvSearch1.Sorted, dgvOverviewScreen.Sorted, dgvFax.Sorted, dgvLookupRequired.Sorted, dgvFaxed.Sorted, dgvFaxCheck.Sorted, dgvDamages.Sorted
        ' Relies on SaveRowsBeforeSorting having created the list; when AutoSort is set the list
        ' is left untouched.
        If Not AutoSort AndAlso
           temporarySelectedTickets.Count > 0 Then
            Dim grid As Object = sender
            grid.ClearSelection()
            For Each row As DataGridViewRow In grid.Rows
                ' Rows are reselected by AssignmentID because sorting changes row positions.
                If temporarySelectedTickets.Contains(CLng(row.Cells("AssignmentID").Value)) Then
                    row.Selected = True
                End If
            Next
            ' Cleared so a later sort does not reuse a stale selection.
            temporarySelectedTickets = Nothing
        End If
    End Sub
End Class
