' A search window for locating drawings and supporting documents of assignments, either by request
' number or by house number and street text, with the matching assignments listed in dgvTickets.
' Selecting assignment rows queries their documents from a separate documents database, downloads
' any files not yet stored locally, labels each by type and binds them to dgvDocuments. Selecting
' a document shows a 180 by 180 thumbnail, cmdViewDoc opens it in the shell, and
' btnAddDrawingFromDocument passes the grid to the owning frmCompletions. Calls must follow that
' order: search, then assignment selection, then document selection. The isLoading flag is shared
' across handlers, so only one search or document load runs at a time.
Imports VelviDex
Public Class frmSearchDrawings
    ''' <summary>
    ''' Owning form, cast in the constructor; it downloads files and receives drawings added from
    ''' this window.
    ''' </summary>
    Private frm As frmCompletions
    ''' <summary>
    ''' Assignment used when adding a drawing: set from the first selected ticket when documents
    ''' load, then overwritten by each document shown in ShowDoc.
    ''' </summary>
    Private assignID As Long

    ''' <summary>
    ''' Result of whichever search ran last, bound to dgvTickets.
    ''' </summary>
    Dim assignIDTable As New DataTable
    ''' <summary>
    ''' Re-entrancy guard: set by searches and document loading, checked by key, click and mouse-up
    ''' handlers so nested events exit at once.
    ''' </summary>
    Dim isLoading As Boolean = False

    Private Sub btnRequestSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnRequestSearch.Click
        If isLoading Then Exit Sub

        isLoading = True
        Try
            ' Apostrophes are removed from the box itself, so the user sees the same text that
            ' goes into the query.
            tbRequestNumber.Text = tbRequestNumber.Text.Replace("'", "")
            If (tbRequestNumber.Text = "") Then
                MsgBox("Please enter a Request Number in the accompanying text box", MsgBoxStyle.OkOnly, "No Request Number Provided")
                Exit Sub
            End If
            ' Whitespace-only text passes the empty check above and is caught here. Non-digit
            ' input gets the same "not found" message as a search with no rows.
            If tbRequestNumber.Text.Trim = "" OrElse Not tbRequestNumber.Text.Trim.All(AddressOf Char.IsDigit) Then
                MsgBox("The system could not find that Request Number in the server." & vbNewLine & "Please make sure the number is entered correctly and try again", MsgBoxStyle.OkOnly, "RequestNumber Not Found")
                Exit Sub
            End If

            ' The request number is concatenated unquoted, which the digit-only check above makes
            ' possible.
            assignIDTable = cnnServerConnection.SelectTable("Select AssignmentID, RequestNumber, SubRequestNumber, CallDate, StartHouseNumber, EndHouseNumber, LocateAddress, TypeOfWork  From tbCompletions_Assignments Where RequestNumber = " & tbRequestNumber.Text, True, False)

            If assignIDTable IsNot Nothing AndAlso assignIDTable.Rows.Count > 0 Then
                ' Rebinding replaces any earlier search result; AssignmentID stays in the table
                ' for loadDocuments but is hidden.
                dgvTickets.DataSource = assignIDTable
                dgvTickets.Columns("AssignmentID").Visible = False
                dgvTickets.Columns("TypeOfWork").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                MsgBox("The system could not find that Request Number in the server." & vbNewLine & "Please make sure the number is entered correctly and try again", MsgBoxStyle.OkOnly, "RequestNumber Not Found")
            End If
        Catch ex As Exception
            ' Exceptions are reported only in the reportError debug mode and are otherwise
            ' swallowed; Finally still clears isLoading.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnRequestSearch_Click: System was unable to complete the operation", "ERROR IN btnRequestSearch_Click")
            End If
        Finally
            isLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Fetches each listed document not already present in Documents\&lt;its AssignmentID&gt;\ under
    ''' the startup folder, e.g. C:\App\Documents\42\ for a document of assignment 42. A file already
    ''' present by name is never fetched again.
    ''' </summary>
    Private Sub DownloadDocs(ByRef data As DataTable)
        Dim fileName As String
        Dim docID As Long
        Dim localPath As String
        ' Built from the request-number box as it stands at download time, not from the row being
        ' fetched.
        Dim serverPath As String = "/ImageStorage/" & tbRequestNumber.Text & "/"

        For Each dr As DataRow In data.Rows
            docID = dr("DocumentID")
            fileName = dr("FileName")
            localPath = Application.StartupPath & "\Documents\" & dr("AssignmentID") & "\"
            If (System.IO.Directory.Exists(localPath)) Then

            Else
                ' The folder is created when missing so RetrieveFileFromServer has a destination;
                ' rows of the same assignment share it.
                System.IO.Directory.CreateDirectory(localPath)
            End If
            ' Only the file name is checked; size and content are not compared.
            If Not (IO.File.Exists(localPath & fileName)) Then
                frm.RetrieveFileFromServer(fileName, localPath, fileName, serverPath, docID)
            End If
        Next
    End Sub

    Public Sub New(ByRef form As Form)
        InitializeComponent()

        ' Throws InvalidCastException if the caller passes any form other than a frmCompletions.
        frm = CType(form, frmCompletions)

        ' When setting 92 exists and equals 1, the house and street search panel is hidden and
        ' only request-number search is offered.
        If modGV.Settings.ContainsKey(92) = True AndAlso modGV.Settings(92) = 1 Then
            PanelAddress.Visible = False
        End If
    End Sub

    Private Sub btnAddDrawingFromDocument_Click(sender As System.Object, e As System.EventArgs) Handles btnAddDrawingFromDocument.Click
        frm.AddDrawingFromDocument(dgvDocuments, assignID, 2)
    End Sub

    Private Sub dgvDocuments_DataBindingComplete(sender As System.Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvDocuments.DataBindingComplete
        ' Runs after each bind of dgvDocuments and relies on the column names produced by
        ' loadDocuments' query; a missing column throws here.
        dgvDocuments.Columns("DocumentID").Visible = False
        dgvDocuments.Columns("AssignmentID").Visible = False
        dgvDocuments.Columns("DocumentTypeID").Visible = False
        dgvDocuments.Columns("isSendable").Visible = False
        dgvDocuments.Columns("Date").ReadOnly = True
        dgvDocuments.Columns("FileName").ReadOnly = True
        dgvDocuments.Columns("Description").ReadOnly = True
        dgvDocuments.Columns("Type").ReadOnly = True
        dgvDocuments.Columns("FileName").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgvDocuments.Columns("Date").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgvDocuments.Columns("FileName").Width = 120
        dgvDocuments.Columns("Date").Width = 120
        dgvDocuments.Columns("Description").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Sub dgvDocuments_CellMouseUp(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvDocuments.CellMouseUp
        ' Skipped during loading so bind-time mouse events do not open previews of half-loaded
        ' data.
        If isLoading Then Exit Sub
        If pbPreview.Image IsNot Nothing Then
            ' The previous thumbnail is disposed before the next one is made, releasing its image
            ' handle.
            pbPreview.Image.Dispose()
            pbPreview.Image = Nothing
        End If
        If dgvDocuments.SelectedRows.Count > 0 Then
            ShowDoc(True)
        End If
    End Sub

    Private Sub ShowDoc(ByVal preview As Boolean)
        Try
            With dgvDocuments
                If (.SelectedRows.Count = 0) Then
                    ' Only an explicit view request warns about an empty selection; a preview
                    ' attempt just returns.
                    If (Not preview) Then
                        MsgBox("There is currently no supplemental documents selected, " & vbNewLine & "so the system is unable to display any.  Please choose " & vbNewLine & "a document in the grid and try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UNABLE TO COMPLETE OPERATION")
                    End If
                    Exit Sub
                End If
                Dim fileName As String = .SelectedRows(0).Cells("Filename").Value
                assignID = .SelectedRows(0).Cells("AssignmentID").Value
                ' The match is case-sensitive, so a name ending ".PDF" is not treated as PDF; its
                ' preview fails to load as a bitmap and the catch below clears the picture box.
                Dim isPDF As Boolean = fileName.Contains(".pdf")
                If (preview AndAlso isPDF) Then
                    Exit Sub
                End If
                Dim path As String
                ' Same folder layout DownloadDocs writes to, so viewing depends on the download
                ' having already happened.
                path = Application.StartupPath & "\Documents\" & assignID & "\"

                If (preview) Then
                    Try
                        Dim myBitmap As New System.Drawing.Bitmap((path & fileName).Replace("\"c, IO.Path.DirectorySeparatorChar))
                        ' GetThumbnailImage yields a separate image, so the full bitmap can be
                        ' disposed right after and its file is not kept locked.
                        pbPreview.Image = myBitmap.GetThumbnailImage(180, 180, Nothing, IntPtr.Zero)
                        myBitmap.Dispose()
                    Catch
                        pbPreview.Image = Nothing
                    End Try
                Else
                    ' Opens the file with its associated application; a missing file throws and
                    ' reaches the outer catch.
                    System.Diagnostics.Process.Start(path & fileName)
                End If
            End With
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.cmdViewDoc_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdViewDoc_Click")
            End If
        Finally
        End Try

    End Sub

    Private Sub cmdViewDoc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdViewDoc.Click
        ShowDoc(False)
    End Sub
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub tbRequestNumber_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbRequestNumber.KeyDown
        If isLoading Then Exit Sub
        If (e.KeyCode = Keys.Enter) Then
            ' Suppressing the key stops the Enter from reaching the text box before the search
            ' runs.
            e.SuppressKeyPress = True
            btnRequestSearch.PerformClick()
        End If
    End Sub

    Private Sub btnStreetOrHouseSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStreetOrHouseSearch.Click
        If isLoading Then Exit Sub
        isLoading = True
        Dim cmd As String
        Try

            tbHouseNumber.Text = tbHouseNumber.Text.Replace("'", "")
            tbStreetName.Text = tbStreetName.Text.Replace("'", "")
            tbStreetName.Text = tbStreetName.Text.Trim
            ' Either field alone is enough; both empty is rejected.
            If (tbHouseNumber.Text = "" And tbStreetName.Text = "") Then
                MsgBox("Please enter a House Number or a Street Name in the accompanying text box", MsgBoxStyle.OkOnly, "No House Number or Street Name Number Provided")
                Exit Sub
            End If
            If (tbHouseNumber.Text <> "" AndAlso Not tbHouseNumber.Text.Trim.All(AddressOf Char.IsDigit)) Then
                MsgBox("The system could not find that House Number or  Street Namer in the server." & vbNewLine & "Please make sure the House Number or Street Name is entered correctly and try again", MsgBoxStyle.OkOnly, "House Number or Street Name Not Found")
                Exit Sub
            End If
            cmd = "Select AssignmentID, RequestNumber, SubRequestNumber, CallDate, StartHouseNumber, EndHouseNumber, LocateAddress, TypeOfWork  From tbCompletions_Assignments Where"

            If (tbStreetName.Text = "") Then
                ' House only: e.g. house 120 gives "StartHouseNumber = 120 Or EndHouseNumber =
                ' 120", matching either end of the address range.
                cmd = cmd & " StartHouseNumber = " & tbHouseNumber.Text & " Or EndHouseNumber = " & tbHouseNumber.Text
            Else
                If (tbHouseNumber.Text = "") Then
                    cmd = cmd & " LocateAddress Like '%" & tbStreetName.Text & "%'"
                Else
                    ' Both given, e.g. 120 and "Main": the Or pair is parenthesised because SQL
                    ' And binds tighter than Or; without it the street filter would apply only to
                    ' EndHouseNumber.
                    cmd = cmd & " (StartHouseNumber = " & tbHouseNumber.Text & " Or EndHouseNumber = " & tbHouseNumber.Text & ") And LocateAddress Like '%" & tbStreetName.Text & "%'"
                End If
            End If
            ' Newest request numbers are listed first.
            cmd = cmd & " order by RequestNumber Desc"

            assignIDTable = cnnServerConnection.SelectTable(cmd, True, False)

            If assignIDTable IsNot Nothing AndAlso assignIDTable.Rows.Count > 0 Then
                dgvTickets.DataSource = assignIDTable
                dgvTickets.Columns("AssignmentID").Visible = False
                dgvTickets.Columns("TypeOfWork").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                MsgBox("The system could not find that House Number or  Street Namer in the server." & vbNewLine & "Please make sure the House Number or Street Name is entered correctly and try again", MsgBoxStyle.OkOnly, "House Number or Street Name Not Found")
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnRequestSearch_Click: System was unable to complete the operation", "ERROR IN btnRequestSearch_Click")
            End If
        Finally
            isLoading = False
        End Try
    End Sub


    Private Function loadDocuments(ByVal assignmentIDList As System.Collections.Generic.List(Of String)) As Boolean
        Dim success As Boolean = False
        Try
            ' An empty or Nothing list returns False without querying, which the caller treats as
            ' "clear the grid".
            If assignmentIDList IsNot Nothing AndAlso assignmentIDList.Count > 0 Then

                Dim cmd As String
                Dim listings As String = ""

                For Each item As String In assignmentIDList
                    listings = listings & item & ","
                Next
                ' Drops the trailing comma, e.g. "42" and "57" give "42,57," and then "(42,57)";
                ' the non-empty check above keeps Remove from getting a negative index.
                listings = "(" & listings.Remove(listings.Length - 1, 1) & ")"

                ' The constant 'OOC' creates the Type column so each row's label can be set in the
                ' loop below.
                cmd = "Select DocumentID, AssignmentID, CreationDate as 'Date', Description, FileName, DocumentTypeID, 'OOC' as 'Type', isSendable From tbCompletions_Documents where AssignmentID IN " & listings

                Dim db As New MySQLDB(DocumentsConnectionString)
                Dim dbresult As DBResult = db.SelectTable(cmd, True, False)

                If dbresult.success = False Then
                    ' Error code 1 ends the load quietly with False; any other failure is raised
                    ' and reported by the catch below.
                    If dbresult.errorCode = 1 Then
                        Return success
                    Else
                        Throw New Exception(dbresult.errorMessage)
                    End If
                End If

                Dim dt As DataTable = CType(dbresult.result, DataTable)
                ' Downloads happen before the filtering below, so files described as native
                ' drawings are fetched too although they are not listed.
                DownloadDocs(dt)

                ' Walking backwards keeps the remaining indices valid when Delete removes a row
                ' outright.
                For i As Integer = (dt.Rows.Count - 1) To 0 Step -1
                    Dim dr As DataRow = dt.Rows(i)
                    If (dr("Description") = "Native Drawing File") Then
                        dr.Delete()
                        Continue For
                    End If

                    Dim docTypeID = dr("DocumentTypeID")
                    ' Maps each document type to its display label; an unrecognised type shows as
                    ' "Newly Added".
                    Select Case docTypeID
                        Case modGV.SupplementalDocType.OOC ''OOC
                            dr("Type") = "OOC"
                        Case modGV.SupplementalDocType.MapDiscrepancy ''MapD
                            dr("Type") = "Map Discrepancy"
                        Case modGV.SupplementalDocType.PDF ''PDF
                            dr("Type") = "PDF"
                        Case modGV.SupplementalDocType.Internal ''Internal
                            dr("Type") = "Internal"
                        Case modGV.SupplementalDocType.Drawing ''Drawing
                            dr("Type") = "Drawing"
                        Case modGV.SupplementalDocType.OldDocument ''Old Document
                            dr("Type") = "Previous Doc"
                        Case Else
                            dr("Type") = "Newly Added"
                    End Select
                Next
                ' Commits the deletions and label edits so deleted rows leave the table and the
                ' grid sees unchanged rows.
                dt.AcceptChanges()
                dgvDocuments.DataSource = dt
                success = True
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnRequestSearch_Click: System was unable to complete the operation", "ERROR IN btnRequestSearch_Click")
            End If
        End Try

        Return success
    End Function

    Private Sub dgvTickets_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvTickets.CellMouseUp
        If isLoading Then Exit Sub
        isLoading = True
        Try
            Me.Cursor = Cursors.WaitCursor
            If (dgvTickets.SelectedRows.Count > 0) Then
                ' Several tickets may be selected; all their documents are loaded together in one
                ' query.
                Dim assignIDs As New Generic.List(Of String)
                For i As Integer = 0 To dgvTickets.SelectedRows.Count - 1
                    assignIDs.Add(dgvTickets.SelectedRows(i).Cells("AssignmentID").Value)
                Next

                If (assignIDs.Count > 0) Then
                    ' Only the first entry of SelectedRows becomes assignID, until a document is
                    ' shown.
                    assignID = CLng(assignIDs(0))
                    If Not loadDocuments(assignIDs) Then
                        If TypeOf dgvDocuments.DataSource Is DataTable Then
                            ' On a failed load the previous document table is emptied so documents
                            ' from earlier tickets are not left on display.
                            CType(dgvDocuments.DataSource, DataTable).Clear()
                        End If
                    End If
                Else
                    MsgBox("The system could not find that any documents for this ticket.", MsgBoxStyle.OkOnly, "No Documents Found")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "dgvTickets_CellMouseUp: System was unable to complete the operation", "ERROR IN dgvTickets_CellMouseUp")
            End If
        Finally
            ' Restoring the cursor and clearing the guard in Finally keeps the form usable after
            ' errors and early exits.
            Me.Cursor = Cursors.Default
            isLoading = False
        End Try
    End Sub
End Class
