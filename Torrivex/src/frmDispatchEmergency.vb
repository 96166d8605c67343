' Shows emergency tickets that nobody is assigned to yet in a grid, and lets the current user
' assign the selected ones to themselves. RefreshFormData builds a WHERE clause and passes it to
' PopulateGrid, which runs the query; the grid's DataBindingComplete event then runs SetupGrid,
' which applies saved widths, visibility and order. The shared dictionaries and hidden-column
' lists are read from an XML file on load and written back on exit. The DontReorderColumns flag
' stays True while data is rebound, so moves the code makes itself are not saved as user layout
' changes.
Imports System.Math
Imports System.IO
Imports System.Collections.Generic
Imports VelviDex

Public Class frmDispatchEmergency

#Region " Member Declarations "

    Dim tcOverviewScreenWidth As Int32 = 1002
    Dim tcOverviewScreenHeight As Int32 = 630
    Dim frmCompletion As frmCompletions

    Private numPopulatedTickets As Integer = 0
    Private numPopulatuedLates As Integer = 0
    Private numPopulatedEmergencyTickets As Integer = 0

    ''' <summary>
    ''' Starts True so that column events fired while the form first binds are not recorded; Load
    ''' sets it to False once the first refresh is done.
    ''' </summary>
    Dim DontReorderColumns As Boolean = True   'used to keep the reordering/resizing code from going off
    ''' <summary>
    ''' This variable is used to temporarily store the tickets selected before sorting takes place so 
    ''' that they will get re-selected after sorting has completed.
    ''' </summary>
    ''' <remarks></remarks>
    Dim temporarySelectedTickets As New List(Of Int64)


    'Column Hiding specific declarations
    Dim AlwaysHiddenColumns As New List(Of String)(New String() {"AssignmentID", "Archived", "Latitude", "Longitude", _
                                                                 "CallTypeID", "TransmitDate", "OriginalExcavationDate", _
                                                                 "EntryDate", "RegionID", "AutologgedComments", "LocateStatusID", _
                                                                 "SubStatusID", "Remarks", "ExtentOfWork", "AreaID", _
                                                                 "bSiteMeetRequired", "CurrentLocatorID", "isPrinted", "CLID", "Assigned ID"})

    ''' <summary>
    ''' Columns the user has hidden through the header menu, plus the defaults. Unlike
    ''' AlwaysHiddenColumns, this list is saved to the XML file, and LoadColumnInformation adds to
    ''' it.
    ''' </summary>
    Dim HiddenColumns As New List(Of String)(New String() {"AssignmentID", "Archived", "Latitude", "Longitude", _
                                                                 "CallTypeID", "TransmitDate", "OriginalExcavationDate", _
                                                                 "EntryDate", "RegionID", "AutologgedComments", "LocateStatusID", _
                                                                 "SubStatusID", "Remarks", "ExtentOfWork", "AreaID", _
                                                                 "bSiteMeetRequired", "CurrentLocatorID", "isPrinted", "CLID", "Assigned ID"})
    ''' <summary>
    ''' Maps a column header name to its display index. These defaults are replaced entirely when
    ''' the XML file has rows, and ColumnDisplayIndexChanged keeps them in step with user drags.
    ''' </summary>
    Dim ColumnOrderDict As New Dictionary(Of String, Integer) From _
          {{"Call Date", 0},
           {"Work to Begin Date", 1},
           {"Orig. Excavation Date", 2},
           {"Call Type", 3},
           {"RequestNum", 4},
           {"SubNum", 5},
           {"Status", 6},
           {"SubStatus", 7},
           {"City", 8},
           {"Excavator", 9},
           {"ThirdParty", 10},
           {"MapRef", 11},
           {"InternalMapRef", 12},
           {"House #", 13},
           {"Street Name", 14},
           {"Type of Work", 15},
           {"Trans. Type", 16},
           {"WAP", 17},
           {"Region", 18},
           {"Community", 19},
           {"Date Completed", 20},
           {"Assigned Name", 21},
           {"Meeting Req", 22},
           {"App Date", 23},
           {"ThirdPartyID", 24},
           {"Area", 25},
           {"ManagerArea", 26},
           {"Township", 27},
           {"Completed By", 28}
         }
    ''' <summary>
    ''' Maps a column name to its width in pixels. Names missing here keep the grid's default width,
    ''' and SaveColumnInformation writes 100 for them.
    ''' </summary>
    Dim ColumnWidth As New Dictionary(Of String, Integer) From _
          {{"Call Date", 100},
           {"Work to Begin Date", 100},
           {"Orig. Excavation Date", 100},
           {"Call Type", 100},
           {"RequestNum", 100},
           {"SubNum", 100},
           {"Status", 100},
           {"SubStatus", 100},
           {"City", 100},
           {"Company", 100},
           {"ThirdParty", 100},
           {"MapRef", 100},
           {"InternalMapRef", 100},
           {"House #", 100},
           {"Street Name", 100},
           {"Type of Work", 100},
           {"Trans. Type", 100},
           {"WAP", 100},
           {"Region", 100},
           {"Community", 100},
           {"Date Completed", 100},
           {"Assigned Name", 100},
           {"Meeting Req", 100},
           {"App Date", 100},
           {"ThirdPartyID", 100},
           {"Area", 100},
           {"ManagerArea", 100},
           {"Township", 100},
           {"Completed By", 100}
         }

#End Region

#Region " Member Enumerations "

    ''' <summary>
    ''' The numeric values are compared directly against LocateStatusID in the SQL, so each value
    ''' must match the ID stored in the database.
    ''' </summary>
    Public Enum LocateStatus As Int32
        NotStarted = 14
        ReadyForDispatch = 15
        DispatchedToLeadHand = 16
        DispatchedToLocator = 17
        DigCompleted = 18
        ProjectFinished = 19
        LocateCompleted = 20
        OnHold = 21
        InTheField = 22
    End Enum

#End Region

    ''' <summary>
    ''' Builds one checkable item per column, in the dictionary's enumeration order. Call it after
    ''' AlwaysHiddenColumns and HiddenColumns are final, because the checked state is taken from
    ''' them only here.
    ''' </summary>
    Private Sub BuildContextMenuStrip()
        CMSDataGridView.Items.Clear()
        For Each pair As KeyValuePair(Of String, Integer) In ColumnOrderDict
            If AlwaysHiddenColumns.Contains(pair.Key) Then
                Continue For

            Else
                Dim item As New ToolStripMenuItem(pair.Key)
                If Not HiddenColumns.Contains(pair.Key) Then
                    item.Checked = True
                End If
                item.CheckOnClick = True
                AddHandler item.Click, AddressOf ShowHideColumns
                CMSDataGridView.Items.Add(item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Late-bound handler for every header menu item. CheckOnClick has already flipped Checked
    ''' before this runs, so Checked tells the new wanted state.
    ''' </summary>
    Private Sub ShowHideColumns(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim parentContextMenuStrip As ContextMenuStrip = DirectCast(item.GetCurrentParent(), ContextMenuStrip)
        ' The grid is found through the menu's SourceControl, so the handler works for whichever
        ' grid opened the menu.
        Dim grid As Object = parentContextMenuStrip.SourceControl

        If item.Checked Then
            HiddenColumns.Remove(item.Text)
            grid.Columns(item.Text).Visible = True
        Else
            ' Counts visible columns, which includes any column that is always hidden but still
            ' visible. With 2 visible columns, hiding one is allowed; with 1, the item is
            ' re-checked, so at least one column always stays shown.
            Dim visibleNum As Integer = 0
            For Each column As DataGridViewColumn In grid.Columns
                If column.Visible Then
                    visibleNum += 1
                End If
            Next
            If visibleNum > 1 Then
                HiddenColumns.Add(item.Text)
                grid.Columns(item.Text).Visible = False
            Else
                item.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads one row per column in saved order. The row position becomes the display index, so rows
    ''' 0, 1, 2 give indexes 0, 1, 2. Any read or parse error is swallowed and the built-in defaults
    ''' stay in place.
    ''' </summary>
    Private Sub LoadColumnInformation()
        Try
            If File.Exists(Application.StartupPath & "\ColumnInformationDispatcher.xml") Then
                Dim dt As New DataTable("Column")
                dt.Columns.Add("ColumnName", GetType(String))
                dt.Columns.Add("ColumnWidth", GetType(Int32))
                dt.Columns.Add("Visible", GetType(String))

                dt.ReadXml(Application.StartupPath & "\ColumnInformationDispatcher.xml")
                If dt.Rows.Count > 0 Then
                    ColumnOrderDict = New Dictionary(Of String, Int32)
                    ColumnWidth = New Dictionary(Of String, Int32)
                    Dim index As Integer = 0
                    For Each r As DataRow In dt.Rows
                        ColumnOrderDict.Add(r("ColumnName"), index)
                        ColumnWidth.Add(r("ColumnName"), r("ColumnWidth"))
                        ' Visible is stored as the text "True" or "False", so only the exact
                        ' string "False" hides a column.
                        If r("Visible") = "False" Then
                            HiddenColumns.Add(r("ColumnName"))
                        End If
                        index += 1
                    Next
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes columns sorted by display index, because LoadColumnInformation rebuilds the order
    ''' from row position alone. All values are written as text, and errors are swallowed so that
    ''' exiting is never blocked.
    ''' </summary>
    Private Sub SaveColumnInformation()
        Try
            Dim orderedOrderDict = ColumnOrderDict.OrderBy(Function(pair As KeyValuePair(Of String, Integer)) pair.Value)
            Dim orderedDict As Object = orderedOrderDict.ToDictionary(Function(p) p.Key, Function(p) p.Value)

            Dim dt As New DataTable("Column")
            dt.Columns.Add("ColumnName")
            dt.Columns.Add("ColumnWidth")
            dt.Columns.Add("Visible")
            For Each pair As KeyValuePair(Of String, Integer) In orderedDict
                Dim dr As DataRow = dt.NewRow
                dr("ColumnName") = pair.Key
                If ColumnWidth.ContainsKey(pair.Key) Then
                    dr("ColumnWidth") = ColumnWidth(pair.Key)
                Else
                    dr("ColumnWidth") = 100
                End If
                If HiddenColumns.Contains(pair.Key) Then
                    dr("Visible") = "False"
                Else
                    dr("Visible") = "True"
                End If

                dt.Rows.Add(dr)
            Next
            dt.WriteXml(Application.StartupPath & "\ColumnInformationDispatcher.xml")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Records every width change, including ones made by SetupGrid, so the last width seen is what
    ''' gets saved.
    ''' </summary>
    Private Sub dgvTicketOverviewScreen_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvTicketOverviewScreen.ColumnWidthChanged
        If ColumnWidth.ContainsKey(e.Column.Name) Then
            ColumnWidth(e.Column.Name) = e.Column.Width
        Else
            ColumnWidth.Add(e.Column.Name, e.Column.Width)
        End If
    End Sub

    ''' <summary>
    ''' Runs after each rebind. Only headers of visible columns get the context menu, and column
    ''' order is applied last, after visibility, so hidden columns still get their stored index.
    ''' </summary>
    Private Sub SetupGrid(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvTicketOverviewScreen.DataBindingComplete
        'Call Recolor Rows
        Dim grid = sender
        Try
            For Each column As DataGridViewColumn In grid.Columns
                If ColumnWidth.ContainsKey(column.Name) Then
                    column.Width = ColumnWidth(column.Name)
                End If
                If HiddenColumns.Contains(column.Name) Then
                    column.Visible = False
                Else
                    column.Visible = True
                    column.HeaderCell.ContextMenuStrip = CMSDataGridView
                End If
            Next
        Catch

        End Try
        ReorderColumns(grid)
        modGlobalFunctions.RecolorRows(grid)
    End Sub

    ''' <summary>
    ''' RowIndex -1 means the header row was clicked, which is what starts a sort. The selected
    ''' AssignmentIDs are captured before the sort clears the selection.
    ''' </summary>
    Private Sub SaveRowsBeforeSorting(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvTicketOverviewScreen.CellMouseDown
        If e.RowIndex = -1 Then
            Dim grid = sender
            temporarySelectedTickets = New List(Of Int64)
            For Each row As DataGridViewRow In grid.SelectedRows
                temporarySelectedTickets.Add(row.Cells("AssignmentID").Value)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Re-selects rows by AssignmentID rather than by position, because sorting moves rows. The
    ''' list is then cleared so that a later sort without a header click does not re-select stale
    ''' rows.
    ''' </summary>
    Private Sub RestoreRowsAfterSorting(sender As Object, e As EventArgs) Handles dgvTicketOverviewScreen.Sorted
        If temporarySelectedTickets.Count > 0 Then
            Dim grid As CustomDataGridView = sender
            grid.ClearSelection()
            For Each row As DataGridViewRow In grid.Rows
                If temporarySelectedTickets.Contains(row.Cells("AssignmentID").Value) Then
                    row.Selected = True
                End If
            Next
            temporarySelectedTickets = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Applies the indexes in ascending order so that each assignment lands on its stored slot. The
    ''' Try around each column means a bad index for one column does not stop the rest.
    ''' </summary>
    Private Sub ReorderColumns(ByVal grid As CustomDataGridView)

        Dim OrderedOrderDict = ColumnOrderDict.OrderBy(Function(pair As KeyValuePair(Of String, Integer)) pair.Value)
        Dim OrderedDict As Object = OrderedOrderDict.ToDictionary(Function(p) p.Key, Function(p) p.Value)

        For Each pair As KeyValuePair(Of String, Integer) In OrderedDict
            Try
                If grid.Columns.Contains(pair.Key) Then
                    grid.Columns(pair.Key).DisplayIndex = pair.Value
                End If
            Catch

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Ignored while DontReorderColumns is True, so the DisplayIndex changes made by ReorderColumns
    ''' during a refresh are not saved back.
    ''' </summary>
    Private Sub ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles dgvTicketOverviewScreen.ColumnDisplayIndexChanged
        Dim grid = sender
        If DontReorderColumns = False Then
            Try
                ' Loops over a copy, because assigning values while enumerating the dictionary
                ' itself would throw. Moving one column shifts the indexes of its neighbours, so
                ' every column present in the grid is re-read.
                Dim ColumnOrderDictCopy = New List(Of KeyValuePair(Of String, Integer))(ColumnOrderDict)
                For Each pair In ColumnOrderDictCopy
                    If grid.Columns.Contains(pair.Key) Then
                        ColumnOrderDict(pair.Key) = grid.Columns(pair.Key).DisplayIndex
                    End If
                Next
                ColumnOrderDict(e.Column.Name) = e.Column.DisplayIndex
            Catch ex As Exception
            End Try
        End If
    End Sub

	''' <summary>
	''' WhereClause must start with " WHERE" because setting 44 appends an AND to it. groupbyClause
	''' and OrderByClause are appended as given. The column aliases are the names used by
	''' ColumnOrderDict, ColumnWidth and the hidden lists. Any failure is passed on to the caller.
	''' </summary>
	Private Function PopulateGrid(grid As CustomDataGridView, WhereClause As String, Optional OrderByClause As String = "", Optional groupbyClause As String = "") As DataTable
		' Optional select fragments are chosen from settings before the statement is built; each
		' fragment carries its own trailing comma so the column list stays valid.
		Try
			Dim InternalMapRef1 = ""
			If modGV.Settings.ContainsKey(Setting.ShowMapRefInApps) AndAlso modGV.Settings(Setting.ShowMapRefInApps) = 1 Then
				InternalMapRef1 = " tbCompletions_Assignments.InternalMapRef, "
			End If
			If modGV.Settings.ContainsKey(Setting.ShowTownshipInAppsPages) AndAlso modGV.Settings(Setting.ShowTownshipInAppsPages) = 1 Then
				InternalMapRef1 += "tbCompletions_Assignments.Township, "
			End If

			' With area visibility on, the AreaID column and the join on DispatchNNX are added
			' together; one without the other would break the query.
			Dim NNXSelect As String = ""
			Dim NNXJoin As String = ""
			If modGV.Settings.ContainsKey(EnumSettings.e_AreaVisibility) AndAlso modGV.Settings(EnumSettings.e_AreaVisibility) = 1 Then
				NNXSelect = " DispatchNNX.AreaID, "
				NNXJoin = " JOIN DispatchNNX on NNX = MapReference "
			End If
			If modGV.Settings.ContainsKey(44) AndAlso modGV.Settings(44) = 1 Then
				WhereClause &= " AND (CallTypeID = 1 or CallTypeID=12) "
			End If

			Dim dtActualData As DataTable
			' DISTINCT is there because the joins can yield more than one row per assignment, for
			' example several rows in tbCompletions_AssignmentPolygons.
			Dim strSQLCmd As String = " SELECT DISTINCT tbCompletions_Assignments.AssignmentID, " & _
																" tbCompletions_Primary.PrimaryID as 'SubNum', " & _
																" tbCompletions_Primary.Archived, " & _
																" tbCompletions_Assignments.CallDate as 'Call Date', " & _
																" tbCompletions_Assignments.Latitude, " & _
																" tbCompletions_Assignments.Longitude, " & _
																" tbCompletions_Assignments.RequestNumber as 'RequestNum', " & _
																" tbCompletions_Primary.DateCompleted as 'Date Completed', " & _
																" tbCompletions_Primary.CompletingLocatorID as 'CLID', " & _
																" (Select IF(CLID = 0, '', Concat(tbLogin_Users.FirstName, ' ', tbLogin_Users.LastName)) from tbCompletions_Primary join tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID Where CompletingLocatorID = CLID AND PrimaryID = SubNum) as 'Completed By', " & _
																" tbCompletions_Assignments.CallTypeID, " & _
																" tbCompletions_Assignments.Remarks, " & _
																" tbCompletions_Assignments.TransmitDate, " & _
																" tbCompletions_Assignments.AppointmentDate as 'App Date', " & _
																" tbCompletions_Assignments.SubRequestNumber as 'WAP', " & _
																" tbCompletions_Assignments.ExcavationDate as 'Work to Begin Date', " & _
																" tbCompletions_Assignments.OriginalExcavationDate as 'Orig. Excavation Date', " & _
																" tbAdmin_SubRegionsList.SubRegionDesc as 'City', " & _
																" tbCompletions_Assignments.LocateAddress as 'Street Name', " & _
																" tbCompletions_Assignments.StartHouseNumber as 'House #', " & _
																" tbCompletions_Assignments.MapReference as 'MapRef', " & _
																" tbCompletions_Assignments.CurrentLocatorID as 'Assigned ID', " & _
																InternalMapRef1 & _
																" tbCompletions_Assignments.EntryDate, " & _
																" tbCompletions_Assignments.RegionID, " & _
																" tbCompletions_Assignments.AutologgedComments, " & _
																" tbCompletions_Assignments.CurrentLocatorID, " & _
																" tbCompletions_Assignments.ExtentOfWork, " & _
																" tbCompletions_Assignments.LocateStatusID, " & _
																" tbCompletions_Assignments.SubStatusID, " & _
																" tbCompletions_Assignments.TypeOfWork as 'Type of Work', " & _
																" tbAdmin_LocateStatus.LocateStatusDesc as 'Status', " & _
																" tbAdmin_SubStatus.SubStatusDesc as 'SubStatus', " & _
																" tbAdmin_Excavators.ExcavatorName as 'Excavator', " & _
																" tbAdmin_RegionList.RegionDesc as 'Region', " & _
																" tbCompletions_Assignments.LocateSubDivision as 'Community', " & _
																" tbAdmin_CallType.CallTypeDesc as 'Call Type', " & _
																" tbAdmin_LocateType.LocateTypeDesc as 'Trans. Type', " & _
																" If(ExtentOfWork like '%meet%', 'Required', If(Remarks like '%meet%', 'Required', If(bSiteMeetRequired = true, 'Required', 'None'))) as 'Meeting Req', " & _
																NNXSelect & _
																" Concat(tbLogin_Users.FirstName, ' ', tbLogin_Users.LastName) as 'Assigned Name'," & _
																"tbCompletions_Assignments.bSiteMeetRequired, " & _
																" if(tbCompletions_Assignments.AssignmentID in (Select AssignmentID from tbCompletions_Autolog where DescID=23),1,0) as isPrinted" & _
																" FROM tbCompletions_Assignments" & _
																" JOIN tbAdmin_CallType USING (CallTypeID)" & _
																" JOIN tbAdmin_RegionList USING (RegionID)" & _
																" JOIN tbLogin_Users ON tbCompletions_Assignments.CurrentLocatorID = tbLogin_Users.UserID" & _
																" JOIN tbAdmin_SubRegionsList USING (SubRegionID)" & _
																" JOIN tbAdmin_LocateType USING (LocateTypeID)" & _
																" JOIN tbAdmin_LocateStatus USING (LocateStatusID)" & _
																" JOIN tbCompletions_Primary USING (AssignmentID)" & _
																" JOIN tbCompletions_AuxiliaryDetails USING (PrimaryID)" & _
																" JOIN tbAdmin_Excavators USING (ExcavatorID)" & _
																" JOIN tbCompletions_AssignmentPolygons USING (AssignmentID)" & _
																" JOIN tbAdmin_SubStatus USING (SubStatusID)" & _
																" " & NNXJoin & _
																WhereClause & _
																groupbyClause & _
																OrderByClause
			' A failed result becomes an exception carrying the server's message, so callers see
			' only a table or an exception.
			Dim dbReturnValue As VelviDex.DBResult
			dbReturnValue = modGV.cnnServerConnection.SelectTable(strSQLCmd, True, False)
			If Not dbReturnValue.success Then Throw New Exception(dbReturnValue.errorMessage)
			dtActualData = CType(dbReturnValue.result, DataTable)
			Return dtActualData
		Catch ex As Exception
			' Rethrown unchanged, so RefreshFormData's handler reports it.
			Throw
		Finally

		End Try
	End Function








#Region " Form Event Handlers "

    ''' <summary>
    ''' Closing by any means goes through the same exit path as the Exit button, so the column
    ''' layout is saved.
    ''' </summary>
    Private Sub frmDispatchEmergency_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ExitDispatchEmergency()
    End Sub

    Private Sub frmDispatchEmergencyScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Saved layout is loaded first so that the setting-based hides below add to it instead
            ' of being overwritten.
            LoadColumnInformation()
            If Not modGV.Settings.ContainsKey(EnumSettings.e_AreaVisibility) OrElse modGV.Settings(EnumSettings.e_AreaVisibility) = 0 Then
                AlwaysHiddenColumns.Add("Area")
                AlwaysHiddenColumns.Add("ManagerArea")
            End If
            If modGV.Settings.ContainsKey(51) AndAlso modGV.Settings(51) = 0 Then
                AlwaysHiddenColumns.Add("SubStatus")
                HiddenColumns.Add("SubStatus")
            End If
            ' The first load does not try to keep a selection.
            RefreshFormData(False, False, True)

            DontReorderColumns = False   'from now on sort/column moves saved

            ' These are added after the first refresh, so they take effect on the next binding;
            ' BuildContextMenuStrip below already leaves them out of the menu.
            If Not modGV.Settings.ContainsKey(Setting.ShowMapRefInApps) OrElse modGV.Settings(Setting.ShowMapRefInApps) = 0 Then
                AlwaysHiddenColumns.Add("InternalMapRef")
                HiddenColumns.Add("InternalMapRef")
            End If
            If Not modGV.Settings.ContainsKey(Setting.ShowTownshipInAppsPages) OrElse modGV.Settings(Setting.ShowTownshipInAppsPages) = 0 Then
                AlwaysHiddenColumns.Add("Township")
                HiddenColumns.Add("Township")
            End If
            BuildContextMenuStrip()

            ' Errors are reported only in reportError mode; otherwise the form opens with whatever
            ' state was reached.
            Exit Sub
        Catch ex As Exception
            ' Errors are reported only in the reportError debug mode. Otherwise they are silently dropped.
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, _
                 "frmDispatchEmergencyScreen_Load: System was unable to complete the operation", _
                 "ERROR IN frmDispatchEmergencyScreen_Load")
            End If
            Exit Sub
        Finally

        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ExitDispatchEmergency()
    End Sub
    ''' <summary>
    ''' Shared by the Exit button and FormClosing. It saves the layout, brings back the main form
    ''' and disposes this one.
    ''' </summary>
    Sub ExitDispatchEmergency()
        Try
            SaveColumnInformation()
            frmMain.DefInstance.Show()
            Me.Dispose()

            Exit Sub
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, _
                 "frmDispatchEmergency.cmdExit_Click: System was unable to complete the operation", _
                 "ERROR IN frmDispatchEmergency.cmdExit_Click")
            End If
            Exit Sub
        Finally

        End Try
    End Sub


#End Region

#Region " Populate Form "

    ''' <summary>
    ''' Stores the given object as a frmCompletions; a value of any other type makes the cast fail.
    ''' </summary>
    Public WriteOnly Property SetCompletionsForm() As Object
        Set(ByVal value As Object)
            frmCompletion = CType(value, frmCompletions)
        End Set
    End Property

    ''' <summary>
    ''' Returns False instead of throwing when anything fails. Selection is kept by AssignmentID
    ''' across the rebind when retainSelectedRows is True.
    ''' </summary>
    Function RefreshFormData(ByVal retainSelectedRows As Boolean, _
                              Optional ByVal RefreshSupplementalTabs As Boolean = True, Optional ByVal RefreshSummary As Boolean = False) As Boolean
        Try
            ' Set before rebinding so that SetupGrid's reordering is not saved as user moves.
            DontReorderColumns = True   'used to keep the reordering/resizing code from going off

            Me.Cursor = Cursors.WaitCursor

            Dim keptTickets As New List(Of Int64)
            If retainSelectedRows Then
                For Each row As DataGridViewRow In dgvTicketOverviewScreen.SelectedRows
                    keptTickets.Add(row.Cells("AssignmentID").Value)
                Next
            End If

            Dim strSQLWhere As String

            ' Selects unassigned (CurrentLocatorID = 0), non-archived, not-completed tickets,
            ' excluding those on hold, needing assistance, office-cancelled or ready for dispatch.
            ' False is concatenated as its text form, and a NULL Archived also counts as not
            ' archived.
            strSQLWhere = " WHERE CurrentLocatorID = 0 and (tbCompletions_Primary.Archived =" & False & _
                            " or tbCompletions_Primary.Archived is Null)  and tbCompletions_Assignments.LocateStatusID <> " & _
                            CInt(LocateStatus.OnHold) & _
                            " and tbCompletions_Assignments.LocateStatusID <> " & CInt(LocateStatusType.AssistanceNeeded) & _
                            " and tbCompletions_Assignments.LocateStatusID <> " & CInt(LocateStatusType.OfficeCancelled) & _
                            " and tbCompletions_Assignments.LocateStatusID <> " & CInt(LocateStatus.ReadyForDispatch) & _
                            " and tbCompletions_Primary.DateCompleted is null "

            ' Setting DataSource fires DataBindingComplete, so SetupGrid runs before the selection
            ' is restored below.
            dgvTicketOverviewScreen.DataSource = PopulateGrid(dgvTicketOverviewScreen, strSQLWhere)
            If keptTickets.Count > 0 Then
                dgvTicketOverviewScreen.ClearSelection()
                For Each row As DataGridViewRow In dgvTicketOverviewScreen.Rows
                    If keptTickets.Contains(row.Cells("AssignmentID").Value) Then
                        row.Selected = True
                    End If
                Next
            End If
            DontReorderColumns = False   'from now on sort/column moves saved

            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, _
                 "frmDispatchEmergency.RefreshFormData: System was unable to complete the operation", "ERROR IN frmDispatchEmergency")
            End If
            Return False
        Finally
            ' Runs on both success and failure, so the wait cursor never sticks.
            Me.Cursor = Cursors.Arrow
        End Try
    End Function

    ''' <summary>
    ''' Refreshes while keeping the user's current selection, the same as the Refresh button.
    ''' </summary>
    Private Sub timerRefreshOverview_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            'This timer repeatedly refreshes the lookup table data with new and updated
            'information in case someone modifies an underlying table 

            RefreshFormData(True, False, True)

            Exit Sub
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "timerRefreshOverview_Tick : System was unable to complete the operation", "ERROR IN timerRefreshOverview_Tick")
            End If
            Exit Sub
        Finally
        End Try

    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        RefreshFormData(True, False, True)
    End Sub

    ''' <summary>
    ''' Assigns each selected ticket to the current user. A ticket leaves this screen's query once
    ''' its CurrentLocatorID is no longer 0, which is why the grid is reloaded at the end.
    ''' </summary>
    Private Sub cmdAssignLocates_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAssignLocates.Click

        Try
            Dim CompletedDateValue1 As String = String.Empty
            Dim CompletedDateValue2 As String = String.Empty
            Dim CompletedDateValue3 As String = String.Empty

            If dgvTicketOverviewScreen.SelectedRows.Count = 0 Then
                MsgBox("There are no tickets currently selected. " & vbNewLine & _
                       " You must choose one or more tickets before you " & vbNewLine & _
                       "can assign them.  Please select the desired tickets  " & vbNewLine & _
                       "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            Else
                Me.Cursor = Cursors.WaitCursor
            End If

            'Before any Lookup Required ticket can be assigned, the status ID must be changed to 
            'the value for Dispatched to Locator!


            CompletedDateValue3 = ", DateCompleted=Null "

            ' Each SET fragment starts with a comma because it is appended after CurrentLocatorID
            ' in the UPDATE.
            CompletedDateValue1 = ", LocateStatusID=" & CInt(LocateStatus.DispatchedToLocator)


            ' A SubStatusID of 4 or 10 is reset to 0; any other sub-status is left unchanged.
            CompletedDateValue2 = ", SubStatusID = (IF(SubStatusID = " & 4 & " OR SubStatusID = " & 10 & _
                                        ", 0, SubStatusID)) "


            For Each row As DataGridViewRow In dgvTicketOverviewScreen.SelectedRows
                ' The primary ID is read before the update, and the primary record is updated only
                ' when the SubNum cell is not empty.
                Dim tempPrimaryID As String = row.Cells("SubNum").Value
                Dim strSQLCmd As String
                strSQLCmd = "update tbCompletions_Assignments " & _
                            " set CurrentLocatorID=" & UserID & CompletedDateValue1 & CompletedDateValue2 & _
                            " where " & vbNewLine & _
                            "tbCompletions_Assignments.AssignmentID = " & CLng(row.Cells("AssignmentID").Value)
                cnnServerConnection.ExecuteNonQuery(strSQLCmd)
                ' Logs the assignment with the current user both as the one assigning and as the
                ' assignee.
                CreateNewAutolog(CInt(row.Cells("AssignmentID").Value), UserID, LogDescription.AssignedBy, "Assigned by " & UserName & " to " & UserName, Now, True)

                If tempPrimaryID <> String.Empty Then
                    ' Also sets the primary record's UserID and clears DateCompleted, so the
                    ' ticket stays out of the completed filter.
                    strSQLCmd = "Update tbCompletions_Primary Set " & _
                                    "tbCompletions_Primary.UserID =" & modGV.UserID & _
                                     CompletedDateValue3 & _
                                    " where tbCompletions_Primary.PrimaryID = " & CLng(tempPrimaryID)
                    cnnServerConnection.ExecuteNonQuery(strSQLCmd)
                End If

            Next
            ' A full reload without keeping the selection, because the assigned rows are no longer
            ' returned.
            RefreshFormData(False, False, True) 'updates screen
            Exit Sub
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmDispatchEmergency.cmdAssignLocates_Click : System was unable to complete the operation", "ERROR IN frmDispatchEmergency.cmdAssignLocates_Click")
            End If
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region


#Region " Grid Row color "
    'handles the row color coding for selected rows
    Private Sub RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles dgvTicketOverviewScreen.RowPostPaint
        ' Draws one black box around each block of adjacent selected rows: a top line only where
        ' the row above is not selected, and a bottom line only where the row below is not.
        Dim grid = sender

        If grid.Rows(e.RowIndex).Selected = True Then

            Dim rowSelectedBoxPen As Pen
            Dim rowSelectedLeft As Integer
            Dim rowSelectedTop As Integer
            Dim rowSelectedRight As Integer
            Dim rowSelectedBottom As Integer
            Dim thickness As Integer

            'set defaults
            rowSelectedBoxPen = New Pen(Color.Black)
            thickness = 2       ' 2 pixels
            rowSelectedBoxPen.Width = thickness

            rowSelectedLeft = e.RowBounds.Left
            rowSelectedRight = e.RowBounds.Right
            rowSelectedTop = CInt(e.RowBounds.Top + (thickness / 2))
            rowSelectedBottom = e.RowBounds.Bottom - thickness

            'If the previous row is not selected draw the top line
            Try
                ' The first row has no row above it, so it always gets a top line when selected.
                ' For example, with rows 3 to 5 selected, only row 3 draws a top line and only row
                ' 5 a bottom line.
                If Not e.RowIndex = 0 Then
                    If Not grid.Rows(e.RowIndex - 1).Selected = False Then
                        Exit Try
                    End If
                End If
                e.Graphics.DrawLine(rowSelectedBoxPen, rowSelectedLeft, rowSelectedTop, rowSelectedRight, rowSelectedTop)
            Catch
            End Try

            'If the next row is not selected draw the bottom line
            Try
                ' The last row always gets a bottom line when selected.
                If Not e.RowIndex = grid.Rows.Count - 1 Then
                    If Not grid.Rows(e.RowIndex + 1).Selected = False Then
                        Exit Try
                    End If
                End If
                e.Graphics.DrawLine(rowSelectedBoxPen, rowSelectedLeft, rowSelectedBottom, rowSelectedRight, rowSelectedBottom)
            Catch
            End Try
            rowSelectedBoxPen.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Invalidates the currently selected rows so that RowPostPaint redraws their borders for the
    ''' new selection.
    ''' </summary>
    Private Sub SelectionChanged(sender As Object, e As EventArgs) Handles dgvTicketOverviewScreen.SelectionChanged
        Dim grid = sender

        For index As Integer = 0 To CType(grid.SelectedRows.Count - 1, Integer)
            grid.InvalidateRow(grid.SelectedRows(index).Index)
        Next

    End Sub
#End Region

    ''' <summary>
    ''' Hides the items for columns the current query did not return, for example settings-dependent
    ''' columns, so toggling never indexes a missing column.
    ''' </summary>
    Private Sub CMSDataGridView_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CMSDataGridView.Opening
        For Each item As ToolStripMenuItem In CMSDataGridView.Items
            If Not dgvTicketOverviewScreen.Columns.Contains(item.Text) Then
                item.Visible = False
            Else
                item.Visible = True
            End If
        Next
    End Sub


End Class
