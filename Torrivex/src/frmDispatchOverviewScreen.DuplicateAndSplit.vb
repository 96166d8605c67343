' Duplicates and splits dispatch tickets. DuplicateTicket copies an assignment row with its
' locator set to 0 and its status set to NotStarted. It then either copies the polygons and runs
' ProcessNewAssignments, or creates a new primary with common details, and finally copies the
' documents and writes autologs on both tickets. The split button gathers status, archive and
' utility data for each selected row, asks which utilities to split off when more than one
' distinct utility is found, and calls SplitTicket per queued ticket. SplitTicket calls
' DuplicateTicket for each chosen utility the ticket has while keeping at least one utility on the
' original, then RemoveOutdatedPolygonEntries drops polygons the original no longer needs.
Imports VelviDex
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Reflection
Imports System.Math
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.ComponentModel.TypeDescriptor

Imports ComponentGo.VistaCalendars
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports System.Collections.Generic

Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

#Region " Forms Variables "
#End Region

#Region " Forms Properties "
#End Region

#Region " Grid Functions "
#End Region

#Region " DataGridView Controls "
#End Region

    ''' <summary>
    ''' Returns the new PrimaryID, or 0 when the new primary could not be created or any step
    ''' throws, because the Catch falls through and a Long function then returns its default. Rows
    ''' inserted before a failure stay in the database. With CopyUtilities False the new primary
    ''' comes from modUpload_AddNewPrimary instead of a lookup; SplitTicket uses that path and
    ''' treats 0 as failure.
    ''' </summary>
    Public Function DuplicateTicket(ByVal AssignmentID As Long, ByVal PrimaryID As Long, ByVal CopyUtilities As Boolean, ByVal OpenNewOne As Boolean) As Long
        Dim ocolumn As DataColumn
        Dim qrystring As String = ""
        Dim paramDictNewVals As New Dictionary(Of String, Object)
        Dim par As String = ""
        Dim ins As String = ""

        Dim NewAssignmentID As Long
        Dim NewPrimaryID As Long

        ocolumn = Nothing
        Try
            ' The original row is read whole so the INSERT below can be built from its column
            ' list; OriginalAssignment(0) is read later, so an ID with no row throws and the
            ' function returns 0.
            qrystring = "select * from tbCompletions_Assignments where AssignmentID = " & AssignmentID

            '*********************************************************
            '*get original Assignment row 
            '*copy all information from the original ticket, something has changed, reset it to not started 
            Dim OriginalAssignment As DataTable
            OriginalAssignment = cnn.SelectTable(qrystring, True, False)

            ' qrystring collects column names and ins collects the matching @-parameter names in
            ' the same order, each followed by ", ", so the two lists stay aligned.
            qrystring = "INSERT INTO tbCompletions_Assignments ("
            ins = " values ("

            Dim i As Integer
            For i = 0 To OriginalAssignment.Columns.Count - 1

                ocolumn = OriginalAssignment.Columns.Item(i)

                par = "@" & ocolumn.ColumnName

                ' The parameter name, not the column name, selects the case, so each key in
                ' paramDictNewVals is "@" plus the column name.
                Select Case par
                    Case "@AssignmentID"
                        'don't insert anything into this field 
                        'the autonumber will take care of it 
                    Case "@CurrentLocatorID"
                        ' CurrentLocatorID and LocateStatusID are the only columns given fixed
                        ' values instead of copies: locator 0 and status NotStarted.
                        ins += par + ", "
                        qrystring += ocolumn.ColumnName + ", "
                        paramDictNewVals.Add(par, 0)
                    Case "@LocateStatusID"
                        ins += par + ", "
                        qrystring += ocolumn.ColumnName + ", "
                        paramDictNewVals.Add(par, LocateStatusType.NotStarted)
                    Case Else
                        'variable key "@"+ocolumn.ColumnName
                        ins += par + ", "
                        qrystring += ocolumn.ColumnName + ", "
                        'column number = i
                        If Not IsDBNull(OriginalAssignment(0).Item(i)) Then
                            paramDictNewVals.Add(par, OriginalAssignment(0).Item(i))
                        Else
                            paramDictNewVals.Add(par, DBNull.Value)
                        End If
                End Select

            Next i
            ' Removes the trailing ", " and closes the list. Example with columns AssignmentID,
            ' RequestNumber, LocateStatusID: the text becomes "INSERT INTO
            ' tbCompletions_Assignments (RequestNumber, LocateStatusID) values (@RequestNumber,
            ' @LocateStatusID)".
            ins = ins.Substring(0, ins.Length - 2)
            ins += ")"

            qrystring = qrystring.Substring(0, qrystring.Length - 2)
            qrystring += ")"
            qrystring += ins

            '***********************************************************************************
            '*insert new assignment record
            NewAssignmentID = cnnServerConnection.ExecuteParameterizedNonQuery(qrystring, paramDictNewVals, True)


            ' The value returned by ExecuteParameterizedNonQuery is used as the new AssignmentID
            ' from here on. With CopyUtilities True the polygons are copied first, then
            ' ProcessNewAssignments runs on the new assignment, and only after that is its
            ' PrimaryID looked up, so the lookup depends on a primary row existing by then.
            If CopyUtilities Then
                '***********************************************************************************
                '*save the polygons as associated with this primary record 
                Dim tblAssignmentPolygons As DataTable
                ' Polygon codes are read from the original AssignmentID and each one is inserted
                ' for the new assignment through UpdatePolygon.
                tblAssignmentPolygons = cnnServerConnection.SelectTable("select PolygonCode from tbCompletions_AssignmentPolygons where AssignmentID=" & AssignmentID, True, False)
                For Each polygonDataRow As DataRow In tblAssignmentPolygons.Rows
                    UpdatePolygon(NewAssignmentID, polygonDataRow("PolygonCode"))
                Next

                '***********************************************************************************
                '*process newly entered assignments to process what they are assigned to 
                ProcessNewAssignments(NewAssignmentID)

                '***********************************************************************************
                '*we'll need to know the primary ID to put the windows on the screen 
                NewPrimaryID = cnn.SelectScalar("Select PrimaryID from tbCompletions_Primary where AssignmentID =" & NewAssignmentID, True, False)

            Else
                ' Without copying utilities a fresh primary is created for the new assignment; a
                ' result of 0 or below returns before documents and autologs, leaving the
                ' assignment row already inserted.
                NewPrimaryID = modUpload_AddNewPrimary(NewAssignmentID, UserID)
                If NewPrimaryID <= 0 Then Return 0
                modUpload_AddNewCommonDetails(NewAssignmentID, NewPrimaryID)
            End If


            ' Copies every document row, including the File column, from the original assignment
            ' to the new one in a single INSERT ... SELECT; it runs on cnnDocConnection, a
            ' different connection object from the ones used for the assignment rows.
            qrystring = _
                "insert into tbCompletions_Documents " & _
                " (AssignmentID, CreationDate, Description, FileName, DocumentTypeID, RequestNumber, bFieldAdded, IsSendable, File) " & _
                " select " & NewAssignmentID & " as AssignmentID, CreationDate, Description, FileName, DocumentTypeID, RequestNumber, bFieldAdded, IsSendable, File from  tbCompletions_Documents where AssignmentID = " & AssignmentID

            cnnDocConnection.ExecuteNonQuery(qrystring)

            ' Both tickets get an autolog with code 62; CInt throws OverflowException for IDs
            ' above Int32.MaxValue, which lands in the Catch and returns 0 after all inserts are
            ' done.
            CreateNewAutolog(CInt(AssignmentID), UserID, 62, "Ticket duplicated", Now, False)
            CreateNewAutolog(CInt(NewAssignmentID), UserID, 62, "Duplicated from another ticket", Now, False)

            ' The visible grid is refreshed on every call, including each duplicate made by
            ' SplitTicket.
            RefreshVisableGrid()
            If OpenNewOne Then
                OpenInNewWindow(NewAssignmentID, NewPrimaryID)
            End If
            Return NewPrimaryID

        Catch ex As Exception
            ' Errors are shown only when the debug mode is reportError; in any other mode the
            ' function just returns 0.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmDispatchOverview.DuplicateTicket: System was unable to complete the operation", "ERROR IN frmDispatchOverview.DuplicateTicket")
        End Try
    End Function

    ''' <summary>
    ''' assignID is Integer, so the Long passed by DuplicateTicket is narrowed implicitly;
    ''' PolygonCode is placed between single quotes in the statement text.
    ''' </summary>
    Private Sub UpdatePolygon(ByVal assignID As Integer, ByVal PolygonCode As String)

        Dim sSQL As String
        sSQL = "INSERT INTO tbCompletions_AssignmentPolygons (AssignmentID,PolygonCode) VALUES(" + assignID.ToString + ",'" + PolygonCode + "') "
        cnn.ExecuteNonQuery(sSQL)
    End Sub

    ''' <summary>
    ''' Before the grid context menu opens, each item is shown only when the active grid has a
    ''' column whose name matches the item's Text; every item in CMSDataGridView must be a
    ''' ToolStripMenuItem for the loop's cast to succeed.
    ''' </summary>
    Private Sub CMSDataGridView_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMSDataGridView.Opening
        Dim viewingGrid As CustomDataGridView = DetermineActiveGrid()

        For Each Item As ToolStripMenuItem In CMSDataGridView.Items
            If viewingGrid.Columns.Contains(Item.Text) Then
                Item.Visible = True
            Else
                Item.Visible = False

            End If
        Next

    End Sub

    Private Sub gridRowSummary_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles gridRowSummary.Popup

    End Sub

    ''' <summary>
    ''' Opens frmPrivateEntryDordeZo modally, disposes it through Using, and then refreshes form
    ''' data whatever the dialog result was.
    ''' </summary>
    Private Sub btnGoMetro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoMetro.Click
        Try
            Using privateEntryForm As New frmPrivateEntryDordeZo
                privateEntryForm.ShowDialog()
            End Using
            RefreshFormData(True, False, True, "Unused")
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " Button17_Click: System was unable to complete the operation", "ERROR IN Opening private locate screen")
        End Try
    End Sub

    ''' <summary>
    ''' Reads each selected row, records why it can or cannot be split, and collects the distinct
    ''' utilities across the eligible tickets. It splits only when more than one distinct utility
    ''' exists; otherwise it explains per ticket why none qualified.
    ''' </summary>
    Private Sub btnSplitTicketUtilities_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSplitTicketUtilities.Click
        Dim selectedAssignmentIDs As List(Of Long)
        Dim selectedPrimaryIDs As List(Of Long)
        Dim ticketInfo As List(Of List(Of Long))
        Dim ticketUtilities As List(Of List(Of Long))
        Dim splitExplanation As String
        ' grid is Object, so SelectedRows and the row cells are resolved late-bound at run time.
        Dim grid As Object
        Dim utilityIDs As List(Of Integer)
        Dim utilityNames As List(Of String)

        Try
            grid = DetermineActiveGrid()
            splitExplanation = String.Empty
            If grid.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & "grid.  You must choose one or more tickets before you " & vbCrLf & "can assign them.  Please select the desired tickets  " & vbCrLf & "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If

            selectedPrimaryIDs = New List(Of Long)
            selectedAssignmentIDs = New List(Of Long)
            utilityNames = New List(Of String)
            utilityIDs = New List(Of Integer)
            ' ticketInfo holds one list per found ticket: [index, RequestNumber, PrimaryID,
            ' LocateStatusID, Archived, utility count]. ticketUtilities holds that ticket's
            ' UtilityIDs at the same index, so the two lists must grow together.
            ticketInfo = New List(Of List(Of Long))
            ticketUtilities = New List(Of List(Of Long))

            For Each selectedRow As DataGridViewRow In grid.SelectedRows
                ' The SubNum cell is read as the PrimaryID; the database row, not the grid,
                ' supplies status and archive state.
                Dim rowPrimaryID As Long = CLng(selectedRow.Cells("SubNum").Value)
                Dim rowAssignmentID As Long = CLng(selectedRow.Cells("AssignmentID").Value)
                Dim ticketResult As VelviDex.DBResult = cnnServerConnection.SelectTable("SELECT RequestNumber, PrimaryID, AssignmentID, LocateStatusID, Archived FROM tbCompletions_Primary inner join tbCompletions_Assignments using (AssignmentID) WHERE tbCompletions_Primary.PrimaryID=" & rowPrimaryID, True, False)
                Dim ticketTable As DataTable = CType(ticketResult.result, DataTable)
                ' A selected row whose PrimaryID returns no ticket row gets no ticketInfo entry
                ' and is left out of both the split and the report.
                If ticketTable IsNot Nothing AndAlso ticketTable.Rows.Count > 0 Then
                    Dim ticketRow As DataRow = ticketTable.Rows(0)
                    Dim utilityCount As Integer = 0
                    If ticketRow IsNot Nothing Then
                        ticketInfo.Add(New List(Of Long))
                        ' Element 0 is this entry's own position, later used to index
                        ' ticketUtilities; it is stored as Long because the list is List(Of Long).
                        ticketInfo(ticketInfo.Count - 1).Add(ticketInfo.Count - 1)
                        ticketInfo(ticketInfo.Count - 1).Add(CLng(ticketRow("RequestNumber")))
                        ticketInfo(ticketInfo.Count - 1).Add(CLng(ticketRow("PrimaryID")))
                        ticketInfo(ticketInfo.Count - 1).Add(CLng(ticketRow("LocateStatusID")))
                        ticketInfo(ticketInfo.Count - 1).Add(CLng(ticketRow("Archived")))
                        ticketUtilities.Add(New List(Of Long))
                        ' Only tickets that are not completed, not in the field, not office
                        ' cancelled and not archived have their utilities loaded; the others keep
                        ' an empty ticketUtilities entry and a count of 0.
                        If ticketRow("LocateStatusID") <> LocateStatusType.LocateCompleted And ticketRow("LocateStatusID") <> LocateStatusType.InTheField And ticketRow("LocateStatusID") <> LocateStatusType.OfficeCancelled And ticketRow("Archived") = 0 Then
                            ' The query applies its own numeric LocateStatusID filter and an
                            ' Archived filter, so a row that passes the check above can still
                            ' return no utilities.
                            Dim utilityResult As VelviDex.DBResult = cnnServerConnection.SelectTable("SELECT UtilityID,UtilityName FROM tbCompletions_Primary inner join tbCompletions_AuxiliaryDetails using (PrimaryID) inner join tbAdmin_Utilities using (UtilityID) inner join tbCompletions_Assignments using (AssignmentID) WHERE LocateStatusID <> 20 AND LocateStatusID <> 22 AND LocateStatusID <> 25 AND tbCompletions_Primary.Archived=0 AND PrimaryID=" & rowPrimaryID, True, False)
                            Dim utilityTable As DataTable = CType(utilityResult.result, DataTable)
                            If utilityTable IsNot Nothing AndAlso utilityTable.Rows.Count > 0 Then
                                utilityCount = utilityTable.Rows.Count
                                ' The count becomes element 5 here; when it stays 0 the branch
                                ' below adds 0 instead, so every entry ends with exactly six
                                ' elements.
                                ticketInfo(ticketInfo.Count - 1).Add(utilityCount)
                                For Each utilityRow As DataRow In utilityTable.Rows
                                    ticketUtilities(ticketUtilities.Count - 1).Add(CLng(utilityRow("UtilityID")))
                                    ' utilityIDs and utilityNames are parallel lists of distinct
                                    ' utilities across all tickets; a utility shared by two
                                    ' tickets is added once. Example: tickets with utilities {3,7}
                                    ' and {7} give utilityIDs {3,7}.
                                    If Not utilityIDs.Contains(CInt(utilityRow("UtilityID"))) Then
                                        utilityNames.Add(CStr(utilityRow("UtilityName")))
                                        utilityIDs.Add(CInt(utilityRow("UtilityID")))
                                    End If
                                Next
                                ' Only tickets with at least one utility are queued for splitting;
                                ' a ticket with one utility is queued too, and SplitTicket keeps
                                ' that last utility in place.
                                selectedPrimaryIDs.Add(rowPrimaryID)
                                selectedAssignmentIDs.Add(rowAssignmentID)
                            End If
                        End If
                        If utilityCount = 0 Then
                            ticketInfo(ticketInfo.Count - 1).Add(0L)
                        End If
                    End If
                End If
            Next

            ' Splitting needs at least two distinct utilities across the selection: a single
            ' ticket with utilities 3 and 7 passes, while two tickets that both have only utility
            ' 7 do not.
            If utilityIDs.Count > 1 Then
                Dim splitOptions As New frmUtilitySplitOptions
                splitOptions.addUtilityCheckBoxes(utilityNames, utilityIDs)
                ' Cancelling the options dialog disposes it and leaves without splitting; the
                ' Finally still restores the cursor.
                If splitOptions.ShowDialog() <> DialogResult.OK Then
                    splitOptions.Dispose()
                    Exit Sub
                End If
                Me.Cursor = Cursors.WaitCursor
                ' The selected IDs and names are read before Dispose; later code indexes the names
                ' by the same position as the IDs, so the two lists must come back in the same
                ' order.
                Dim selectedUtilityIDs As List(Of Integer) = splitOptions.getUtilityIDsSelected()
                Dim selectedUtilityNames As List(Of String) = splitOptions.getUtilityNamesSelected()
                splitOptions.Dispose()

                ' Each queued ticket is split on its own and a failure moves on to the next one;
                ' splitExplanation is still empty here, so SplitTicket receives an empty
                ' explanation and the log text is just "Split: ".
                For ticketNumber As Integer = 0 To selectedAssignmentIDs.Count - 1
                    Dim splitPrimaryID As Long = selectedPrimaryIDs(ticketNumber)
                    Dim splitAssignmentID As Long = selectedAssignmentIDs(ticketNumber)
                    Try
                        SplitTicket(splitPrimaryID, splitAssignmentID, selectedUtilityIDs, splitExplanation)
                        CreateNewAutolog(CInt(splitAssignmentID), UserID, 52, "Split: " & splitExplanation, Now, False)
                    Catch
                        ' SplitTicket has reported the failure; the split is not logged.
                    End Try
                Next

                ' Reasons are recomputed from the data gathered before splitting; a failed
                ' SplitTicket is reported when it fails. A ticket is listed when it was skipped, has 0 or 1
                ' utility, or lacks a chosen utility.
                Dim anyNotSplit As Boolean = False
                Dim reportMessage As String = "The following Selected tickets were not fully split." & vbLf & "Reasons:" & vbCrLf
                For Each info As List(Of Long) In ticketInfo
                    Dim reasons As String = String.Empty
                    Dim ticketIndex As Long = info(0)
                    Dim requestNumber As Long = info(1)
                    Dim subNumber As Long = info(2)
                    Dim statusID As Long = info(3)
                    Dim archived As Long = info(4)
                    Dim ticketUtilityCount As Long = info(5)
                    ' At most one status reason can apply; archived is added on top of it, and any
                    ' status or archive reason skips the utility checks.
                    If statusID = LocateStatusType.LocateCompleted Then
                        reasons &= " is completed;"
                    ElseIf statusID = LocateStatusType.InTheField Then
                        reasons &= " is in the field;"
                    ElseIf statusID = LocateStatusType.OfficeCancelled Then
                        reasons &= " is cancelled;"
                    End If
                    If archived = 1 Then
                        reasons &= " is archived;"
                    End If
                    If reasons = String.Empty Then
                        If ticketUtilityCount = 0 Then
                            reasons &= " has no utilities;"
                        ElseIf ticketUtilityCount = 1 Then
                            reasons &= " has only one utility;"
                        Else
                            ' For a ticket with two or more utilities, each chosen utility is
                            ' looked up in its ticketUtilities list. Example: ticket utilities
                            ' {3,7} and chosen {3,9}: 3 is found and 9 is not, so the ticket is
                            ' listed as not having utility 9's name.
                            For utilityIndex As Long = 0 To selectedUtilityIDs.Count - 1
                                Dim found As Boolean = False
                                For Each ticketUtilityID As Long In ticketUtilities(CInt(ticketIndex))
                                    If ticketUtilityID = selectedUtilityIDs(CInt(utilityIndex)) Then
                                        found = True
                                    End If
                                Next
                                If Not found Then
                                    reasons = reasons & " does not have " & selectedUtilityNames(CInt(utilityIndex)) & ";"
                                End If
                            Next
                        End If
                    End If
                    ' anyNotSplit keeps the message box from appearing when every ticket had all
                    ' the chosen utilities.
                    If reasons <> String.Empty Then
                        anyNotSplit = True
                        reportMessage = reportMessage & "Request Number (" & requestNumber & "), with Sub Number (" & subNumber & "):" & vbCrLf & "  -  this ticket " & reasons & vbCrLf
                    End If
                Next
                If anyNotSplit Then
                    MsgBox(reportMessage, MsgBoxStyle.Exclamation, "Ticket(s) Failed to Split")
                End If
            Else
                ' This branch also covers an empty ticketInfo, when none of the selected rows
                ' matched a ticket; the message then has only its header.
                Dim failMessage As String = "None of the Selected tickets have more than one Unique Utility." & vbLf & "Reasons:" & vbCrLf
                For Each info As List(Of Long) In ticketInfo
                    Dim reasons As String = String.Empty
                    Dim ticketIndex As Long = info(0)
                    Dim requestNumber As Long = info(1)
                    Dim subNumber As Long = info(2)
                    Dim statusID As Long = info(3)
                    Dim archived As Long = info(4)
                    Dim ticketUtilityCount As Long = info(5)
                    If statusID = LocateStatusType.LocateCompleted Then
                        reasons &= " is completed;"
                    ElseIf statusID = LocateStatusType.InTheField Then
                        reasons &= " is in the field;"
                    ElseIf statusID = LocateStatusType.OfficeCancelled Then
                        reasons &= " is cancelled;"
                    End If
                    If archived = 1 Then
                        reasons &= " is archived;"
                    End If
                    ' Without the utility-name checks, a ticket whose count is 2 or more here
                    ' (repeated rows of one utility) gets no reason and is not listed.
                    If reasons = String.Empty Then
                        If ticketUtilityCount = 0 Then
                            reasons &= " has no utilities;"
                        ElseIf ticketUtilityCount = 1 Then
                            reasons &= " has only one utility;"
                        End If
                    End If
                    If reasons <> String.Empty Then
                        failMessage = failMessage & "Request Number (" & requestNumber & "), with Sub Number (" & subNumber & "):" & vbCrLf & "  -  this ticket " & reasons & vbCrLf
                    End If
                Next
                MsgBox(failMessage & vbCrLf & "Please select the desired tickets  " & vbCrLf & "  and try again.", MsgBoxStyle.Exclamation, "Ticket(s) Failed to Split")
                ' Leaving here skips the grid and opened-ticket refresh, since nothing was split.
                Exit Sub
            End If

            ' Both refreshes run once after the batch, whether or not any split succeeded.
            RefreshVisableGrid()
            RefreshOpenedTickets()

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " btnSplitTicketUtilities_Click: System was unable to complete the operation", "ERROR IN Splitting the selected tickets")
        Finally
            ' Runs on every exit path, including the Exit Sub after a cancelled dialog.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Moves each chosen utility the ticket has onto its own new ticket while leaving at least one
    ''' utility on the original. Example: utilities A, B, C in row order with A and C chosen: A
    ''' splits off (3 left becomes 2), B is skipped, C splits off (2 becomes 1), and the original
    ''' keeps B; with all three chosen, A and B split and C stays. Errors are reported and rethrown,
    ''' and splits finished before the error remain.
    ''' </summary>
    Private Sub SplitTicket(ByVal PrimaryID As Long, ByVal AssignmentID As Long, ByVal splittingUtilityIDs As List(Of Integer), Optional ByVal sExplanation As String = "Split Ticket")
        Dim detailsResult As VelviDex.DBResult
        Dim detailsTable As DataTable
        ' remainingUtilities is Object, so the comparison and subtraction below are late-bound on
        ' the boxed row count.
        Dim remainingUtilities As Object
        Dim rowIndex As Integer
        Dim detailRow As DataRow
        Dim newAssignmentID As Long
        Dim newPrimaryID As Long
        Dim polygonTable As DataTable
        Dim polygonResult As VelviDex.DBResult
        Dim polygonRow As DataRow
        Dim sSQL As String

        Try
            If splittingUtilityIDs IsNot Nothing AndAlso splittingUtilityIDs.Count > 0 Then
                detailsResult = cnnServerConnection.SelectTable("SELECT PrimaryID, AssignmentID, UtilityID FROM tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary using (PrimaryID) where PrimaryID=" & PrimaryID, True, False)
                detailsTable = CType(detailsResult.result, DataTable)
                If detailsTable IsNot Nothing AndAlso detailsTable.Rows.Count > 0 Then
                    remainingUtilities = detailsTable.Rows.Count
                    For rowIndex = 0 To detailsTable.Rows.Count - 1
                        detailRow = detailsTable.Rows(rowIndex)
                        If splittingUtilityIDs.Contains(CInt(detailRow("UtilityID"))) And remainingUtilities > 1 Then
                            remainingUtilities = remainingUtilities - 1
                            ' The copy is made without utilities and without opening a window, so
                            ' DuplicateTicket creates a new primary through
                            ' modUpload_AddNewPrimary; 0 means that path failed.
                            newPrimaryID = DuplicateTicket(CLng(detailRow("AssignmentID")), CLng(detailRow("PrimaryID")), False, False)
                            If newPrimaryID = 0 Then
                                Throw New Exception("SplitTicket - Ticket duplication failed")
                            End If
                            ' The new AssignmentID is looked up through the returned PrimaryID,
                            ' since DuplicateTicket returns only the primary.
                            newAssignmentID = cnnServerConnection.SelectScalar("SELECT AssignmentID FROM tbCompletions_Primary where PrimaryID=" & newPrimaryID, True, False)
                            ' The utility ID, together with the old and new PrimaryIDs, is passed
                            ' to reassignUtility and reassignPrimaryDetails before the polygon
                            ' step.
                            reassignUtility(CLng(detailRow("UtilityID")), PrimaryID, newPrimaryID)
                            reassignPrimaryDetails(CLng(detailRow("UtilityID")), PrimaryID, newPrimaryID)
                            ' Polygon rows are read from the original assignment, joined to this
                            ' utility's polygons. This must run before
                            ' RemoveOutdatedPolygonEntries, which may delete them from the
                            ' original. Only the first matching row is copied, and no match
                            ' throws.
                            polygonResult = cnnServerConnection.SelectTable("SELECT * FROM tbCompletions_AssignmentPolygons inner join tbAdmin_UtilityPolygons using (PolygonCode) where AssignmentID=" & AssignmentID & " and UtilityID=" & detailRow("UtilityID"), True, False)
                            polygonTable = CType(polygonResult.result, DataTable)
                            If polygonTable IsNot Nothing AndAlso polygonTable.Rows.Count > 0 Then
                                polygonRow = polygonTable.Rows(0)
                                sSQL = "insert into tbCompletions_AssignmentPolygons (AssignmentID,PolygonCode) values (" & newAssignmentID & ",'" & polygonRow("PolygonCode") & "')"
                                If Not cnn.ExecuteNonQuery(sSQL) Then
                                    Throw New Exception("SplitTicket sql failed:" & sSQL)
                                End If
                            Else
                                Throw New Exception("SplitTicket - Ticket Missing AssignmentPolygons entry")
                            End If
                            ' The new ticket's log uses the same code 52 as the log the caller
                            ' writes on the original.
                            CreateNewAutolog(CInt(newAssignmentID), UserID, 52, "Split: " & sExplanation, Now, False)
                        End If
                    Next
                End If
            End If
            ' Runs after the loop, or directly when no utilities were chosen or found, to drop
            ' polygons that the original's remaining utilities no longer cover.
            RemoveOutdatedPolygonEntries(PrimaryID, AssignmentID)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmDispatchOverview.SplitTicket : System was unable to complete the operation", "ERROR IN frmDispatchOverview.SplitTicket")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes each polygon assigned to AssignmentID whose code is not among the polygons of the
    ''' utilities still attached to the assignment's primaries. If no utilities remain, the second
    ''' query is empty and every assigned polygon is deleted. Errors are reported but not rethrown,
    ''' so SplitTicket does not fail because of this cleanup.
    ''' </summary>
    Private Sub RemoveOutdatedPolygonEntries(ByVal PrimaryID As Long, ByVal AssignmentID As Long)
        Dim assignedPolygons As DataTable
        Dim utilityPolygons As DataTable
        Dim stillUsed As Boolean

        Try
            assignedPolygons = CType(cnnServerConnection.SelectTable("SELECT * FROM tbCompletions_AssignmentPolygons where AssignmentID=" & AssignmentID, True, False).result, DataTable)
            utilityPolygons = CType(cnnServerConnection.SelectTable("SELECT distinct * FROM tbCompletions_Assignments inner join tbCompletions_Primary using(AssignmentID) inner join tbCompletions_AuxiliaryDetails using(PrimaryID) inner join tbAdmin_UtilityPolygons using (UtilityID) where AssignmentID=" & AssignmentID, True, False).result, DataTable)
            For Each assignedRow As DataRow In assignedPolygons.Rows
                stillUsed = False
                For Each utilityRow As DataRow In utilityPolygons.Rows
                    ' Every utility polygon is compared with no early exit; one match is enough to
                    ' keep the row.
                    If utilityRow("PolygonCode") = assignedRow("PolygonCode") Then
                        stillUsed = True
                    End If
                Next
                If Not stillUsed Then
                    ' The code is wrapped in double quotes here, unlike the single quotes used by
                    ' the insert statements.
                    cnn.ExecuteNonQuery("delete from tbCompletions_AssignmentPolygons where AssignmentID=" & AssignmentID & " and PolygonCode=""" & assignedRow("PolygonCode") & """")
                End If
            Next
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.RemoveOutdatedPolygonEntries: System was unable to complete the operation", "ERROR IN frmCompletions.RemoveOutdatedPolygonEntries")
        End Try
    End Sub

End Class
