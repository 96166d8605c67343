Imports System.Net.Mail
Imports VelviDex
Imports System.Globalization
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    Private Sub ReorderColumns(ByVal grid As CustomDataGridView)
        Try
            If ColumnOrderDict.Count <= grid.Columns.Count Then
                Dim sortedlist = From entry In ColumnOrderDict Order By entry.Value Ascending
                Dim d = sortedlist.ToDictionary(Function(p) p.Key, Function(p) p.Value)
                For Each pair In d
                    If grid.Columns.Contains(pair.Key) Then
                        grid.Columns(pair.Key).DisplayIndex = pair.Value
                    End If
                Next
            Else
                System.IO.File.Delete(Application.StartupPath & "\ColumnInformationDispatcher.xml")
                ' We have added columns
                ColumnOrderDict = New Dictionary(Of String, Integer)
                ColumnOrderDict.Add("Call Date", 0)
                ColumnOrderDict.Add("Work to Begin Date", 1)
                ColumnOrderDict.Add("Orig. Excavation Date", 2)
                ColumnOrderDict.Add("Call Type", 3)
                ColumnOrderDict.Add("RequestNum", 4)
                ColumnOrderDict.Add("SubNum", 5)
                ColumnOrderDict.Add("Status", 6)
                ColumnOrderDict.Add("SubStatus", 7)
                ColumnOrderDict.Add("City", 8)
                ColumnOrderDict.Add("Excavator", 9)
                ColumnOrderDict.Add("ThirdParty", 10)
                ColumnOrderDict.Add("MapRef", 11)
                ColumnOrderDict.Add("InternalMapRef", 12)
                ColumnOrderDict.Add("House #", 13)
                ColumnOrderDict.Add("Street Name", 14)
                ColumnOrderDict.Add("Type of Work", 15)
                ColumnOrderDict.Add("Trans. Type", 16)
                ColumnOrderDict.Add("WAP", 17)
                ColumnOrderDict.Add("Region", 18)
                ColumnOrderDict.Add("Community", 19)
                ColumnOrderDict.Add("Date Completed", 20)
                ColumnOrderDict.Add("Assigned Name", 21)
                ColumnOrderDict.Add("Meeting Req", 22)
                ColumnOrderDict.Add("App Date", 23)
                ColumnOrderDict.Add("ThirdPartyID", 24)
                ColumnOrderDict.Add("Area", 25)
                ColumnOrderDict.Add("ManagerArea", 26)
                ColumnOrderDict.Add("Township", 27)
                ColumnOrderDict.Add("Completed By", 28)

                ColumnWidth = New Dictionary(Of String, Integer)
                ColumnWidth.Add("Call Date", 100)
                ColumnWidth.Add("Work to Begin Date", 100)
                ColumnWidth.Add("Orig. Excavation Date", 100)
                ColumnWidth.Add("Call Type", 100)
                ColumnWidth.Add("RequestNum", 100)
                ColumnWidth.Add("SubNum", 100)
                ColumnWidth.Add("Status", 100)
                ColumnWidth.Add("SubStatus", 100)
                ColumnWidth.Add("City", 100)
                ColumnWidth.Add("Company", 100)
                ColumnWidth.Add("ThirdParty", 100)
                ColumnWidth.Add("MapRef", 100)
                ColumnWidth.Add("InternalMapRef", 100)
                ColumnWidth.Add("House #", 100)
                ColumnWidth.Add("Street Name", 100)
                ColumnWidth.Add("Type of Work", 100)
                ColumnWidth.Add("Trans. Type", 100)
                ColumnWidth.Add("WAP", 100)
                ColumnWidth.Add("Region", 100)
                ColumnWidth.Add("Community", 100)
                ColumnWidth.Add("Date Completed", 100)
                ColumnWidth.Add("Assigned Name", 100)
                ColumnWidth.Add("Meeting Req", 100)
                ColumnWidth.Add("App Date", 100)
                ColumnWidth.Add("ThirdPartyID", 100)
                ColumnWidth.Add("Area", 100)
                ColumnWidth.Add("ManagerArea", 100)
                ColumnWidth.Add("Township", 100)
                ColumnWidth.Add("Completed By", 100)
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " ReorderColumns: System was unable to complete the operation", "ERROR IN ReorderColumns")
        End Try
    End Sub
    Private Sub ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles dgvActiveTickets.ColumnDisplayIndexChanged, dgvYourTickets_Processed.ColumnDisplayIndexChanged, dgvYourTickets_Unprocessed.ColumnDisplayIndexChanged, dgvTicketsSpecial.ColumnDisplayIndexChanged, dgvOverviewScreen.ColumnDisplayIndexChanged, dgvFax.ColumnDisplayIndexChanged, dgvFaxCheck.ColumnDisplayIndexChanged, dgvFaxed.ColumnDisplayIndexChanged, dgvSearch1.ColumnDisplayIndexChanged, dgvLookupRequired.ColumnDisplayIndexChanged
        If DontReorderColumns Then Exit Sub
        Try
            Dim templist As New List(Of KeyValuePair(Of String, Integer))(ColumnOrderDict)
            For Each pair As KeyValuePair(Of String, Integer) In templist
                If sender.Columns.Contains(pair.Key) Then
                    ColumnOrderDict(pair.Key) = sender.Columns(pair.Key).DisplayIndex
                End If
            Next
            ColumnOrderDict(e.Column.Name) = e.Column.DisplayIndex
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " ColumnDisplayIndexChanged: System was unable to complete the operation", "ERROR IN ColumnDisplayIndexChanged")
        End Try
    End Sub

    Private Function PopulateGrid(ByVal grid As CustomDataGridView, ByVal WhereClause As String, Optional ByVal OrderByClause As String = "", Optional ByVal groupbyClause As String = "") As DataTable
        Try
            Dim IMRString As String = ""
            If Settings.ContainsKey(Setting.ShowMapRefInApps) AndAlso Settings(Setting.ShowMapRefInApps) = 1 Then
                IMRString = " tbCompletions_Assignments.InternalMapRef, "
            End If

            If Settings.ContainsKey(Setting.ShowTownshipInAppsPages) AndAlso Settings(Setting.ShowTownshipInAppsPages) = 1 Then
                IMRString = IMRString + " tbCompletions_Assignments.Township, "
            End If

            Dim AreaID As String = ""
            Dim Areas As String = ""
            If Settings.ContainsKey(guSetting.AutoDispatchEnabled) AndAlso Settings(guSetting.AutoDispatchEnabled) = 1 Then
                AreaID = " DispatchNNX.AreaID, DispatchAreas.AreaNameShort as 'Area', DispatchManagerAreas.ManagerAreaName as 'ManagerArea', "
                Areas = " JOIN DispatchNNX on NNX = MapReference Join DispatchAreas on DispatchAreas.AreaID = DispatchNNX.AreaID Join DispatchManagerAreas Using(ManagerAreaID) "
            End If

            'joined or infield fields
            Dim joinedAreaID As String = ""
            Dim joinedAreas As String = ""
            If Settings.ContainsKey(EnumSettings.e_ManagerArea) AndAlso Settings(EnumSettings.e_ManagerArea) = 1 Then
                joinedAreaID = " DispatchAreas.AreaNameShort as Area, DispatchManagerAreas.ManagerAreaName as ManagerArea, "
                joinedAreas = "left join DispatchAreas using(AreaID) left join DispatchManagerAreas on DispatchAreas.ManagerAreaID = DispatchManagerAreas.ManagerAreaID "
            End If

            Dim strSQL As String = " SELECT DISTINCT tbCompletions_Assignments.AssignmentID, " _
                 & " tbCompletions_Primary.PrimaryID as 'SubNum', " _
                 & " tbCompletions_Primary.Archived, " _
                 & " tbCompletions_Assignments.CallDate as 'Call Date', " _
                 & " tbCompletions_Assignments.Latitude, " _
                 & " tbCompletions_Assignments.Longitude, " _
                 & " tbCompletions_Assignments.RequestNumber as 'RequestNum', " _
                 & " tbCompletions_Primary.DateCompleted as 'Date Completed', " _
                 & " tbCompletions_Primary.CompletingLocatorID as 'CLID', " _
                 & " (Select IF(CLID = 0, '', Concat(tbLogin_Users.FirstName, ' ', tbLogin_Users.LastName)) from tbCompletions_Primary join tbLogin_Users on tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID Where CompletingLocatorID = CLID AND PrimaryID = SubNum) as 'Completed By', " _
                 & " tbCompletions_Assignments.CallTypeID, " _
                 & " tbCompletions_Assignments.Remarks, " _
                 & " tbCompletions_Assignments.TransmitDate, " _
                 & " tbCompletions_Assignments.AppointmentDate as 'App Date', " _
                 & " tbCompletions_Assignments.SubRequestNumber as 'WAP', " _
                 & " tbCompletions_Assignments.ExcavationDate as 'Work to Begin Date', " _
                 & " tbCompletions_Assignments.OriginalExcavationDate as 'Orig. Excavation Date', " _
                 & " tbAdmin_SubRegionsList.SubRegionDesc as 'City', " _
                 & " tbCompletions_Assignments.LocateAddress as 'Street Name', " _
                 & " tbCompletions_Assignments.StartHouseNumber as 'House #', " _
                 & " tbCompletions_Assignments.MapReference as 'MapRef', " _
                 & " tbCompletions_Assignments.CurrentLocatorID as 'Assigned ID', " _
                 & IMRString _
                 & " tbCompletions_Assignments.EntryDate, " _
                 & " tbCompletions_Assignments.RegionID, " _
                 & " tbCompletions_Assignments.AutologgedComments, " _
                 & " tbCompletions_Assignments.CurrentLocatorID, " _
                 & " tbCompletions_Assignments.ExtentOfWork, " _
                 & " tbCompletions_Assignments.LocateStatusID, " _
                 & " tbCompletions_Assignments.SubStatusID, " _
                 & " tbCompletions_Assignments.TypeOfWork as 'Type of Work', " _
                 & " tbAdmin_LocateStatus.LocateStatusDesc as 'Status', " _
                 & " tbAdmin_SubStatus.SubStatusDesc as 'SubStatus', " _
                 & " tbAdmin_Excavators.ExcavatorName as 'Excavator', " _
                 & " tbAdmin_RegionList.RegionDesc as 'Region', " _
                 & " tbCompletions_Assignments.LocateSubDivision as 'Community', " _
                 & " tbAdmin_CallType.CallTypeDesc as 'Call Type', " _
                 & " tbAdmin_LocateType.LocateTypeDesc as 'Trans. Type', " _
                 & " If(ExtentOfWork like '%meet%', 'Required', If(Remarks like '%meet%', 'Required', If(bSiteMeetRequired = true, 'Required', 'None'))) as 'Meeting Req', " _
                 & AreaID _
                 & joinedAreaID _
                 & " Concat(tbLogin_Users.FirstName, ' ', tbLogin_Users.LastName) as 'Assigned Name'," _
                 & "tbCompletions_Assignments.bSiteMeetRequired, " _
                 & " if(tbCompletions_Assignments.AssignmentID in (Select AssignmentID from tbCompletions_Autolog where DescID=23),1,0) as isPrinted" _
                 & " FROM tbCompletions_Assignments JOIN tbAdmin_CallType USING (CallTypeID) JOIN tbAdmin_RegionList USING (RegionID) JOIN tbLogin_Users ON tbCompletions_Assignments.CurrentLocatorID = tbLogin_Users.UserID JOIN tbAdmin_SubRegionsList USING (SubRegionID) JOIN tbAdmin_LocateType USING (LocateTypeID) JOIN tbAdmin_LocateStatus USING (LocateStatusID) JOIN tbCompletions_Primary USING (AssignmentID) JOIN tbCompletions_AuxiliaryDetails USING (PrimaryID) JOIN tbAdmin_Excavators USING (ExcavatorID) JOIN tbCompletions_AssignmentPolygons USING (AssignmentID) JOIN tbAdmin_SubStatus USING (SubStatusID) " _
                 & Areas _
                 & joinedAreas _
                 & WhereClause _
                 & groupbyClause _
                 & OrderByClause

            Return cnn.SelectTable(strSQL, True, False)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " PopulateGrid: System was unable to complete the operation", "ERROR IN PopulateGrid")
            Return Nothing
        Finally
        End Try
    End Function

    Private Sub CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOverviewScreen.CellDoubleClick, dgvSearch1.CellDoubleClick, dgvTicketsSpecial.CellDoubleClick, dgvYourTickets_Processed.CellDoubleClick, dgvYourTickets_Unprocessed.CellDoubleClick, dgvFax.CellDoubleClick, dgvFaxed.CellDoubleClick, dgvFaxCheck.CellDoubleClick, dgvActiveTickets.CellDoubleClick, dgvLookupRequired.CellDoubleClick
        If (e.RowIndex = -1) Then : Exit Sub : End If

        Dim AssignmentID As String = sender.Rows(e.RowIndex).Cells(0).Value
        Dim PrimaryID As String = sender.Rows(e.RowIndex).Cells("SubNum").Value
        OpenTicket(AssignmentID, PrimaryID, False)
    End Sub

    Private Sub PerformanceGrids_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvLocatorSummary.SelectionChanged
        sender.ClearSelection()
    End Sub

    Private Sub PopulateMyActivityLog(ByVal WhereClause As String, Optional ByVal OrderByClause As String = "Order By logDate Desc")
        Try
            Dim str As String = "Select AutologID, AssignmentID, RequestNumber, logDate, AutologDesc, Explaination" _
                & " from tbCompletions_Autolog" _
                & " Join tbAdmin_AutologDesc on tbCompletions_Autolog.DescID = tbAdmin_AutologDesc.AutologDescID" _
                & " Join tbCompletions_Assignments Using (AssignmentID)" _
                & " Where UserID = " & UserID & " " _
                & WhereClause & " " _
                & OrderByClause
            Dim dt As DataTable = cnn.SelectTable(str, True, False)
            dgvMyActivityLog.DataSource = dt
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " PopulateMyActivityLog: System was unable to complete the operation", "ERROR IN PopulateMyActivityLog")
        End Try
    End Sub

    Private Sub cbAutologFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAutologFilter.SelectedIndexChanged
        RefreshFormData(True, False, False, "Unused")
        dgvMyActivityLog.Focus()
    End Sub

    Private Sub SetupMyActivityLog() Handles dgvMyActivityLog.DataBindingComplete
        Try
            For Each col As DataGridViewColumn In dgvMyActivityLog.Columns
                If col.Name.Equals("AutologID") OrElse col.Name.Equals("bFieldAdded") OrElse col.Name.Equals("UserID") OrElse col.Name.Equals("AssignmentID") Then
                    col.Visible = False
                ElseIf col.Name.Equals("Explaination") Then
                    col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                End If
            Next
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " SetupMyActivityLog: System was unable to complete the operation", "ERROR IN SetupMyActivityLog")
        End Try
    End Sub

    Private Sub dgvMyActivityLog_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMyActivityLog.CellDoubleClick
        If e.ColumnIndex = 5 Then ' Opens The full Autolog in a messageBox showing the entire message
            Dim MyText As String = cnn.SelectScalar("Select Explaination From tbCompletions_Autolog Where AutologID = " & dgvMyActivityLog.SelectedRows(0).Cells.Item(0).Value, True, False)
            Dim autologMessageBox As New CustomMessageBox(2, MyText, "Full Autolog Message", Nothing)
            autologMessageBox.ShowDialog()
        ElseIf e.ColumnIndex = 2 Then
            ' Opens the ticket pointed to by the Autolog Entry
            ' IF ticket already is open bring it to the front
            Dim dt As DataTable
            Dim Result As DBResult
            Result = cnnServerConnection.SelectTable("Select PrimaryID From tbCompletions_Primary Where AssignmentID = " & dgvMyActivityLog.SelectedRows(0).Cells.Item(1).Value, True, False)
            dt = Result.result
            If dt.Rows.Count = 1 Then
                OpenTicket(dgvMyActivityLog.SelectedRows(0).Cells.Item(1).Value, dt.Rows(0).Item(0), True)
            ElseIf dt.Rows.Count > 1 Then
                JumpToNewSearch("RequestNumber", dgvMyActivityLog.SelectedRows(0).Cells.Item(2).Value)
            End If
        End If
    End Sub

    Private Sub JumpToNewSearch(ByVal SearchField As String, ByVal Value As String)
        tcOverviewScreen.SelectedTab = tcOverviewScreen.TabPages("tpSearchScreen")
        OpenNewSearchTab(tcSearchControl.TabPages(tcSearchControl.TabPages.Count - 1))
        tcSearchControl.SelectedTab = tcSearchControl.TabPages(tcSearchControl.TabPages.Count - 2)
        SearchBy(SearchField, Value)
    End Sub

    ' Check the collection to see if it's open
    Public Sub OpenTicket(ByVal AssignmentID As String, ByVal PrimaryID As String, Optional ByVal newWindow As Boolean = False)
        Try
            Dim WasFound As Boolean = False
            For Each screen As frmCompletions In frmCompletionCollection
                If Not screen.Assignment Is Nothing And Not screen.Primary Is Nothing Then
                    If screen.Assignment.GetFieldValue("AssignmentID") = AssignmentID And screen.Primary.GetFieldValue("PrimaryID") = PrimaryID Then
                        screen.RestoreWindowState()
                        screen.Activate()
                        WasFound = True
                        Exit Sub
                    End If
                End If
            Next
            If newWindow = False Then
                Cursor = Windows.Forms.Cursors.WaitCursor
                If AssignmentID = String.Empty Or PrimaryID = String.Empty Then
                Else
                    If frmCompletionCollection.Count = 0 Then
                        Call NewCompletions()
                    End If
                    frmCompletionCollection.Item(0).Show()
                    frmCompletionCollection.Item(0).UpdateAssignment()
                    frmCompletionCollection.Item(0).UnloadCompletionsForm()
                    If frmCompletionCollection(0).LoadAssignment(CLng(AssignmentID), CLng(PrimaryID)) Then
                        frmCompletionCollection(0).DisplayAssignmentIfPossible(True)
                        frmCompletionCollection(0).UpdateDisplay()
                        frmCompletionCollection(0).RestoreWindowState()
                        frmCompletionCollection(0).Activate()
                    Else
                        MsgBox("Due to a connection issue, the requested ticket was not loaded", , "Connection Issue")
                    End If
                End If
                Cursor = Windows.Forms.Cursors.Default
            Else
                If WasFound Then
                    Exit Sub
                Else
                    Cursor = Windows.Forms.Cursors.WaitCursor
                    If AssignmentID = String.Empty Or PrimaryID = String.Empty Then
                    Else
                        Dim newScreen As New frmCompletions
                        newScreen.Opacity = 100
                        newScreen.frmDispatchOverview = Me
                        frmCompletionCollection.Add(newScreen)

                        newScreen.StartLoadedAssignmentID = CLng(AssignmentID)
                        newScreen.StartLoadedPrimaryID = CLng(PrimaryID)
                        newScreen.Show()

                        newScreen.RestoreWindowState()
                        newScreen.Activate()
                    End If
                    Cursor = Windows.Forms.Cursors.Default
                End If
            End If


        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " OpenTicket: System was unable to complete the operation", "ERROR IN OpenTicket")
        End Try
    End Sub

#Region " Mapping "
    Private Sub btnSaveRegions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveRegions.Click
        Dim raw As String = wbMap.Document.GetElementById("polys").InnerText 'get raw polys
        Dim polys() As String = raw.Split("|")
        Dim inserts As New List(Of String)
        Try
            For Each poly As String In polys
                If poly = "" Then Continue For
                Dim gps() As String = poly.Split(" ")
                Dim ID As Integer = gps(0)
                Dim index As Integer = 0
                For Each point As String In gps
                    If index = 0 Then index += 1 : Continue For
                    Dim latlong() As String = point.Split(",")
                    Dim latValue, lngValue As Double
                    If Not Double.TryParse(latlong(0), NumberStyles.Float, CultureInfo.InvariantCulture, latValue) OrElse Not Double.TryParse(latlong(1), NumberStyles.Float, CultureInfo.InvariantCulture, lngValue) Then Continue For
                    Dim lat As String = latValue.ToString("R", CultureInfo.InvariantCulture)
                    Dim lng As String = lngValue.ToString("R", CultureInfo.InvariantCulture)
                    inserts.Add("Insert Into DispatchAreaGPS (AreaID, Lat, Lng) Values (" & ID & "," & lat & "," & lng & ")")
                Next
            Next
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " btnSaveRegions_Click: System was unable to complete the operation", "ERROR IN btnSaveRegions_Click")
            Exit Sub
        End Try
        cnn.ExecuteNonQuery("Truncate Table DispatchAreaGPS")
        For Each insertSql As String In inserts
            cnn.ExecuteNonQuery(insertSql)
        Next
    End Sub

    Private Sub btnAddNewPolygon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNewPolygon.Click
        wbMap.Document.InvokeScript("StartDrawing")
        Dim RegionID As Long
        Dim selectedLeadHand As ComboItem = cbAreaLeadHands.SelectedItem
        RegionID = cnn.InsertWithNewKey("Insert Into DispatchManagerGPS (UserID) Values (" & selectedLeadHand.ID & ")")
        PopulateListBox(cbAreaLeadHands, "tbLogin_Users", "UserID", "CONCAT(LastName, "", "", FirstName)", "UserCategoryID = 2 And UserID Not In (Select UserID From DispatchManagerGPS)", "UserID", True)
        wbMap.Document.GetElementById("NextRegion").InnerText = RegionID
        wbMap.Document.GetElementById("NextManager").InnerText = selectedLeadHand.ID
        If cbAreaLeadHands.Items.Count = 0 Then
            cbAreaLeadHands.Enabled = False
            btnAddNewPolygon.Enabled = False
        Else
            cbAreaLeadHands.SelectedIndex = 0
        End If
    End Sub
#End Region

    Private Sub tcSearchControl_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tcSearchControl.Selecting
        If e.TabPage Is Nothing Then Exit Sub

        If e.TabPageIndex = newSearchTabIndex Then
            OpenNewSearchTab(e.TabPage)
        End If
    End Sub

End Class
