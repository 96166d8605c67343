' Builds and runs the dispatch overview screen. The Load handler reads the numeric Settings
' dictionary to decide which buttons, labels and tab pages remain. It then fills combo boxes from
' the database, sets grid header fonts and records the columns that must stay hidden. Next it
' builds the right-click column menu and may start a completion-loading thread. Each menu item
' click goes through ShowHideColumns, which keeps HiddenColumns and the grid's column visibility
' in step. PopulateDamages and PopulateGridBackgroundThread read tables through
' cnnServerConnection.SelectTable. frmCompletionCollection holds the completion forms, which the
' properties and NewCompletions add to and read.
Imports VelviDex
Imports MySql.Data.MySqlClient

Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

#Region "Active Columns For Sorting/Hiding/SearchSpeedDictionary"
    ''' <summary>
    ''' The getter hands back the whole collection rather than one form, and the setter appends
    ''' instead of replacing, so every assignment adds another entry.
    ''' </summary>
    Public Property AddCompletionsForm() As Object
        Get
            Return frmCompletionCollection
        End Get
        Set(ByVal value As Object)
            frmCompletionCollection.Add(value)
        End Set
    End Property
    ''' <summary>
    ''' Counts every entry in frmCompletionCollection, whether it was added through the setter or
    ''' through NewCompletions.
    ''' </summary>
    Public ReadOnly Property CountCompletionsForm() As Integer

        Get
            Return frmCompletionCollection.Count
        End Get
    End Property

    ''' <summary>
    ''' Takes the given form out of the shared collection; the ByRef argument is only read, never
    ''' reassigned.
    ''' </summary>
    Public Sub RemoveCompletionsForm(ByRef frm As Object)
        frmCompletionCollection.Remove(frm)
    End Sub
#End Region

#Region "Column Hiding"
    ''' <summary>
    ''' Clears the menu first so repeated calls do not stack duplicate items. Each ColumnOrderDict
    ''' key becomes a checkable item unless it is in AlwaysHiddenColumns, and a checked item means
    ''' the column is visible. Load calls this only after every AlwaysHiddenColumns and
    ''' HiddenColumns addition, so the menu reflects the final lists.
    ''' </summary>
    Private Sub BuildContextMenuStrip()
        CMSDataGridView.Items.Clear()
        For Each entry As KeyValuePair(Of String, Integer) In ColumnOrderDict
            ' The empty Then branch means columns in AlwaysHiddenColumns get no menu item, so the
            ' user can never bring them back.
            If AlwaysHiddenColumns.Contains(entry.Key) Then
            Else
                Dim ToolStripMenuItem As New ToolStripMenuItem(entry.Key)
                ' A column listed in HiddenColumns starts unchecked; every other listed column
                ' starts checked.
                If HiddenColumns.Contains(entry.Key) Then
                Else
                    ToolStripMenuItem.Checked = True
                End If
                ' CheckOnClick flips Checked before Click fires, so ShowHideColumns sees the state
                ' the user just chose.
                ToolStripMenuItem.CheckOnClick = True

                ' Every item shares the one handler, which tells the columns apart by the item's
                ' Text.
                AddHandler ToolStripMenuItem.Click, AddressOf ShowHideColumns
                CMSDataGridView.Items.Add(ToolStripMenuItem)
            End If
        Next

    End Sub

    'Based on EventHandler From BuildContextMenuStrip()
    'All Items added to the Right-Click Menu in the DataGrid handle through this 
    Private Sub ShowHideColumns(ByVal sender As Object, ByVal e As System.EventArgs)
        'Catching the control that called this click event
        Dim ToolStripMenuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        'As DataGridView has a property 'GetCurrentParent' we know that the parent 
        'control of the 'ToolStripMenuItem' is the ContextMenuStrip.  Hence, get the
        Dim ToolStrip As ContextMenuStrip = DirectCast(ToolStripMenuItem.GetCurrentParent, ContextMenuStrip)
        'ContextMenuStrip has property 'SourceControl' which we will use to to back 
        'cast to the control type which we had assigned the ContextMenuStrip to.  
        'In our case, it is 'DataGridView'.
        Dim DataGridView As Object = ToolStrip.SourceControl

        'Used to Hide the Column based on the Text of the Menu Item.  Text and Display Name
        'on the Column Must correspond.  It's the easiest way and makes sense.
        If ToolStripMenuItem.Checked Then
            ' Checked here means the user just turned the column on. The string indexer on the
            ' grid's Columns matches a column's Name, so the item text must equal that Name or the
            ' lookup fails.
            HiddenColumns.Remove(ToolStripMenuItem.Text)
            DataGridView.Columns(ToolStripMenuItem.Text).Visible = True
        Else
            'At least one column must stay visible
            Dim ColumnsVisible As Integer = 0
            ' Only currently visible columns are counted, including ones that have no menu item.
            For Each col As DataGridViewColumn In DataGridView.Columns
                If col.Visible = True Then
                    ColumnsVisible += 1
                End If
            Next
            ' Hiding is allowed only while another column stays visible; for example, 3 visible
            ' hides the column, while 1 visible refuses.
            If ColumnsVisible > 1 Then
                HiddenColumns.Add(ToolStripMenuItem.Text)
                DataGridView.Columns(ToolStripMenuItem.Text).Visible = False
            Else
                ' Re-checks the item to undo the toggle CheckOnClick already applied, so the menu
                ' still matches the column that stayed visible.
                ToolStripMenuItem.Checked = True
            End If
        End If

    End Sub
#End Region

#Region "Populate DataGrids Without Search"
    ''' <summary>
    ''' Returns True after binding. On an exception it reports only in reportError debug mode and
    ''' falls through to the default False. DontReorderColumns is raised for the whole bind and
    ''' lowered in Finally on every path.
    ''' </summary>
    Private Function PopulateDamages() As Boolean
        Try
            'Need to define the grid that will hold all data
            Dim dtDamages As DataTable
            Dim ActiveDataGrid As Object

            DontReorderColumns = True
            ' The grid comes back typed as Object, so the DataSource assignment below is late
            ' bound.
            ActiveDataGrid = DetermineActiveGrid()


            ' AssignmentID is selected twice, the second time as SubNum. The aliases become the
            ' grid's column names. Status is 'Completed' only when LocateStatusID is 20, so 5
            ' gives 'Active'; under MySQL's IF a NULL status also yields 'Completed'. Call Type
            ' and Company are the same literal on every row.
            Dim sqlCommand As String = " SELECT tbCompletions_DamageReports.AssignmentID, " & _
                " tbCompletions_DamageReports.CallDate as 'Call Date', " & _
                " tbCompletions_DamageReports.Latitude, " & _
                " tbCompletions_DamageReports.Longitude, " & _
                " tbCompletions_DamageReports.RequestNumber as 'RequestNum', " & _
                " tbCompletions_DamageReports.CallTypeID, " & _
                " tbCompletions_DamageReports.Remarks, " & _
                " tbCompletions_DamageReports.TransmitDate, " & _
                " tbCompletions_DamageReports.AssignmentID as 'SubNum', " & _
                " tbCompletions_DamageReports.ExcavationDate as 'Work to Begin Date', " & _
                " tbCompletions_DamageReports.OriginalExcavationDate as 'Orig. Excavation Date', " & _
                " tbCompletions_DamageReports.LocateSubDivision as 'City', " & _
                " tbCompletions_DamageReports.LocateAddress as 'Street Name', " & _
                " tbCompletions_DamageReports.StartHouseNumber as 'House #', " & _
                " tbCompletions_DamageReports.MapReference as 'MapRef', " & _
                " tbCompletions_DamageReports.EntryDate, " & _
                " tbCompletions_DamageReports.RegionID, " & _
                " tbCompletions_DamageReports.AutologgedComments, " & _
                " tbCompletions_DamageReports.CurrentLocatorID, " & _
                " tbCompletions_DamageReports.ExtentOfWork, " & _
                " tbCompletions_DamageReports.LocateStatusID, " & _
                " tbCompletions_DamageReports.TypeOfWork as 'Type of Work', " & _
                " if(LocateStatusID <> 20, 'Active', 'Completed') as 'Status', " & _
                " 'Damage Investigation' as 'Call Type', " & _
                " 'Damage Investigator' as 'Company' " & _
                " From tbCompletions_DamageReports order by EntryDate Desc"
            ' If the result is not a table, the cast or the later Rows access throws and the Catch
            ' below handles it.
            Dim DBResult As VelviDex.DBResult = cnnServerConnection.SelectTable(sqlCommand, True, False)
            dtDamages = CType(DBResult.result, DataTable)

            ActiveDataGrid.DataSource = dtDamages
            ' Rows are ordered by EntryDate descending, so the details panel opens on the newest
            ' report, blanked first so no field of an earlier report stays. An empty table leaves it
            ' blank instead of indexing row 0.
            BlankDamageDetails()
            If dtDamages.Rows.Count > 0 Then
                ' Row 0 is the report with the latest EntryDate because of the query's ordering.
                PopulateDamageDetails(dtDamages.Rows(0)("AssignmentID"))
            End If

            Return True
        Catch ex As Exception
            ' Outside reportError mode a failure is silent and the caller only sees False.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " PopulateDamages: System was unable to complete the operation", "ERROR IN PopulateDamages")
            End If
        Finally
            DontReorderColumns = False
        End Try
    End Function

#End Region


#Region "Get Data Using Individual Thread"
    ''' <summary>
    ''' Stores the table in the form's SearchData field as well as returning it. There is no handler
    ''' here, so a failing query propagates to the caller with bSearchingThread still unchanged.
    ''' </summary>
    Private Function PopulateGridBackgroundThread(ByVal sqlCommand As String) As DataTable

        Dim DBResult As VelviDex.DBResult = cnnServerConnection.SelectTable(sqlCommand, True, False)
        Dim SearchData As DataTable = CType(DBResult.result, DataTable)
        ' Me. selects the form field, which the local variable of the same name would otherwise
        ' hide.
        Me.SearchData = SearchData
        ' Cleared only after SearchData is assigned, so code polling the flag finds the table
        ' already in place.
        bSearchingThread = False
        Return SearchData
    End Function

#End Region

    ''' <summary>
    ''' Looks for a tbCompletions_Autolog row with DescID 23 for the assignment, using its own
    ''' connection built from MySQLDriver rather than the shared one. Any exception is reported in
    ''' reportError mode and yields False.
    ''' </summary>
    Private Function HasBeenPrinted(ByVal AssignmentID As Long) As Boolean
        Dim PrintConnection As New MySqlConnection(MySQLDriver)
        Try
            PrintConnection.Open()
            Dim PrintCommand As New MySqlCommand("Select AssignmentID from tbCompletions_Autolog where AssignmentID=@AssignmentID and DescID=23", PrintConnection)
            PrintCommand.Parameters.AddWithValue("@AssignmentID", AssignmentID)
            ' A matching row makes ExecuteScalar return that AssignmentID, which is greater than
            ' zero for positive IDs and so gives True.
            If PrintCommand.ExecuteScalar > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.HasBeenPrinted: System was unable to complete the operation", "ERROR IN frmDispatchOverview.HasBeenPrinted")
            End If
            Return False
        Finally
            ' Runs on every path, including the early Return True, so the private connection is
            ' always closed.
            PrintConnection.Close()
        End Try
    End Function


    ''' <summary>
    ''' Every close of the form, whatever triggers it, runs ExitDispatcherOverview first.
    ''' </summary>
    Private Sub frmDispatchOverviewScreen_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ExitDispatcherOverview()

    End Sub

    ''' <summary>
    ''' formLoading stays True for the whole load and Finally resets it. The steps run in order:
    ''' settings gates, tab removals, header fonts, LoadColumnInformation, hidden-column additions,
    ''' combo boxes, map, menu build, then the thread start. An exception skips every remaining
    ''' step.
    ''' </summary>
    Private Sub frmDispatchOverviewScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            formLoading = True

            ' TopMost stays on only when the completion thread is started; the no-tickets path, a
            ' failed count and the outer Catch all turn it off.
            Me.TopMost = True

            'Add Draw Mode For Tabpages on Search Control
            'specify ownerdrawfixed property from the designer's property 
            Me.tcSearchControl.DrawMode = TabDrawMode.OwnerDrawFixed

            'add an event handler for DrawItem.
            AddHandler tcSearchControl.DrawItem, AddressOf tcSearchControl_DrawItem

            'Set Default For Where Clauses
            ActiveWhereClauses.Add("where tbCompletions_Primary.Archived=" & False, "blank")

            'Set Up Cartographer's Button For DamageDispatching
            If Settings.ContainsKey(88) Then
                ' Settings are keyed by number, and a value of 1 enables the feature; a missing
                ' key leaves the designer's visibility.
                If Settings(88) = 1 Then
                    btnGoMetro.Visible = True
                End If
            End If
            ' Unlike the neighbouring checks, both branches set the two buttons' visibility
            ' explicitly.
            If Settings.ContainsKey(90) AndAlso Settings(90) = 1 Then
                btnSplitTicketUtilities.Visible = True
                btnMergeTicketUtilities.Visible = True
            Else
                btnSplitTicketUtilities.Visible = False
                btnMergeTicketUtilities.Visible = False
            End If

            If Settings.ContainsKey(48) Then
                ' ActiveFilterType chooses what fills the map reference combo: 1 loads
                ' tbAdmin_InternalMapReferences names, 2 loads distinct manager area names and
                ' relabels the control.
                If Settings(48) = 1 Then
                    'Populate Map Reference Combo Box From Database
                    cbMapReference.Visible = True
                    chkMapRef.Visible = True
                    lblMapReference.Visible = True

                    ' A failed load hides the combo, checkbox and label again, so a half-filled
                    ' filter is never shown.
                    If ActiveFilterType = 1 Then
                        Try
                            Dim dtMapRefs As DataTable
                            Dim DBResult As VelviDex.DBResult = cnnServerConnection.SelectTable("Select Name From tbAdmin_InternalMapReferences", True, False)
                            dtMapRefs = CType(DBResult.result, DataTable)

                            For Each dr As DataRow In dtMapRefs.Rows
                                cbMapReference.Items.Add(dr(0))
                            Next
                        Catch
                            cbMapReference.Visible = False
                            chkMapRef.Visible = False
                            lblMapReference.Visible = False
                        End Try
                    End If

                    If ActiveFilterType = 2 Then
                        Try
                            lblMapReference.Text = "Manager Area"

                            Dim dtMapRefs As DataTable
                            Dim DBResult As VelviDex.DBResult = cnnServerConnection.SelectTable("Select Distinct ManagerAreaName From DispatchManagerAreas", True, False)
                            dtMapRefs = CType(DBResult.result, DataTable)

                            For Each dr As DataRow In dtMapRefs.Rows
                                cbMapReference.Items.Add(dr(0))
                            Next
                            ' The first area is preselected with the checkbox ticked and then
                            ' hidden, so the filter is always on. An empty result throws on
                            ' purpose to reach the Catch that hides all three controls.
                            If dtMapRefs.Rows.Count > 0 Then
                                cbMapReference.SelectedIndex = 0
                                chkMapRef.Checked = True
                                chkMapRef.Visible = False
                            Else
                                Throw New Exception
                            End If
                        Catch
                            cbMapReference.Visible = False
                            chkMapRef.Visible = False
                            lblMapReference.Visible = False
                        End Try

                    End If
                End If
            End If
            If Settings.ContainsKey(75) Then
                If Settings(75) = 1 Then
                    lblOOCMin.Visible = True
                    txtOOCMinutes.Visible = True
                End If
            End If
            If Settings.ContainsKey(75) Then
                If Settings(75) = 1 Then
                    lblOOCMin.Visible = True
                    txtOOCMinutes.Visible = True
                End If
            End If
            If Settings.ContainsKey(34) Then
                If Settings(34) = 1 Then
                    cmdViewReports.Visible = True
                End If
            End If

            ' With auto-dispatch on, categories 3 and 4 get the two buttons only when
            ' AutoDispatchType is 0, category 6 always gets them, and other categories get
            ' neither. The Area columns are only forced hidden when auto-dispatch is off and
            ' e_ManagerArea is missing or not 1.
            If Settings.ContainsKey(guSetting.AutoDispatchEnabled) AndAlso Settings(guSetting.AutoDispatchEnabled) = 1 Then
                If UserCategoryID = 4 _
                    OrElse UserCategoryID = 3 Then
                    If AutoDispatchType = 0 Then
                        Button16.Visible = True
                        btnAutoDispatchLookup.Visible = True
                    End If
                ElseIf UserCategoryID = 6 Then
                    Button16.Visible = True
                    btnAutoDispatchLookup.Visible = True
                End If
            Else
                If Settings.ContainsKey(EnumSettings.e_ManagerArea) Then
                    If Settings(EnumSettings.e_ManagerArea) = 1 Then
                    Else
                        AlwaysHiddenColumns.Add("Area")
                        AlwaysHiddenColumns.Add("ManagerArea")
                    End If
                Else
                    AlwaysHiddenColumns.Add("Area")
                    AlwaysHiddenColumns.Add("ManagerArea")

                End If

            End If
            If Settings.ContainsKey(45) Then
                If Settings(45) = 1 Then
                    btnRuralManager.Visible = True
                    btnRuralManagerLookup.Visible = True
                End If
            End If
            If Settings.ContainsKey(54) Then
                If Settings(54) = 1 Then

                    btnTimeLogTabsLookup.Visible = True
                    btnTimeLogTabs.Visible = True
                End If
            End If

            If Settings.ContainsKey(55) Then
                If Settings(55) = 1 Then

                    btnPlannerViewLookup.Visible = True
                    btnPlannerView.Visible = True
                End If
            End If

            'If it's completions, just remove unnecessary tabs. Otherwise, revert to default Dispatch 
            'Configuration
            Select Case UserCategoryID
                ' Category 3 keeps every tab at this point; category 2 loses the overview tab and
                ' the two grouping buttons.
                Case "3"

                Case "2"
                    tcOverviewScreen.TabPages.Remove(tpOverviewScreen)
                    cmdGroupProcessedTicketsTogether.Visible = False
                    cmdProcessedSetCommonAppointment.Visible = False

            End Select
            ' Taking a page out of the TabControl's Controls removes that tab from the screen.
            ' When setting 5 is 1 the processed tab is renamed and the unprocessed tab kept;
            ' otherwise the unprocessed tab is removed.
            If Settings.ContainsKey(5) AndAlso Settings(5) = 1 Then
                tpYourTickets_Processed.Text = "Tickets (Processed)"

            Else
                tcOverviewScreen.Controls.Remove(tpYourTickets_UnProcessed)

            End If
            If Settings.ContainsKey(10) AndAlso Settings(10) = 1 Then
            Else
                tcOverviewScreen.Controls.Remove(tpActive)
            End If
            If Settings.ContainsKey(6) AndAlso Settings(6) = 1 Then
            Else
                tcOverviewScreen.Controls.Remove(tpTicketsSpecial)
            End If
            ' The damages tab survives only when setting 7 exists and is 1; a missing key or any
            ' other value removes it.
            If Settings.ContainsKey(7) Then
                If Settings(7) = 1 Then
                    lblUnassignedDamages.Visible = True
                    txtUnassignedDamages.Visible = True
                    BlankDamageDetails()
                Else
                    tcOverviewScreen.Controls.Remove(tpDamages)
                End If
            Else
                tcOverviewScreen.Controls.Remove(tpDamages)
            End If

            ' Lists category 2 users who are not yet in DispatchManagerGPS. An empty list disables
            ' both the combo and the add-polygon button, so a polygon cannot be added without a
            ' user.
            If Settings.ContainsKey(14) AndAlso Settings(14) = 1 Then

                PopulateListBox(cbAreaLeadHands, "tbLogin_Users", "UserID", "CONCAT(LastName, "", "", FirstName)", "UserCategoryID = 2 And UserID Not In (Select UserID From DispatchManagerGPS)", "UserID", True)
                If cbAreaLeadHands.Items.Count > 0 Then
                    cbAreaLeadHands.SelectedIndex = 0
                Else
                    cbAreaLeadHands.Enabled = False
                    btnAddNewPolygon.Enabled = False
                End If
            Else
                tcOverviewScreen.Controls.Remove(tpLocalMap)
            End If

            ' The completed tab is removed unconditionally.
            tcOverviewScreen.Controls.Remove(tpCompleted)

            If Settings.ContainsKey(41) AndAlso Settings(41) = 1 Then
            Else
                tcOverviewScreen.Controls.Remove(tpFaxCheck)
            End If
            If Settings.ContainsKey(42) AndAlso Settings(42) = 1 Then
            Else
                tcOverviewScreen.Controls.Remove(tpLookupRequired)
            End If


            If Settings.ContainsKey(17) Then
                If Settings(17) = 1 Then
                    lblUnassignedSewer.Visible = True
                    txtUnassignedSewers.Visible = True
                End If
            End If


            ' Only direct children of the remaining tabs are checked, and GetType Is needs an
            ' exact CustomDataGridView type, so subclasses or nested grids keep their font.
            ' dgvSearch1 is set separately below.
            For Each tab As TabPage In tcOverviewScreen.TabPages
                For Each tabCtrl As Control In tab.Controls
                    ' Only set the DefaultCellStyle on DataGridView objects.
                    If tabCtrl.GetType Is GetType(CustomDataGridView) Then
                        Dim grid As CustomDataGridView = DirectCast(tabCtrl, CustomDataGridView)
                        grid.ColumnHeadersDefaultCellStyle.Font =
                        New Font("Tahoma", 8, FontStyle.Bold, _
                                        GraphicsUnit.Point)
                    End If
                Next
            Next
            dgvSearch1.ColumnHeadersDefaultCellStyle.Font = _
                    New Font("Tahoma", 8, FontStyle.Bold, _
                             GraphicsUnit.Point)



            ' Runs before the SubStatus, InternalMapRef and Township hiding below and before the
            ' menu is built.
            LoadColumnInformation()

            ' A value of 0 hides SubStatus both now and permanently, with no menu item; a missing
            ' key leaves it alone.
            If Settings.ContainsKey(51) Then
                If Settings(51) = 0 Then
                    AlwaysHiddenColumns.Add("SubStatus")
                    HiddenColumns.Add("SubStatus")
                End If
            End If


            ' The search list excludes UserID 0; the cbUsers list below uses the same filter
            ' without that exclusion.
            PopulateListBoxWithEmployees(cbSearchLocator, " (UserCategoryID = 1 or UserCategoryID =2) and Archived = 0 and UserID <> 0", 0)

            'Populate CBUsers in the Load Event rather than the Default Choose Menu so we only 
            'have to do it once, rather than each time TAB is changed
            PopulateListBoxWithEmployees(cbUsers, " (UserCategoryID = 1 or UserCategoryID =2) and Archived = 0 ", 0)

            'Add an Item called Assigned Only To The Employee List so they can see only their tickets
            Dim NewComboItem As New ComboItem
            ' An ID of -1 marks the pseudo entry, inserted at index 0 so it heads the list.
            NewComboItem.ID = -1
            NewComboItem.Name = "Assigned Only"
            cbUsers.Items.Insert(0, NewComboItem)

            cbAutologFilter.SelectedIndex = 0

            timerRefreshOverview.Enabled = True

            If Settings.ContainsKey(14) Then
                If Settings(14) = 1 Then

                    ShowMap()
                    ' The handler runs on each DocumentCompleted, attaching the click handler to
                    ' whichever document has just loaded.
                    AddHandler wbMap.DocumentCompleted, Sub() wbMap.Document.AttachEventHandler("onclick", AddressOf MapDocument_Click)
                    EraseDefaultLabels()
                End If
            End If
            DontReorderColumns = False

            ' Unlike setting 51, a missing key hides these columns too; only an explicit nonzero
            ' value shows them. For example, an absent key hides InternalMapRef, while a value of
            ' 1 shows it.
            If Settings.ContainsKey(Setting.ShowMapRefInApps) Then
                If Settings(Setting.ShowMapRefInApps) = 0 Then
                    AlwaysHiddenColumns.Add("InternalMapRef")
                    HiddenColumns.Add("InternalMapRef")
                End If
            Else
                AlwaysHiddenColumns.Add("InternalMapRef")
                HiddenColumns.Add("InternalMapRef")

            End If
            If Settings.ContainsKey(Setting.ShowTownshipInAppsPages) Then
                If Settings(Setting.ShowTownshipInAppsPages) = 0 Then
                    AlwaysHiddenColumns.Add("Township")
                    HiddenColumns.Add("Township")
                End If
            Else
                AlwaysHiddenColumns.Add("Township")
                HiddenColumns.Add("Township")

            End If

            BuildContextMenuStrip()
            ' A fresh worker is created with progress and cancellation enabled but is not started
            ' here.
            BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
            BackgroundWorker1.WorkerReportsProgress = True
            BackgroundWorker1.WorkerSupportsCancellation = True

            'If LocatorID has any tickets submitted, start loading them immediately
            Try
                ' Counts assignments whose CurrentLocatorID is the current user. Any count above
                ' zero starts CompletionLoadThread. Its apartment state must be set to STA before
                ' Start, because it cannot be changed once the thread runs.
                Dim sqlCmd As String = "Select Count(AssignmentID) From tbCompletions_Assignments where CurrentLocatorID = " & UserID
                Dim TicketCount As Integer = cnn.SelectScalar(sqlCmd, True, False)
                If TicketCount > 0 Then
                    CompletionLoadThread.SetApartmentState(System.Threading.ApartmentState.STA)
                    CompletionLoadThread.Start()
                Else
                    Me.TopMost = False

                End If

            Catch
                Me.TopMost = False
            End Try

            ' Category 3 users get every button placed directly on a tab page disabled, except the
            ' four search buttons. Buttons inside nested containers are not reached.
            If UserCategoryID = 3 Then
                For Each ctl As Control In Me.tcOverviewScreen.Controls

                    If TypeOf ctl Is TabPage Then
                        For Each ctl2 As Control In ctl.Controls
                            If TypeOf ctl2 Is Button Then
                                If ctl2.Name <> "cmdFullSearch" AndAlso ctl2.Name <> "cmdIDSearch" AndAlso ctl2.Name <> "cmdRequestNumSearch" AndAlso ctl2.Name <> "cmdSearchForLocatorOrLeadHand" Then

                                    ctl2.Enabled = False
                                End If
                            End If
                        Next

                    End If
                Next
            End If

            ' Started last, so an exception anywhere earlier leaves the summary timer stopped.
            timerRefreshSummary.Start()

        Catch ex As Exception
            ' Reached from any step above, so the rest of the load, which may include the menu
            ' build and the timers, is skipped.
            Me.TopMost = False

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverviewScreen_Load: System was unable to complete the operation", "ERROR IN frmDispatchOverviewScreen_Load")
            End If
        Finally
            formLoading = False

        End Try


    End Sub


    ''' <summary>
    ''' Creates a completion form, links it back to this form and adds it to the shared collection.
    ''' Invoke then runs ShowCompletions on the thread that owns this form and waits for it, so this
    ''' can be called from a non-UI thread once the form's handle exists.
    ''' </summary>
    Public Sub NewCompletions()
        Dim Completions As New frmCompletions
        Completions.frmDispatchOverview = Me
        frmCompletionCollection.Add(Completions)
        Me.Invoke(New ShowNewCompletions(AddressOf ShowCompletions))
    End Sub

End Class
