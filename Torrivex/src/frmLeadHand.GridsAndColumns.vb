' Code for the lead-hand form that manages grid columns, fills its grids from SQL queries and
' builds a per-locator team evaluation. ColumnOrderDict, ColumnWidth and HiddenColumns hold the
' shared column layout. LoadColumnInformation fills them from an XML file next to the executable,
' BuildContextMenuStrip turns them into checkable menu items, ShowHideColumns changes them as the
' user clicks, and SaveColumnInformation writes them back. RefreshFormData chooses the active
' grid, binds it to the table that PopulateGrid returns, then refreshes the locator summary.
' PopulateTeamEvaluation runs its own query and writes one row per completing locator into
' dgvTeamGraph, plus a single totals row into dgvTeamSummary.
Imports System.Text.Encoding
Imports System.Drawing.Drawing2D
Imports System.IO
Imports VelviDex
Imports VelviDex.CodeConstructionTools
Partial Public Class frmLeadHand
    Inherits System.Windows.Forms.Form

    'form to complete completions

#Region "Create/SetupPages"


#Region "Setup"
    ''' <summary>
    ''' Write-only hand-off of the completions form. The value is stored untyped in frmCompletion,
    ''' so nothing checks here what kind of object is passed.
    ''' </summary>
    Public WriteOnly Property SetCompletionsForm() As Object
        Set(ByVal value As Object)
            frmCompletion = value
        End Set
    End Property

#End Region

#Region "SECTION 2: CONTEXT MENU CREATION AND HANDLING"


    ''' <summary>
    ''' Rebuilds the column menu from scratch, so calling it again never duplicates items. It adds
    ''' one item per key in ColumnOrderDict, skipping names in AlwaysHiddenColumns, in the
    ''' dictionary's enumeration order. An item starts checked only when its column is not in
    ''' HiddenColumns. All items share the ShowHideColumns handler, which finds the column by the
    ''' item's text, so each key must match a grid column name.
    ''' </summary>
    Private Sub BuildContextMenuStrip()

        CMSDataGridView.Items.Clear()
        For Each item In ColumnOrderDict
            If AlwaysHiddenColumns.Contains(item.Key) Then
                Continue For
            End If
            Dim check As New ToolStripMenuItem(item.Key)
            If HiddenColumns.Contains(item.Key) = False Then
                check.Checked = True
            End If
            check.CheckOnClick = True
            AddHandler check.Click, AddressOf Me.ShowHideColumns
            CMSDataGridView.Items.Add(check)
        Next
    End Sub
    ''' <summary>
    ''' Because CheckOnClick is set, Checked already holds the state the user just chose when Click
    ''' is raised. The grid is taken from the strip's SourceControl rather than a fixed field, so
    ''' the same menu works for whichever grid opened it; access to it is late bound through Object.
    ''' </summary>
    Private Sub ShowHideColumns(ByVal sender As Object, ByVal e As EventArgs)
        Dim check = CType(sender, System.Windows.Forms.ToolStripMenuItem)
        Dim strip = CType(check.GetCurrentParent, System.Windows.Forms.ContextMenuStrip)
        Dim grid As Object = strip.SourceControl
        If check.Checked Then
            HiddenColumns.Remove(check.Text)
            grid.Columns(check.Text).Visible = True
        Else
            ' Before hiding, the columns that are still visible are counted. With only one left,
            ' the item is re-checked and nothing is hidden, so the grid can never lose its last
            ' visible column. For example, with 2 visible the column is hidden; with 1 visible the
            ' click is undone.
            Dim VisibleCount As Integer = 0
            For Each column As DataGridViewColumn In grid.Columns
                If column.Visible Then
                    VisibleCount += 1
                End If
            Next
            If VisibleCount > 1 Then
                HiddenColumns.Add(check.Text)
                grid.Columns(check.Text).Visible = False
            Else
                check.Checked = True
            End If
        End If

    End Sub
#End Region

#End Region

#Region "Functions"

    ''' <summary>
    ''' Builds the team evaluation for locators whose Supervisor is the current user, over
    ''' completions in the given date range. It relies on the query's ORDER BY: rows arrive grouped
    ''' by locator, and within a locator by request and PrimaryID. Counters are therefore gathered
    ''' per locator and flushed when the next row belongs to someone else. Any error is only
    ''' reported when debug mode is reportError, and the wait cursor is always restored in Finally.
    ''' The scope parameter is not read here.
    ''' </summary>
    Private Function PopulateTeamEvaluation(ByVal scope As ScopeType, ByVal startDate As Date, ByVal endDate As Date) As Boolean

        Try
            Me.Cursor = Cursors.WaitCursor

            Dim dtr As DataRow
            Dim LocatorsFullname As String = String.Empty
            Dim LocatorID As Integer
            Dim countAssignedLocates As Integer = 0
            Dim CountExcavationDate As Integer = 0
            Dim GrandTotalPType = 0
            Dim GrandTotalMType = 0
            Dim GrandTotalNumLines = 0
            Dim GrandTotalLates = 0
            Dim GrandTotalExcavationDates = 0
            Dim GrandTotalAssignedLocates = 0
            Dim rowIndex As Integer

            With dgvTeamGraph

                rowIndex = -1

                Dim RowCount As Integer = 0

                Dim DateScope As String = String.Empty
                .Rows.Clear()

                ' Start date is inclusive from midnight and end date is exclusive at midnight.
                ' Month and day are written without leading zeros. This fragment is then spliced
                ' into the WHERE clause below.
                Dim strSQL As String = " DateCompleted >= '" & startDate.Year & "-" & startDate.Month & "-" & startDate.Day & "  00:00:00' and DateCompleted < '" & endDate.Year & "-" & endDate.Month & "-" & endDate.Day & "  00:00:00'"

                '<StateCode>
                strSQL = " SELECT tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.ExcavationDate, " & _
                  "tbCompletions_Assignments.SubRegionID, tbCompletions_Assignments.LocateTypeID, tbCompletions_Assignments.LocateStatusID, " & _
                  "tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
                  "tbLogin_Users.UserID, tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, tbCompletions_Assignments.CallTypeID, " & _
                  "tbCompletions_AuxiliaryDetails.PrimaryID, tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
                  "tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
                  "tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName " & _
                   "FROM (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
                      "      WHERE Supervisor = " & modGV.UserID & " and tbCompletions_Billing.FieldValue <> 0 and tbCompletions_Primary.CompletingLocatorID is not null and " & strSQL & "  ORDER BY tbLogin_Users.LastName, tbLogin_Users.FirstName, " & _
                      "tbCompletions_Assignments.RequestNumber, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                      "tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_UtilityBillingCategories.FieldTypeCat "
                '</StateCode>

                Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)
                dtr = Nothing
                ' LastPrimary tracks the previous PrimaryID, so a completion that spans several
                ' utility and billing rows is counted once. LastLocator and LastDate are not read
                ' afterwards.
                Dim LastPrimary As Integer = -1
                Dim LastLocator As Integer = -1
                Dim LastDate As Date
                Dim Current As Integer = 0

                For I = 0 To dt.Rows.Count - 1
                    dtr = dt.Rows(I)
                    LocatorsFullname = dtr("FirstName") & " " & dtr("LastName")
                    LocatorID = dtr("CompletingLocatorID")

                    ' Consecutive rows with the same PrimaryID belong to one completion, so the
                    ' request counter and the late check run only on the first of them.
                    If dtr("PrimaryID") <> LastPrimary Then
                        CountExcavationDate += 1
                        LastPrimary = dtr("PrimaryID")
                        ' A request is counted as late only for Standard, ProjectWork and Planning
                        ' call types, when DateDiff in minutes from DateCompleted to
                        ' ExcavationDate is negative. For example, completed at 10:30 with
                        ' excavation at 10:00 gives -30, which counts; completed at 09:45 gives
                        ' 15, which does not.
                        If (dtr("CallTypeID") = CallType.Standard Or dtr("CallTypeID") = CallType.ProjectWork Or dtr("CallTypeID") = CallType.Planning) And DateDiff(DateInterval.Minute, CDate(dtr("DateCompleted")), CDate(dtr("ExcavationDate"))) < 0 Then countAssignedLocates += 1
                    End If

                    ' For the five listed utilities, only category M values add to
                    ' GrandTotalPType, which fills the LacUnits cell. For every other utility,
                    ' categories M, S, P and CB add to GrandTotalMType, which fills NonLacUnits.
                    ' Rows in other categories add nothing.
                    If dtr("UtilityID") = Utilities.CalvilixGas Or dtr("UtilityID") = Utilities.SolroVia Or dtr("UtilityID") = Utilities.AlreTia Or dtr("UtilityID") = Utilities.LorvaLio Or dtr("UtilityID") = Utilities.SyreRex Then
                        If (dtr("UtilityBillingCatID") = BillingCategories.M) Then
                            GrandTotalPType += dtr("FieldValue")
                        End If
                    Else
                        If dtr("UtilityBillingCatID") = BillingCategories.M Or dtr("UtilityBillingCatID") = BillingCategories.S Or dtr("UtilityBillingCatID") = BillingCategories.P Or dtr("UtilityBillingCatID") = BillingCategories.CB Then
                            GrandTotalMType += dtr("FieldValue")
                        End If
                    End If

                    ' A locator's row is written only when the next row has a different
                    ' CompletingLocatorID. The last row has no successor, so it is skipped here
                    ' and handled after the loop.
                    If I < dt.Rows.Count - 1 Then
                        If dt.Rows(I + 1)("CompletingLocatorID") <> LocatorID Then
                            .Rows.Add()
                            ' Current counts the rows added so far, which keeps it equal to the
                            ' index of the row just added, because the grid was cleared at the
                            ' start.
                            .Rows(Current).Cells(TeamGridPosition.ID).Value = LocatorID
                            .Rows(Current).Cells(TeamGridPosition.Name).Value = LocatorsFullname
                            .Rows(Current).Cells(TeamGridPosition.LacUnits).Value = GrandTotalPType
                            .Rows(Current).Cells(TeamGridPosition.NonLacUnits).Value = GrandTotalMType
                            .Rows(Current).Cells(TeamGridPosition.NumLates).Value = countAssignedLocates
                            .Rows(Current).Cells(TeamGridPosition.NumRequests).Value = CountExcavationDate
                            Current += 1
                            LocatorsFullname = dtr("FirstName") & " " & dtr("LastName")
                            LocatorID = dtr("CompletingLocatorID")
                            ' The per-locator sums are folded into the team totals before being
                            ' reset. Lates and excavation counts go into the matching totals,
                            ' while P-type units go into GrandTotalNumLines and M-type units into
                            ' GrandTotalLates. The totals row below places those last two in its
                            ' cells 2 and 3.
                            GrandTotalNumLines += GrandTotalPType
                            GrandTotalLates += GrandTotalMType
                            GrandTotalExcavationDates += CountExcavationDate
                            GrandTotalAssignedLocates += countAssignedLocates
                            GrandTotalPType = 0
                            GrandTotalMType = 0
                            countAssignedLocates = 0
                            CountExcavationDate = 0
                            ' Resetting LastPrimary makes the next locator's first completion
                            ' count even if it shares the previous PrimaryID.
                            LastPrimary = -1
                        End If
                    End If


                Next
                ' Flushes the last locator. This row is added even when the query returns nothing,
                ' giving a row with ID 0, an empty name and zero counts.
                .Rows.Add()
                .Rows(Current).Cells(TeamGridPosition.ID).Value = LocatorID
                .Rows(Current).Cells(TeamGridPosition.Name).Value = LocatorsFullname
                .Rows(Current).Cells(TeamGridPosition.LacUnits).Value = GrandTotalPType
                .Rows(Current).Cells(TeamGridPosition.NonLacUnits).Value = GrandTotalMType
                .Rows(Current).Cells(TeamGridPosition.NumLates).Value = countAssignedLocates
                .Rows(Current).Cells(TeamGridPosition.NumRequests).Value = CountExcavationDate
                Current += 1
                GrandTotalNumLines += GrandTotalPType
                GrandTotalLates += GrandTotalMType
                GrandTotalExcavationDates += CountExcavationDate
                GrandTotalAssignedLocates += countAssignedLocates
                ' The summary grid always holds exactly one row: request count, the P-type total,
                ' the M-type total and the late count, in cells 1 to 4.
                dgvTeamSummary.Rows.Clear()
                dgvTeamSummary.Rows.Add()
                dgvTeamSummary.Rows(0).Cells(0).Value = "Summary"
                dgvTeamSummary.Rows(0).Cells(1).Value = GrandTotalExcavationDates
                dgvTeamSummary.Rows(0).Cells(2).Value = GrandTotalNumLines
                dgvTeamSummary.Rows(0).Cells(3).Value = GrandTotalLates
                dgvTeamSummary.Rows(0).Cells(4).Value = GrandTotalAssignedLocates

            End With

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "PopulateTeamEvaluation: System was unable to complete the operation", "ERROR IN PopulateTeamEvaluation")
        Finally

            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Returns the shared lead query for the caller's clauses, or Nothing on any failure, which
    ''' callers then bind directly as a DataSource. WhereClause, groupbyClause and OrderByClause are
    ''' appended in that order with no separators. Each must therefore bring its own keyword and
    ''' leading space. The grid parameter is not used in building the query.
    ''' </summary>
    Private Function PopulateGrid(ByVal grid As CustomDataGridView, ByVal WhereClause As String, Optional ByVal OrderByClause As String = "", Optional ByVal groupbyClause As String = "") As DataTable
        Try
            Dim colsLocate = ""
            ' Optional columns are added only when a setting exists and equals 1. Each fragment
            ' ends with a comma, because more columns always follow it in the select list.
            If Settings.ContainsKey(Setting.ShowMapRefInApps) AndAlso Settings(Setting.ShowMapRefInApps) = 1 Then
                colsLocate = " tbCompletions_Assignments.InternalMapRef, "
            End If
            If Settings.ContainsKey(Setting.ShowTownshipInAppsPages) AndAlso Settings(Setting.ShowTownshipInAppsPages) = 1 Then
                colsLocate &= "tbCompletions_Assignments.Township, "
            End If

            Dim selectcol = ""
            Dim joincol = ""
            ' Sample or assignment mode adds an AreaID column and an extra join that matches NNX
            ' against MapReference. The two fragments are inserted together, so the selected
            ' column always has its table joined.
            If Settings.ContainsKey(Setting.SampleOrAssignmentModeEnabled) AndAlso Settings(Setting.SampleOrAssignmentModeEnabled) = 1 Then
                selectcol = " DispatchNNX.AreaID, "
                joincol = " JOIN DispatchNNX on NNX = MapReference "
            End If

            '<StateCode>

            '</StateCode>
            Dim strLeadsSQL As String = _
           " SELECT DISTINCT tbCompletions_Assignments.AssignmentID, " & _
               " tbCompletions_Primary.PrimaryID as 'SubNum', " & _
               " tbCompletions_Primary.Archived, " & _
               " tbCompletions_Assignments.CallDate as 'Call Date', " & _
               " tbCompletions_Assignments.Latitude, " & _
               " tbCompletions_Assignments.Longitude, " & _
               " tbCompletions_Assignments.RequestNumber as 'RequestNum', " & _
               " tbCompletions_Primary.DateCompleted as 'Date Completed', " & _
               " tbCompletions_Assignments.CallTypeID, " & _
               " tbCompletions_Assignments.Remarks, " & _
               " tbCompletions_Assignments.TransmitDate, " & _
               " tbCompletions_Assignments.AppointmentDate as 'App Date', " & _
               " tbCompletions_Assignments.SubRequestNumber as 'WAP', " & _
               " tbCompletions_Assignments.ExcavationDate as 'Work to Begin Date', " & _
               "tbCompletions_Assignments.OriginalExcavationDate as 'Orig. Excavation Date', " & _
               " tbAdmin_SubRegionsList.SubRegionDesc as 'City', " & _
               " tbCompletions_Assignments.LocateAddress as 'Street Name', " & _
               " tbCompletions_Assignments.StartHouseNumber as 'House #', " & _
               " tbCompletions_Assignments.MapReference as 'MapRef', " & _
               colsLocate & _
               " tbCompletions_Assignments.EntryDate, " & _
               " tbCompletions_Assignments.RegionID, " & _
               " tbCompletions_Assignments.AutologgedComments, " & _
               " tbCompletions_Assignments.CurrentLocatorID as 'Assigned ID', " & _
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
                selectcol & _
               " Concat(tbLogin_Users.FirstName, ' ', tbLogin_Users.LastName) as 'Assigned Name'," & _
               "tbCompletions_Assignments.bSiteMeetRequired, " & _
               " if(tbCompletions_Assignments.AssignmentID in (Select AssignmentID from tbCompletions_Autolog where DescID=23),1,0) as isPrinted " & _
               "FROM tbCompletions_Assignments JOIN tbAdmin_CallType USING (CallTypeID) " & _
               "JOIN tbAdmin_RegionList USING (RegionID) " & _
               "JOIN tbLogin_Users ON tbCompletions_Assignments.CurrentLocatorID = tbLogin_Users.UserID " & _
               "JOIN tbAdmin_SubRegionsList USING (SubRegionID) " & _
               "JOIN tbAdmin_LocateType USING (LocateTypeID) " & _
               "JOIN tbAdmin_LocateStatus USING (LocateStatusID) " & _
                "JOIN tbCompletions_Primary USING (AssignmentID) " & _
               "JOIN tbAdmin_Excavators USING (ExcavatorID) " & _
                "JOIN tbCompletions_AssignmentPolygons USING (AssignmentID) " & _
               "JOIN tbAdmin_SubStatus USING (SubStatusID) " & _
               joincol & _
                WhereClause & groupbyClause & OrderByClause

            ' Inner joins drop any assignment lacking a matching row in a joined table, including
            ' the polygons table. DISTINCT collapses identical rows that several polygon matches
            ' would produce. Meeting Req is Required when ExtentOfWork or Remarks contains "meet"
            ' or bSiteMeetRequired is true. isPrinted is 1 when an autolog row with DescID 23
            ' exists.
            Return cnn.SelectTable(strLeadsSQL, True, False)
        Catch
            Return Nothing
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Rebinds only the currently active grid. dgvLocatesToAssign shows unarchived work assigned to
    ''' the user, and dgvOutstandingWork shows unarchived work of locators the user supervises. Any
    ''' other grid is left unbound, but the locator summary is still refreshed. It returns False
    ''' only when an exception is caught.
    ''' </summary>
    Public Function RefreshFormData(ByVal retainSelectedRows As Boolean) As Boolean

        Try

            txtLocateAreaDesc.Text = UserName
            ' DontReorderColumns is held True only while the DataSource is replaced, and is
            ' cleared straight after.
            DontReorderColumns = True
            Dim grid = DetermineActiveGrid()

            If grid.Name = "dgvLocatesToAssign" Then

                grid.DataSource = PopulateGrid(grid, " WHERE CurrentLocatorID = " & UserID & " and tbCompletions_Primary.Archived =" & False)

            ElseIf grid.Name = "dgvOutstandingWork" Then
                grid.DataSource = PopulateGrid(grid, " WHERE tbLogin_Users.Supervisor = " & UserID & " and tbCompletions_Primary.Archived =" & False)

            End If
            DontReorderColumns = False


            PopulateLocatorSummary()
            Return True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmLeadHand.RefreshFormData: System was unable to complete the operation", "ERROR IN frmLeadHand.RefreshFormData")
            Return False
        Finally

        End Try


    End Function

    ''' <summary>
    ''' Restores the saved column layout. Order indexes come from row position in the file, starting
    ''' at 0, and widths from the file's values. The typed columns are declared before ReadXml so
    ''' widths load as integers. The existing dictionaries are replaced only when the file has rows.
    ''' HiddenColumns is added to rather than cleared. Any error, such as a duplicate column name
    ''' failing on Add, is swallowed and can leave the dictionaries partly filled.
    ''' </summary>
    Private Sub LoadColumnInformation()
        Try
            If File.Exists(Application.StartupPath & "\ColumnInformationLeadhand.xml") Then
                Dim dt As New DataTable("ColumnLeadhand")
                dt.Columns.Add("ColumnName", GetType(String))
                dt.Columns.Add("ColumnWidth", GetType(Integer))
                dt.Columns.Add("Visible", GetType(String))
                dt.ReadXml(Application.StartupPath & "\ColumnInformationLeadhand.xml")
                If dt.Rows.Count > 0 Then
                    ColumnOrderDict = New Dictionary(Of String, Integer)
                    ColumnWidth = New Dictionary(Of String, Integer)
                    Dim i As Integer = 0
                    For Each row As DataRow In dt.Rows
                        ColumnOrderDict.Add(row("ColumnName"), i)
                        ColumnWidth.Add(row("ColumnName"), row("ColumnWidth"))
                        If row("Visible") = "False" Then
                            HiddenColumns.Add(row("ColumnName"))
                        End If
                        i += 1
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the layout with rows sorted by ColumnOrderDict value, so the file's row order is the
    ''' display order that LoadColumnInformation turns back into indexes. For example, A=2, B=0, C=1
    ''' is written as B, C, A and reloaded as B=0, C=1, A=2. A column without a stored width is
    ''' saved as 100. Errors are swallowed.
    ''' </summary>
    Private Sub SaveColumnInformation()
        Try

            Dim SortedDict = From pair In ColumnOrderDict Order By pair.Value
            Dim OrderedDictKeyVal = SortedDict.ToDictionary(Function(p) p.Key, Function(p) p.Value)
            Dim dt As New DataTable("ColumnLeadhand")
            dt.Columns.Add("ColumnName")
            dt.Columns.Add("ColumnWidth")
            dt.Columns.Add("Visible")
            For Each kvp In OrderedDictKeyVal
                Dim dr As DataRow = dt.NewRow()
                dr("ColumnName") = kvp.Key
                If ColumnWidth.ContainsKey(kvp.Key) Then
                    dr("ColumnWidth") = ColumnWidth.Item(kvp.Key)
                Else
                    dr("ColumnWidth") = 100
                End If
                If HiddenColumns.Contains(kvp.Key) Then
                    dr("Visible") = "False"
                Else
                    dr("Visible") = "True"
                End If
                dt.Rows.Add(dr)
            Next
            dt.WriteXml(Application.StartupPath & "\ColumnInformationLeadhand.xml")
        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Closing the form in any way runs ExitLeadHandOverview.
    ''' </summary>
    Private Sub frmLeadHand_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ExitLeadHandOverview()
    End Sub

End Class
