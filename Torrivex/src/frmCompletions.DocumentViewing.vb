Imports VelviDex.CodeConstructionTools

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Walks every row of dgvDocuments and prints each file whose FileName contains ".pdf".
    ''' String.Contains is case-sensitive and matches anywhere, so "a.pdf.txt" is printed and
    ''' "A.PDF" is skipped. Each match is downloaded into Documents\&lt;AssignmentID&gt;\ under the
    ''' startup folder, sent to the shell's print verb, and logged. An exception stops the loop, so
    ''' the rows after it are not printed.
    ''' </summary>
    Private Sub PrintPDFsAsDispatcher()
        Try

            Dim DBFile As New VelviDex.DBFile
            Dim LCFilename As String
            For Each drRow As DataGridViewRow In dgvDocuments.Rows

                ' A FileName cell holding Nothing makes the Contains call throw, and the Catch
                ' then ends the whole loop.
                LCFilename = drRow.Cells("FileName").Value
                If LCFilename.Contains(".pdf") Then
                    Dim pdfPath As String = Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\"
                    If Not System.IO.Directory.Exists(pdfPath) Then
                        ' The folder must exist before RetrieveFileFromServer writes into it,
                        ' because it builds the target as pdfPath & LCFilename.
                        System.IO.Directory.CreateDirectory(pdfPath)
                    End If
                    Dim DocumentID As Long = drRow.Cells("DocumentID").Value
                    ' With a nonzero DocumentID, RetrieveFileFromServer selects by DocumentID, so
                    ' the two empty remote arguments are never used. Its Boolean result is not
                    ' checked before printing.
                    RetrieveFileFromServer(LCFilename, pdfPath, "", "", DocumentID)
                    ' Verb only takes effect when UseShellExecute is True, so the program
                    ' registered for the file's extension does the printing.
                    Dim psi = New ProcessStartInfo
                    With psi
                        .Verb = "print"
                        .WindowStyle = ProcessWindowStyle.Hidden
                        .FileName = pdfPath & LCFilename
                        .UseShellExecute = True
                    End With
                    ' Process.Start returns at once without waiting for the print job, so the next
                    ' file is fetched while earlier ones may still be printing.
                    Process.Start(psi)
                    ' One autolog entry is written per printed PDF, not one per button press.
                    CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, Torrivex.AutologType.Printed, " locate printed", Now, False)

                End If

            Next

        Catch ex As Exception
            ' Errors are reported only when the debug mode is reportError. Otherwise they are
            ' swallowed and the user sees nothing.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PrintPDFsAsDispatcher: System was unable to complete the operation", "ERROR IN PrintPDFsAsDispatcher")
            End If
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Prints the primary report and then the auxiliary report from their viewers, but only for a
    ''' ticket whose status allows printing. When the DontPrintMultiplePrimaryDrawingType setting is
    ''' on, the primary report prints only if exactly one matching primary drawing exists. The
    ''' auxiliary report prints whenever RefreshAuxilarySheetTab(False) returns True.
    ''' </summary>
    Private Sub PrintPDFsAsLocator()
        Try
            'Print Primary Report
            If Not (Assignment.GetFieldValue("LocateStatusID") = LocateStatus.Completed Or Assignment.GetFieldValue("LocateStatusID") = LocateStatus.Onhold Or Assignment.GetFieldValue("LocateStatusID") = LocateStatus.Clear) Then
                ' Only Completed, Onhold and Clear pass this gate. VB names are case-insensitive,
                ' so Onhold is the same member written OnHold elsewhere. Because Or does not
                ' short-circuit, all three GetFieldValue calls run.
                MsgBox("Printing is no longer allowed until the ticket is completed. Complete or Mark as ongoing to print this ticket", vbExclamation)
                Exit Sub
            End If

            ' ContainsKey is tested first, and AndAlso prevents the dictionary lookup when the key
            ' is absent, which would otherwise throw.
            If Settings.ContainsKey(PrinterSettings.DontPrintMultiplePrimaryDrawingType) AndAlso Settings(PrinterSettings.DontPrintMultiplePrimaryDrawingType) = VistaRoleSwitchSetting.TurnedOn Then
                ' Counts the drawings for the current PrimaryID whose category is one of the
                ' listed IDs.
                Dim sSQL As String = "Select count(DrawingID) from tbCompletions_AssignmentDetailDrawings where AssignmentDrawingCategoryID in (1,4,5,7,9,10,19) and PrimaryID=" & Primary.GetFieldValue("PrimaryID")
                Dim primaryDrawingCount As Integer = cnn.SelectScalar(sSQL, True, False)
                ' A count of 0 or 2 or more skips the primary report entirely, while the auxiliary
                ' report below is still considered.
                If primaryDrawingCount = 1 Then
                    ' The viewer prints what the refresh loaded, so the refresh must come before
                    ' PrintReport. Close is called only after printing was requested.
                    Call RefreshPrimarySheetTab(0)
                    Call PrimaryReportViewer.PrintReport()
                    Call crReportDocumentPrimary.Close()
                End If
            Else
                Call RefreshPrimarySheetTab(0)
                Call PrimaryReportViewer.PrintReport()
                Call crReportDocumentPrimary.Close()
            End If
            ' The auxiliary report prints only when the refresh reports True. A False result skips
            ' it without a message.
            If RefreshAuxilarySheetTab(False) Then
                Call CrystalReportViewer1.PrintReport()
                Call crReportDocument.Close()
            End If

            ' The log entry is written even when neither report printed, for example with the
            ' setting on, two primary drawings and a False auxiliary refresh. It is not written
            ' when the status gate exits or an exception occurs.
            CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, Torrivex.AutologType.Printed, " locate printed", Now, False)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PrintPDFsAsLocator: System was unable to complete the operation", "ERROR IN PrintPDFsAsLocator")
            End If
        Finally

        End Try
    End Sub

    Private Sub cmdPrintReports_Click(sender As Object, e As System.EventArgs) Handles cmdPrintReports.Click

        ' The print button always uses the locator path, which checks ticket status and drawing
        ' counts.
        Call PrintPDFsAsLocator()

    End Sub
    ''' <summary>
    ''' Saves the current assignment before loading the next grid row. Cells(0) holds the assignment
    ''' ID and Cells(2) the primary ID. On the last row nothing happens; with no selected row,
    ''' SelectedRows(0) throws and only the cursor is reset.
    ''' </summary>
    Private Sub cmdNextLocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            If (Assignment Is Nothing) = True Or (Primary Is Nothing) = True Then
                Exit Sub
            End If

            If dgvNavigationSideBar.SelectedRows(0).Index = dgvNavigationSideBar.Rows.Count - 1 Then Exit Sub

            ' UpdateAssignment runs before the next row is loaded, while Assignment and Primary
            ' still refer to the current record.
            UpdateAssignment()

            ' The last-row check above guarantees that Index + 1 is a valid row. The assignment
            ' and primary IDs are both read from that next row.
            Dim assignmentID As Long = dgvNavigationSideBar.Rows(dgvNavigationSideBar.SelectedRows(0).Index + 1).Cells(0).Value
            Dim nextPrimaryID As Integer = dgvNavigationSideBar.Rows(dgvNavigationSideBar.SelectedRows(0).Index + 1).Cells(2).Value
            LoadAssignment(assignmentID, nextPrimaryID)

            UpdateDisplay()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "cmdNextLocate_Click: System was unable to complete the operation", "ERROR IN cmdNextLocate_Click")
            End If
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Flips Checked in either direction. Setting Checked raises the box's CheckedChanged event, so
    ''' any handler on that event runs here too.
    ''' </summary>
    Private Sub ReverseCheckBoxValue(ByVal checkBox As CheckBox)
        If checkBox.Checked = False Then
            checkBox.Checked = True
        Else
            checkBox.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' One handler serves six controls. sender is passed as Object to a CheckBox parameter, which
    ''' relies on implicit late conversion, so a sender that is not a CheckBox throws
    ''' InvalidCastException.
    ''' </summary>
    Private Sub ReverseAnyCheckbox(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            bRestrictedAccess.Click, _
            bPremarkedPaint.Click, _
            bPremarkedStake.Click, _
            bVacantLot.Click, _
            bPrivateCommercial.Click, _
            bPrivateResidential.Click

        Call ReverseCheckBoxValue(sender)
    End Sub
    Private Sub bAreaNotMarked_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAreaNotMarked.Click
        Call ReverseCheckBoxValue(bAreaNotMarked)
    End Sub
    Private Sub bPublicProperty_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPublicProperty.Click
        Call ReverseCheckBoxValue(bPublicProperty)
    End Sub
    Private Sub bPrivateProperty_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPrivateProperty.Click
        Call ReverseCheckBoxValue(bPrivateProperty)
    End Sub
    ''' <summary>
    ''' Despite its name, this handler is wired to bMarkandFax.Click and toggles that box.
    ''' </summary>
    Private Sub bFront_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMarkandFax.Click
        Call ReverseCheckBoxValue(bMarkandFax)
    End Sub

    Private Sub bMachineDig_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMachineDig.Click
        Call ReverseCheckBoxValue(bMachineDig)
    End Sub
    Private Sub bHandDig_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bHandDig.Click
        Call ReverseCheckBoxValue(bHandDig)
    End Sub
    Private Sub bPremarked_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPremarked.Click
        Call ReverseCheckBoxValue(bPremarked)
    End Sub


#Region "DOCUMENTS"

    ''' <summary>
    ''' Writes a local file into tbCompletions_Documents and returns True on success or False on any
    ''' failure. The stored description is chosen by isSendable alone. The ?ID and ?File
    ''' placeholders are filled by DBF.StoreFile, which streams the file at docFullPath. The other
    ''' values are spliced into the SQL text.
    ''' </summary>
    Private Function AddSupplementalDocumentToSever(ByRef docFileName As String, ByRef docFullPath As String, ByVal isSendable As Boolean, Optional ByVal Description As String = "", Optional ByVal DocType As Integer = SupplementalDocType.Supplemental) As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim _Description As String = String.Empty

            ' For example, isSendable = True stores "Completed Locate Document" and False stores
            ' "Supplemental Document".
            If isSendable Then
                _Description = "Completed Locate Document"
            Else
                _Description = "Supplemental Document"
            End If

            ' The autolog entry is written before the upload, so it exists even when StoreFile
            ' later fails.
            Call CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, Torrivex.AutologType.AddedDocument, "", Now, False)
            'Add the document to the server
            Dim DBF As New VelviDex.DBFile
            ' Embedded double quotes in the file name are doubled to keep the quoted literal
            ' intact, so a"b.pdf becomes a""b.pdf. CStr(isSendable) yields True or False.
            ' CreationDate is sent as NULL and bFieldAdded as False.
            Dim SQL As String = "Insert into tbCompletions_Documents (DocumentID,AssignmentID,`CreationDate`,Description, FileName,DocumentTypeID,RequestNumber,bFieldAdded,isSendable,`File`) Values(?ID," + Assignment.GetFieldValue("ID") + ", NULL, """ + _Description + """,""" + Replace(docFileName, """", """""") + """," + CStr(DocType) + ", " + Assignment.GetFieldValue("RequestNumber") + " ,False," & CStr(isSendable) & ",?File)"
            ' A False from StoreFile is turned into an exception, so the Catch reports it and the
            ' function returns False.
            If Not DBF.StoreFile(docFullPath, SQL, "tbCompletions_Documents") Then Throw New Exception("The document could not be stored on the central server.")

            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "AddSupplementalDocumentToSever: System was unable to complete the operation", "ERROR IN AddSupplementalDocumentToSever")
            End If
            Return False
        Finally
            ' The Finally resets the cursor on both the success path and the failure path.
            Me.Cursor = Cursors.Default
        End Try
    End Function


    Private Sub cmdAddDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddDoc.Click
        AddAllDocuments(True, FileType.OTHER)
    End Sub

    Private Sub cmdRemoveDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveDoc.Click
        Try
            With dgvDocuments
                ' With nothing selected, a message is shown and no rows are touched.
                If .SelectedRows.Count = 0 Then
                    MsgBox("There is currently no supplemental documents selected, " & vbCrLf & _
                    "so the system is unable to remove any.  Please choose " & vbCrLf & _
                    "a document in the grid and try again.", MsgBoxStyle.Exclamation, "UNABLE TO COMPLETE OPERATION")
                    Exit Sub
                End If

                Dim dRow As DataGridViewRow
                ' Each selected row gets its own check and its own confirmation, so removing three
                ' rows asks three times.
                For Each dRow In .SelectedRows
                    ' Rows of type OOC cannot be removed. They only produce a message, and the
                    ' loop moves on to the next selected row.
                    If dRow.Cells("DocumentTypeID").Value = SupplementalDocType.OOC Then
                        MsgBox("This document was provided by Onatario One Call,  " & vbCrLf & _
                               "and cannot be removed from the assignment.  ", MsgBoxStyle.Exclamation, "UNABLE TO REMOVE DOCUMENT")
                    Else

                        Dim LCDesc As String = dRow.Cells("Description").Value
                        Dim LCfilename As String = dRow.Cells("Filename").Value
                        Dim ResponseMsg As MsgBoxResult
                        ResponseMsg = MsgBox("Please confirm you wish to remove the following " & vbCrLf & _
                                "document from the system: " & vbCrLf & vbCrLf & _
                                "Desc: " & LCDesc & vbCrLf & _
                                "Filename:" & LCfilename & vbCrLf & vbCrLf & _
                                "Warning: the document will be permanently lost.", MsgBoxStyle.OkCancel, "CONFRIM DOCUMENT DELETION")

                        ' Cancel skips only this document. Other selected rows are still offered.
                        If ResponseMsg = MsgBoxResult.Cancel Then Continue For
                        If ResponseMsg = MsgBoxResult.Ok Then
                            Me.Cursor = Cursors.WaitCursor
                            LCDesc = LCDesc.Replace("'", "")

                            ' The removal is logged before the delete runs.
                            Call CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, Torrivex.AutologType.RemovedDocument, "", Now, False)

                            'remove document from  server
                            Dim DocumentID As Integer = dRow.Cells("DocumentID").Value
                            ' Developers delete through cnn and all other users through
                            ' cnnDocConnection. Both run the same statement keyed on DocumentID.
                            If UserCategoryID = UserCategories.Developer Then
                                Call cnn.ExecuteNonQuery("delete FROM tbCompletions_Documents WHERE documentID = " & DocumentID)
                            Else
                                Call cnnDocConnection.ExecuteNonQuery("delete FROM tbCompletions_Documents WHERE documentID = " & DocumentID)
                            End If
                            'remove document from local storage:
                            Dim localPath As String = Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & LCfilename
                            ' The cached copy under Documents\<AssignmentID>\ is deleted only if
                            ' it exists, so a file that was never downloaded causes no error.
                            If System.IO.File.Exists(localPath) Then
                                System.IO.File.Delete(localPath)
                            End If
                        End If
                    End If
                Next

                ' The grid is rebound only after the loop, so SelectedRows is not changed while it
                ' is being iterated.
                .DataSource = PopulateSupplementalDocGrid(dgvDocuments)

                'Update Tab Heading:
                Dim numOfDocuments As Integer = .Rows.Count
                ' The tab caption shows the remaining count, for example 3 rows gives
                ' "Documentation (3)". With zero rows it is plain "Documentation".
                If numOfDocuments > 0 Then
                    tpSupplementalDocuments.Text = "Documentation" & " (" & numOfDocuments & ")"
                Else
                    tpSupplementalDocuments.Text = "Documentation"
                End If
            End With
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.cmdRemoveDoc_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdRemoveDoc_Click")
            End If
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Downloads a stored file to LocalFilePath &amp; LocalFileName, so LocalFilePath must end with
    ''' a separator. A DocumentID of 0 selects by AssignmentID plus FileName = RemoteFileName. Any
    ''' other DocumentID selects by that ID alone. It returns True whenever RetrieveFile does not
    ''' throw.
    ''' </summary>
    Public Function RetrieveFileFromServer(ByVal LocalFileName As String, ByVal LocalFilePath As String, ByVal RemoteFileName As String, ByVal RemoteFilePath As String, Optional ByVal DocumentID As Long = 0) As Boolean
        Try
            'Get the file from the server
            Dim DBF As New VelviDex.DBFile
            If DocumentID = 0 Then
                ' Single quotes in the remote name are doubled, so O'Neil.pdf is matched as
                ' 'O''Neil.pdf'.
                DBF.RetrieveFile(LocalFilePath & LocalFileName, "select `File` from tbCompletions_Documents where AssignmentID=" & Assignment.GetFieldValue("AssignmentID") & " and FileName='" & Replace(RemoteFileName, "'", "''") & "'")
            Else
                DBF.RetrieveFile(LocalFilePath & LocalFileName, "select `File` from tbCompletions_Documents where DocumentID=" & DocumentID)
            End If

            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.RetrieveFileFromServer: System was unable to complete the operation", "ERROR IN frmCompletions.RetrieveFileFromServer")
            End If
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Shows the selected document. With preview True it puts a 180x180 thumbnail in pbPreview, or
    ''' a fixed PDF icon for PDFs. With preview False it opens the file in the shell. For
    ''' non-developers the file is downloaded into Documents\&lt;AssignmentID&gt;\ first when
    ''' needed. Developers use only whatever file is already cached locally.
    ''' </summary>
    Private Sub ShowDoc(ByVal preview As Boolean)
        Try
            With dgvDocuments
                Dim isOpen As Boolean = False
                If .SelectedRows.Count = 0 Then
                    ' In preview mode an empty selection just exits silently, with no message.
                    If Not preview Then
                        MsgBox("There is currently no supplemental documents selected, " & vbCrLf & _
                        "so the system is unable to display any.  Please choose " & vbCrLf & _
                        "a document in the grid and try again.", MsgBoxStyle.Exclamation, "UNABLE TO COMPLETE OPERATION")
                    End If
                    Exit Sub
                End If

                Dim LCFilename As String = .SelectedRows(0).Cells("Filename").Value

                ' PDF previews never download anything; they always show the stock thumbnail.
                If preview AndAlso LCFilename.Contains(".pdf") Then
                    pbPreview.Image = My.Resources.pdf_Thumb
                    Exit Sub
                End If

                Dim pdfPath As String = Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\"
                If UserCategoryID <> UserCategories.Developer Then
                    ' ServerPDFPath is passed as RemoteFilePath. RetrieveFileFromServer's query
                    ' does not use it.
                    Dim ServerPDFPath As String = "/ImageStorage/" & Assignment.GetFieldValue("RequestNumber") & "/"
                    If Not System.IO.Directory.Exists(pdfPath) Then
                        System.IO.Directory.CreateDirectory(pdfPath)
                    End If
                    Dim DocumentID As Long = .SelectedRows(0).Cells("DocumentID").Value

                    ' The file is downloaded when it is missing locally. PDFs are downloaded every
                    ' time. For example, a cached photo.jpg is reused, while plan.pdf is fetched
                    ' again unless it is open.
                    If Not System.IO.File.Exists(pdfPath & LCFilename) OrElse LCFilename.Contains(".pdf") Then

                        ' If a viewer window already shows the file, the download is skipped and
                        ' isOpen stops the Process.Start below.
                        If Not IsProcessOpen(LCFilename) Then
                            RetrieveFileFromServer(LCFilename, pdfPath, LCFilename, ServerPDFPath, DocumentID)
                        Else
                            isOpen = True
                            MsgBox("Test - This pdf is already open")
                        End If
                    End If

                End If

                If preview Then
                    Try
                        ' Backslashes are swapped for the platform separator before loading.
                        ' GetThumbnailImage scales to exactly 180x180, so non-square images are
                        ' stretched.
                        Dim oImage As Image = New Bitmap((pdfPath & LCFilename).Replace("\"c, IO.Path.DirectorySeparatorChar))
                        Dim oCallback As Image.GetThumbnailImageAbort = Nothing
                        pbPreview.Image = oImage.GetThumbnailImage(180, 180, oCallback, IntPtr.Zero)
                        ' Only the full-size bitmap is disposed. The thumbnail is a separate image
                        ' now owned by pbPreview.
                        oImage.Dispose()
                    Catch
                        ' Any load failure, such as a non-image file or a missing file, clears the
                        ' preview instead of reporting an error.
                        pbPreview.Image = Nothing
                    End Try
                Else
                    If Not isOpen Then
                        ' Starting the path directly opens it in the program the shell associates
                        ' with its extension.
                        Call Process.Start(pdfPath & LCFilename)
                    End If
                End If
            End With
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ' Failures here are reported under the cmdViewDoc_Click name.
                ReportError(ex, "frmCompletions.cmdViewDoc_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdViewDoc_Click")
            End If
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Scans every running process whose ProcessName contains a fixed marker string. It returns
    ''' True if any Value string from GetOpenWindowsFromPID for that process contains name. The
    ''' match is a substring test, so a search for "a.pdf" also matches "data.pdf".
    ''' </summary>
    Public Function IsProcessOpen(ByVal name As String) As Boolean

        'here we're going to get a list of all running processes on
        'the computer
        For Each clsProcess As Process In Process.GetProcesses()

            'now check to see if the process we're looking for is running
            If clsProcess.ProcessName.Contains("AcroRd32") Then
                Dim [handles] = GetOpenWindowsFromPID(clsProcess.Id)
                For Each kvp In [handles]
                    If kvp.Value.Contains(name) Then
                        Return True
                    End If
                Next
            End If
        Next
        Return False
    End Function


    Private Sub cmdViewDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewDoc.Click
        ' The view button passes preview False, so an empty selection shows a message and the file
        ' is opened.
        Call ShowDoc(False)
    End Sub

#End Region


#Region "AUXILARY DETAILS"

    ''' <summary>
    ''' When a value in column 6 changes outside population, the key in column 7 is looked up in
    ''' each AuxiliaryDetail's billingCollection. The edited text is written to FieldValue of the
    ''' first match. For example, if only the second detail holds the key, the first is skipped and
    ''' the second is updated. Exceptions for an individual detail are swallowed and the search
    ''' continues.
    ''' </summary>
    Private Sub dgvAuxiliaryDetails_CellValueChanged(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAuxiliaryDetails.CellValueChanged
        'Is the cell changing the Quantity Package

        If Not isDgvAuxiliaryDetailsPopulating Then
            If e.ColumnIndex = 6 Then
                ' Exit Sub after the first match means a key present in several details updates
                ' only the first of them.
                For Each drrow As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
                    Try
                        If drrow.billingCollection.Contains(dgvAuxiliaryDetails.Rows(e.RowIndex).Cells(7).Value) Then
                            Dim LCLocateObject As LocateObject = drrow.billingCollection(dgvAuxiliaryDetails.Rows(e.RowIndex).Cells(7).Value)
                            LCLocateObject.SetFieldValue("FieldValue", dgvAuxiliaryDetails.Rows(e.RowIndex).Cells(6).EditedFormattedValue)
                            Exit Sub
                        End If
                    Catch
                    End Try
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-click editing of column 6 is blocked for Markers in every case. Developers, and
    ''' LocateManagers with LocateAccess on, are also blocked when the ticket is in a finished
    ''' status. Other users skip the status check, as does a LocateManager with LocateAccess off.
    ''' </summary>
    Private Sub dgvAuxiliaryDetails_CellMouseDoubleClick(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvAuxiliaryDetails.CellMouseDoubleClick
        If UserCategoryID = UserCategories.Marker Then
            Exit Sub
        End If
        If UserCategoryID = UserCategories.Developer OrElse _
           (UserCategoryID = UserCategories.LocateManager AndAlso Settings.ContainsKey(ManagerSettings.LocateAccess) AndAlso Settings(ManagerSettings.LocateAccess) = VistaRoleSwitchSetting.TurnedOn) Then

            ' Any status not listed here falls through and editing is allowed.
            Select Case Assignment.GetFieldValue("LocateStatusID")
                'LOCATE STATUS:
                Case LocateStatus.Clear
                    Exit Sub
                Case LocateStatus.ClearNoSketch
                    Exit Sub
                Case LocateStatus.Completed
                    Exit Sub
                Case LocateStatus.KL
                    Exit Sub
                Case LocateStatus.OnHold
                    Exit Sub
                Case LocateStatus.Cancelled
                    Exit Sub
            End Select
        End If
        If dgvAuxiliaryDetails.ReadOnly = True Then
            Exit Sub
        End If

        ' Checking Count first prevents SelectedCells(0) from throwing on an empty selection.
        If dgvAuxiliaryDetails.SelectedCells.Count = 0 Then Exit Sub
        If dgvAuxiliaryDetails.SelectedCells(0).Style.BackColor = ArchivedColour Then Exit Sub

        ' The cell is unlocked only for this edit; CellEndEdit locks it again.
        If e.Button = Windows.Forms.MouseButtons.Left And dgvAuxiliaryDetails.SelectedCells(0).ColumnIndex = 6 Then
            dgvAuxiliaryDetails.SelectedCells(0).ReadOnly = False
            dgvAuxiliaryDetails.BeginEdit(True)
        End If
    End Sub
    Private Sub dgvAuxiliaryDetails_CellEndEdit(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAuxiliaryDetails.CellEndEdit
        ' Every cell that finishes an edit is locked again, whatever its column.
        dgvAuxiliaryDetails.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
    End Sub
    ''' <summary>
    ''' Handles CellMouseClick despite its name. CurrentCell is set first so the checks below use
    ''' the clicked cell. After the same role and status gate used for editing, non-developers must
    ''' also own the ticket.
    ''' </summary>
    Private Sub dgvCommonDetails_CellContentClick(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvCommonDetails.CellMouseClick
        ' Header clicks report index -1 and are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        dgvCommonDetails.CurrentCell = dgvCommonDetails.Rows(e.RowIndex).Cells(e.ColumnIndex)
        If UserCategoryID = UserCategories.Marker Then
            Exit Sub
        End If
        If UserCategoryID = UserCategories.Developer OrElse _
           (UserCategoryID = UserCategories.LocateManager AndAlso Settings.ContainsKey(ManagerSettings.LocateAccess) AndAlso Settings(ManagerSettings.LocateAccess) = VistaRoleSwitchSetting.TurnedOn) Then

            Select Case Assignment.GetFieldValue("LocateStatusID")
                'LOCATE STATUS:
                Case LocateStatus.Clear
                    Exit Sub
                Case LocateStatus.ClearNoSketch
                    Exit Sub
                Case LocateStatus.Completed
                    Exit Sub
                Case LocateStatus.KL
                    Exit Sub
                Case LocateStatus.OnHold
                    Exit Sub
                Case LocateStatus.Cancelled
                    Exit Sub
            End Select
        End If

        If dgvCommonDetails.ReadOnly = True Then
            Exit Sub
        End If

        If dgvCommonDetails.SelectedCells(0).Style.BackColor = ArchivedColour Then Exit Sub
        If UserCategoryID <> UserCategories.Developer AndAlso Not TicketOwnership Then
            Exit Sub
        End If

        ' This applies only with the StreetlightEmail setting on, and only for a click in column 6
        ' of the row whose column 5 reads "Send Streetlight to LSP".
        If Settings.ContainsKey(PrimarySettings.StreetlightEmail) AndAlso Settings(PrimarySettings.StreetlightEmail) = VistaRoleSwitchSetting.TurnedOn AndAlso _
           (dgvCommonDetails.CurrentCell.ColumnIndex = 6 And _
            dgvCommonDetails.Rows(dgvCommonDetails.CurrentCell.RowIndex).Cells(5).Value = "Send Streetlight to LSP") Then

            ' A non-developer clicking while the cell's edited value is False queues an email to
            ' StreetlightEmailAddress. Developers, or a True value, get the cell locked instead.
            If dgvCommonDetails.CurrentCell.EditedFormattedValue = False AndAlso UserCategoryID <> UserCategories.Developer Then
                Dim fq As New FaxQueue
                Dim lcQueueID As Long = fq.AddEmail(Primary.GetFieldValue("PrimaryID"), StreetlightEmailAddress, Assignment.GetFieldValue("AssignmentID"), 0, 2)
                ' The status is recorded against the queue ID that AddEmail just returned, so the
                ' two calls must run in this order.
                Call fq.AddStatus("Email", lcQueueID, FaxQueue.FaxStatus.Gathered, "")
                'Add email address to autolog:
                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, Torrivex.AutologType.AddedEmailAddress, "Email added for " & email.Text, Now, False)
            Else
                dgvCommonDetails.CurrentCell.ReadOnly = True
            End If
        End If


    End Sub

#End Region

End Class
