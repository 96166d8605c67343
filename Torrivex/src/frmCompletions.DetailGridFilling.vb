' Fills the completions form's detail grids with detail items and handles clicks and edits on
' those grids. Each grid is laid out as header rows and value rows. Column 2 holds a category
' title and column 4 a subcategory title. Value rows leave both of those blank and carry a
' description in column 5, a value in column 6 and an ID in column 7. New value rows are inserted
' under their headers, and column 3 clicks hide or show them. Edits, and times changed through a
' modal form, go back to Primary's detail collections.
Imports System.Data.SqlClient
Imports VelviDex
Imports ComponentGo.Calendars
Imports ReportingModule
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Torrivex.My.Resources

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places each detail as a new value row under the header rows whose column 2 and column 4
    ''' titles match its category and subcategory. Those header rows must already exist in the grid.
    ''' If isInvoicedDisabled is set, the subcategory header cells and the new row are coloured with
    ''' modGV.ArchivedColour and the new row is made read-only.
    ''' </summary>
    Private Sub PopulateDetailDataGrid(ByRef grid As DataGridView, ByRef details As Collection, Optional ByVal isInvoicedDisabled As Boolean = False)
        Try

            ' Suspends painting so each row insert doesn't redraw the grid; EndSuspend in the
            ' Finally resumes it, also on the early exit and after a swallowed exception.
            SuspendUpdate.Suspend(grid)

            If details Is Nothing Then Exit Sub

            Dim rowindex As Integer
            Dim updown As Integer
            Dim nextCatStartRowAt As Integer
            Dim itemAdded As Boolean
            Dim row As Integer

            ' The For Each converts every item to IDisplayableOnDetailGrid. An item that does not
            ' implement it throws, and the empty Catch then ends the fill for all remaining items.
            For Each detail As IDisplayableOnDetailGrid In details

                ' The scan restarts for every detail. rowindex is incremented before its first
                ' test, so row 0 is never matched as a category header.
                rowindex = 0
                itemAdded = False

                Do Until itemAdded

                    rowindex += 1

                    ' The subcategory search starts on the category row itself and keeps moving
                    ' down. If no matching title is found before the grid ends, the row lookup
                    ' throws and the rest of the fill is dropped by the Catch.
                    If grid.Rows(rowindex).Cells(2).Value = detail.getCatTitle Then

                        Do Until itemAdded

                            If grid.Rows(rowindex).Cells(4).Value = detail.getSubCatTitle Then

                                If isInvoicedDisabled Then
                                    grid.Rows(rowindex).Cells(4).Style.BackColor = modGV.ArchivedColour
                                    grid.Rows(rowindex).Cells(5).Style.BackColor = modGV.ArchivedColour
                                    grid.Rows(rowindex).Cells(6).Style.BackColor = modGV.ArchivedColour
                                End If

                                ' row remembers the last row of this subcategory's block that has
                                ' a non-empty description. It is used as the fallback insert point
                                ' when the walk runs off the grid.
                                row = rowindex

                                rowindex += 1

                                ' This walks over the value rows already under the subcategory,
                                ' stopping at the next header row. The new item therefore goes
                                ' after the existing ones, keeping the collection's order within a
                                ' subcategory.
                                Do While rowindex < grid.Rows.Count AndAlso (grid.Rows(rowindex).Cells(4).Value = "" And grid.Rows(rowindex).Cells(2).Value = "")

                                    If grid.Rows(rowindex).Cells(5).Value <> "" Then row = rowindex

                                    rowindex += 1

                                Loop

                                ' Example: with 7 rows, subcategory at 2, values at 3 and 4, and
                                ' blank rows 5 and 6, the walk ends at 7. The insert then goes at
                                ' 4 + 1 = 5, in front of the blank tail rather than after it.
                                If rowindex = grid.Rows.Count Then rowindex = row + 1

                                grid.Rows.Insert(rowindex, 1)

                                If isInvoicedDisabled Then
                                    grid.Rows(rowindex).ReadOnly = True
                                    grid.Rows(rowindex).Cells(4).Style.BackColor = modGV.ArchivedColour
                                    grid.Rows(rowindex).Cells(5).Style.BackColor = modGV.ArchivedColour
                                    grid.Rows(rowindex).Cells(6).Style.BackColor = modGV.ArchivedColour
                                End If

                                grid.Rows(rowindex).Cells(5).Value = detail.getValueDesc
                                ' The whole cell object is replaced by the one the detail builds,
                                ' so the value's cell type and editing behaviour come from
                                ' ConfigureCell rather than from the column.
                                grid.Rows(rowindex).Cells(6) = detail.ConfigureCell(isInvoicedDisabled)
                                grid.Rows(rowindex).Cells(7).Value = detail.getID

                                itemAdded = True

                            End If

                            ' After an insert this increment has no effect, because both loops
                            ' stop on itemAdded. Otherwise it moves the subcategory search to the
                            ' next row.
                            rowindex += 1

                        Loop

                    End If

                Loop

            Next

            ' Fill mode is set only after all rows exist, so column 5 takes the width left over by
            ' the other columns.
            grid.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            grid.ClearSelection()
            grid.Refresh()

        Catch ex As Exception
        Finally
            SuspendUpdate.EndSuspend(grid)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the primary, common and auxiliary grids. The column 3 toggle and the
    ''' column 6 time editing are independent checks on the same click. Any exception is reported
    ''' only in reportError debug mode and is otherwise ignored.
    ''' </summary>
    Private Sub ExpandOrCollapseEventHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPrimaryDetails.CellClick, dgvCommonDetails.CellClick, dgvAuxiliaryDetails.CellClick
        Try

            If e.ColumnIndex = 3 Then
                Dim expandCollapseDetailsGrid As DataGridView = DirectCast(sender, DataGridView)
                Dim rowindex As Integer = e.RowIndex + 1

                ' The cell's Tag holds the toggle state and the image only shows it. A column 3
                ' cell whose Tag is neither "Collapse" nor "Expand" does nothing.
                If expandCollapseDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = "Collapse" Then

                    'Force all records beneath the selected cell be collapsed leaving the main categories on display
                    expandCollapseDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ExpandImage
                    expandCollapseDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = "Expand"
                    ' The loop stops at the first row with a column 2 or column 4 title, so only
                    ' the value rows directly under the clicked header change. Because of the
                    ' Count - 3 bound, the grid's last three rows are never hidden or shown.
                    Do While rowindex < expandCollapseDetailsGrid.Rows.Count - 3 AndAlso (expandCollapseDetailsGrid.Rows(rowindex).Cells(4).Value = "" And expandCollapseDetailsGrid.Rows(rowindex).Cells(2).Value = "")
                        expandCollapseDetailsGrid.Rows(rowindex).Visible = False
                        rowindex += 1
                    Loop

                ElseIf expandCollapseDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = "Expand" Then

                    'Force all records beneath the selected cell be expanded leaving the all records on display
                    expandCollapseDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = CollapseImage
                    expandCollapseDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = "Collapse"
                    Do While rowindex < expandCollapseDetailsGrid.Rows.Count - 3 AndAlso (expandCollapseDetailsGrid.Rows(rowindex).Cells(4).Value = "" And expandCollapseDetailsGrid.Rows(rowindex).Cells(2).Value = "")
                        expandCollapseDetailsGrid.Rows(rowindex).Visible = True
                        rowindex += 1
                    Loop

                End If
                expandCollapseDetailsGrid.Refresh()

            End If

            ' This part runs for every click, including column 3 ones, but only a column 6 click
            ' can act.
            Dim timeDetailsGrid As DataGridView = DirectCast(sender, DataGridView)
            Dim offset As Integer = 0
            Dim isTimeDetail As Boolean = False

            ' The ten time rows must sit in consecutive rows in exactly this order. offset is the
            ' clicked label's position in that order, so e.RowIndex - offset is the block's first
            ' row.
            If e.ColumnIndex = 6 Then 'When the user clicks on a time description.

                If timeDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "EM Start Time" Then
                    offset = 0
                    isTimeDetail = True
                End If
                If timeDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "EM End Time" Then
                    offset = 1
                    isTimeDetail = True
                End If
                If timeDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "GPR Start Time" Then
                    offset = 2
                    isTimeDetail = True
                End If
                If timeDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "GPR End Time" Then
                    offset = 3
                    isTimeDetail = True
                End If
                If timeDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "Dimensioned Start Time" Then
                    offset = 4
                    isTimeDetail = True
                End If
                If timeDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "Dimensioned End Time" Then
                    offset = 5
                    isTimeDetail = True
                End If
                If timeDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "Paperwork Start Time" Then
                    offset = 6
                    isTimeDetail = True
                End If
                If timeDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "Paperwork End Time" Then
                    offset = 7
                    isTimeDetail = True
                End If
                If timeDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "TTC Co-ordinating Start Time" Then
                    offset = 8
                    isTimeDetail = True
                End If
                If timeDetailsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "TTC Co-ordinating End Time" Then
                    offset = 9
                    isTimeDetail = True
                End If

                If isTimeDetail Then  'This function opens up the multiview times form

                    Dim multiviewTimesForm As New frmMultiviewTimes

                    ' Example: clicking the value beside "GPR End Time" on row 20 gives offset 3.
                    ' EMStart is then read from row 17 and TTCCoordEnd from row 26.
                    multiviewTimesForm.EMStart = timeDetailsGrid.Rows(e.RowIndex - offset).Cells(e.ColumnIndex).Value
                    multiviewTimesForm.EMEnd = timeDetailsGrid.Rows((e.RowIndex + 1) - offset).Cells(e.ColumnIndex).Value
                    multiviewTimesForm.GPRStart = timeDetailsGrid.Rows((e.RowIndex + 2) - offset).Cells(e.ColumnIndex).Value
                    multiviewTimesForm.GPREnd = timeDetailsGrid.Rows((e.RowIndex + 3) - offset).Cells(e.ColumnIndex).Value
                    multiviewTimesForm.DimensionedStart = timeDetailsGrid.Rows((e.RowIndex + 4) - offset).Cells(e.ColumnIndex).Value
                    multiviewTimesForm.DimensionedEnd = timeDetailsGrid.Rows((e.RowIndex + 5) - offset).Cells(e.ColumnIndex).Value
                    multiviewTimesForm.PaperworkStart = timeDetailsGrid.Rows((e.RowIndex + 6) - offset).Cells(e.ColumnIndex).Value
                    multiviewTimesForm.PaperworkEnd = timeDetailsGrid.Rows((e.RowIndex + 7) - offset).Cells(e.ColumnIndex).Value
                    ' "+ +8" is a unary plus and evaluates the same as "+ 8".
                    multiviewTimesForm.TTCCoordStart = timeDetailsGrid.Rows((e.RowIndex + +8) - offset).Cells(e.ColumnIndex).Value
                    multiviewTimesForm.TTCCoordEnd = timeDetailsGrid.Rows((e.RowIndex + +9) - offset).Cells(e.ColumnIndex).Value

                    multiviewTimesForm.ShowDialog()

                    ' All ten values are copied back however the dialog was closed. The grid is
                    ' then pushed into the common collection if it is dgvCommonDetails, and into
                    ' primaryDetailsCollection for any other grid.
                    timeDetailsGrid.Rows(e.RowIndex - offset).Cells(e.ColumnIndex).Value = multiviewTimesForm.EMStart
                    timeDetailsGrid.Rows((e.RowIndex + 1) - offset).Cells(e.ColumnIndex).Value = multiviewTimesForm.EMEnd
                    timeDetailsGrid.Rows((e.RowIndex + 2) - offset).Cells(e.ColumnIndex).Value = multiviewTimesForm.GPRStart
                    timeDetailsGrid.Rows((e.RowIndex + 3) - offset).Cells(e.ColumnIndex).Value = multiviewTimesForm.GPREnd
                    timeDetailsGrid.Rows((e.RowIndex + 4) - offset).Cells(e.ColumnIndex).Value = multiviewTimesForm.DimensionedStart
                    timeDetailsGrid.Rows((e.RowIndex + 5) - offset).Cells(e.ColumnIndex).Value = multiviewTimesForm.DimensionedEnd
                    timeDetailsGrid.Rows((e.RowIndex + 6) - offset).Cells(e.ColumnIndex).Value = multiviewTimesForm.PaperworkStart
                    timeDetailsGrid.Rows((e.RowIndex + 7) - offset).Cells(e.ColumnIndex).Value = multiviewTimesForm.PaperworkEnd
                    timeDetailsGrid.Rows((e.RowIndex + 8) - offset).Cells(e.ColumnIndex).Value = multiviewTimesForm.TTCCoordStart
                    timeDetailsGrid.Rows((e.RowIndex + 9) - offset).Cells(e.ColumnIndex).Value = multiviewTimesForm.TTCCoordEnd

                    'updates the database and collections of the grid the times sit in

                    Primary.TransferContentsFromGridToSubCollection(timeDetailsGrid, modGV.dgvDetailsColumn.ValueDescriptionType, modGV.dgvDetailsColumn.ValueDescription, If(timeDetailsGrid Is dgvCommonDetails, Primary.commonDetailsCollection, Primary.primaryDetailsCollection))

                End If

            End If

        Catch ex As Exception
            ' A block too near the end of the grid for all ten rows throws on the row lookup and
            ' is handled here.
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmCompletions.CellClick: System was unable to complete the operation", "ERROR IN frmCompletions.CellClick")
            End If
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Commits the edited row through Primary.UpdateDetail. This is skipped while
    ''' isDgvPrimaryDetailsPopulating is set, so edits raised during filling are not passed on.
    ''' </summary>
    Private Sub dgvPrimaryDetails_CellEndEdit(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPrimaryDetails.CellEndEdit
        If Not isDgvPrimaryDetailsPopulating Then Me.Primary.UpdateDetail(dgvPrimaryDetails.Rows.Item(e.RowIndex), dgvDetailsColumn.ValueDescriptionType, dgvDetailsColumn.ValueDescription, Me.Primary.primaryDetailsCollection, dgvPrimaryDetails.Name)
    End Sub

    ''' <summary>
    ''' Same as the primary handler, but uses the common grid's populating flag and
    ''' commonDetailsCollection.
    ''' </summary>
    Private Sub dgvCommonDetails_CellEndEdit(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCommonDetails.CellEndEdit
        If Not isDgvCommonDetailsPopulating Then Me.Primary.UpdateDetail(dgvCommonDetails.Rows.Item(e.RowIndex), dgvDetailsColumn.ValueDescriptionType, dgvDetailsColumn.ValueDescription, Me.Primary.commonDetailsCollection, dgvCommonDetails.Name)
    End Sub

    Private Sub dgvDrawingDetails_CellContentClick(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDrawingDetails.CellContentClick
        ' The column is read from CurrentCell rather than from e. The row for the ID below still
        ' comes from e.RowIndex.
        If Me.dgvDrawingDetails.CurrentCell.ColumnIndex = 6 Then

            Dim s As String = Me.dgvDrawingDetails.CurrentCell.Value
            If s.Equals("Open") Then

                ' These five statuses block editing. Any other status lets the drawing open.
                If (Me.Assignment.GetFieldValue("LocateStatusID") = LocateStatusType.DigCompleted _
           Or Me.Assignment.GetFieldValue("LocateStatusID") = LocateStatusType.LocateCompleted _
           Or Me.Assignment.GetFieldValue("LocateStatusID") = LocateStatusType.LocateOnGoing _
           Or Me.Assignment.GetFieldValue("LocateStatusID") = LocateStatusType.ProjectFinished _
           Or Me.Assignment.GetFieldValue("LocateStatusID") = LocateStatusType.ProjectOnGoing) Then
                    MsgBox("You cannot edit a drawing on a completed locate, mark the locate as 'In the Field' to edit the drawings")
                    Exit Sub
                End If
                ' Column 7 of the clicked row supplies the value passed to LaunchDrawingForm.
                LaunchDrawingForm(Me.dgvDrawingDetails.Rows(e.RowIndex).Cells(7).Value, Nothing)
            End If

        End If
    End Sub
End Class
