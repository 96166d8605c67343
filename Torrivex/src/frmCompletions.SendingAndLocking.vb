' Handles the completion and delivery side of the completions form: sending a finished ticket to
' the LSP, queuing email, OOC email and fax deliveries, showing the ticket's location in the map
' tool that the GIS string selects, and turning images from the Multiview listener into new
' drawings on the ticket. Most handlers read and write the form's shared Assignment and Primary
' records, and they use the Settings dictionary and UserCategoryID to decide what is allowed.
' Locking is split between LockTicket_L1, which runs for locators when the status description
' changes, and the public LockTicket_L2_ProtectedTickets. The two share several controls, so
' whichever runs last decides their state. Multiview_DoWork starts a listener held in
' ThisUpdateThread, and Multiview_ProgressChanged later reads that listener's primary ID and
' image.
Imports System.Data.SqlClient
Imports VelviDex.CodeConstructionTools
Imports ComponentGo.Basics
Imports System.Text
Imports System.Threading
Imports System.ComponentModel

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Completes the current ticket once the billing check passes. It stamps the completion time
    ''' and completing locator, then saves through UpdateAssignment. Only after a successful save
    ''' does it log emergency phone contacts, generate clearing documents and send the assignment to
    ''' the LSP. Any exception ends the handler, and it is shown only when GetDebugMode returns
    ''' reportError; otherwise the user sees nothing.
    ''' </summary>
    Private Sub btnSendToLSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendToLSP.Click
        Try
            If isOkaytoSendToLSP() Then 'check that the billing variables are filled out
                ' Captured before the update so the status, completing locator, owner and
                ' archive flag can be restored if UpdateAssignment fails.
                Dim LocateStatusID As Integer = Assignment.GetFieldValue("LocateStatusID")
                Dim CompletingLocatorID As String = Primary.GetFieldValue("CompletingLocatorID")
                Dim PrimaryUserID As String = Primary.GetFieldValue("UserID")
                Dim Archived As String = Primary.GetFieldValue("Archived")

                ' Now is converted to text in the current culture's date format; the failure path
                ' below empties it again.
                DateCompleted.Text = Now 'Add the timestamp for when the ticket was completed.
                Call Primary.SetFieldValue("CompletingLocatorID", UserID)

                ' Users other than locators hand the ticket back, because it is given to
                ' UnassignedUserID and archived. A locator keeps ownership, and the archive flag
                ' stays as it was.
                If UserCategoryID <> EnumUserCategoryID.Locator Then
                    Call Primary.SetFieldValue("UserID", UnassignedUserID)
                    Call Primary.SetFieldValue("Archived", 1)
                End If

                'Update the assignment and refresh the form data to reflect the changes.
                If Not UpdateAssignment() Then
                    ' Rolls back the completing locator, owner, archive flag, status and
                    ' completion time set above, so a later save keeps the ticket as it was.
                    Call Primary.SetFieldValue("CompletingLocatorID", CompletingLocatorID)
                    Call Primary.SetFieldValue("UserID", PrimaryUserID)
                    Call Primary.SetFieldValue("Archived", Archived)
                    Call Assignment.SetFieldValue("LocateStatusID", LocateStatusID)
                    DateCompleted.Text = ""

                    MsgBox("Due to an update error the system is unable to complete " & vbNewLine & _
                           "this ticket. Please contact your support personnel for " & vbNewLine & _
                           "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, _
                           "ERROR: UNABLE TO UPDATE TICKET")
                    ' Returning here skips the LSP sending and the list refresh, so the form still
                    ' shows the ticket with its restored values.
                    Exit Sub
                Else
                    ' The phone-contact prompt appears only for emergency call types, and only
                    ' when setting 99 exists and equals 1. Whatever input.GetResult returns
                    ' becomes the autolog text, with autolog type 60.
                    If Assignment.GetFieldValue("CallTypeID") = CallTypes.Emergency AndAlso _
                    Settings.ContainsKey(99) AndAlso Settings(99) = 1 Then
                        Dim input As New frmInput("Please input the person you talked to via phone below:", "Emergency TO LSP")
                        input.ShowDialog()

                        CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"),
                                         UserID,
                                         60,
                                         input.GetResult,
                                         Nothing,
                                         False)
                    End If

                    ' The -1 is passed as the billing category. The returned station codes decide
                    ' whether clearing documents are produced, and they are also handed to
                    ' SendToLSP as the utilities to clear.
                    Dim Utilities As Collection = FindStationCodestoClear(-1)

                    ' AndAlso binds tighter than Or, so this reads (setting 98 is 1) Or (any
                    ' station codes returned). For example, with setting 98 absent and two codes
                    ' returned, the PDF is generated and excavator documents are queued; with
                    ' setting 98 absent and no codes, both steps are skipped.
                    If Settings.ContainsKey(098) AndAlso Settings(098) = 1 Or Utilities.Count > 0 Then
                        GeneratePDFSentToLSP(28, GetClearMessage)
                        QueueExcavatorDocumentSending()
                    End If

                    'Sends the assignment to LSP
                    SendToLSP(Assignment, Utilities, FindStationCodestoSend(False), New Collection)

                    'Various cleanup processes to reflect the screen when the assignment is completed.
                    Assignment = Nothing
                    ' This runs after Assignment is cleared, so the list reload and
                    ' DisplayAssignmentIfPossible both run with no current assignment.
                    Call LoadListViewWithRequestNumbers(0)
                    Call DisplayAssignmentIfPossible(False)
                    Call frmDispatchOverview.RefreshFormData(False, True, False, "Unused")
                End If
            Else
                MsgBox("Non-TO LSP billing item checked or does not exist for a utility on this ticket - Operation Aborted.")
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnSendToLSP_Click: System was unable to complete the operation", "ERROR IN btnSendToLSP_Click")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Queues an email delivery for the ticket. The address comes from the ticket's email field or
    ''' from the new-address box, depending on the radio buttons, and at least one document row must
    ''' be ticked in column 8. Only the count of ticked rows is checked here. The queue entry is
    ''' built from the primary ID, assignment ID and address, marked Gathered and logged, and then
    ''' Panel1 is swapped for Panel2.
    ''' </summary>
    Private Sub btnAddEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddEmail.Click
        Dim EmailOrFaxAddress As String = String.Empty
        Dim FaxQueue As New FaxQueue

        'Get the correct email address to be adding to the queue
        If rbOldEmail.Checked Then
            EmailOrFaxAddress = email.Text
        Else
            EmailOrFaxAddress = tbNewFaxOrEmail.Text
        End If

        'make sure that at least 1 document has been selected
        If dgvDocuments.Rows.Count > 0 Then
            Dim numCheckedDocuments As Integer = 0
            For Each row As DataGridViewRow In dgvDocuments.Rows
                ' A row counts only when its cell value compares equal to True; for example, two
                ' ticked rows out of five give numCheckedDocuments = 2.
                If row.Cells(8).Value = True Then
                    numCheckedDocuments += 1
                End If
            Next

            If numCheckedDocuments > 0 Then
                ' docID is the queue entry returned by AddEmail, and it ties the Gathered status
                ' to that entry. The final argument is 1 here and 2 in the OOC handler, which is
                ' the only difference between the two AddEmail calls.
                Dim docID As Long = FaxQueue.AddEmail(Primary.GetFieldValue("PrimaryID"), EmailOrFaxAddress, Assignment.GetFieldValue("AssignmentID"), 0, 1)

                FaxQueue.AddStatus("Email", docID, FaxQueue.FaxStatus.Gathered, "")

                ' AutologType.AddedEmailAddress is used for emails and 27 for faxes.
                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"),
                                 UserID,
                                 AutologType.AddedEmailAddress,
                                 "Email added for " & EmailOrFaxAddress,
                                 Now,
                                 False)

                Panel1.Visible = False
                Panel2.Visible = True
            Else
                MsgBox("No Files Selected to send to Excavator.", vbInformation, "CANCELLED SEND EMAIL")
            End If
        Else
            MsgBox("There are no documents to send!", MsgBoxStyle.Information, "CANCELLED SEND EMAIL")
        End If
    End Sub
    ''' <summary>
    ''' Queues an OOC email. Unlike btnAddEmail_Click, it refuses the ticket's existing address and
    ''' does not look at ticked documents. It queues whatever text the new-address box holds.
    ''' </summary>
    Private Sub btnAddOOC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddOOC.Click
        Dim EmailOrFaxAddress As String = String.Empty
        Dim FaxQueue As New FaxQueue

        'Get the correct email address to be adding to the queue
        If rbOldEmail.Checked Then
            MsgBox("OOC emails must be sent to a different email address than the one" & vbNewLine & _
                   "currently listed on the ticket. Please Select 'Use new Fax/Email' and " & vbNewLine & _
                   "fill in a new email", MsgBoxStyle.OkOnly, "New Email Address Required")
            Exit Sub
        Else
            EmailOrFaxAddress = tbNewFaxOrEmail.Text
        End If

        Dim docID As Long = FaxQueue.AddEmail(Primary.GetFieldValue("PrimaryID"), EmailOrFaxAddress, Assignment.GetFieldValue("AssignmentID"), 0, 2)

        FaxQueue.AddStatus("Email", docID, FaxQueue.FaxStatus.Gathered, "")

        CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"),
                         UserID,
                         AutologType.AddedEmailAddress,
                         "OOC email added for " & EmailOrFaxAddress,
                         Now,
                         False)

        Panel1.Visible = False
        Panel2.Visible = True
    End Sub
    ''' <summary>
    ''' Follows the same flow as btnAddEmail_Click but for faxes: the old-address option reads
    ''' FaxNumber, AddFax takes no final type argument, and the status uses the two-argument
    ''' AddStatus overload.
    ''' </summary>
    Private Sub btnAddFax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFax.Click
        Dim EmailOrFaxAddress As String = String.Empty
        Dim FaxQueue As New FaxQueue

        'Get the correct fax number to be adding to the queue
        If rbOldEmail.Checked Then
            EmailOrFaxAddress = FaxNumber.Text
        Else
            EmailOrFaxAddress = tbNewFaxOrEmail.Text
        End If

        'make sure that at least 1 document has been selected
        If dgvDocuments.Rows.Count > 0 Then
            Dim numCheckedDocuments As Integer = 0
            For Each row As DataGridViewRow In dgvDocuments.Rows
                If row.Cells(8).Value = True Then
                    numCheckedDocuments += 1
                End If
            Next

            If numCheckedDocuments > 0 Then
                Dim docID As Long = FaxQueue.AddFax(Primary.GetFieldValue("PrimaryID"), EmailOrFaxAddress, Assignment.GetFieldValue("AssignmentID"), 0)

                FaxQueue.AddStatus(docID, FaxQueue.FaxStatus.Gathered)

                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"),
                                 UserID,
                                 27,
                                 "Fax added for " & EmailOrFaxAddress,
                                 Now,
                                 False)

                Panel1.Visible = False
                Panel2.Visible = True
            Else
                MsgBox("No Files Selected to send to Excavator.", vbInformation, "CANCELLED SEND EMAIL")
            End If
        Else
            MsgBox("There are no documents to send!", MsgBoxStyle.Information, "CANCELLED SEND EMAIL")
        End If
    End Sub


    Private Sub rbNewEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNewEmail.CheckedChanged
        ' Keeps the new-address box editable only while the new-address option is selected.
        If rbNewEmail.Checked Then
            tbNewFaxOrEmail.Enabled = True
        Else
            tbNewFaxOrEmail.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the ticket's location in whichever map tool the GIS string names; an unrecognised
    ''' value does nothing. The web branches open a URL with Process.Start, one branch writes and
    ''' opens a KML file, one sends a message to a local viewer over a named pipe, and the last
    ''' opens a viewer form inside the application.
    ''' </summary>
    Private Sub btnKMLMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKMLMap.Click
        If GIS = "Geopedia" Then
            Dim Address As String = Assignment.GetFieldValue("StartHouseNumber") & " " & Assignment.GetFieldValue("LocateAddress")
            ' The house number and street are joined with a space before ExpandStreetType, and the
            ' result goes into the query string as it is.
            Address = ExpandStreetType(Address)

            Dim mapURL As String = "http://maps-one.example/default.asp?command=find&mode=PanMap&query=&what=" & Address & "&where=Location&winH=844&winW=1722"
            Process.Start(mapURL)

        ElseIf GIS = "OpenGIS" Then
            If Not IsNothing(Assignment) Then
                ' The file name has no folder, so the file is created in, and opened from, the
                ' process's current directory.
                Dim strFileName As String = Assignment.GetFieldValue("RequestNumber") & ".kml"
                ' An existing file is opened unchanged, so a location written earlier is shown
                ' even if the ticket's coordinates have changed since.
                If Not IO.File.Exists(strFileName) Then
                    Dim objWriter As IO.StreamWriter

                    Dim xmlFirst As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" & _
                        "<kml xmlns=""http://www.opengis.net/kml/2.2"">" & _
                        "<Document>" & _
                        "<name></name>" & _
                        "<open>1</open>" & _
                        "<description></description>" & _
                        "<Folder><name>Point</name>" & _
                        "<description/>" & _
                        "<Placemark>" & _
                        "<name>" & Assignment.GetFieldValue("RequestNumber") & "</name>" & _
                        "<visibility>1</visibility>" & _
                        "<description>OOC</description>" & _
                        "<Point>" & _
                        "<extrude>1</extrude>" & _
                        "<altitudeMode>relativeToGround</altitudeMode>" & _
                        "<coordinates>"

                    ' KML coordinates are longitude,latitude,altitude, so the writes below
                    ' produce, for example, -79.4,43.7,50 inside the coordinates element.
                    Dim xmlLast As String = ",50</coordinates></Point></Placemark></Folder></Document></kml>"  'End of file nodes

                    ' AppendText creates the missing file, and because this branch runs only when
                    ' the file is absent, the document is written exactly once.
                    objWriter = IO.File.AppendText(strFileName)
                    objWriter.Write(xmlFirst)
                    objWriter.Write(Assignment.GetFieldValue("Longitude"))
                    objWriter.Write("," & Assignment.GetFieldValue("Latitude"))
                    objWriter.Write(xmlLast)

                    objWriter.Close()
                End If
                ' Process.Start with a file path opens the file in the application associated with
                ' .kml files.
                Process.Start(strFileName)
            End If

        ElseIf GIS = "MultiView" Then
            If Not IsNothing(Assignment) Then
                Dim namedPipeClient As New IO.Pipes.NamedPipeClientStream(".", "LACMultiViewerNamedPipe", IO.Pipes.PipeDirection.InOut)
                ' Connect waits at most five seconds for the viewer's pipe; a viewer that is not
                ' running gives a TimeoutException instead of a screen that never answers again.
                namedPipeClient.Connect(5000)
                Dim ss As New StreamString(namedPipeClient)
                ' The pipe message puts latitude before longitude, unlike the URL branches. For
                ' latitude 43.7, longitude -79.4 and primary ID 5512, the message is
                ' point,43.7,-79.4,1000,5512.
                Dim message As String = "point," & Assignment.GetFieldValue("Latitude") & "," & Assignment.GetFieldValue("Longitude") & ",1000," & PrimaryID.Text
                ss.WriteString(message)
                ' One message is written per connection; each click opens and closes its own pipe
                ' client.
                namedPipeClient.Close()
                namedPipeClient.Dispose()
            End If
        ElseIf GIS = "CityOfLanralix" Then
            ' The map URLs take the centre as longitude,latitude.
            Dim XY As String = Assignment.GetFieldValue("Longitude") & "," & Assignment.GetFieldValue("Latitude")
            Dim URL As String = "http://maps-two.example/apps/webappviewer/index.html?id=YOUR_WEBAPP_ID&center=" & XY & "&level=20"
            Process.Start(URL)

        ElseIf GIS = "LanveLix" Then
            Dim XY As String = Assignment.GetFieldValue("Longitude") & "," & Assignment.GetFieldValue("Latitude")
            Dim URL As String = "https://maps-three.example/home/webmap/viewer.html?webmap=YOUR_WEBMAP_ID&center=" & XY & "&level=20"
            Process.Start(URL)

        ElseIf GIS = "TestIntegrate" Then
            ' The viewer form is shown before its URL and frmComplete are assigned.
            Dim EsriOnline As New ESRIonline()
            EsriOnline.Show()
            Dim XY As String = Assignment.GetFieldValue("Longitude") & "," & Assignment.GetFieldValue("Latitude")
            EsriOnline.URL = "http://maps-two.example/apps/webappviewer/index.html?id=YOUR_WEBAPP_ID&center=" & XY & "&level=20"
            EsriOnline.frmComplete = Me
        End If
    End Sub

    Private Sub Multiview_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles Multiview.DoWork
        ' Runs on the BackgroundWorker's thread. The listener is kept in ThisUpdateThread so
        ' Multiview_ProgressChanged can read its primary ID and image, and Multiview is passed in
        ' so the listener can report progress. Any exception ends the listener with no report.
        Try
            ThisUpdateThread = New MultiViewListener()
            ThisUpdateThread.Run(Multiview)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' MultiView has handed over a drawing image: the user picks the ticket and the drawing type
    ''' (0 primary, 1 auxiliary, 2 base map, 3 internal), and the new drawing opens with the image.
    ''' </summary>
    Private Sub Multiview_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles Multiview.ProgressChanged
        Try
            ' DrawingChoice is built with the primary ID the listener received. A value of -1 in
            ' either selection means nothing was chosen, and the handler ends.
            Dim choice As New DrawingChoice(Me, ThisUpdateThread.getPrimaryID())
            If choice.SelectedDrawingType = -1 OrElse choice.SelectedPrimaryID = -1 Then Exit Sub
            ' When the form is not on the chosen ticket, each navigation row whose column 2
            ' matches is selected and loaded through dgvNavigationSideBar_Click. If none matched,
            ' the second check ends the handler, so the drawing is only ever added to the chosen
            ' ticket.
            If Primary Is Nothing OrElse CInt(Primary.GetFieldValue("PrimaryID")) <> choice.SelectedPrimaryID Then
                For Each row As DataGridViewRow In dgvNavigationSideBar.Rows
                    If CInt(row.Cells(2).Value) = choice.SelectedPrimaryID Then row.Selected = True : dgvNavigationSideBar_Click(dgvNavigationSideBar, Nothing)
                Next
                If Primary Is Nothing OrElse CInt(Primary.GetFieldValue("PrimaryID")) <> choice.SelectedPrimaryID Then Exit Sub
            End If
            ' The selected drawing type indexes this array; for example, type 1 picks the
            ' assignment's AuxiliaryReportTypeID and type 3 the fixed category 13.
            ' AddDrawingToLocate must succeed before LastDrawingIDAdded is read for the new
            ' drawing form.
            Dim drawingCategory() As Integer = {Assignment.GetFieldValue("PrimaryReportTypeID"), Assignment.GetFieldValue("AuxiliaryReportTypeID"), AuxillaryReports.GeoGraphic_Background, 13}
            If AddDrawingToLocate(drawingCategory(choice.SelectedDrawingType)) Then LaunchDrawingForm(LastDrawingIDAdded, ThisUpdateThread.GetImage())
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.Multiview_ProgressChanged: System was unable to complete the operation", "ERROR IN frmCompletions.Multiview_ProgressChanged")
        End Try
    End Sub

    Private Sub LocateStatusDesc_TextChanged(sender As Object, e As EventArgs) Handles LocateStatusDesc.TextChanged
        ' Re-applies the first lock level whenever the status description changes, but only for
        ' locators with a loaded assignment. Statuses 18, 19, 20 and 28 lock, and every other
        ' status unlocks. Other users' controls are not changed here.
        If Not (Assignment Is Nothing) And UserCategoryID = EnumUserCategoryID.Locator Then
            Select Case CInt(Assignment.GetFieldValue("LocateStatusID"))
                Case 18, 19, 20, 28
                    LockTicket_L1(True)
                Case Else
                    LockTicket_L1(False)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the ticket's editing controls as one set. The branches are not mirror
    ''' images: TimeIn, TimeOut, cmdAddDoc, cmdRemoveDoc, the utility buttons, DispatcherRemarks and
    ''' calExcavationDate are only touched on unlock, so locking leaves them in whatever state they
    ''' had.
    ''' </summary>
    Private Sub LockTicket_L1(lock As Boolean)
        If lock Then
            'Calltyes
            AppointmentArea.Enabled = False
            AppointmentAreaDesc.Enabled = False
            cmdAddAppointment.Enabled = False
            cmdCancelAppointment.Enabled = False
            cmdChangeAppointment.Enabled = False
            MeetLocation.Enabled = False
            calAppointmentDate.Enabled = False

            'locatinginstructions
            gbAdditionalInformation.Enabled = False
            'Acceptance
            gbAcceptance.Enabled = False
            CommentsToExcavator.Enabled = False
            cmdRecordTimeIn.Enabled = False
            cmdRecordTimeOut.Enabled = False

            'Drawings
            cmdAddBaseMap.Enabled = False
            cmdAddPrimaryDrawing.Enabled = False
            cmdAddInternal.Enabled = False
            cmdAddAuxiliaryDrawing.Enabled = False

            'CompletionLabel
            cmdChangeCallType.Enabled = False
            cmdCompletionMethod.Enabled = False
            cbCompletionMethod.Enabled = False
            cmdReassignLocate.Enabled = False
            cmdChangeCallType.Enabled = False
            btnClear.Enabled = False
            cbCompletionMethod.Enabled = False
            cmdCompletionMethod.Enabled = False
            cmdOfficeCompletionOngoing.Enabled = False
            cmdOfficeCompletions.Enabled = False
            calDateCompleted.Enabled = False
            btnAddNonFaxDocument.Enabled = False

            cmdOfficeCompletions.Enabled = False

            'Substatus
            gbSubStatus.Enabled = False
            bSiteMeetRequired.Enabled = False

            'OnTheSides
            btnSearchDrawings.Enabled = False
            btnAddDrawingFromDocument.Enabled = False
            cmdMarkAsLocateCompleted.Enabled = False
            cmdMarkAsLocateOnGoing.Enabled = False
            cmdMarkAssistanceRequired.Enabled = False
            ' AndAlso binds tighter than OrElse, so this reads (not GarteVoLite) OrElse (GARTEVO
            ' AndAlso setting 65 is 1) OrElse (not TicketOwnership). A GarteVoLite user who owns
            ' the ticket therefore keeps column 6 editable unless the middle clause holds.
            If UserCategoryID <> EnumUserCategoryID.GarteVoLite OrElse UserCategoryID = EnumUserCategoryID.GARTEVO AndAlso Settings.ContainsKey(65) AndAlso Settings(65) = 1 OrElse Not TicketOwnership Then 'Don't lock for subcon
                ' Each Try lets locking continue when a grid has no column at index 6.
                Try
                    dgvCommonDetails.Columns(6).ReadOnly = True
                Catch
                End Try
                Try
                    dgvPrimaryDetails.Columns(6).ReadOnly = True
                Catch

                End Try
            End If
        Else
            'Calltyes
            AppointmentArea.Enabled = True
            AppointmentAreaDesc.Enabled = True
            cmdAddAppointment.Enabled = True
            cmdCancelAppointment.Enabled = True
            cmdChangeAppointment.Enabled = True
            MeetLocation.Enabled = True
            calAppointmentDate.Enabled = True
            ' The excavation date stays disabled for category 1 users when e_ExcavationDate is nonzero.
            If UserCategoryID <> EnumUserCategoryID.Locator Or Not (Settings.ContainsKey(EnumSettings.e_ExcavationDate) AndAlso Settings(EnumSettings.e_ExcavationDate) <> 0) Then
                calExcavationDate.Enabled = True
            End If

            'locatinginstructions
            gbAdditionalInformation.Enabled = True
            'Acceptance
            gbAcceptance.Enabled = True
            CommentsToExcavator.Enabled = True
            cmdRecordTimeIn.Enabled = True
            cmdRecordTimeOut.Enabled = True
            TimeIn.Enabled = True
            TimeOut.Enabled = True

            'Drawings
            cmdAddBaseMap.Enabled = True
            cmdAddPrimaryDrawing.Enabled = True
            cmdAddInternal.Enabled = True
            cmdAddAuxiliaryDrawing.Enabled = True

            'CompletionLabel
            cmdChangeCallType.Enabled = True
            cmdCompletionMethod.Enabled = True
            cbCompletionMethod.Enabled = True
            cmdReassignLocate.Enabled = True
            cmdChangeCallType.Enabled = True
            btnClear.Enabled = True
            cmdOfficeCompletionOngoing.Enabled = True
            cmdOfficeCompletions.Enabled = True
            calDateCompleted.Enabled = True
            btnAddNonFaxDocument.Enabled = True
            cmdAddDoc.Enabled = True
            cmdRemoveDoc.Enabled = True
            cmdOfficeCompletions.Enabled = True

            'Utility
            cmdAddUtility.Enabled = True
            cmdRemoveUtility.Enabled = True

            'Dispatcher
            DispatcherRemarks.Enabled = True

            'Substatus
            gbSubStatus.Enabled = True
            bSiteMeetRequired.Enabled = True

            'OnTheSides
            btnSearchDrawings.Enabled = True
            btnAddDrawingFromDocument.Enabled = True
            cmdMarkAsLocateCompleted.Enabled = True
            cmdMarkAsLocateOnGoing.Enabled = True
            cmdMarkAssistanceRequired.Enabled = True

            ' For the same users, statuses 18, 19, 20, 23, 24 and 28 end unlocking here, leaving
            ' column 6 read-only while the other controls are enabled. When called from
            ' LocateStatusDesc_TextChanged, only 23 and 24 can reach this exit; status 23, for
            ' example, unlocks the buttons but not the grids. Assignment must be set before
            ' unlocking, since it is read here without a check.
            If UserCategoryID <> EnumUserCategoryID.GarteVoLite OrElse UserCategoryID = EnumUserCategoryID.GARTEVO AndAlso Settings.ContainsKey(65) AndAlso Settings(65) = 1 Then 'Don't lock for subcon
                If Assignment.GetFieldValue("LocateStatusID") = 18 OrElse Assignment.GetFieldValue("LocateStatusID") = 19 OrElse
                    Assignment.GetFieldValue("LocateStatusID") = 20 OrElse Assignment.GetFieldValue("LocateStatusID") = 23 OrElse
                    Assignment.GetFieldValue("LocateStatusID") = 24 OrElse Assignment.GetFieldValue("LocateStatusID") = 28 Then
                    Exit Sub
                End If
            End If

            Try
                dgvCommonDetails.Columns(6).ReadOnly = False
            Catch
            End Try
            Try
                dgvPrimaryDetails.Columns(6).ReadOnly = False
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Second lock level, public unlike LockTicket_L1. It covers completion, document, acceptance
    ''' and dispatcher controls. It overlaps LockTicket_L1 on the reassign, call-type, clear,
    ''' office-completion, completion-date and document buttons, so when both run, those controls
    ''' keep the later call's state. DispatcherRemarks and dgvAuxiliaryDetails are made read-only
    ''' rather than disabled.
    ''' </summary>
    Public Sub LockTicket_L2_ProtectedTickets(lock As Boolean)
        If lock Then
            'Change Call type and tool strip
            cmdReassignLocate.Enabled = False
            cmdChangeCallType.Enabled = False
            btnClear.Enabled = False

            'Completions
            gbCompletionMethod.Enabled = False
            cmdOfficeCompletionOngoing.Enabled = False
            cmdOfficeCompletions.Enabled = False

            calDateCompleted.Enabled = False
            btnAddNonFaxDocument.Enabled = False
            cmdAddDoc.Enabled = False
            cmdRemoveDoc.Enabled = False

            'Accptance
            calExcavationDate.Enabled = False
            TimeIn.Enabled = False
            TimeOut.Enabled = False

            'Dispatcher udpate text fox
            DispatcherRemarks.ReadOnly = True

            'Auxilary details net
            dgvAuxiliaryDetails.ReadOnly = True

        Else
            'Change Call type and tool strip
            cmdReassignLocate.Enabled = True
            cmdChangeCallType.Enabled = True
            btnClear.Enabled = True

            'Completions
            gbCompletionMethod.Enabled = True
            cmdOfficeCompletionOngoing.Enabled = True
            cmdOfficeCompletions.Enabled = True
            calDateCompleted.Enabled = True
            btnAddNonFaxDocument.Enabled = True
            cmdAddDoc.Enabled = True
            cmdRemoveDoc.Enabled = True

            'Accptance
            TimeIn.Enabled = True
            TimeOut.Enabled = True

            'Dispatcher udpate text fox
            DispatcherRemarks.ReadOnly = False

            'Auxilary details net
            dgvAuxiliaryDetails.ReadOnly = False

            ' Same rule as in LockTicket_L1: category 1 users with e_ExcavationDate nonzero never get
            ' the excavation date enabled.
            If UserCategoryID <> EnumUserCategoryID.Locator Or Not (Settings.ContainsKey(EnumSettings.e_ExcavationDate) AndAlso Settings(EnumSettings.e_ExcavationDate) <> 0) Then
                calExcavationDate.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True, after warning the user, when the primary has any drawing whose category is not
    ''' 13. For example, categories 13 and 13 give False, while 13 and 5 give True. An exception
    ''' also returns True, so the caller treats a failed check as a reason to stop.
    ''' </summary>
    Private Function hasNonInternalDrawings() As Boolean
        Try
            Dim drawings As Integer
            For Each assDraw As AssignmentDrawings In Primary.assignmentDrawingCollection
                If assDraw.GetFieldValue("AssignmentDrawingCategoryID") <> 13 Then
                    drawings += 1
                End If
            Next
            If drawings > 0 Then
                'drawings exist
                MsgBox("There locate has a drawing " & vbNewLine & "and cannot be given another one.  Please edit the  " & vbNewLine & "delete it and try again.", MsgBoxStyle.Exclamation, "UNABLE TO CLEAR TICKET")
                Return True
            Else
                'no drawings exist - clear ticket
                Return False
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "cmdCompletionMethod_Click: System was unable to complete the operation", "ERROR IN cmdCompletionMethod_Click")
            End If
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Clears the ticket with the selected completion option. It refuses when nothing is selected
    ''' or when a drawing outside category 13 exists. Otherwise it adds a sticker drawing and copies
    ''' the option's stamp image over that drawing's file, may set the sub status, checks billing
    ''' and may send to the LSP. Finally it clears the ticket with ClearTicket for locators and
    ''' ClearTicketAsync for other users.
    ''' </summary>
    Private Sub cmdCompletionMethod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCompletionMethod.Click
        Try
            If IsNothing(cbCompletionMethod.SelectedItem) Then
                MsgBox("An option must be selected to preform this opperation!", MsgBoxStyle.Critical, "ERROR: Cannot Preform Opperation")
                Exit Sub

            ElseIf UserCategoryID = EnumUserCategoryID.Locator Then
            End If

            If hasNonInternalDrawings() Then
                Exit Sub
            End If


            ' The sticker drawing is added before the query below, which relies on it being the
            ' newest drawing for this primary.
            Call AddDrawingToLocate(1, -1, "Clear Option Sticker", Nothing, False)

            ' Rows(0), the highest DrawingID, is the sticker just added. If no row comes back, Rows(0) throws
            ' and the Catch handles it. CLng(Val()) keeps the value numeric, so non-numeric text
            ' becomes 0.
            Dim dt As DataTable = cnn.SelectTable("SELECT DrawingID FROM tbCompletions_AssignmentDetailDrawings WHERE PrimaryID = " & CLng(Val(PrimaryID.Text)) & " ORDER BY DrawingID DESC", True, False)

            Dim ClearOption As ClearOptions = cbCompletionMethod.SelectedItem
            ' The option's stamp file overwrites the drawing's image; for DrawingID 4821 the
            ' target is Drawings\4821.jpg under the startup folder.
            System.IO.File.Copy(Application.StartupPath & "\images\Stamps\" & ClearOption.ImageFile, Application.StartupPath & "\Drawings\" & dt.Rows(0)("DrawingID") & ".jpg", True)

            'Mark ticket as OOB via substatus
            If Settings.ContainsKey(70) AndAlso Settings(70) = 1 Then
                ' Only an option whose description is Out of Bounds, in any letter case, sets sub
                ' status 11. The value goes into the in-memory assignment and straight to the
                ' database.
                If ClearOption.Description.ToUpper = "OUT OF BOUNDS" Then
                    Call Assignment.SetFieldValue("SubStatusID", 11)
                    ' The UPDATE matches every row with this request number. Single quotes are
                    ' doubled, so a request number like AB'12 becomes AB''12 inside the literal.
                    Dim sqlString As String = "Update tbCompletions_Assignments set SubStatusID=11 where RequestNumber=N'" & CStr(Assignment.GetFieldValue("RequestNumber")).Replace("'", "''") & "'"
                    cnn.ExecuteNonQuery(sqlString)
                End If
            End If

            ' The message box offers only OK, so a failed billing check always ends the handler.
            ' By then the sticker, stamp and sub status above have already been applied.
            If Not checkUtilitiesForExtraBilling(ClearOption.BillingCategoryID) Then
                Dim answer = MsgBox("One or more utilities in this ticket have conflicting billing information.", MsgBoxStyle.Information, "Cannot clear ticket")
                Select Case answer
                    Case MsgBoxResult.Ok
                        Exit Sub
                End Select
            End If
            'Send nessasary documents to LSP
            If Settings.ContainsKey(24) AndAlso Settings(24) = 1 Then
                ' With setting 24 at 1, the station codes for the option's billing category go to
                ' SendToLSP before the ticket is cleared.
                SendToLSP(Assignment, FindStationCodestoClear(ClearOption.BillingCategoryID), New Collection, New Collection)
            End If
            If UserCategoryID = EnumUserCategoryID.Locator Then
                Call ClearTicket(ClearOption.BillingCategoryID)
            Else
                Call ClearTicketAsync(ClearOption.BillingCategoryID)
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "cmdCompletionMethod_Click: System was unable to complete the operation", "ERROR IN cmdCompletionMethod_Click")
            End If
        Finally
        End Try
    End Sub
End Class
