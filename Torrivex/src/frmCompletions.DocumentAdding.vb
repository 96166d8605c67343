Imports VelviDex.CodeConstructionTools

Partial Class frmCompletions
    Inherits System.Windows.Forms.Form


#Region "Form Load/Unload Code"
    Private Sub calAppointmentDate_MouseDown(ByVal sender As System.Object, ByVal e As MouseEventArgs) Handles calAppointmentDate.MouseDown
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        ' *** ROUTINE:  calAppointmentDate_MouseDown
        ' *** CREATED:  5/22/2008
        ' *** MODIFIED: 5/22/2008
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        Try
            LaunchMeetSchedule()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.calAppointmentDate_ClickEvent: System was unable to complete the operation", "ERROR IN frmCompletions.calAppointmentDate_ClickEvent")
        Finally

        End Try
    End Sub

#End Region

#Region "XXX  Button Handlers XXX"
#Region "btnExcavationDate Code"

    Private Sub calExcavationDate_SelectedDateChanged() Handles calExcavationDate.SelectedDateChanged
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        ' *** ROUTINE:  calExcavationDate_ClickEvent
        ' *** CREATED:  8/10/2008
        ' *** MODIFIED: 8/10/2008
        ' *** DESCRIP:  Confirms and logs a change of the excavation date.
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        ' The designer sets a date while the form is built, before any ticket is loaded.
        If Assignment Is Nothing Then Exit Sub
        Try
            If Assignment.GetFieldValue("ExcavationDate") = "" OrElse calExcavationDate.SelectedDate <> DateTime.Parse(Assignment.GetFieldValue("ExcavationDate")) Then
                Dim msgResult As Integer = MsgBox("Please confirm you want to change the excavation date of this locate to " & calExcavationDate.SelectedDate & ".", MsgBoxStyle.YesNo, "CONFIRM EXCAVATION DATE CHANGE")
                If msgResult = vbYes Then
                    'Ask User to add name into the autolog
                    Dim InputResult As String = String.Empty
                    Dim frmScheduleNote As New frmInput("Important:  Identify the person who okayed the excavation date change: ", "INPUT Name of person")
                    frmScheduleNote.ShowDialog()
                    If frmScheduleNote.Cancelled = True Then
                        frmScheduleNote.Dispose()
                        If ExcavationDate.Text = "" Then
                            Exit Sub
                        Else
                            calExcavationDate.SelectedDate = DateTime.Parse(Assignment.GetFieldValue("ExcavationDate"))
                            Exit Sub
                        End If
                    End If
                    InputResult = frmScheduleNote.GetResult
                    frmScheduleNote.Dispose()
                    InputResult = InputResult.Replace("'", "")

                    'Log autolog
                    CreateNewAutolog(CInt(Assignment.GetFieldValue("AssignmentID")), UserID, LogTypeActions.StartDateRevisedPerUserRequest, InputResult, Now, False)

                    ExcavationDate.Text = calExcavationDate.SelectedDate
                    Assignment.SetFieldValue("ExcavationDate", ExcavationDate.Text)
                    If Settings.ContainsKey(59) AndAlso Settings.Item(59) = 1 Then
                        CommentsToExcavator.Text += "Start date revised as per " & InputResult
                    End If
                    'Add to the 360 Queue once the server has the new date
                    If Assignment.Update() AndAlso (UserCategoryID = EnumUserCategoryID.GARTEVO Or UserCategoryID = EnumUserCategoryID.GarteVoLite Or UserCategoryID = EnumUserCategoryID.Lead) Then
                        Queue360(Assignment.GetFieldValue("AssignmentID"), ThreeSixty.ThreeSixtyResponseType.DateChanged, InputResult)
                    End If
                Else
                    If ExcavationDate.Text = "" Then
                    Else
                        calExcavationDate.SelectedDate = DateTime.Parse(Assignment.GetFieldValue("ExcavationDate"))
                    End If
                End If
                ' *** *** *** *** *** *** 
                ' *** NOTIFY IF LEADHAND
                ' *** IS VIEWING FORM
                ' *** *** *** *** *** *** 
                If UserCategoryID = EnumUserCategoryID.Locator Then
                    frmLocatorOverview.RefreshFormData()
                ElseIf UserCategoryID = EnumUserCategoryID.Lead Then
                    frmLeadHand.RefreshFormData(False)
                Else
                    frmDispatchOverview.RefreshVisableGrid()
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.calExcavationDate_ClickEvent: System was unable to complete the operation", "ERROR IN frmCompletions.calExcavationDate_ClickEvent")
        Finally

        End Try
    End Sub

#End Region

    Private Sub btnNewPrivate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewPrivate.Click
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        ' *** ROUTINE:  btnNewPrivate_Click
        ' *** CREATED:  8/10/2008
        ' *** MODIFIED: 8/10/2008
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        If UserCategoryID = EnumUserCategoryID.Locator Then
            Dim frmNewPrivate As New frmPrivateField
            frmNewPrivate.LocatorOverviewForm = frmLocatorOverview
            frmNewPrivate.Assignment = Assignment
            frmNewPrivate.UpdateOf = Assignment.GetFieldValue("RequestNumber")
            frmNewPrivate.Show()
        Else
            Dim frmNewPrivate As New frmPrivateEntryEVBENOR()
            frmNewPrivate.Assignment = Assignment
            frmNewPrivate.UpdateOf = Assignment.GetFieldValue("RequestNumber")
            frmNewPrivate.Show()
        End If
    End Sub

    Private Function GetReportFile(ByVal DrawingType As DrawingType) As String
        Try
            Return CType(cnn.SelectScalar("Select Filename from tbAdmin_AssignmentDrawingCategories where AssignmentDrawingCategoryID=" & DrawingType, True, False), String)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.GetReportName: System was unable to complete the operation", "ERROR IN frmCompletions.GetReportName")
            Return Nothing
        End Try
    End Function

    Private Sub PrintPrimarySheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        ' *** ROUTINE:  PrintPrimarySheet_Click
        ' *** CREATED:  11/26/2008
        ' *** MODIFIED: 11/26/2008
        ' *** DESCRIP:  Sends a PrimarySheet to printer
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        Try

            If Assignment.GetFieldValue("LocateStatusID") = LocateStatusType.LocateCompleted Or Assignment.GetFieldValue("LocateStatusID") = LocateStatusType.LocateOnGoing Or Assignment.GetFieldValue("LocateStatusID") = LocateStatusType.DigCompleted Then
            Else
                MsgBox("Printing is no longer allowed until the ticket is completed. Complete or Mark as ongoing to print this ticket", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' *** *** build 
            ' *** primary sheet 
            ' *** 
            RefreshPrimarySheetTab(0)
            PrimaryReportViewer.PrintReport()
            crReportDocumentPrimary.Close()
            ' *** *** *** *** *** *** 
            ' *** create log
            ' *** 
            ' *** 
            CreateNewAutolog(CInt(Assignment.GetFieldValue("AssignmentID")), UserID, AutologType.Printed, " locate printed", Now, False)

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "cmdPrintReports_Click: System was unable to complete the operation", "ERROR IN cmdPrintReports_Click")
        Finally

        End Try
    End Sub

#Region "TAB: dgvAutolog"
    Private Sub tpAutologNew_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles tpAutologNew.Enter
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        ' *** ROUTINE:  tpAutologNew_Enter
        ' *** CREATED:  8/10/2008
        ' *** MODIFIED: 8/10/2008
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        dgvAutolog.DataSource = PopulateAutologGrid(dgvAutolog, CInt(Assignment.GetFieldValue("AssignmentID")))
    End Sub

#End Region

#Region "XXX  Button Handlers XXX"

    Private Sub DispatcherRemarks_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DispatcherRemarks.MouseLeave
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        ' *** ROUTINE:  DispatcherRemarks_MouseLeave
        ' *** CREATED:  5/22/2008
        ' *** MODIFIED: 5/22/2008
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        If Me.Assignment Is Nothing Then
        Else
            Assignment.SetFieldValue("DispatcherRemarks", DispatcherRemarks.Text)
        End If
    End Sub

#End Region

#Region "MEET INFO TAB"

    Private Sub MeetLocation_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles MeetLocation.MouseLeave
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        ' *** ROUTINE:  MeetLocation_MouseLeave
        ' *** CREATED:  5/22/2008
        ' *** MODIFIED: 5/22/2008
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        If Me.Assignment Is Nothing Then
        Else
            Assignment.SetFieldValue("MeetLocation", MeetLocation.Text)
        End If
    End Sub

    Private Sub Time_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeOut.Click, TimeIn.Click
        Dim timeWindow As New frmChangeTimes(TimeIn.Text, TimeOut.Text)
        If timeWindow.ShowDialog = Windows.Forms.DialogResult.OK Then
            TimeIn.Text = timeWindow.NewStartTime
            TimeOut.Text = timeWindow.NewEndTime
            CreateNewAutolog(CInt(Assignment.GetFieldValue("AssignmentID")), UserID, 61, " Time in: " & TimeIn.Text & "    Time out: " & TimeOut.Text, Now, False)
        End If
        timeWindow.Dispose()
    End Sub

#End Region

    Public Sub AddESRIImagetoDocuments(ByVal isSendable As Boolean, ByVal FileName As String, ByVal FileFullPath As String)
        AddSupplementalDocumentToSever(FileName, FileFullPath, isSendable, "", SupplementalDocType.Supplemental)
        Assignment.LoadDocs(Assignment.GetFieldValue("AssignmentID"), Assignment.GetFieldValue("UpdateOf"))
        dgvDocuments.DataSource = PopulateSupplementalDocGrid(dgvDocuments)
        Dim count As Integer = CountDocuments(Assignment.GetFieldValue("AssignmentID"))
        If count > 0 Then
            tpSupplementalDocuments.Text = "Documentation (" & count & ")"
        Else
            tpSupplementalDocuments.Text = "Documentation"
        End If
    End Sub

    Private Sub AddAllDocuments(ByVal isSendable As Boolean, Optional ByVal DocType As Integer = SupplementalDocType.Supplemental)
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        ' *** ROUTINE:  AddAllDocuments
        ' *** CREATED:  8/10/2008
        ' *** MODIFIED: 8/10/2008
        ' *** DESCRIP:  Handles all addition
        ' *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *
        Try
            Dim Dialog As New OpenFileDialog
            Dialog.Title = "SELECT THE DOCUMENT TO ADD"
            Dialog.Multiselect = True
            If Dialog.ShowDialog = DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                If UserCategoryID <> EnumUserCategoryID.Locator Then
                    Dim FilePath As String
                    For Each FilePath In Dialog.FileNames
                        Dim FileStruct() As String = Split(FilePath, IO.Path.DirectorySeparatorChar)
                        Dim FileName As String = FileStruct(FileStruct.GetLength(0) - 1)
                        AddSupplementalDocumentToSever(FileName, FilePath, isSendable, "", DocType)
                    Next
                Else
                    ' *** *** *** *** *** *** 
                    ' *** If the document
                    ' *** directory does not exist -
                    ' *** CREATE IT
                    ' *** 
                    ' *** 
                    If System.IO.Directory.Exists(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\") = True Then
                    Else
                        System.IO.Directory.CreateDirectory(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\")
                    End If
                    ' *** *** *** *** *** *** 
                    ' *** Get file description
                    ' *** from the user
                    ' *** 
                    ' *** 
                    Dim DescriptionResult As String = String.Empty
                    Dim Description As New frmInput("Please include a description of the file you are attaching", "INPUT Explanation")
                    Description.ShowDialog()
                    If Description.Cancelled Then Exit Sub
                    DescriptionResult = Description.GetResult
                    DescriptionResult = DescriptionResult.Replace("'", "")
                    Dim FilePath As String
                    For Each FilePath In Dialog.FileNames
                        ' *** *** *** *** *** *** 
                        ' *** Create filename
                        ' *** 
                        ' *** 
                        Dim FileStruct() As String = Split(FilePath, IO.Path.DirectorySeparatorChar)
                        Dim FileName As String = FileStruct(FileStruct.GetLength(0) - 1)
                        Dim FileNewPath As String = Application.StartupPath & _
                                                 "\Documents\" & _
                                                 Assignment.GetFieldValue("AssignmentID") & _
                                                 "\" & _
                                                 FileName
                        ' *** *** *** *** *** *** 
                        ' *** If the file already
                        ' *** exists - overwrite it
                        ' *** Else add
                        ' *** 
                        ' *** 
                        If System.IO.File.Exists(FileNewPath) = True Then
                            Dim msgResult As MsgBoxResult = MsgBox("The file you chosen has already been added to this locate.  " & vbCr & vbLf & _
                                "Would you like to overwrite the existing file?", MsgBoxStyle.YesNo, "WARNING: FILE ALREADY ATTACHED")
                            If msgResult = MsgBoxResult.Yes Then
                                System.IO.File.Delete(FileNewPath)
                                System.IO.File.Copy(FilePath, FileNewPath)
                                cnn.ExecuteNonQuery("Update tbCompletions_Documents" & _
                                                " Set Description = '" & DescriptionResult & "'" & _
                                                " Where AssignmentID = " & Assignment.GetFieldValue("AssignmentID") & _
                                                " and FileName = '" & FileName.Replace("'", "''") & "'")
                            Else
                                Continue For
                            End If
                        Else
                            System.IO.File.Copy(FilePath, FileNewPath)
                            ' *** *** *** *** *** *** 
                            ' *** Update Assignment
                            ' *** to display file
                            ' *** attached
                            ' *** 
                            ' *** 
                            CreateNewAutolog(CInt(Assignment.GetFieldValue("AssignmentID")), UserID, AutologType.AddedDocument, "", Now, False)
                            UpdateAssignment()
                            AddSupplementalDocumentToLocalTable(CInt(Assignment.GetFieldValue("AssignmentID")), FileName, DescriptionResult, isSendable, DocType)
                        End If
                    Next

                End If
            End If
            ' *** *** *** *** *** *** 
            ' *** Update Document/Briefing
            ' *** grid, counts
            ' *** update tabs
            ' *** 
            ' *** 
            Assignment.LoadDocs(Assignment.GetFieldValue("AssignmentID"), Assignment.GetFieldValue("UpdateOf"))
            dgvDocuments.DataSource = PopulateSupplementalDocGrid(dgvDocuments)
            Dim count As Integer = CountDocuments(Assignment.GetFieldValue("AssignmentID"))
            If count > 0 Then
                tpSupplementalDocuments.Text = "Documentation (" & count & ")"
            Else
                tpSupplementalDocuments.Text = "Documentation"
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.cmdAddDoc_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdAddDoc_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnAddNonFaxDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNonFaxDocument.Click
        AddAllDocuments(False, SupplementalDocType.Supplemental)
    End Sub

    ''' <summary>
    ''' Clear the Ticket
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        If UserCategoryID = EnumUserCategoryID.Locator Then
            ClearTicket(5)
        Else
            ClearTicketAsync(5)
        End If
    End Sub


    'Check If Utilities Have Correct Billing Info
    Private Function checkUtilitiesForOfficeClear(ByVal BillingCatID As String) As Boolean
        Dim found As Boolean = False
        For Each auxDetail As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
            Dim auxBillingColl As Collection = auxDetail.billingCollection
            found = False
            For Each bill As Billing In auxBillingColl
                If bill.GetFieldValue("UtilityBillingCatID") = BillingCatID Then
                    found = True
                End If
            Next
            If found = False Then Return False
        Next
        Return True
    End Function

    Private Function checkUtilitiesForExtraBilling(ByVal BillingCatID As String) As Boolean
        For Each auxDetail As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
            Dim auxBillingColl As Collection = auxDetail.billingCollection
            Dim found As Boolean = True
            For Each bill As Billing In auxBillingColl
                If bill.GetFieldValue("UtilityBillingCatID") <> BillingCatID And bill.getValue > 0 Then
                    found = False
                End If
            Next
            If found = False Then Return False
        Next
        Return True
    End Function

    Private Sub ClearTicketAsync(Optional ByVal BillingCatID As Integer = 5)
        Try
            Dim background As backgroundCompletions

            ' *** 
            ' *** Set Assignment ID
            ' ***
            Dim x As Long = Assignment.GetFieldValue("AssignmentID")
            Dim y As Long = Primary.GetFieldValue("PrimaryID")

            UpdateAssignment()
            If UserCategoryID <> EnumUserCategoryID.Locator Then

                If OfficeClearBillingID <> 0 Then BillingCatID = OfficeClearBillingID

                ' *** *** *** *** *** *** *** ***
                ' *** Give futher instructions
                ' *** *** *** *** *** *** *** ***
                If Me.checkUtilitiesForOfficeClear(BillingCatID) = False Then
                    Dim msg As MsgBoxResult = MsgBox("One or more utilities in this ticket do not have the office clear field.", MsgBoxStyle.Information, "Cannot clear ticket")
                    Select Case msg
                        Case MsgBoxResult.Ok
                            Exit Sub
                    End Select
                End If

                If Me.checkUtilitiesForExtraBilling(BillingCatID) = False Then
                    Dim msg As MsgBoxResult = MsgBox("One or more utilities in this ticket have conflicting billing information.", MsgBoxStyle.Information, "Cannot clear ticket")
                    Select Case msg
                        Case MsgBoxResult.Ok
                            Exit Sub
                    End Select
                End If

            ElseIf FieldClearBillingID <> 0 Then
                BillingCatID = FieldClearBillingID
            End If

            background = New backgroundCompletions(x, y, BillingCatID)
            Cursor = Cursors.WaitCursor

            'Display Any Alerts upon clearing the ticket

            ' *** *** *** *** *** *** *** ***
            ' *** Queue task
            ' *** 
            ' *** 
            If background.Assignment IsNot Nothing AndAlso background.Primary IsNot Nothing Then
                If Settings.ContainsKey(SettingType.PromptExpiration) AndAlso Settings.Item(SettingType.PromptExpiration) = 1 Then
                    ExpirationPrompt()
                End If

                If Settings.ContainsKey(SettingType.PromptFortEriteHydro) AndAlso Settings.Item(SettingType.PromptFortEriteHydro) = 1 Then
                    HydroPrompt()
                End If

                Dim act As New Action(Of Object)(AddressOf background.clearAsync)
                Dim backgroundTask As New System.Threading.Tasks.Task(act, background)
                backgroundTask.Start()
                LoadListViewWithRequestNumbers(y)
                Me.Assignment = Nothing

                DisplayAssignmentIfPossible(False)

                frmDispatchOverview.RefreshFormData(False, True, False, "Unused")
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.ClearTicket: System was unable to complete the operation", "ERROR IN frmCompletions.ClearTicket")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
