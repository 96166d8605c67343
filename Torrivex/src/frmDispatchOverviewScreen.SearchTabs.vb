' Runs the search tab strip and the ticket grids of the dispatch overview form. OpenNewSearchTab
' turns a given page into a search tab whose grid copies dgvSearch1's settings and handlers, then
' appends a new "   +" page. DrawItem paints a close image on padded tab titles, and MouseClick
' detaches a grid's handlers and disposes it before removing its tab; newSearchTabIndex goes up on
' open and down on close. Selected rows can be opened in completion windows, and an open window
' for the same assignment and primary pair is reused. The export button passes the active grid and
' a chosen folder to a BackgroundWorker that collects and downloads the assignments' PDFs.
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Office.Interop
Imports VelviDex
Imports ComGo
Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

#Region "Search Tab Functionality"

    ''' <summary>
    ''' txtSearchID_KeyPress calls PerformClick on this button when Enter is pressed, so it must be
    ''' assigned before the user can press Enter in that box.
    ''' </summary>
    Public WithEvents cmdIDSearch As Button

    ''' <summary>
    ''' The title and grid name use TabPages.Count as it stands on entry, before the new "+" page is
    ''' added. For example, with two pages present the tab reads "SearchTab 2" plus padding and the
    ''' grid is named "dgvSearch2".
    ''' </summary>
    Private Sub OpenNewSearchTab(ByVal e As TabPage)
        Try
            newSearchTabIndex += 1
            ' The seven trailing spaces leave room for the close image and are the marker
            ' tcSearchControl_DrawItem looks for before it draws that image.
            e.Text = "SearchTab " & tcSearchControl.TabPages.Count & "       "
            e.Font = tpSearch1.Font
            e.ForeColor = tpSearch1.ForeColor
            ' Every property below is read from dgvSearch1, so new search grids look and behave
            ' like the first one. They also share its ContextMenuStrip instance, which is why
            ' MIOpenInNewWindow_Click finds the grid through SourceControl.
            Dim newDataGrid As New CustomDataGridView()
            e.Controls.Add(newDataGrid)
            newDataGrid.Name = "dgvSearch" & tcSearchControl.TabPages.Count
            newDataGrid.DefaultCellStyle = dgvSearch1.DefaultCellStyle
            newDataGrid.AlternatingRowsDefaultCellStyle = dgvSearch1.AlternatingRowsDefaultCellStyle
            newDataGrid.AllowUserToOrderColumns = dgvSearch1.AllowUserToOrderColumns
            newDataGrid.AllowUserToResizeColumns = dgvSearch1.AllowUserToResizeColumns
            newDataGrid.BackgroundColor = dgvSearch1.BackgroundColor
            newDataGrid.SelectionMode = dgvSearch1.SelectionMode
            newDataGrid.BorderStyle = dgvSearch1.BorderStyle
            newDataGrid.ColumnHeadersDefaultCellStyle = dgvSearch1.ColumnHeadersDefaultCellStyle
            newDataGrid.RowHeadersVisible = dgvSearch1.RowHeadersVisible
            newDataGrid.RowsDefaultCellStyle = dgvSearch1.RowsDefaultCellStyle
            newDataGrid.Anchor = dgvSearch1.Anchor
            newDataGrid.Dock = dgvSearch1.Dock
            newDataGrid.Size = dgvSearch1.Size
            newDataGrid.Location = dgvSearch1.Location
            newDataGrid.ContextMenuStrip = dgvSearch1.ContextMenuStrip
            newDataGrid.AllowUserToResizeRows = dgvSearch1.AllowUserToResizeRows
            newDataGrid.AllowUserToAddRows = dgvSearch1.AllowUserToAddRows
            newDataGrid.AllowUserToDeleteRows = dgvSearch1.AllowUserToDeleteRows
            newDataGrid.ReadOnly = dgvSearch1.ReadOnly
            newDataGrid.RowTemplate = dgvSearch1.RowTemplate
            newDataGrid.EnableHeadersVisualStyles = dgvSearch1.EnableHeadersVisualStyles
            newDataGrid.ShowCellToolTips = dgvSearch1.ShowCellToolTips
            newDataGrid.ScrollBars = ScrollBars.Both
            ' This list must match the RemoveHandler list in tcSearchControl_MouseClick exactly.
            ' CellMouseDown gets two handlers, SaveRowsBeforeSorting and then Grid_CellMouseDown,
            ' and they run in the order they are added.
            AddHandler newDataGrid.DataBindingComplete, AddressOf SetupGrid
            AddHandler newDataGrid.ColumnDisplayIndexChanged, AddressOf ColumnDisplayIndexChanged
            AddHandler newDataGrid.CellDoubleClick, AddressOf CellDoubleClick
            AddHandler newDataGrid.ColumnWidthChanged, AddressOf Grid_ColumnWidthChanged
            AddHandler newDataGrid.CellMouseDown, AddressOf SaveRowsBeforeSorting
            AddHandler newDataGrid.Sorted, AddressOf RestoreRowsAfterSorting
            AddHandler newDataGrid.CellMouseDown, AddressOf Grid_CellMouseDown
            AddHandler newDataGrid.RowPostPaint, AddressOf RowPostPaint
            AddHandler newDataGrid.SelectionChanged, AddressOf SelectionChanged

            ' The replacement "+" page takes e's padding and back color. Its text has no
            ' seven-space padding, so it gets no close image, and MouseClick skips it by exact
            ' text match.
            Dim tpNew As New TabPage("   +")
            tpNew.Padding = e.Padding
            tpNew.BackColor = e.BackColor
            tcSearchControl.TabPages.Add(tpNew)
        Catch ex As Exception
            ' An error is reported only when the debug mode is reportError; in every other mode
            ' the sub returns quietly and leaves the tab half set up.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " OpenTicket: System was unable to complete the operation", "ERROR IN OpenTicket") Else Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' The text is drawn in black with the form's font at GetTabRect shifted by (2,2), and e.Bounds
    ''' is replaced before use. The close image's X is that shifted left edge plus the tab width
    ''' minus _imageLocation.X, and its Y is _imageLocation.Y. For example, with a tab at X 100,
    ''' width 120 and _imageLocation.X 20, the image is drawn at X 202.
    ''' </summary>
    Private Sub tcSearchControl_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        Dim cross As Image
        Dim tabBounds As Rectangle, tabFont As Font, tabtext As String, sb As Brush
        Try
            cross = New Bitmap(My.Resources.close4)
            tabBounds = e.Bounds
            tabBounds = tcSearchControl.GetTabRect(e.Index)
            tabFont = Me.Font
            tabBounds.Offset(2, 2)
            sb = New SolidBrush(Color.Black)
            tabtext = (tcSearchControl.TabPages(e.Index).Text)
            e.Graphics.DrawString(tabtext, tabFont, sb, New PointF(tabBounds.X, tabBounds.Y))
            If tabtext.Contains("       ") Then
                e.Graphics.DrawImage(cross, New Point(tabBounds.X + (tcSearchControl.GetTabRect(e.Index).Width - _imageLocation.X), _imageLocation.Y))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing closes unless there are more than two tabs, and the loop starts at index 1, so the
    ''' first search tab can never be closed. The hit box is a 16x16 square starting 20 px in from
    ''' the tab's right edge at Y 4, and it must line up with where DrawItem places the image.
    ''' </summary>
    Private Sub tcSearchControl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tcSearchControl.MouseClick
        If tcSearchControl.TabCount > 2 Then
            For x = 1 To tcSearchControl.TabCount - 1
                ' This exact text match is what stops the "+" page from being treated as closable.
                If tcSearchControl.Controls(x).Text <> "   +" Then
                    Dim r As Rectangle = tcSearchControl.GetTabRect(x)
                    Dim closeButton As New Rectangle(r.Right - 20, 4, 16, 16)
                    If closeButton.Contains(e.Location) Then
                        ' This relies on the grid being the page's first control, as
                        ' OpenNewSearchTab adds it before anything else.
                        Dim grid As CustomDataGridView = CType(tcSearchControl.Controls(x).Controls(0), CustomDataGridView)
                        RemoveHandler grid.DataBindingComplete, AddressOf SetupGrid
                        RemoveHandler grid.ColumnDisplayIndexChanged, AddressOf ColumnDisplayIndexChanged
                        RemoveHandler grid.CellDoubleClick, AddressOf CellDoubleClick
                        RemoveHandler grid.ColumnWidthChanged, AddressOf Grid_ColumnWidthChanged
                        RemoveHandler grid.CellMouseDown, AddressOf SaveRowsBeforeSorting
                        RemoveHandler grid.Sorted, AddressOf RestoreRowsAfterSorting
                        RemoveHandler grid.CellMouseDown, AddressOf Grid_CellMouseDown
                        RemoveHandler grid.RowPostPaint, AddressOf RowPostPaint
                        RemoveHandler grid.SelectionChanged, AddressOf SelectionChanged
                        Dim dt As DataTable = CType(grid.DataSource, DataTable)
                        grid.Dispose()
                        grid = Nothing
                        GC.Collect()
                        tcSearchControl.TabPages.Remove(tcSearchControl.Controls(x))

                        ' Undoes the increment made in OpenNewSearchTab. Exit Sub then ensures at
                        ' most one tab closes per click.
                        newSearchTabIndex -= 1
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The grid is late-bound through the shared context menu's SourceControl. Each selected row
    ''' opens its own window, with column 0 as the assignment ID and the "SubNum" cell as the
    ''' primary ID.
    ''' </summary>
    Private Sub MIOpenInNewWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIOpenInNewWindow.Click
        Dim mi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim cms As ContextMenuStrip = mi.GetCurrentParent()
        Dim sourceDataGrid As Object = cms.SourceControl

        For Each row As DataGridViewRow In sourceDataGrid.SelectedRows
            Dim assID As String = CType(row.Cells(0).Value, String)
            Dim primID As String = CType(row.Cells("SubNum").Value, String)
            OpenInNewWindow(assID, primID)
        Next
    End Sub

    ''' <summary>
    ''' An open window counts as a match only if both its Assignment and Primary are loaded and both
    ''' field values equal the given IDs as strings. Otherwise a new window is made only when both
    ''' IDs are non-empty, and CType to Long throws on non-numeric text.
    ''' </summary>
    Private Sub OpenInNewWindow(ByVal AssignmentID As String, ByVal PrimaryID As String)
        Dim bIsOpen As Boolean = False
        For Each fc As frmCompletions In frmCompletionCollection
            If (fc.Assignment IsNot Nothing And fc.Primary IsNot Nothing) Then
                If fc.Assignment.GetFieldValue("AssignmentID") = AssignmentID And fc.Primary.GetFieldValue("PrimaryID") = PrimaryID Then
                    fc.RestoreWindowState()
                    fc.Activate()
                    bIsOpen = True
                    Exit For
                End If
            End If

        Next
        If bIsOpen = False Then
            Cursor = Cursors.WaitCursor
            If AssignmentID <> String.Empty And PrimaryID <> String.Empty Then
                Dim fc = New frmCompletions()
                fc.Opacity = 100.0
                fc.frmDispatchOverview = Me
                ' The window is added to frmCompletionCollection before Show, so later lookups
                ' here and in LoadRequest can find it.
                frmCompletionCollection.Add(fc)
                fc.StartLoadedAssignmentID = CType(AssignmentID, Long)
                fc.StartLoadedPrimaryID = CType(PrimaryID, Long)
                fc.Show()
                fc.RestoreWindowState()
                fc.Activate()
            End If

            ' The cursor is reset even when empty IDs meant no window was opened.
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' A right-click on a data row (RowIndex -1 is the header) makes that row the only selection
    ''' and its clicked cell current. Context-menu actions such as Open In New Window then act on
    ''' the clicked row.
    ''' </summary>
    Private Sub Grid_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvTicketsSpecial.CellMouseDown, dgvOverviewScreen.CellMouseDown, dgvYourTickets_Processed.CellMouseDown, dgvYourTickets_Unprocessed.CellMouseDown, dgvSearch1.CellMouseDown, dgvLookupRequired.CellMouseDown, dgvFaxed.CellMouseDown, dgvFaxCheck.CellMouseDown, dgvFax.CellMouseDown, dgvActiveTickets.CellMouseDown
        If e.Button = MouseButtons.Right And e.RowIndex > -1 Then
            Dim grid = sender
            grid.ClearSelection()
            grid.Rows(e.RowIndex).Selected = True
            grid.CurrentCell = grid.Rows(e.RowIndex).Cells(e.ColumnIndex)

        End If
    End Sub


    Private Sub btnPlannerView_Click(sender As System.Object, e As System.EventArgs) Handles btnPlannerView.Click, btnPlannerViewLookup.Click
        Dim pv As New PlannerView(Me)
        pv.Show()
    End Sub

    ''' <summary>
    ''' The request always goes to the first completion window. This relies on NewCompletions
    ''' putting a form into frmCompletionCollection when the collection is empty.
    ''' </summary>
    Public Sub LoadRequest(ByVal AssignID As Long, ByVal PrimaryID As Long)
        If frmCompletionCollection.Count = 0 Then
            NewCompletions()
        End If

        frmCompletionCollection(0).LoadAssignment(AssignID, PrimaryID)
        frmCompletionCollection(0).UpdateDisplay()
    End Sub

    Private Sub btnTimeLogTabs_Click(sender As System.Object, e As System.EventArgs) Handles btnTimeLogTabs.Click, btnTimeLogTabsLookup.Click
        Dim newTimeLog As New frmTimeLogTabs
        newTimeLog.Show()
    End Sub





    ''' <summary>
    ''' This draws a 2 px WindowFrame border around each run of consecutive selected rows. The top
    ''' edge is at Top + 1 and the bottom edge at Bottom - 2; for a row spanning 40 to 62, the lines
    ''' fall at Y 41 and Y 60. BrushWidth holds that bottom Y coordinate, not a width.
    ''' </summary>
    Private Sub RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles dgvFaxCheck.RowPostPaint, dgvFaxed.RowPostPaint, dgvDamages.RowPostPaint, dgvFax.RowPostPaint, dgvOverviewScreen.RowPostPaint, dgvYourTickets_Processed.RowPostPaint, dgvYourTickets_Unprocessed.RowPostPaint, dgvSearch1.RowPostPaint, dgvActiveTickets.RowPostPaint, dgvLookupRequired.RowPostPaint, dgvTicketsSpecial.RowPostPaint
        Dim Grid = sender
        ' Reset row postpaint line for all columns on selected row
        Dim BrushWidth As Integer, WhiteSpace As Integer
        If Grid.Rows(e.RowIndex).Selected = True Then
            Dim mypen As New Pen(SystemColors.WindowFrame)
            WhiteSpace = 2
            mypen.Width = WhiteSpace
            Dim X1 As Integer = e.RowBounds.Left
            Dim X2 As Integer = e.RowBounds.Right
            Dim Y1 As Integer = e.RowBounds.Top + WhiteSpace / 2
            BrushWidth = e.RowBounds.Bottom - WhiteSpace
            ' top horizontal line
            Try
                ' The double negative means the top line is skipped when the row above is also
                ' selected. Row 0 always gets a top line.
                If e.RowIndex <> 0 Then If Not Grid.Rows(e.RowIndex - 1).Selected = False Then GoTo SkipTop
                e.Graphics.DrawLine(mypen, X1, Y1, X2, Y1)
SkipTop:
            Catch

            End Try

            Try
                ' The last row always gets a bottom line; any other row gets one only if the row
                ' below is not selected.
                If Not e.RowIndex = Grid.Rows.Count - 1 Then If Not Grid.Rows(e.RowIndex + 1).Selected = False Then GoTo SkipBottom
                e.Graphics.DrawLine(mypen, X1, BrushWidth, X2, BrushWidth)
SkipBottom:
            Catch

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Repainting every currently selected row makes RowPostPaint redraw their run borders after
    ''' the selection moves.
    ''' </summary>
    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvTicketsSpecial.SelectionChanged, dgvOverviewScreen.SelectionChanged, dgvYourTickets_Processed.SelectionChanged, dgvYourTickets_Unprocessed.SelectionChanged, dgvSearch1.SelectionChanged, dgvActiveTickets.SelectionChanged, dgvLookupRequired.SelectionChanged, dgvFaxed.SelectionChanged, dgvFaxCheck.SelectionChanged, dgvFax.SelectionChanged, dgvDamages.SelectionChanged
        Dim Grid = sender
        'Make sure the postpaint is clear, otherwise some rows may not have the border cleared.
        For i As Integer = 0 To Grid.SelectedRows.Count - 1
            Grid.InvalidateRow(Grid.SelectedRows(i).Index)
        Next
    End Sub

    Private Sub txtSearchID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchID.KeyPress
        ' Marking Enter (character 13) as handled stops the text box from processing it further
        ' before the matching search button is clicked.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            cmdIDSearch.PerformClick()
        End If
    End Sub

    Private Sub txtSearchRequestNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchRequestNum.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            cmdRequestNumSearch.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' e.Argument is the array {grid, FolderBrowserDialog} built in btnExportPDFS_Click, and both
    ''' items are used late-bound. Only documents with DocumentTypeID 3 whose AssignmentID appears
    ''' in the grid are selected.
    ''' </summary>
    Private Sub ExportPDFs(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim dgv = e.Argument(0)
        Dim fbd = e.Argument(1)
        Try

            Dim sql As String = "Select DocumentID, AssignmentID, FileName, RequestNumber From tbCompletions_Documents Where DocumentTypeID = 3 and AssignmentID in ("
            ' Each ID passes through CLng before being appended. Remove then drops the trailing
            ' comma, so IDs 5 and 9 give "in (5,9)". The caller guarantees at least one row, so
            ' the list is never empty.
            For Each row As DataGridViewRow In dgv.Rows
                sql = sql & CLng(row.Cells("AssignmentID").Value) & ","
            Next
            sql = sql.Remove(sql.Length - 1, 1) & ")"

            Dim completionsDocumentsDT As DataTable = cnnDocConnection.SelectTable(sql, True, False)
            If completionsDocumentsDT.Rows.Count = 0 Then
                MsgBox("There are no PDFs to export", , "No PDFs Found")
                pbSearchBar.Visible = False
                Exit Sub
            End If

            Dim downloadDocs As New Dictionary(Of Integer, String)
            For Each row As DataRow In completionsDocumentsDT.Rows
                Dim exportFileName As String = String.Empty
                ' When setting 79 equals 1, the first underscore-separated part of the file name
                ' is replaced by the assignment's request number, and "(Invalid) " is kept if that
                ' part contained it. With request number R100, "ABC_2.pdf" becomes "R100_2.pdf"
                ' and "(Invalid)ABC_2.pdf" becomes "(Invalid) R100_2.pdf".
                If Settings.ContainsKey(79) AndAlso Settings(79) = 1 Then
                    Dim sql1 As String = "Select RequestNumber From tbCompletions_Assignments Where AssignmentID = " & CLng(row("AssignmentID"))
                    Dim requestNumber As String = CType(cnnServerConnection.SelectScalar(sql1, True, False), String)
                    ' A document whose assignment returns no request number is left out of the
                    ' download entirely.
                    If requestNumber Is Nothing Then
                        Continue For
                    End If
                    Dim splitArr() As String = row("FileName").split("_")
                    If splitArr.Length > 1 Then
                        exportFileName = requestNumber
                        If splitArr(0).Contains("(Invalid)") Then
                            exportFileName = "(Invalid) " & exportFileName
                        End If
                        For i As Integer = 1 To splitArr.Length - 1
                            exportFileName &= "_" & splitArr(i)
                        Next
                    Else
                        ' A name with no underscore has no part to replace, so it is kept
                        ' unchanged.
                        exportFileName = row("FileName")
                    End If
                Else
                    exportFileName = row("FileName")
                End If
                downloadDocs.Add(row("DocumentID"), exportFileName)
            Next
            ' A False result and a thrown exception both show the same download error text.
            If modUpload_DownloadSpecificDocuments(downloadDocs, fbd.SelectedPath) = True Then
                MsgBox(downloadDocs.Count.ToString & " PDFs have been downloaded to" & vbNewLine & fbd.SelectedPath, , "PDFs downloaded")
            Else
                MsgBox("There was an error downloading PDFs. Some PDFs may not have downloaded", , "Error Downloading PDFs")
            End If
        Catch ex As Exception
            MsgBox("There was an error downloading PDFs. Some PDFs may not have downloaded", , "Error Downloading PDFs")
        End Try
    End Sub

    ''' <summary>
    ''' Handles RunWorkerCompleted without using its arguments, so the bar is hidden however DoWork
    ''' ended, including its early exit.
    ''' </summary>
    Private Sub ExportPDFsFinished()
        pbSearchBar.Visible = False
    End Sub

    ''' <summary>
    ''' A new worker is created on each click. An empty active grid stops the export before any
    ''' worker runs, which also keeps the SQL IN list from being empty.
    ''' </summary>
    Private Sub btnExportPDFS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExportPDFS.Click
        Dim workerExportPDFs As BackgroundWorker
        Try
            workerExportPDFs = New BackgroundWorker()
            workerExportPDFs.WorkerReportsProgress = True
            AddHandler workerExportPDFs.DoWork, AddressOf Me.ExportPDFs
            AddHandler workerExportPDFs.RunWorkerCompleted, AddressOf Me.ExportPDFsFinished

            Dim dgv As CustomDataGridView = DetermineActiveGrid()
            If dgv.Rows.Count = 0 Then
                MsgBox("There are no PDFs to export", , "No Tickets in Search Grid")
            Else
                Dim fbd As New FolderBrowserDialog
                If fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    pbSearchBar.Value = 0
                    pbSearchBar.Visible = True
                    ' Refresh paints the reset, visible progress bar before the background work
                    ' starts.
                    Refresh()
                    workerExportPDFs.RunWorkerAsync(New Object() {dgv, fbd})
                End If
            End If
        Catch ex As Exception
            ' As in OpenNewSearchTab, a failure is reported only in reportError debug mode.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " btnExportPDFS_Click: System was unable to complete the operation", "ERROR IN btnExportPDFS_Click") Else Exit Sub
        Finally
        End Try
    End Sub

#End Region


End Class
