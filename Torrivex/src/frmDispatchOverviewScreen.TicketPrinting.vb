' Produces printable locate-ticket output for dispatch and handles the active-ticket user filter
' on the dispatch overview form. PrintOOCPrintout chooses a print path from setting 67. With the
' setting absent or zero, it prints a Crystal report straight away. Otherwise it queues a
' plain-text page built by FormatPrintOut. In both cases it then queues one image page per stored
' sketch document. The page handlers read the form-level TextToBePrinted and SketchFullFileName
' fields, so each queued document restores its own value into them before drawing. The user combo
' box and checkbox keep a "userid" clause in ActiveWhereClauses, which is joined into the grid's
' filter criteria.
Imports VelviDex
Imports System.Windows.Forms.TabControl
Imports System.IO
Imports System.Net.Mail
Imports System.Net.Dns
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions.Regex

'MySQL Connectors
Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports System.IO.File

Imports System.Data.SqlTypes

Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the text ticket for one assignment from a single joined query, or returns an empty
    ''' string on any failure, which PrintOOCPrintout treats as nothing to print.
    ''' </summary>
    Private Function FormatPrintOut(ByVal AssignmentID As Long) As String
        Try
            ' Each if() turns a flag column into a label or an empty string, so bHandDig=1 yields
            ' 'Hand Dig' in Checkbox9 and bHandDig=0 yields ''.
            Dim sql = "Select *, " & _
            "if(bPublicProperty=0,'','Public Property') as Checkbox1, " & _
            "if(bDirectionalDrilling=0,'','Directional Drilling') as Checkbox2, " & _
            "if(bPrivateProperty=0,'','Private Property') as Checkbox3, " & _
            "if(bAreaNotMarked=0,'','Area Not Marked') as Checkbox4, " & _
            "if(bMarkandFax=0,'','Mark and Fax') as Checkbox5, " & _
            "if(bSiteMeetRequired=0,'','Site Meet Required') as Checkbox6, " & _
            "if(bPremarked=0,'','Premarked') as Checkbox7," &
            "if(bMachineDig=0,'','Machine Dig') as Checkbox8, " &
            "if(bHandDig=0,'','Hand Dig') as Checkbox9 " & _
            "from tbCompletions_Assignments " & _
            "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID " & _
            "inner join tbAdmin_LocateType using(LocateTypeID) " & _
            "inner join tbAdmin_Excavators on tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
            "inner join tbAdmin_RequesterType on tbCompletions_Assignments.RequesterTypeID = tbAdmin_RequesterType.RequesterTypeID " & _
            "inner join tbAdmin_RegionList on tbCompletions_Assignments.RegionID = tbAdmin_RegionList.RegionID " & _
            "inner join tbAdmin_SubRegionsList on tbCompletions_Assignments.SubRegionID = tbAdmin_SubRegionsList.SubRegionID " & _
            "where AssignmentID=" & AssignmentID

            ' This connection returns a result wrapper with success and error fields rather than a
            ' bare table.
            Dim res = cnnServerConnection.SelectTable(sql, True, False)
            If res.success = False Then
                ' Error code 1 returns an empty ticket without raising anything; any other failure
                ' is thrown and ends in the Catch below.
                If res.errorCode = 1 Then
                    Return String.Empty
                Else
                    Throw New Exception(res.errorMessage)
                End If
            End If

            Dim dtblLocate As DataTable = CType(res.result, DataTable)
            ' Only the first row is used; the query filters on a single AssignmentID.
            Dim drowLocate As DataRow = dtblLocate.Rows(0)

            Dim ExtentOfWorkToBePrinted As String = CStr(drowLocate.Item("ExtentOfWork"))
            Dim Counter As Integer
            For Counter = 58 To ExtentOfWorkToBePrinted.Length Step 58
                ExtentOfWorkToBePrinted = ExtentOfWorkToBePrinted.Insert(Counter, vbLf)
            Next

            Dim RemarkToBePrinted As String = CStr(drowLocate.Item("Remarks"))
            For Counter = 58 To RemarkToBePrinted.Length Step 58
                RemarkToBePrinted = RemarkToBePrinted.Insert(Counter, vbLf)
            Next

            Dim TextToBePrinted As String
            ' Lines are separated with vbLf alone, and PrintPageHandler word-wraps the result
            ' inside its print rectangle.
            TextToBePrinted = "Categories: " & drowLocate.Item("Checkbox6") & ", " _
                & drowLocate.Item("CallTypeDesc") & vbLf _
                & vbLf _
                & vbLf _
                & vbLf _
                & "RIVERDALE TOWNSHIP" & vbLf _
                & "Utility Locate" & vbLf _
                & "REQUEST" & vbLf _
                & vbLf _
                & "ONTARIO ONE CALL LOCATE REQUEST DETAILS" & vbLf _
                & vbLf _
                & "_____________________________________________" & vbLf _
                & vbLf _
                & "Ticket #: " & drowLocate.Item("RequestNumber") & vbLf _
                & "Priority: " & drowLocate.Item("CallTypeDesc") & vbLf _
                & "Locate Type: " & drowLocate.Item("LocateTypeDesc") & vbLf _
                & "Legal Due Date: " & drowLocate.Item("ExcavationDate") & vbLf _
                & vbLf _
                & vbLf _
                & vbLf _
                & "REQUESTOR INFORMATION" & vbLf _
                & vbLf _
                & "___________________________" & vbLf _
                & vbLf _
                & "Requestor Name: " & drowLocate.Item("CallerName") & vbLf _
                & "Business Name: " & drowLocate.Item("ExcavatorName") & vbLf _
                & "Email: " & drowLocate.Item("email") & vbLf _
                & "Tel #: " & drowLocate.Item("PhoneNumber") & " " & drowLocate.Item("PhoneExtension") & vbLf _
                & "Cell #: " & drowLocate.Item("CellNumber") & vbLf _
                & "Fax #: " & drowLocate.Item("FaxNumber") & vbLf _
                & vbLf _
                & vbLf _
                & vbLf _
                & "LOCATE SITE ADDRESS" & vbLf _
                & vbLf _
                & "_______________________" & vbLf _
                & vbLf _
                & "City: " & drowLocate.Item("SubRegionDesc") & vbLf _
                & "Street #: " & drowLocate.Item("StartHouseNumber") & vbLf _
                & "End Street #: " & drowLocate.Item("EndHouseNumber") & vbLf _
                & "Street Name: " & drowLocate.Item("LocateAddress") & vbLf _
                & "Nearest Intersecting Street: " & drowLocate.Item("LocateCrossStreet") & vbLf _
                & "Second Intersecting Street: " & drowLocate.Item("LocateSecondCrossStreet") & vbLf _
                & vbLf _
                & vbLf _
                & vbLf _
                & "DIG DETAILS" & vbLf _
                & vbLf _
                & "_____________" & vbLf _
                & vbLf _
                & "Type of Work: " & drowLocate.Item("TypeOfWork") & vbLf _
                & "Work Extent/Location: " & drowLocate.Item("ExtentOfWork") & vbLf _
                & drowLocate.Item("Remarks") & vbLf _
                & "NO_PLAN: " & drowLocate.Item("MapReference") & vbLf _
                & vbLf _
                & "Addit. Info.: " & drowLocate.Item("Checkbox1") & ", " & drowLocate.Item("Checkbox2") & ", " & drowLocate.Item("Checkbox3") & ", " & drowLocate.Item("Checkbox4") & ", " & vbLf _
                & drowLocate.Item("Checkbox5") & ", " & drowLocate.Item("Checkbox6") & ", " & drowLocate.Item("Checkbox7") & ", " & drowLocate.Item("Checkbox8") & ", " & drowLocate.Item("Checkbox9") & vbLf _
                & "Remarks: " & drowLocate.Item("Longitude") & "," & drowLocate.Item("Latitude") & " NB_SEGMENTS::" & drowLocate.Item("NoSegments") & vbLf _
                & vbLf _
                & drowLocate.Item("UStatMemo") & vbLf _
                & vbLf _
                & vbLf _
                & "---------------------------------------"


            Return TextToBePrinted

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then _
                ReportError(ex, "FormatEmailBody : System was unable to complete the operation", "ERROR IN FormatEmailBody")
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Adds print jobs for one assignment to RunningList and logs the print; the Crystal path
    ''' prints at once instead of adding to the list.
    ''' </summary>
    Private Sub PrintOOCPrintout(ByVal AssignmentID As Long, ByRef RunningList As List(Of PrintDocument))
        Try

            ' True when key 67 is missing or holds 0; AndAlso keeps Settings.Item(67) from being
            ' read when the key is absent.
            If (Settings.ContainsKey(67) AndAlso Settings.Item(67) = 0) Or Not Settings.ContainsKey(67) Then

                Dim SyrafenSQL As String

                Dim dtblLocate As New DataTable
                SyrafenSQL = "Select *, " & _
                "if(bPublicProperty=0,false,true) as bPublicProperty2 " & _
                "from tbCompletions_Assignments " & _
                "inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID " & _
                "inner join tbAdmin_Excavators on tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
                "inner join tbAdmin_RequesterType on tbCompletions_Assignments.RequesterTypeID = tbAdmin_RequesterType.RequesterTypeID " & _
                "inner join tbAdmin_RegionList on tbCompletions_Assignments.RegionID = tbAdmin_RegionList.RegionID " & _
                "inner join tbAdmin_SubRegionsList on tbCompletions_Assignments.SubRegionID = tbAdmin_SubRegionsList.SubRegionID " & _
                "where AssignmentID=" & AssignmentID

                ' Unlike cnnServerConnection, cnn.SelectTable is cast straight to a DataTable
                ' here.
                dtblLocate = CType(cnn.SelectTable(SyrafenSQL, True, False), DataTable)

                Dim TicketNumber As String = dtblLocate.Rows(0).Item("RequestNumber")

                If Not IsNothing(dtblLocate) Then

                    Dim rdCrystalReport As ReportDocument = New ReportDocument


                    ' The report file is loaded from a Reports folder under the application's
                    ' startup directory.
                    rdCrystalReport.Load(Application.StartupPath & "\Reports\OOCPrintout.rpt")

                    rdCrystalReport.SetDataSource(dtblLocate)

                    ' Prints one copy, without collation, of page 1 only.
                    rdCrystalReport.PrintToPrinter(1, False, 1, 1)
                    rdCrystalReport.Close()
                End If
            Else
                ' The formatted text goes into the shared field first so that the empty-result
                ' check can stop before anything is queued.
                TextToBePrinted = FormatPrintOut(AssignmentID)
                If TextToBePrinted = String.Empty Then Exit Sub
                Dim pdToPrint As PrintDocument = New PrintDocument
                ' The queued documents print later and share the TextToBePrinted field, so each
                ' handler keeps its own copy and writes it back just before drawing; otherwise
                ' every page would show the last assignment's text.
                Dim pageText As String = TextToBePrinted
                AddHandler pdToPrint.PrintPage, Sub(s As Object, a As PrintPageEventArgs)
                                                    TextToBePrinted = pageText
                                                    PrintPageHandler(s, a)
                                                End Sub
                RunningList.Add(pdToPrint)
            End If

            'print all attachments for this assignment
            Dim strFileName As String
            Dim DocID As Long
            Dim sql As String

            ' Only documents of type 1 are printed as attachments.
            sql = "Select DocumentID,FileName from tbCompletions_Documents where AssignmentID=" & AssignmentID & _
           " and DocumentTypeID=1"
            Dim dtblFiles As DataTable = CType(cnn.SelectTable(sql, True, False), DataTable)
            For Each drowWorkRequest As DataRow In dtblFiles.Rows

                DocID = CType(drowWorkRequest.Item("DocumentID"), Long)
                strFileName = CStr(drowWorkRequest.Item("FileName"))
                ' Files are cached per assignment under Documents\<AssignmentID>\ beside the
                ' executable, so a reprint reuses the files already downloaded.
                Dim strLocalDirectory As String = Application.StartupPath & "\Documents\" & AssignmentID & "\"
                Dim strRemoteDirectory As String = "/ImageStorage/"

                If Directory.Exists(strLocalDirectory) Then
                Else
                    Directory.CreateDirectory(strLocalDirectory)
                End If

                ' A file is downloaded from the database only when it is not already in the local
                ' cache.
                If File.Exists(strLocalDirectory & strFileName) Then
                Else
                    Call RetrieveFileFromServer(strFileName, strLocalDirectory, strFileName, strRemoteDirectory, DocID)
                End If

                SketchFullFileName = strLocalDirectory & strFileName

                Dim pdToPrint As PrintDocument = New PrintDocument
                ' Same capture pattern as the text page: each handler restores its own file path
                ' into the shared field that PrintImage reads.
                Dim sketchFile As String = SketchFullFileName
                AddHandler pdToPrint.PrintPage, Sub(s As Object, a As PrintPageEventArgs)
                                                    SketchFullFileName = sketchFile
                                                    PrintImage(s, a)
                                                End Sub
                RunningList.Add(pdToPrint)
            Next

            ' The log entry is written after both the ticket and the attachments have been
            ' handled, whichever print path was taken.
            CreateNewAutolog(AssignmentID, UserID, eAutoLogType.LocatesAndSketchesPrint, "Locate and Sketches Printed", Now, False)

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then _
                ReportError(ex, "frmDispatchOverview.btnPrintTickets_Click : System was unable to complete the operation", "ERROR IN frmDispatchOverview.btnPrintTickets_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Draws the shared TextToBePrinted field in 9pt Arial inside a 600 by 1200 rectangle at offset
    ''' 50,50. HasMorePages is left unset, so each document is a single page, and text past the
    ''' rectangle is clipped.
    ''' </summary>
    Private Sub PrintPageHandler(ByVal sender As Object, ByVal args As System.Drawing.Printing.PrintPageEventArgs)

        Dim printFont As Font = New Font("Arial", 9)
        args.Graphics.DrawString(TextToBePrinted, _
        New Font(printFont, FontStyle.Regular), Brushes.Black, New RectangleF( _
        New PointF(50, 50), New SizeF(600, 1200)))

    End Sub

    ''' <summary>
    ''' Writes the File column of the tbCompletions_Documents row with the given DocumentID to
    ''' LocalFilePath &amp; LocalFileName. It returns True once the write finishes and False after
    ''' an exception.
    ''' </summary>
    Public Function RetrieveFileFromServer(ByVal LocalFileName As String, _
                                           ByVal LocalFilePath As String, _
                                           ByVal RemoteFileName As String, _
                                           ByVal RemoteFilePath As String, _
                                           Optional ByVal DocumentID As Long = 0) As Boolean
        Try

            Dim dbFileTransfer As New DBFile
            dbFileTransfer.RetrieveFile(LocalFilePath & LocalFileName, "select `File` from tbCompletions_Documents where DocumentID=" & DocumentID)

            Return True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then _
                ReportError(ex, "frmCompletions.RetrieveFileFromServer: System was unable to complete the operation", "ERROR IN frmCompletions.RetrieveFileFromServer")
            Return False
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Loads the image fresh on each page and stretches it to the printable visible area, so the
    ''' aspect ratio follows the page rather than the image.
    ''' </summary>
    Private Sub PrintImage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        ev.Graphics.DrawImage(Image.FromFile(SketchFullFileName), ev.Graphics.VisibleClipBounds)
        ev.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Rebuilds the "userid" clause from the checkbox and combo box, then joins every active clause
    ''' into one criteria string. It returns an empty string if anything throws.
    ''' </summary>
    Private Function FilterActiveUsers() As String

        Try
            If chkUsers.Checked = True Then
                ' The blue background shows that the user filter is active.
                cbUsers.BackColor = Color.DeepSkyBlue

                Dim cboItem As ComboItem = cbUsers.SelectedItem
                Dim intLocatorID As Integer = cboItem.ID

                Try
                    ' Removing a key that is not in the collection throws, so the error is ignored
                    ' in order to allow a clean re-add.
                    ActiveWhereClauses.Remove("userid")
                Catch ex As Exception

                End Try
                Dim strArg As String = "="
                ' ID -1 means any assigned locator: it becomes "CurrentLocatorID<>0", while ID 12
                ' becomes "CurrentLocatorID=12".
                If cboItem.ID = -1 Then
                    strArg = "<>"
                    intLocatorID = 0
                End If
                Call ActiveWhereClauses.Add("and CurrentLocatorID" & strArg & intLocatorID, "userid")
            Else
                cbUsers.BackColor = Color.White

                Try
                    ActiveWhereClauses.Remove("userid")
                Catch ex As Exception

                End Try
            End If

            Dim strCriteria As String = String.Empty

            ' Each clause is padded with spaces, so a lone user clause for ID 12 gives " and
            ' CurrentLocatorID=12 ".
            For Each str As String In ActiveWhereClauses
                strCriteria &= " " & str & " "
            Next

            Return strCriteria

        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Clears the user clause and refreshes, so the refresh starts without any stale locator
    ''' filter.
    ''' </summary>
    Private Sub chkUsers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUsers.CheckedChanged

        Try
            ActiveWhereClauses.Remove("userid")
        Catch ex As Exception

        End Try

        RefreshFormData(True, True, False, "Unused")

    End Sub

    ''' <summary>
    ''' Reapplies the locator filter directly to the active grid when a different user is chosen
    ''' while the filter checkbox is on.
    ''' </summary>
    Private Sub cbUsers_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUsers.SelectedValueChanged

        If chkUsers.Checked = True Then

            ActiveWhereClauses.Remove("userid")

            Dim cboItem As ComboItem = cbUsers.SelectedItem
            Dim intLocatorID As Integer = cboItem.ID
            Dim strArg As String = "="

            ' Same mapping as FilterActiveUsers: -1 selects every ticket with a nonzero
            ' CurrentLocatorID.
            If cboItem.ID = -1 Then
                strArg = "<>"
                intLocatorID = 0
            End If

            ActiveWhereClauses.Add("and CurrentLocatorID" & strArg & intLocatorID, "userid")


            Dim strCriteria As String = String.Empty

            For Each str As String In ActiveWhereClauses
                strCriteria &= " " & str & " "
            Next

            ' The grid is late-bound as Object, so DataSource and Rows are resolved at run time.
            Dim gdNow As Object = DetermineActiveGrid()
            ' DontReorderColumns is raised only while the grid is rebound and is lowered
            ' afterwards.
            DontReorderColumns = True
            gdNow.DataSource = PopulateGrid(gdNow, strCriteria, "", "")
            tbActiveResults.Text = "THERE ARE " & gdNow.Rows.Count & " ACTIVE TICKETS MATCHING THIS CRITERIA"
            DontReorderColumns = False

        End If

    End Sub

    ''' <summary>
    ''' Pressing Enter in the locator search box runs the same search as the search button.
    ''' </summary>
    Private Sub SearchLocater(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbSearchLocator.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        cmdSearchForLocatorOrLeadHand.PerformClick()
        ' Marking the key handled and suppressed stops the Enter keypress from also reaching the
        ' combo box.
        e.Handled = True
        e.SuppressKeyPress = True
    End Sub


End Class
