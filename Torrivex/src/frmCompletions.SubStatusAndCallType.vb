' Handles ticket actions on the completions form: emailing sewer lateral PDFs, printing the
' autolog, changing the sub status and call type, flagging edits to dispatcher remarks, adding
' drawings from stored documents, adding custom autolog entries and routing PDF printing. Every
' handler reads the current ticket through Assignment and Primary with GetFieldValue, so those
' records must already be loaded. Sub status and call type changes ask for an explanation, write
' the new value, persist it, refresh the overview form chosen by UserCategoryID and record an
' autolog entry. Exceptions in the try-wrapped handlers are reported only when the debug mode is
' reportError, otherwise nothing is shown.
#Region "Imports"
Imports System.IO
Imports VelviDex
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MySql.Data.MySqlClient
#End Region

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

#Region "Variable Declarations"

    'dispatcher specific variables

#End Region

    Private Sub EmailIntheField_Click(sender As Object, e As EventArgs)
        Try
            Dim selectedDrawing As DrawingType

            ' The ticket's LocateStatusID must be one of three statuses; any other status shows a
            ' warning and nothing is emailed.
            If Not (CDbl(Assignment.GetFieldValue("LocateStatusID")) = LocateStatusType.LocateCompleted Or CDbl(Assignment.GetFieldValue("LocateStatusID")) = LocateStatusType.LocateOnGoing Or CDbl(Assignment.GetFieldValue("LocateStatusID")) = LocateStatusType.DigCompleted) Then
                MsgBox("Printing is no longer allowed until the ticket is completed. Complete or Mark as ongoing to print this ticket", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            'find what primary selected and if the user clicked cancel, proceed or stop
            Dim pri As New SewerLateral
            pri.ShowDialog()
            ' A result of 0 ends the handler; any non-zero value other than ProceedPrimarySewer is
            ' treated as StopPrimarySewer.
            If pri.PrimaryFormSelected = 0 Then Exit Sub
            If pri.PrimaryFormSelected = DrawingType.ProceedPrimarySewer Then
                selectedDrawing = DrawingType.ProceedPrimarySewer
            Else
                selectedDrawing = DrawingType.StopPrimarySewer
            End If
            pri.Close()

            'check if we have a sewer lateral call type
            If CDbl(Assignment.GetFieldValue("CallTypeID")) = CallTypes.SewerLateral Then
                Dim Attachments As Collection = New Collection

                ' For AssignmentID 500 and PrimaryID 7 this builds
                ' StartupPath\Documents\500\500_7_pri.pdf; only files that exist are attached, so
                ' if neither PDF exists SendEmail is still called with an empty attachment
                ' collection.
                Dim PrimaryOutput As String = Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & "_pri.pdf"
                If File.Exists(PrimaryOutput) Then
                    Attachments.Add(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & "_pri.pdf")
                End If

                Dim AuxOutput As String = Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & "_aux.pdf"
                If File.Exists(AuxOutput) Then
                    Attachments.Add(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & "_aux.pdf")
                End If

                Dim Recipitents As Collection = New Collection

                ' The drawing choice picks both the recipient list and the word passed to
                ' SendEmail after the request number and assignment ID.
                If selectedDrawing = DrawingType.StopPrimarySewer Then
                    Recipitents.Add("fax@sms-gateway.example")
                    Recipitents.Add("owner@contractor.example")
                    Recipitents.Add("foreman@contractor.example")
                    Recipitents.Add("office@contractor.example")
                    Call SendEmail(Attachments, Recipitents, Assignment.GetFieldValue("RequestNumber"), Assignment.GetFieldValue("AssignmentID"), "STOP!")
                Else
                    Recipitents.Add("info@contractor.example")
                    Recipitents.Add("scheduling@contractor.example")
                    Recipitents.Add("office@contractor.example")
                    Call SendEmail(Attachments, Recipitents, Assignment.GetFieldValue("RequestNumber"), Assignment.GetFieldValue("AssignmentID"), "Proceed")
                End If

            Else
                MsgBox("Email only available for Sewer Lateral Locates")
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "EmailIntheField_Click: System was unable to complete the operation", "ERROR IN EmailIntheField_Click")
        Finally
        End Try
    End Sub
    Private Sub btnPrintAutolog_Click(sender As System.Object, e As EventArgs) Handles btnPrintAutolog.Click
        Try
            ' The column names are the fields the Autolog report reads; the grid's "Desc" column
            ' is copied into "Description" here.
            Dim printTable As New DataTable
            printTable.Columns.Add("Date", Type.GetType("System.DateTime"))
            printTable.Columns.Add("Name", Type.GetType("System.String"))
            printTable.Columns.Add("Description", Type.GetType("System.String"))
            printTable.Columns.Add("Explanation", Type.GetType("System.String"))
            printTable.Columns.Add("RequestNumber", Type.GetType("System.String"))
            Dim tempTable As New DataTable
            ' The grid's DataSource is used as a DataTable, so the autolog grid must be bound to
            ' one for this loop to run.
            tempTable = dgvAutolog.DataSource

            For Each tmpRow As DataRow In tempTable.Rows
                Dim printrow As DataRow = printTable.NewRow
                ' Going through a Date variable converts the cell value; a value that cannot
                ' convert throws and ends up in the Catch below.
                Dim tempDate As Date = tmpRow("Date")
                printrow("Date") = tempDate
                printrow("Description") = tmpRow("Desc")
                printrow("Name") = tmpRow("Name")
                printrow("Explanation") = tmpRow("Explanation")
                printrow("RequestNumber") = tmpRow("RequestNumber")
                printTable.Rows.Add(printrow)
            Next

            Dim printForm As New frmPrint
            printForm.Print(Application.StartupPath & "\Reports\Autolog.rpt", printTable)
            ' The print form is used only for this one report and is disposed once Print returns.
            printForm.Dispose()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.btnPrintAutolog_Click: System was unable to complete the operation", "ERROR IN frmCompletions.btnPrintAutolog_Click")
        Finally
        End Try
    End Sub
    Private Sub SubStatus_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles SubStatus.MouseWheel
        ' Marking the wheel event handled stops the wheel from stepping through the items, so the
        ' sub status changes only through an explicit selection.
        CType(e, HandledMouseEventArgs).Handled = True
    End Sub
    Private Sub SubStatus_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles SubStatus.SelectionChangeCommitted
        ' SelectionChangeCommitted fires for user selections only, so setting SelectedItem further
        ' down to restore the old value does not run this handler again.
        Dim c As ComboItem = SubStatus.SelectedItem

        'if a locator doesn't have access to the substatus don't let them change it
        If UserCategoryID = EnumUserCategoryID.Locator AndAlso Not AllowedLocatorUploadSubStatusIDs.Contains(c.ID) Then
            MsgBox("Locators are limited to specific substatus options, Please contact your supervisor if you believe you should have access to this substatus", , "SubStatus Change Not Allowed")
            'reset the substatus combo
            Dim SubstatusID As Integer = Assignment.GetFieldValue("SubStatusID")
            For Each item As ComboItem In SubStatus.Items
                If item.ID = SubstatusID Then
                    SubStatus.SelectedItem = item
                    Exit For
                End If
            Next
            Exit Sub
        End If

        Dim ExplanationForChange As String = String.Empty
        ' The explanation prompt appears only when setting 69 is missing or 0; otherwise the
        ' explanation stays empty and the autolog text has no "because" clause.
        If Settings.ContainsKey(69) = False OrElse Settings(69) = 0 Then
            Dim frm As New frmInput("Please provide an explanation for why you are changing the sub status for the ticket", "INPUT Explanation")
            frm.ShowDialog()
            If frm.Cancelled Then
                'reset the substatus combo
                Dim SubstatusID As Integer = Assignment.GetFieldValue("SubStatusID")
                For Each item As ComboItem In SubStatus.Items
                    If item.ID = SubstatusID Then
                        SubStatus.SelectedItem = item
                        Exit For
                    End If
                Next
                Exit Sub
            Else
                ExplanationForChange = frm.GetResult
                ' Single quotes are removed before the explanation becomes part of the autolog
                ' text.
                ExplanationForChange = ExplanationForChange.Replace("'", "")
            End If
        End If

        ' Choosing "On Hold" with the explanation "waiting" logs "Changed to On Hold because
        ' waiting"; the entry is created before the new SubStatusID is set and saved.
        Call CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, 47, "Changed to " & c.name & If(ExplanationForChange = "", "", " because " & ExplanationForChange), Now, False)
        Assignment.SetFieldValue("SubStatusID", c.ID)
        Assignment.Update()


        'refresh other forms
        If UserCategoryID = EnumUserCategoryID.Locator Then 'call was made from locator completion update grid
            ' Which form is refreshed depends on the user's category, since each one keeps its own
            ' grids of tickets.
            frmLocatorOverview.RefreshFormData() 'just update our dgvs
        ElseIf UserCategoryID = EnumUserCategoryID.Lead Then
            frmLeadHand.RefreshFormData(False)
        Else
            frmDispatchOverview.RefreshVisableGrid()
        End If
    End Sub
    Private Sub cmdChangeCallType_Click(sender As Object, e As EventArgs) Handles cmdChangeCallType.Click
        Try
            ' The old description is captured before the dialog so the autolog can record the
            ' change as old to new.
            Dim OldCalltypedesc As String = CallTypeDesc.Text

            Dim frmCallType As New frmChangeCallType
            frmCallType.currCallType = Assignment.GetFieldValue("CallTypeID")
            frmCallType.ShowDialog()

            ' Cancelling, choosing the current call type or getting -1 back all end the handler
            ' before anything is prompted or written.
            If frmCallType.bCancelled Then Exit Sub
            If frmCallType.selectedCallType = Assignment.GetFieldValue("CallTypeID") Then Exit Sub
            If frmCallType.selectedCallType = -1 Then Exit Sub

            Dim ExplanationForChange As String = String.Empty
            Dim frm As New frmInput("Please provide an explanation for why you are changing the call type for the ticket", "INPUT Explanation")
            frm.ShowDialog()
            ' Cancelling the explanation leaves CallTypeID untouched, because the field is set
            ' only after this check.
            If frm.Cancelled Then Exit Sub
            ExplanationForChange = frm.GetResult
            ExplanationForChange = ExplanationForChange.Replace("'", "")

            Assignment.SetFieldValue("CallTypeID", frmCallType.selectedCallType)

            ' On a successful save the label shows the new call type; on failure the assignment
            ' and primary are reloaded and redisplayed so the form matches the stored record.
            If UpdateAssignment() Then
                CallTypeDesc.Text = frmCallType.selectedCallTypeDesc
            Else
                Call LoadAssignment(Assignment.GetFieldValue("AssignmentID"), Primary.GetFieldValue("PrimaryID"))
                Call UpdateDisplay()
            End If

            If UserCategoryID = EnumUserCategoryID.Locator Then 'call was made from locator completion update grid
                frmLocatorOverview.RefreshFormData() 'just update our dgvs
            ElseIf UserCategoryID = EnumUserCategoryID.Lead Then
                frmLeadHand.RefreshFormData(False)
            Else
                frmDispatchOverview.RefreshFormData(True, True, False, "Unused")
            End If

            ' The entry reads CallTypeDesc.Text after the success or reload branch, so the new
            ' description comes from the label rather than the dialog.
            Call CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, 11, OldCalltypedesc & " to " & CallTypeDesc.Text & " because " & ExplanationForChange, Now, False)

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.cmdChangeCallType_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdChangeCallType_Click")
        Finally
        End Try
    End Sub
    Private Sub DispatcherRemarks_KeyDown(sender As Object, e As KeyEventArgs) Handles DispatcherRemarks.KeyDown
        ' Arrow keys only move the caret and leave UpdateInternalRemarks unchanged; any other key
        ' marks the remarks as edited.
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
            Case Keys.Left
            Case Keys.Right
            Case Else
                UpdateInternalRemarks = True
        End Select
    End Sub
    Private Sub DispatcherRemarks_MouseClick(sender As Object, e As MouseEventArgs) Handles DispatcherRemarks.MouseClick
        ' A right click also marks the remarks as edited.
        If e.Button = MouseButtons.Right Then UpdateInternalRemarks = True
    End Sub
    Private Sub btnAddDrawingFromDocument_Click(sender As Object, e As EventArgs) Handles btnAddInternal.Click, btnAddDrawingFromDocument.Click
        ' Both buttons share this handler; each button's Tag carries the locate type and must
        ' convert to an integer.
        AddDrawingFromDocument(dgvDocuments, Assignment.GetFieldValue("AssignmentID"), CInt(sender.tag))
    End Sub
    Public Sub AddDrawingFromDocument(ByRef grid As DataGridView, assignID As Long, LocateType As Integer)
        Dim AddedDrawing As Boolean = False
        Dim Background As Image = Nothing
        Dim Category As String = "Relocate"
        ' Types 2 and 13 pick the category; any other value keeps the default "Relocate".
        Select Case LocateType
            Case 2
                Category = "Relocate"
            Case 13
                Category = "Internal"
        End Select

        For Each r As DataGridViewRow In grid.SelectedRows
            Dim Filename As String = r.Cells("Filename").Value

            ' Only selected rows whose file name contains ".jpg" are processed; other rows are
            ' skipped without a message.
            If Filename.Contains(".jpg") Then

                'try to find the native file if it exists
                Filename = Application.StartupPath & "\Documents\" & assignID & "\" & Filename.Replace(".jpg", "")

                If File.Exists(Filename) Then
                    'add the drawing
                    AddDrawingToLocate(LocateType, -1, Category, Filename, True)
                    AddedDrawing = True
                Else
                    ' With a single selected row the drawing is still added and the jpg is loaded
                    ' as its background before leaving the loop; with several rows a missing
                    ' native file is only reported and that row is skipped.
                    If grid.SelectedRows.Count = 1 Then
                        MsgBox("Native File not found: " & Filename & vbCrLf & vbCrLf & "This drawing will be added as a jpg only")
                        AddDrawingToLocate(LocateType, -1, Category, Filename, True)

                        AddedDrawing = True
                        ' The jpg path is rebuilt by appending ".jpg" back to the native path,
                        ' with backslashes swapped for the platform's separator.
                        Background = Image.FromFile((Filename & ".jpg").Replace("\"c, IO.Path.DirectorySeparatorChar))
                        Exit For
                    Else
                        MsgBox("Native File not found: " & Filename & vbCrLf & vbCrLf & "This drawing will not be added to the ticket" & vbCrLf & "Please add this image separately to add it as a background image")
                    End If
                End If
            End If
        Next

        If AddedDrawing Then
            ' Only the last drawing added is opened, and Background stays Nothing unless the
            ' single-row jpg fallback set it.
            LaunchDrawingForm(LastDrawingIDAdded, Background)
        End If
    End Sub
    Private Sub tbCustomAutolog_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles tbCustomAutolog.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key press keeps Enter out of the text box, and the entry is added
            ' through the button so both paths share one handler.
            e.SuppressKeyPress = True
            btnAddCustomAutolog.PerformClick()
        End If
    End Sub
    Private Sub btnAddCustomAutolog_Click(sender As System.Object, e As System.EventArgs) Handles btnAddCustomAutolog.Click
        Dim assignID As Long = Assignment.GetFieldValue("AssignmentID")
        CreateNewAutologSynchronized(assignID, UserID, 48, tbCustomAutolog.Text, Now, False)
        ' The box is cleared and the grid rebound from PopulateAutologGrid so the new entry
        ' appears at once.
        tbCustomAutolog.Text = ""
        dgvAutolog.DataSource = PopulateAutologGrid(dgvAutolog, assignID)
    End Sub
    Private Sub btnPrintPDFs_Click(sender As System.Object, e As System.EventArgs) Handles btnPrintPDFs.Click
        ' Locators get their own print routine; every other user category uses the dispatcher
        ' routine.
        If UserCategoryID = EnumUserCategoryID.Locator Then
            PrintPDFsAsLocator()
            Exit Sub
        End If
        PrintPDFsAsDispatcher()
    End Sub
End Class
