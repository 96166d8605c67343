' Event handlers for the completions form, working on the loaded Assignment and the signed-in
' UserID and UserCategoryID; several handlers do nothing for Locator users. Two timers look after
' the ProtectedTickets row for this user and assignment: one refreshes its LastUpdated time while
' TicketOwnership holds, and the other saves the assignment, deletes the row and sets
' CheckOwnership. Taking a picture saves a file, records it, reloads the documents and rebuilds
' the documents grid, while QueueExcavatorDocumentSending turns sendable documents into email or
' fax queue entries. Errors caught in Try blocks are reported only when the debug mode is
' reportError and are otherwise dropped.
Imports VelviDex
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports System.Drawing.Imaging
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports Torrivex.BindingLists
Imports System.ComponentModel
Imports System.IO

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Signature of the callback passed to the Win32 EnumWindows function; enumWindowsInternal
    ''' matches it, and a True result lets enumeration go on to the next top-level window.
    ''' </summary>
    Private Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr,
     ByVal lParam As Integer) As Boolean
    ' Declare variables:
    Public Delegate Function GetImage() As Image
    Public Delegate Function GetPrimaryID() As Integer

    ''' <summary>
    ''' The assignment is saved before this user's protection row is deleted, and the delete matches
    ''' both UserID and AssignmentID, so rows other users hold on the same assignment stay. If
    ''' Update or the delete throws, the later steps are skipped.
    ''' </summary>
    Private Sub TicketTimeout_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TicketTimeout.Tick
        Try
            If Not IsNothing(Assignment) And UserCategoryID <> Categories.Locator Then
                Assignment.Update()
                cnn.ExecuteNonQuery("Delete From ProtectedTickets Where UserID = " & UserID & " and AssignmentID=" & Assignment.GetFieldValue("AssignmentID"))
                CheckOwnership = True
            End If
        Catch ex As System.Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "frmCompletions.TicketTimeout_Tick: System was unable to complete the operation", "ERROR IN frmCompletions.TicketTimeout_Tick")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Heartbeat: while TicketOwnership is True, each tick stamps LastUpdated with the database's
    ''' now() on this assignment and user's row. When ExecuteNonQuery returns False, CheckOwnership
    ''' is set. With no assignment loaded, the tick does nothing.
    ''' </summary>
    Private Sub TicketUpdater_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TicketUpdater.Tick
        Try
            If Not IsNothing(Assignment) Then
                If TicketOwnership = True Then
                    If cnn.ExecuteNonQuery("Update ProtectedTickets Set LastUpdated =now() Where AssignmentID = " & Assignment.GetFieldValue("AssignmentID") & " And UserID = " & UserID) = False Then
                        CheckOwnership = True
                    End If
                End If
            End If
        Catch ex As System.Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "frmCompletions.TicketUpdater_Tick: System was unable to complete the operation", "ERROR IN frmCompletions.TicketUpdater_Tick")
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' The old preview image is disposed before it is cleared, so its bitmap resources are freed on
    ''' every click. A new document is shown only when a row is selected; otherwise the preview
    ''' stays blank.
    ''' </summary>
    Private Sub dgvDocuments_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvDocuments.CellMouseUp

        If Not pbPreview.Image Is Nothing Then
            pbPreview.Image.Dispose()
            pbPreview.Image = Nothing
        End If
        If dgvDocuments.SelectedRows.Count > 0 Then

            ShowDoc(True)

        End If

    End Sub

    ''' <summary>
    ''' Looks up the request number held in the UpdateOf box through
    ''' frmDispatchOverview.NewCompletions, which reports whether it was found. The text goes
    ''' through CLng, so the box is expected to hold a whole number.
    ''' </summary>
    Private Sub UpdateOf_MouseClick(sender As Object, e As MouseEventArgs) Handles UpdateOf.MouseClick
        'This is in regards to updates.  Being able to search within our grid for your own name, or something you recall is frankly an unacceptable practice throughout our software.  Because of this, we did away with the ability to click on the UpdateOf Field and use it for update purposes.  It was sloppy to maintain, often exploited improperly, and difficult to protect our users from their own errors.  This however, was still a very handy way to find requests that were updates of other request numbers, and I've been requested numerous times to implement it again.  So here it is!
        If UserCategoryID = Categories.Locator Then Exit Sub

        Dim thisTextBox As TextBox = sender
        If thisTextBox.Text = "" Then Exit Sub
        Dim isFound As Boolean = frmDispatchOverview.NewCompletions(CLng(thisTextBox.Text))

        If Not isFound Then
            MsgBox("UtiLocate 2 could not find request number " & thisTextBox.Text, , "Could not find request number")
            Exit Sub
        End If

        Exit Sub
    End Sub
    ''' <summary>
    ''' Shared by the phone, alternative and cell number boxes: clicking one that holds text writes
    ''' autolog type 60 for the current assignment, containing the number, a colon, a space and the
    ''' typed details.
    ''' </summary>
    Private Sub PhoneNumber_MouseClick(ByVal sender As System.Object, e As MouseEventArgs) Handles PhoneNumber.MouseClick, AlternativeNumber.MouseClick, CellNumber.MouseClick
        Try
            If UserCategoryID = Categories.Locator Then Exit Sub
            Dim thisMaskedTextBox As MaskedTextBox = sender
            If thisMaskedTextBox.Text = "" Then Exit Sub
            ' The prompt appears before the autolog is written. InputBox returns an empty string
            ' on Cancel, so the entry is still created and ends after the colon.
            Dim details As String = InputBox("The call has been saved in the autolog." & vbNewLine & vbNewLine & "You may include additional details about the call if you wish", "Additional Call Information")

            CreateNewAutolog(CInt(Me.Assignment.GetFieldValue("AssignmentID")), UserID, 60, thisMaskedTextBox.Text & ": " & details, Now, False)
        Catch ex As System.Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "frmCompletions.PhoneNumber_MouseClick: System was unable to complete the operation", "ERROR IN frmCompletions.PhoneNumber_MouseClick")
        End Try
    End Sub
    ''' <summary>
    ''' Nothing is queued unless at least one document is marked isSendable and setting 66 is
    ''' missing or zero. Email is tried first: a valid address that the EmailBlacklist lookup does
    ''' not match is added to the FaxQueue and marked Gathered. A fax follows when setting 58 equals
    ''' 1, or whenever no email was queued, provided the number is valid and not blacklisted.
    ''' </summary>
    Public Sub QueueExcavatorDocumentSending()
        Try
            Dim qString As String = "Select count(DocumentID) from tbCompletions_Documents where isSendable=true and AssignmentID=" & Assignment.GetFieldValue("AssignmentID")
            Dim sendableCount As Integer = cnnDocConnection.SelectScalar(qString, True, False)
            If sendableCount > 0 Then
                If (Not Settings.ContainsKey(66) OrElse Settings(66) = 0) Then
                    Dim gq As New FaxQueue
                    Dim bMail As Boolean = False
                    If isValidEmail(email.Text) Then
                        Dim fString As String = "Select EmailAddress from EmailBlacklist where EmailAddress='" & email.Text.Replace("'", "''") & "'"
                        Dim blistaddr As String = cnnServerConnection.SelectScalar(fString, True, False)
                        ' An address counts as blacklisted when the lookup returns the text in
                        ' the box, ignoring letter case.
                        If String.Compare(blistaddr, email.Text, True) <> 0 Then
                            ' AddEmail returns the new queue entry's ID, which AddStatus needs so
                            ' it can mark that same entry Gathered.
                            Dim qFaxID As Int64 = gq.AddEmail(Primary.GetFieldValue("PrimaryID"), email.Text, Assignment.GetFieldValue("AssignmentID"), 0, 1)
                            gq.AddStatus("Email", qFaxID, FaxQueue.FaxStatus.Gathered, "")
                            bMail = True
                        Else
                            bMail = False
                        End If
                    Else
                        bMail = False
                    End If
                    ' Worked cases: with setting 58 equal to 1, a valid, unblacklisted address
                    ' gets both an email and a fax entry. With any other value, the fax is queued
                    ' only when bMail stayed False because the address was invalid or blacklisted.
                    If (Settings.ContainsKey(58) AndAlso Settings(58) = 1) Or bMail = False Then
                        If isValidFax(FaxNumber.Text) Then
                            Dim fString As String = "Select FaxNumber from FaxBlacklist where FaxNumber=" & FaxNumber.Text
                            Dim blistaddr As String = cnnServerConnection.SelectScalar(fString, True, False)
                            ' Unlike the email check, this comparison is exact and case-sensitive.
                            ' When the lookup finds no row, the result differs from the number and
                            ' the fax is queued.
                            If blistaddr <> FaxNumber.Text Then
                                Dim qFaxID As Int64 = gq.AddFax(Primary.GetFieldValue("PrimaryID"), FaxNumber.Text, Assignment.GetFieldValue("AssignmentID"), 0)
                                gq.AddStatus(qFaxID, FaxQueue.FaxStatus.Gathered)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As System.Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "QueueExcavatorDocumentSending: System was unable to complete the operation", "ERROR IN QueueExcavatorDocumentSending")
        End Try
    End Sub

    Private Sub btnSearchDrawings_Click(sender As System.Object, e As System.EventArgs) Handles btnSearchDrawings.Click
        Dim frmNewTab As New frmSearchDrawings(Me)
        frmNewTab.ShowDialog()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Saves the captured bitmap as the next free PictureN.jpg under Documents\&lt;AssignmentID&gt;
    ''' beside the executable, then logs an AddedDocument autolog, saves the assignment and records
    ''' the bare file name with its description. Cancelling either dialog, or getting no bitmap,
    ''' stops before any file is written.
    ''' </summary>
    Private Sub btnTakePicture_Click(sender As System.Object, e As System.EventArgs) Handles btnTakePicture.Click
        Dim frm As frmCaptureImage = Nothing
        Try
            frm = New frmCaptureImage
            Dim tFileDestination As String
            If frm.ShowDialog() = DialogResult.OK Then
                If frm.bitmap Is Nothing = True Then Exit Sub
                Dim description As String = String.Empty
                Dim frm2 As frmInput
                frm2 = New frmInput("Please include a description of the file you are attaching", "INPUT Explanation")
                frm2.ShowDialog()
                If frm2.Cancelled Then
                    Return
                Else
                    description = frm2.GetResult
                End If
                Dim tFileName As String
                ' The per-assignment folder is created on first use; CreateDirectory also creates
                ' the Documents folder if it is missing.
                If Directory.Exists(Application.StartupPath & "\Documents\" & Me.Assignment.GetFieldValue("AssignmentID") & "\") Then
                Else
                    Directory.CreateDirectory(Application.StartupPath & "\Documents\" & Me.Assignment.GetFieldValue("AssignmentID") & "\")
                End If
                ' Apostrophes are stripped from the description before it is handed to the
                ' document table.
                description = description.Replace("'", "")
                Dim iterator
                iterator = 0
                ' Numbering starts at 1 and takes the first name not on disk. With Picture1.jpg
                ' and Picture2.jpg present, the loop settles on Picture3.jpg, but if Picture1.jpg
                ' has been deleted, that name is reused first.
                Do
                    iterator = iterator + 1
                    tFileName = "Picture" + iterator.ToString + ".jpg"
                    tFileDestination = Application.StartupPath() & "\Documents\" & Me.Assignment.GetFieldValue("AssignmentID") & "\" & tFileName
                Loop While File.Exists(tFileDestination)
                ' Backslashes become the platform separator, which leaves the path unchanged on
                ' Windows. The file is written as JPEG whatever the capture held.
                frm.bitmap.Save(tFileDestination.Replace("\"c, IO.Path.DirectorySeparatorChar), Imaging.ImageFormat.Jpeg)
                CreateNewAutolog(Me.Assignment.GetFieldValue("AssignmentID"), UserID, AutologType.AddedDocument, "", Now, False)
                UpdateAssignment()
                AddSupplementalDocumentToLocalTable(Me.Assignment.GetFieldValue("AssignmentID"), tFileName, description, True, 3)
                ' LoadDocs receives both AssignmentID and UpdateOf before the grid is rebound. The
                ' tab then shows the count, for example Documentation (3), or plain Documentation
                ' when the count is zero.
                Me.Assignment.LoadDocs(Me.Assignment.GetFieldValue("AssignmentID"), Me.Assignment.GetFieldValue("UpdateOf"))
                Me.dgvDocuments.DataSource = Me.PopulateSupplementalDocGrid(Me.dgvDocuments)
                Dim uNum As Integer = CountDocuments(Me.Assignment.GetFieldValue("AssignmentID"))
                If uNum > 0 Then
                    Me.tpSupplementalDocuments.Text = "Documentation (" & uNum & ")"
                Else
                    Me.tpSupplementalDocuments.Text = "Documentation"
                End If
            End If
        Catch ex As System.Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "btnTakePicture_Click: System was unable to complete the operation", "ERROR IN btnTakePicture_Click")
        Finally
            ' Finally also runs after the early Exit Sub and Return, so the captured bitmap and
            ' the capture form are disposed on each path.
            If frm IsNot Nothing Then
                If frm.bitmap IsNot Nothing Then frm.bitmap.Dispose()
                frm.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only cells whose ValueType is Double or Integer are checked. A failed parse cancels
    ''' validation, which keeps focus in the cell, and CancelEdit restores the value from before the
    ''' edit. TryParse follows the current culture, so 12.5 passes in a Double column but fails in
    ''' an Integer one, and an emptied cell fails both.
    ''' </summary>
    Private Sub dgvAuxiliaryDetails_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvAuxiliaryDetails.CellValidating
        'avoid the case where someone deletes the text and thereby makes the whole thing blow up
        Dim thisGrid As DataGridView = sender
        If thisGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).ValueType Is GetType(Double) Then
            Dim value As Double
            'you don't actually need the ToString method here unless you want .net to evaluate strings, but it's there just in case you do
            Dim isNumber As Boolean = Double.TryParse(e.FormattedValue.ToString, value)
            If Not isNumber Then
                e.Cancel = True
                thisGrid.CancelEdit()
                MsgBox("A Character that has been entered is invalid" & vbNewLine & _
                       "Please enter only numbers 0-9 and a decimal point in this field", , "Invalid Character")
            End If
        ElseIf thisGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).ValueType Is GetType(Integer) Then
            Dim value As Integer
            'you don't actually need the ToString method here unless you want .net to evaluate strings, but it's there just in case you do
            Dim isNumber As Boolean = Integer.TryParse(e.FormattedValue.ToString, value)
            If Not isNumber Then
                e.Cancel = True
                thisGrid.CancelEdit()
                MsgBox("A Character that has been entered is invalid" & vbNewLine & _
                       "Please enter only numbers 0-9 in this field", , "Invalid Character")
            End If
        End If
    End Sub

    ''' <summary>
    ''' dictWindows, currentProcessID and hShellWindow are form fields shared with the callback, and
    ''' EnumWindows calls enumWindowsInternal once per top-level window before returning. The
    ''' returned dictionary is that same field, so the next call clears the result the previous
    ''' caller holds.
    ''' </summary>
    Public Function GetOpenWindowsFromPID(ByVal processID As Int32) As IDictionary(Of IntPtr, String)
        dictWindows.Clear()
        currentProcessID = processID
        hShellWindow = GetShellWindow()
        EnumWindows(AddressOf enumWindowsInternal, 0)
        Return dictWindows
    End Function

    ''' <summary>
    ''' A window is kept only if it is not the shell window, is visible, has a non-empty title and
    ''' belongs to the requested process. Every path returns True, so enumeration covers all
    ''' windows.
    ''' </summary>
    Private Function enumWindowsInternal(ByVal hWnd As IntPtr, ByVal lParam As Int32) As Boolean
        If hWnd <> hShellWindow Then
            If Not IsWindowVisible(hWnd) Then Return True
            Dim length As Int32 = GetWindowTextLength(hWnd)
            If length = 0 Then Return True
            Dim pid As UInteger
            Dim threadID As UInteger = GetWindowThreadProcessId(hWnd, pid)
            If pid <> currentProcessID Then Return True
            ' GetWindowText is given length + 1 so that its count includes the terminating null
            ' character and the whole title fits.
            Dim builder As New StringBuilder(length)
            GetWindowText(hWnd, builder, length + 1)
            dictWindows.Add(hWnd, builder.ToString())
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each service-request and output handler below only passes its own control to
    ''' ReverseCheckBoxValue.
    ''' </summary>
    Private Sub bServiceReq_CameraInspect_Click(sender As Object, e As EventArgs) Handles bServiceReq_CameraInspect.Click
        ReverseCheckBoxValue(bServiceReq_CameraInspect)
    End Sub

    Private Sub bServiceReq_EMLocateMap_Click(sender As Object, e As EventArgs) Handles bServiceReq_EMLocateMap.Click
        ReverseCheckBoxValue(bServiceReq_EMLocateMap)
    End Sub

    Private Sub bServiceReq_FaultLocate_Click(sender As Object, e As EventArgs) Handles bServiceReq_FaultLocate.Click
        ReverseCheckBoxValue(bServiceReq_FaultLocate)
    End Sub

    Private Sub bServiceReq_GPR_Click(sender As Object, e As EventArgs) Handles bServiceReq_GPR.Click
        ReverseCheckBoxValue(bServiceReq_GPR)
    End Sub

    Private Sub bServiceReq_GPS_Click(sender As Object, e As EventArgs) Handles bServiceReq_GPS.Click
        ReverseCheckBoxValue(bServiceReq_GPS)
    End Sub

    Private Sub bServiceReq_InspectMeasure_Click(sender As Object, e As EventArgs) Handles bServiceReq_InspectMeasure.Click
        ReverseCheckBoxValue(bServiceReq_InspectMeasure)
    End Sub

    Private Sub bServiceReq_PowerSweep_Click(sender As Object, e As EventArgs) Handles bServiceReq_PowerSweep.Click
        ReverseCheckBoxValue(bServiceReq_PowerSweep)
    End Sub

    Private Sub bServiceReq_SondeLocate_Click(sender As Object, e As EventArgs) Handles bServiceReq_SondeLocate.Click
        ReverseCheckBoxValue(bServiceReq_SondeLocate)
    End Sub
    Private Sub bOutput_CADFile_Click(sender As Object, e As EventArgs) Handles bOutput_CADFile.Click
        ReverseCheckBoxValue(bOutput_CADFile)
    End Sub

    Private Sub bOutput_ElectronicSketch_Click(sender As Object, e As EventArgs) Handles bOutput_ElectronicSketch.Click
        ReverseCheckBoxValue(bOutput_ElectronicSketch)
    End Sub

    Private Sub bOutput_MarkedUpDrawing_Click(sender As Object, e As EventArgs) Handles bOutput_MarkedUpDrawing.Click
        ReverseCheckBoxValue(bOutput_MarkedUpDrawing)
    End Sub

    Private Sub bOutput_PaintAndFlag_Click(sender As Object, e As EventArgs) Handles bOutput_PaintAndFlag.Click
        ReverseCheckBoxValue(bOutput_PaintAndFlag)
    End Sub

    ''' <summary>
    ''' If either coordinate field cannot be converted by CDbl, the clipboard is left as it was and
    ''' the error is reported only in reportError debug mode.
    ''' </summary>
    Private Sub btnMGRS_Click(sender As System.Object, e As System.EventArgs) Handles btnMGRS.Click
        Try
            Dim converted As String = MapConversions.ConvertLatLongToMGRS(CDbl(Assignment.GetFieldValue("Latitude")), CDbl(Assignment.GetFieldValue("Longitude")))
            Clipboard.SetText(converted)
        Catch ex As System.Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "frmCompletions.btnMGRS_Click: System was unable to complete the operation", "ERROR IN frmCompletions.btnMGRS_Click")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' isShowingHiddenDocs is flipped rather than read from Checked. It therefore mirrors the box
    ''' only while both start equal and no change arrives while Assignment is Nothing.
    ''' </summary>
    Private Sub ShowHiddenDocs_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ShowHiddenDocs.CheckedChanged
        If Assignment IsNot Nothing Then
            isShowingHiddenDocs = Not isShowingHiddenDocs
            dgvDocuments.DataSource = PopulateSupplementalDocGrid(dgvDocuments)
        End If
    End Sub

    ''' <summary>
    ''' Works only on a right-click, only for non-Locator users and only on NewTickets or Updates
    ''' call types. The entry must be digits only and at most 18 characters: 00123 is accepted,
    ''' while 12A or a 19-digit number is refused with a message. An accepted number is saved, and
    ''' the overview for the user's category is refreshed.
    ''' </summary>
    Private Sub RequestNumber_MouseDown(sender As Object, e As MouseEventArgs) Handles RequestNumber.MouseDown
        If UserCategoryID <> Categories.Locator And (Assignment.GetFieldValue("CallTypeID") = CallTypes.NewTickets Or Assignment.GetFieldValue("CallTypeID") = CallTypes.Updates) Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim userReturn As String = String.Empty
                Dim frm As frmInput
                frm = New frmInput("Enter a new request number.", "Request Number")
                frm.emptyText = "The request number may not be empty."
                frm.TextBox1.Text = RequestNumber.Text
                frm.ShowDialog()
                If frm.Cancelled Then
                    Return
                Else
                    If System.Text.RegularExpressions.Regex.IsMatch(frm.GetResult(), "^[0-9]+$") = True Then
                        If frm.GetResult().Length <= 18 Then
                            RequestNumber.Text = frm.GetResult()
                            UpdateAssignment()
                            If UserCategoryID = Categories.Locator Then
                                frmLocatorOverview.RefreshFormData()
                            ElseIf UserCategoryID = Categories.LeadHand Then
                                frmLeadHand.RefreshFormData(False)
                            Else
                                frmDispatchOverview.RefreshVisableGrid()
                            End If
                        Else
                            MsgBox("The request number must be 18 digits or less.")
                        End If
                    Else
                        MsgBox("The request number must contain only numbers.")
                    End If

                End If
            End If

        End If
    End Sub

    Private Sub btnDuplicate_Click(sender As System.Object, e As System.EventArgs) Handles btnDuplicate.Click
        'open a new completions form with everything filled in
        Dim frm As Object = frmDispatchOverview.DuplicateTicket(Assignment.Fields("AssignmentID"), PrimaryID.Text, True, True)

    End Sub

    ''' <summary>
    ''' DataBindingComplete fires after every rebinding, such as those in the picture and
    ''' hidden-documents handlers, so the grid setup is applied again each time the data source
    ''' changes.
    ''' </summary>
    Private Sub dgvAutolog_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvAutolog.DataBindingComplete
        SetupAutologGrid()
    End Sub

    Private Sub dgvDocuments_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvDocuments.DataBindingComplete
        SetupDocumentsGrid()
    End Sub

    Private Sub dgvDrawingDetails_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDrawingDetails.CellEndEdit
        dgvDrawingDetails_EditCell()
    End Sub

End Class
