Imports System.IO
Imports VelviDex.CodeConstructionTools

Partial Public Class frmLeadHand
    Inherits System.Windows.Forms.Form

    Enum DocGridPosition
        ID
        Appointment
        OrgExcavDate
        ExcavDate
        CallType
        AssignedName
        RequestNum
        Exav
        SubDivision
        MapRef
        HouseNumber
        Address
        TransType
        WAP
        Region
        SubRegion
        AssignedID
        Status
        SubStatus
        SubRequestNum
    End Enum
    Enum ScopeType
        AllMembers
        HamiltonOnly
        NiagaraOnly
        MyTeam
        SpecificLocator
    End Enum

    Enum TeamGridPosition
        ID
        Name
        NumRequests
        LacUnits
        NonLacUnits
        NumLates
    End Enum
#Region "CODE REGARDING PERFORMANCE"

#End Region

    Private Sub cmdQuickAssign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuickAssign.Click
        Dim strUpdateSQL As String
        Dim strAssignmentID As String
        Dim strSubNum As String
        Dim strStatus As String
        Dim strLocator As String
        Dim strLocatorID As String
        Dim strWAPField As String = Nothing
        Dim strAddFields As String
        Dim row As DataGridViewRow
        Dim grid As CustomDataGridView
        Try
            grid = dgvLocatesToAssign
            Me.Cursor = Cursors.WaitCursor
            'Make some checks to make sure the user is not doing anything foolish
            'Such as trying to assign no locates, or wap'ing from the new cleared tab.
            If grid.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " &
                       vbCrLf &
                       "grid.  You must choose one or more tickets before you " &
                       vbCrLf &
                       "can assign them.  Please select the desired tickets  " &
                       vbCrLf &
                       "and try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If
            If cbTeamMembers.SelectedItem Is Nothing Then
                MsgBox("You have chosen to assign the tickets to a team member, but you " &
                       vbCrLf &
                       "have not yet selected one from the list.  Please choose one " &
                       vbCrLf &
                       "and try again.", MsgBoxStyle.Exclamation, "NO LOCATOR SELECTED")
                Exit Sub
            End If
            strLocatorID = cbTeamMembers.SelectedItem.ID
            strLocator = cbTeamMembers.SelectedItem.name
            For Each row In grid.SelectedRows
                strAssignmentID = row.Cells("AssignmentID").Value
                strSubNum = row.Cells("SubNum").Value
                strStatus = row.Cells("Status").Value
                strAddFields = ", tbCompletions_Assignments.LocateStatusID = " &
                17
                strWAPField = String.Empty
                strWAPField = ", DateCompleted=Null "
                'Modify the tickets in the assignment Table
                strUpdateSQL = "Update tbCompletions_Assignments" &
                    " Set tbCompletions_Assignments.CurrentLocatorID =" & _
                    strLocatorID + strAddFields + _
                    " where tbCompletions_Assignments.AssignmentID = " & strAssignmentID
                CreateNewAutolog(CInt(strAssignmentID), UserID, CStr(AutoLogStatus.Assignment), "Lead Hand Quick Assignment by " & UserName & " to " & strLocator, Now, False)
                If Not cnnServerConnection.ExecuteNonQuery(strUpdateSQL) Then Throw New Exception(strUpdateSQL)
                'Modify the tickets in the completions table
                If Not strSubNum = String.Empty Then
                    strUpdateSQL = "Update tbCompletions_Primary" &
                    " Set tbCompletions_Primary.UserID =" &
                    strLocatorID + strWAPField +
                    " where tbCompletions_Primary.PrimaryID = " & strSubNum
                    If Not cnnServerConnection.ExecuteNonQuery(strUpdateSQL) Then Throw New Exception(strUpdateSQL)
                End If
            Next
            RefreshFormData(False)
            Me.frmCompletion.Assignment = Nothing
            Me.frmCompletion.Primary = Nothing
            Me.frmCompletion.LoadListViewWithRequestNumbers(0)
            Me.frmCompletion.DisplayAssignmentIfPossible(False)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "cmdQuickAssign_Click: System was unable to complete the operation", "ERROR IN cmdQuickAssign_Click")
            End If
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub tcLeadHandFunctions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcLeadHandFunctions.SelectedIndexChanged
        If tcLeadHandFunctions.SelectedTab.Name = "tpMap" Then

        ElseIf tcLeadHandFunctions.SelectedTab.Name = "tpNewAssignments" Then
            RefreshFormData(False)
        ElseIf tcLeadHandFunctions.SelectedTab.Name = "tpTeamPerformance" Then
            PopulateTeamEvaluation(ScopeType.AllMembers, calTeamPerformanceStartDate.SelectedDate, calTeamPerformanceEndDate.SelectedDate)
            PopulateSummaryByLeadHandAreas()
        ElseIf tcLeadHandFunctions.SelectedTab.Name = "tpOutstandingWork" Then
            RefreshFormData(False)

        End If
    End Sub

#Region "Assignment Functions"
    Private Function AssignLocateToLocator(ByVal locatorID As Integer, ByVal locatorName As String, ByVal primaryID As Integer) As Boolean
        Try
            Dim strUpdateSQL As String
            Dim strSelectSQL As String
            Dim intAssignmentID As Integer
            Dim strAddFields As String
            Dim strWAPField As String
            strSelectSQL = "select AssignmentID from tbCompletions_Primary where tbCompletions_Primary.PrimaryID = " & primaryID
            strAddFields = String.Empty
            strWAPField = String.Empty
            intAssignmentID = CInt(cnnServerConnection.SelectScalar(strSelectSQL, True, False))
            If intAssignmentID = 0 Then Throw New Exception(strSelectSQL)
            strWAPField = ", DateCompleted=Null "
            strUpdateSQL = "Update tbCompletions_Assignments" &
            " Set tbCompletions_Assignments.CurrentLocatorID =" &
            locatorID & strAddFields &
            " where tbCompletions_Assignments.AssignmentID = " & intAssignmentID
            If Not cnnServerConnection.ExecuteNonQuery(strUpdateSQL) Then Throw New Exception(strUpdateSQL)
            CreateNewAutolog(intAssignmentID, UserID, CStr(AutoLogStatus.Assignment), "Lead Hand Quick Assignment by " & UserName & " to " & locatorName, Now, False)
            strUpdateSQL = "Update tbCompletions_Primary" &
                    " Set tbCompletions_Primary.UserID =" &
                    locatorID & strWAPField &
                    " where tbCompletions_Primary.PrimaryID = " & primaryID
            If Not cnnServerConnection.ExecuteNonQuery(strUpdateSQL) Then Throw New Exception(strUpdateSQL)
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "AssignLocateToLocator: System was unable to complete the operation", "ERROR IN AssignLocateToLocator")
            End If
        Finally
        End Try
    End Function
#End Region



    Private Sub cmdRegnerateEval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegnerateEval.Click
        Dim selectedScope As ScopeType
        Try
            If rbAllLocators.Checked Then
                selectedScope = ScopeType.AllMembers
            ElseIf rbHamilton.Checked Then
                selectedScope = ScopeType.HamiltonOnly
            ElseIf rbNiagara.Checked Then
                selectedScope = ScopeType.NiagaraOnly
            ElseIf rbMyTeam.Checked Then
                selectedScope = ScopeType.MyTeam
            End If
            PopulateTeamEvaluation(selectedScope, calTeamPerformanceStartDate.SelectedDate, calTeamPerformanceEndDate.SelectedDate)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, " cmdRegnerateEval_Click: System was unable to complete the operation", "ERROR IN cmdRegnerateEval_Click")
            End If
        Finally
        End Try


    End Sub
#Region "CSV"
    Private Sub btnExportCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportToExcel.Click
        Dim grid As CustomDataGridView = DetermineActiveGrid()
        Using sfd As New SaveFileDialog
            sfd.DefaultExt = "csv"
            sfd.Filter = "CSV (*.csv) | *.csv"
            sfd.AddExtension = True
            sfd.FileName = "BreakdownOfOutstanding.csv"
            sfd.InitialDirectory = Application.StartupPath
            If sfd.ShowDialog() = DialogResult.OK Then
                ExportToCSV(grid, sfd.FileName)
            End If
        End Using
    End Sub

    Private Sub ExportToCSV(ByVal grid As CustomDataGridView, ByVal fileName As String)
        Dim headers As String() = (From header As DataGridViewColumn In grid.Columns.Cast(Of DataGridViewColumn)() Select header.HeaderText).ToArray
        Dim rows As IEnumerable(Of String()) = From row As DataGridViewRow In grid.Rows.Cast(Of DataGridViewRow)() Where Not row.IsNewRow Select Array.ConvertAll(row.Cells.Cast(Of DataGridViewCell)().ToArray, Function(c As DataGridViewCell) If(c.Value IsNot Nothing, CsvEscape(c.Value.ToString), ""))

        Using sw As StreamWriter = New StreamWriter(fileName)
            sw.WriteLine(String.Join(",", headers))
            For Each rowValues As String() In rows
                sw.WriteLine(String.Join(",", rowValues))
            Next
        End Using
    End Sub

    Private Shared Function CsvEscape(ByVal value As String) As String
        If value.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & value.Replace("""", """""") & """"
        End If
        Return value
    End Function
#End Region
#Region "Functions associated with both.  Not sure which it may be best for the intended purpose yet"
    Private Sub DispatchToAuto()
        Dim grid As CustomDataGridView = dgvLocatesToAssign
        Dim row As DataGridViewRow
        For Each row In grid.SelectedRows
            AutoDispatchTicket(row.Cells("AssignmentID").Value, row.Cells("SubNum").Value, row.Cells("MapRef").Value)
        Next
        RefreshFormData(False)
    End Sub
#End Region

#Region "Datagridview's"

    Private Sub PerformanceGrids_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvTeamSummary.SelectionChanged, dgvTeamGraph.SelectionChanged, dgvAllLeadHandSummary.SelectionChanged, dgvLocatorSummary.SelectionChanged
        Dim grid As CustomDataGridView = DirectCast(sender, CustomDataGridView)
        grid.ClearSelection()
    End Sub

    Private Sub RowPostPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvLocatesToAssign.RowPostPaint, dgvOutstandingWork.RowPostPaint
        Dim thisGrid As Object = sender
        If thisGrid.Rows(e.RowIndex).Selected = True Then
            Dim aPen As New Pen(SystemColors.WindowFrame)
            Dim penWidth As Integer = 2
            aPen.Width = penWidth
            Dim rectLeft As Integer = e.RowBounds.Left
            Dim rectRight As Integer = e.RowBounds.Right
            Dim rectTop As Integer = e.RowBounds.Top + penWidth / 2
            Dim rectBottom As Integer = e.RowBounds.Bottom - penWidth
            Try
                If Not e.RowIndex = 0 Then
                    If thisGrid.Rows(e.RowIndex - 1).Selected = False Then

                        e.Graphics.DrawLine(aPen, rectLeft, rectTop, rectRight, rectTop)
                    End If
                Else
                    e.Graphics.DrawLine(aPen, rectLeft, rectTop, rectRight, rectTop)
                End If
            Catch
            End Try
            'draw bottom border if different from next selected row, or if current row is the last row
            Try

                If Not e.RowIndex = thisGrid.Rows.Count - 1 Then
                    If thisGrid.Rows(e.RowIndex + 1).Selected = False Then

                        e.Graphics.DrawLine(aPen, rectLeft, rectBottom, rectRight, rectBottom)
                    End If
                Else
                    e.Graphics.DrawLine(aPen, rectLeft, rectBottom, rectRight, rectBottom)
                End If
            Catch
            End Try
            aPen.Dispose()
        End If
    End Sub

    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvLocatesToAssign.SelectionChanged, dgvOutstandingWork.SelectionChanged
        Dim grid As Object = sender
        For counter As Integer = 0 To grid.SelectedRows.Count - 1
            grid.InvalidateRow(grid.SelectedRows(counter).Index)
        Next
    End Sub

    Private Sub CMSDataGridView_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMSDataGridView.Opening
        Dim grid As CustomDataGridView = DetermineActiveGrid()
        For Each item As ToolStripMenuItem In CMSDataGridView.Items
            If Not grid.Columns.Contains(item.Text) Then
                item.Visible = False
            Else
                item.Visible = True
            End If
        Next
    End Sub

    Private Sub dgvLocatesToAssign_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvLocatesToAssign.ColumnWidthChanged
        If ColumnWidth.ContainsKey(e.Column.Name) Then
            ColumnWidth(e.Column.Name) = e.Column.Width
        Else
            ColumnWidth.Add(e.Column.Name, e.Column.Width)
        End If
    End Sub
#End Region

End Class
