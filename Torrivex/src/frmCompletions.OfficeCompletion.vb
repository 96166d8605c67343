' Lets office staff close out or continue a locate ticket from the completions form, and supplies
' the lookups and event handlers around that work. The completion handler checks the input and
' changes status fields on the shared Assignment and Primary records in memory. For sketch report
' types it also exports and uploads a PDF, saves through UpdateAssignment, and then unassigns the
' ticket with direct SQL. The ongoing handler instead archives the current primary and creates a
' new primary under the same assignment. Any failure before the save writes the captured
' LocateStatusID back into Assignment. Helper functions read template file names and sizes from
' tbAdmin_AssignmentDrawingCategories, fill combo boxes with users, and confirm excavation date
' changes.
Imports Microsoft.VisualBasic.FileIO
Imports VelviDex
Imports System.IO
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports ComponentGo.Calendars
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Partial Class frmCompletions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides the drawing-details grid and the drawing and print buttons by setting Visible to
    ''' False, so they disappear from the form rather than showing greyed out; no code in this class
    ''' makes them visible again.
    ''' </summary>
    Private Sub DisenablePrintingFunctions()

        Me.dgvDrawingDetails.Visible = False

        Me.cmdPrintReports.Visible = False
        Me.cmdRemoveDrawing.Visible = False

        Me.cmdAddAuxiliaryDrawing.Visible = False
        Me.cmdAddPrimaryDrawing.Visible = False
        Me.cmdPrintReports.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the appointment and reassignment buttons and enables the appointment calendar; these
    ''' are different controls from those DisenablePrintingFunctions hides, so neither call undoes
    ''' the other.
    ''' </summary>
    Private Sub EnableCommandFunctions()
        Me.cmdReassignLocate.Visible = True
        Me.cmdChangeAppointment.Visible = True
        Me.cmdCancelAppointment.Visible = True
        Me.calAppointmentDate.Enabled = True
        Me.cmdReassignLocate.Visible = True
        Me.cmdAddAppointment.Visible = True
    End Sub

    ''' <summary>
    ''' The guards run in a fixed order: a locator must be selected, UpdateAssignment runs before
    ''' VerifyLocateIsCompleted(False), and the completion date may not be later than Now. The wait
    ''' cursor is set only after all of them pass, and the Finally block restores it on every exit,
    ''' including the early returns below.
    ''' </summary>
    Private Sub cmdOfficeCompletions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOfficeCompletions.Click
        Try
            Dim CurrentCompletingLocator As New ComboItem
            Dim SQL As String

            ' With nothing selected, the cast yields Nothing and the handler returns before any
            ' record or label is touched.
            CurrentCompletingLocator = CType(cbLocators.SelectedItem, ComboItem)
            If CurrentCompletingLocator Is Nothing Then
                MsgBox("You must select which locator or dispatcher completed the locate " + vbNewLine + "before you can complete the ticket", MsgBoxStyle.Critical, "ERROR: MISSING COMPLETION INFORMATION")
                Return
            End If
            UpdateAssignment()
            If VerifyLocateIsCompleted(False) = False Then

                Exit Sub
            End If
            ' Compare is positive only when the selected date is later than Now, so today and
            ' earlier dates pass.
            If DateTime.Compare(calDateCompleted.SelectedDate, Now()) > 0 Then
                MsgBox("You have selected a future date for the completion date, please correct this.")
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            If Not Assignment Is Nothing Then
                If Not Primary Is Nothing Then

                    ' Each prompt runs only when its setting key exists and equals
                    ' SettingsUserLevel.One; checking ContainsKey first means a missing key counts
                    ' as disabled instead of throwing.
                    If Settings.ContainsKey(SettingTypes.EnableEcpirationPrompt) Then
                        If Settings(SettingTypes.EnableEcpirationPrompt) = SettingsUserLevel.One Then
                            ExpirationPrompt()
                        End If
                    End If
                    If Settings.ContainsKey(SettingTypes.EnableAnyHydroPrompt) Then
                        If Settings(SettingTypes.EnableAnyHydroPrompt) = SettingsUserLevel.One Then
                            HydroPrompt()
                        End If
                    End If

                    ' The status is captured before any change so that every failure branch below
                    ' can write it back into Assignment.
                    Dim locateStatus As Integer = Assignment.GetFieldValue("LocateStatusID")
                    Primary.SetFieldValue("CompletingLocatorID", CurrentCompletingLocator.ID)
                    'This section is to check for a project.  IF the assignment is going to be completed
                    'then change the status and autolog depending on the type of completion.
                    If CDbl(Assignment.GetFieldValue("LocateTypeID")) = LocateCompletionModeTypes.Project Then
                        Assignment.SetFieldValue("LocateStatusID", LocateStatusTypes.ProjectCompleted)
                        CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, LogTypeActions.UserRequestAction, LocateStatusDesc.Text + " to Project Completed because user requested change ", Now, False)
                        Assignment.SetFieldValue("LocateStatusID", LocateStatusTypes.ProjectCompleted)
                    Else
                        Assignment.SetFieldValue("LocateStatusID", LocateStatusTypes.Completed)

                        CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, LogTypeActions.UserRequestAction, LocateStatusDesc.Text + " to Locate Completed because user requested change ", Now, False)
                    End If
                    'If a follow up is required to this ticket then complete it.  Note: I had to hard code these numbers.  There is a constant
                    'but it does not match what is in the system.
                    If CDbl(Assignment.GetFieldValue("SubStatusID")) = 4 Or CDbl(Assignment.GetFieldValue("SubStatusID")) = 10 Then
                        Assignment.SetFieldValue("SubStatusID", LocateSubStatusTypes.None)
                    End If

                    ' Archived and the completion labels are set before the PDF is produced, and
                    ' each failure branch clears DateCompleted and Archived again.
                    Primary.SetFieldValue("Archived", 1)
                    DateCompleted.Text = calDateCompleted.SelectedDate
                    Dim comboItems As ComboItem = CType(cbLocators.SelectedItem, ComboItem)
                    CompletedBy.Text = comboItems.name
                    ' Only the expanded and basic sketch report types produce a completion PDF;
                    ' every other report type goes straight to the save and unassignment steps
                    ' after the nested Ifs.
                    If CDbl(Assignment.GetFieldValue("PrimaryReportTypeID")) = AuxillaryReports.Sketch_Expanded Or CDbl(Assignment.GetFieldValue("PrimaryReportTypeID")) = AuxillaryReports.Sketch_Basic Then
                        Dim PrimaryDrawingFileName As String = ""

                        ' On a False result the in-memory fields are restored, but unlike the
                        ' later failure branches nothing is saved again.
                        If UpdateAssignment() = False Then
                            Primary.SetFieldValue("CompletingLocatorID", "")
                            Primary.SetFieldValue("Archived", 0)
                            Assignment.SetFieldValue("LocateStatusID", locateStatus)
                            DateCompleted.Text = ""
                            MsgBox("Due to an update error the system is unable to complete " & vbNewLine & _
                                "this ticket. Please contact your support personnel for " & vbNewLine & _
                                "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                            Exit Sub
                        End If

                        ' The template path is StartupPath\Reports\ plus the Filename column for
                        ' the report type ID; when that lookup fails GetDrawingFileName returns
                        ' String.Empty and the path ends at the Reports folder.
                        Dim MyRDReport As ReportDocument
                        MyRDReport = New ReportDocument
                        MyRDReport.Load(Application.StartupPath + "\Reports\" + GetDrawingFileName(CInt(Assignment.GetFieldValue("PrimaryReportTypeID"))))


                        ' A Nothing data table counts as a generation failure: the report is
                        ' released, the completion fields are rolled back, and UpdateAssignment
                        ' saves the rolled-back state before the message appears.
                        Dim dt = PreparePrimaryDrawingsForViewingNew(MyRDReport)
                        If IsNothing(dt) Then
                            MyRDReport.Close()
                            MyRDReport.Dispose()
                            Primary.SetFieldValue("CompletingLocatorID", 0)
                            Primary.SetFieldValue("Archived", 0)
                            Assignment.SetFieldValue("LocateStatusID", locateStatus)
                            DateCompleted.Text = ""
                            UpdateAssignment()
                            MsgBox("Due to an report generation error the system is unable to complete " & vbNewLine & _
                                "this ticket. Please contact your support personnel for " & vbNewLine & _
                                "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                            Exit Sub
                        End If
                        If Not IsNothing(dt) Then
                            ' The PDF name joins both IDs, e.g. AssignmentID 1200 and PrimaryID 35
                            ' give 1200_35_pri.pdf, stored under StartupPath\Documents\1200\.
                            PrimaryDrawingFileName = Assignment.GetFieldValue("AssignmentID") + "_" + Primary.GetFieldValue("PrimaryID") + "_pri.pdf"
                            Try
                                MyRDReport.SetDataSource(dt)
                                ' The per-assignment folder is created only when it is absent, so
                                ' each assignment's PDFs share one folder.
                                If IO.Directory.Exists(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\") Then
                                Else
                                    IO.Directory.CreateDirectory(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\")
                                End If
                                MyRDReport.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & PrimaryDrawingFileName)
                            Finally
                                MyRDReport.Close()
                                MyRDReport.Dispose()
                            End Try

                            ' The export is judged only by whether the file exists afterwards; a
                            ' missing file triggers the same rollback-and-save as a Nothing data
                            ' table.
                            If File.Exists(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & PrimaryDrawingFileName) Then

                            Else
                                MsgBox("Due to a report generation error the system is unable to complete " & vbNewLine & _
                                  "this ticket. Please contact your support personnel for " & vbNewLine & _
                                  "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                                DateCompleted.Text = ""
                                Primary.SetFieldValue("CompletingLocatorID", 0)
                                Primary.SetFieldValue("Archived", 0)
                                Assignment.SetFieldValue("LocateStatusID", locateStatus)
                                UpdateAssignment()
                                Exit Sub
                            End If
                            ' A failed upload resets the form fields and saves them again, as a
                            ' missing file does, so the database updates, excavator queueing and
                            ' Queue360 call that follow are all skipped.
                            If Not AddSupplementalDocumentToSever(PrimaryDrawingFileName, Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & PrimaryDrawingFileName, True, "Completed Locate Document", SupplementalDocumentTypes.CompletionLocateDocument) Then
                                MsgBox("Due to an update error the system is unable to complete " & vbNewLine & _
                                  "this ticket. Please contact your support personnel for " & vbNewLine & _
                                  "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                                DateCompleted.Text = ""
                                Primary.SetFieldValue("CompletingLocatorID", 0)
                                Primary.SetFieldValue("Archived", 0)
                                Assignment.SetFieldValue("LocateStatusID", locateStatus)
                                UpdateAssignment()
                                Exit Sub
                            End If


                        Else : Throw New ApplicationException
                        End If

                    End If
                End If
            End If
            ' This save runs on every path that reaches it, including non-sketch report types.
            UpdateAssignment()

            ' After the documents are queued, both SQL updates hand the records to
            ' UnassignedUserID. A False from ExecuteNonQuery throws an exception whose message is
            ' the SQL text, and the Catch reports it only in reportError debug mode.
            QueueExcavatorDocumentSending()
            SQL = "Update tbCompletions_Assignments Set tbCompletions_Assignments.CurrentLocatorID =" & UnassignedUserID & " where tbCompletions_Assignments.AssignmentID = " + Assignment.GetFieldValue("AssignmentID")
            If Not cnnServerConnection.ExecuteNonQuery(SQL) Then Throw New Exception(SQL)
            ' The Boolean True is concatenated into the SQL as the literal text True.
            SQL = "Update tbCompletions_Primary Set tbCompletions_Primary.UserID =" & UnassignedUserID & ", Archived =  " & True & " where tbCompletions_Primary.PrimaryID = " + Primary.GetFieldValue("PrimaryID")
            If Not cnnServerConnection.ExecuteNonQuery(SQL) Then Throw New Exception(SQL)

            ' Queue360 hears of the completion only after both updates succeeded, since a failed
            ' update throws before this call.
            Queue360(Assignment.GetFieldValue("AssignmentID"), ThreeSixty.ThreeSixtyResponseType.CompletedTicket, "")

            ' Clearing Assignment before the list reload and the display refresh means the
            ' completed ticket is no longer the form's current record.
            Assignment = Nothing

            LoadListViewWithRequestNumbers(0)
            DisplayAssignmentIfPossible(False)
            ' The overview that gets refreshed depends on the user's category: locators and lead
            ' hands refresh their own forms, and every other category refreshes the dispatch grid.
            If UserCategoryID = GroupTypes.Locator Then
                frmLocatorOverview.RefreshFormData()
            ElseIf UserCategoryID = GroupTypes.LeadHand Then
                frmLeadHand.RefreshFormData(False)
            Else : frmDispatchOverview.RefreshVisableGrid()
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "cmdOfficeCompletions_Click: System was unable to complete the operation", "ERROR IN ")
        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub


    ''' <summary>
    ''' Appends one ComboItem per matching tbLogin_Users row, ordered by LastName, without clearing
    ''' items already in cb. whereClause goes verbatim after WHERE, so it must be a complete SQL
    ''' condition. The connection is never opened explicitly: Fill opens a closed connection and
    ''' closes it again, and the Finally Close covers the failure path.
    ''' </summary>
    Private Sub PopulateListBoxWithEmployees(ByRef cb As ComboBox, ByRef whereClause As String)
        Dim cnnConnectionLocal As MySql.Data.MySqlClient.MySqlConnection
        cnnConnectionLocal = New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString(ConnectionType.ServerDatabase))
        Dim sqlString As String
        Try

            sqlString = "Select * from tbLogin_Users where " & whereClause & " order by LastName"

            Dim myCommand As New MySql.Data.MySqlClient.MySqlCommand(sqlString, cnnConnectionLocal)
            Dim sqlAdapter1 As New MySql.Data.MySqlClient.MySqlDataAdapter(myCommand)
            Dim inputData As New DataSet
            sqlAdapter1.Fill(inputData)


            Dim comboItems As ComboItem
            For Each row As DataRow In inputData.Tables(0).Rows
                comboItems = New ComboItem
                comboItems.ID = row.Item("UserID")
                ' Display text is last name, a comma, then first name, with no space between them.
                comboItems.name = row.Item("LastName") & "," & row.Item("FirstName")
                cb.Items.Add(comboItems)
            Next

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "PopulateLocatorsListBox: System was unable to complete the operation", "ERROR IN PopulateLocatorsListBox")
        Finally
            cnnConnectionLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Marks the ticket ongoing instead of completed. Unlike cmdOfficeCompletions_Click it skips
    ''' VerifyLocateIsCompleted and the future-date check. After saving, it archives the current
    ''' primary and creates a fresh primary under the same assignment, assigned to UnassignedUserID.
    ''' </summary>
    Private Sub cmdOfficeCompletionOngoing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOfficeCompletionOngoing.Click
        Try
            Dim CurrentCompletingLocator As New ComboItem
            Dim CurrentAssignmentID As String
            Dim NewPrimaryID As Integer
            Dim NewAssignmentID As String
            Dim CurrentPrimaryID As String
            Dim SQL As String

            CurrentCompletingLocator = CType(cbLocators.SelectedItem, ComboItem)
            If CurrentCompletingLocator Is Nothing Then
                MsgBox("You must select which locator or dispatcher completed the locate " + vbNewLine + "before you can complete the ticket", MsgBoxStyle.Critical, "ERROR: MISSING COMPLETION INFORMATION")
                Return
            End If
            Me.Cursor = Cursors.WaitCursor

            If Not Assignment Is Nothing Then
                If Not Primary Is Nothing Then

                    If Settings.ContainsKey(SettingTypes.EnableEcpirationPrompt) Then
                        If Settings(SettingTypes.EnableEcpirationPrompt) = SettingsUserLevel.One Then
                            ExpirationPrompt()
                        End If
                    End If
                    If Settings.ContainsKey(SettingTypes.EnableAnyHydroPrompt) Then
                        If Settings(SettingTypes.EnableAnyHydroPrompt) = SettingsUserLevel.One Then
                            HydroPrompt()
                        End If
                    End If

                    Primary.SetFieldValue("CompletingLocatorID", CurrentCompletingLocator.ID)
                    ' For projects the status is ProjectCompleted while the autolog is written and
                    ' ends as ProjectOngoing; every other locate type ends as LocateOngoin.
                    If CDbl(Assignment.GetFieldValue("LocateTypeID")) = LocateCompletionModeTypes.Project Then
                        Assignment.SetFieldValue("LocateStatusID", LocateStatusTypes.ProjectCompleted)
                        CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, LogTypeActions.UserRequestOngoingAction, LocateStatusDesc.Text + " to Project Ongoing because user requested change ", Now, False)
                        Assignment.SetFieldValue("LocateStatusID", LocateStatusTypes.ProjectOngoing)
                    Else
                        Assignment.SetFieldValue("LocateStatusID", LocateStatusTypes.LocateOngoin)
                        CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, LogTypeActions.UserRequestOngoingAction, LocateStatusDesc.Text + " to Locate Ongoing because user requested change ", Now, False)
                    End If
                    DateCompleted.Text = calDateCompleted.SelectedDate
                End If
            End If


            UpdateAssignment()
            ' NewAssignmentID holds the existing AssignmentID; only the primary record is new.
            NewAssignmentID = Assignment.GetFieldValue("AssignmentID")
            CurrentPrimaryID = Primary.GetFieldValue("PrimaryID")
            ' Unlike the completion handler, a False result from this update does not throw, and
            ' the handler goes on to create the new primary.
            SQL = "Update tbCompletions_Primary Set tbCompletions_Primary.Archived =1  where tbCompletions_Primary.PrimaryID = " + CurrentPrimaryID
            cnnServerConnection.ExecuteNonQuery(SQL)

            ' A result of zero or less ends the handler after the old primary has already been
            ' archived; the Finally still restores the cursor.
            NewPrimaryID = modUpload_AddNewPrimary(NewAssignmentID, UnassignedUserID)
            If NewPrimaryID <= 0 Then Exit Sub
            ' The three detail steps run only after the new primary exists, because each takes its
            ' NewPrimaryID.
            modUpload_AddNewPrimaryDetails(NewAssignmentID, NewPrimaryID)
            modUpload_AddNewCommonDetails(NewAssignmentID, NewPrimaryID)
            modUpload_AddNewAuxilaryLocateDetails(NewAssignmentID, NewPrimaryID)

            ' Loading the new assignment and primary pair makes the fresh primary the form's
            ' current record before the display and list refresh.
            LoadAssignment(NewAssignmentID, NewPrimaryID)
            UpdateDisplay()
            LoadListViewWithRequestNumbers(0)

            CurrentAssignmentID = Assignment.GetFieldValue("AssignmentID")
            ' Queue360 gets a notes message here rather than a completion response, because the
            ' ticket stays open.
            Queue360(NewAssignmentID, ThreeSixty.ThreeSixtyResponseType.SendNotes, "Ongoing Project in progress")

            ' The dispatch overview is refreshed whatever the user's category, unlike the category
            ' switch in the completion handler.
            frmDispatchOverview.RefreshFormData(False, True, False, "Unused")

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "cmdOfficeCompletions_Click: System was unable to complete the operation", "ERROR IN ")
        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub
    'Deteremine if the user has entered the proper completion information
    Private Sub cmdVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerify.Click
        ' Follows the same UpdateAssignment-then-VerifyLocateIsCompleted order as the completion
        ' handler but passes True and only reports the result; nothing else in this handler
        ' changes the ticket status.
        UpdateAssignment()
        If VerifyLocateIsCompleted(True) = False Then
            MsgBox("Completion Info NOT Valid", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        MsgBox("Completion Info is Valid", MsgBoxStyle.OkOnly)
    End Sub

    Private Sub rbLeftOnSite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    '======================================================================
    '
    'NAME: SetEcavatorStatus
    '
    'DESCRIPTION: Depending on the user status set the Excavator copy
    'status
    '
    '======================================================================
    Private Function SetEcavatorStatus(ByVal status As ExcavatorStatusCopyStatus) As Boolean
        Try
            ' With no Primary loaded nothing is written, yet the function still returns True; it
            ' returns False only when setting the field throws.
            If Primary IsNot Nothing Then
                Primary.SetFieldValue("ExcavatorCopyStatusID", status)
            End If

            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "SetEcavatorStatus: System was unable to complete the operation", "ERROR IN SetEcavatorStatus")
            Return False

        Finally


        End Try

    End Function

    Private Sub rbMaxAndFax_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub rbOther_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub cmdAddBaseMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddBaseMap.Click
        ' The base map follows the call type: the UtiliMap_AccuMap_SketchMap call type gets the
        ' matching drawing, and every other call type gets the geographic background.
        If CDbl(Assignment.GetFieldValue("CallTypeID")) = LocateCallTypeTypes.UtiliMap_AccuMap_SketchMap Then
            AddDrawingToLocate(AuxillaryReports.UtiliMap_AccuMap_SketchMap, -1, "", Nothing, True)
        Else
            AddDrawingToLocate(AuxillaryReports.GeoGraphic_Background, -1, "", Nothing, True)
        End If
    End Sub

    Private Sub tpAuxilaryDrawings_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpAuxilaryDrawings.Leave
        ' Leaving the tab closes the auxiliary report document; the field keeps its reference, so
        ' it is not Nothing on later visits.
        If Not IsNothing(crReportDocument) Then
            crReportDocument.Close()
        End If
    End Sub

    Private Sub tpPrimaryDrawings_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpPrimaryDrawings.Leave
        ' The same applies to the primary drawing report when its tab loses focus.
        If Not IsNothing(crReportDocumentPrimary) Then
            crReportDocumentPrimary.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads the Filename column for the drawing category. On any exception ReportError runs
    ''' regardless of debug mode and String.Empty is returned.
    ''' </summary>
    Public Function GetDrawingFileName(ByVal DrawingCategoryID As Integer) As String
        Try
            Dim SQL As String = " select Filename from tbAdmin_AssignmentDrawingCategories where AssignmentDrawingCategoryID=" & DrawingCategoryID
            Return cnn.SelectScalar(SQL, True, False)
        Catch ex As Exception
            ReportError(ex, "GetDrawingFileName: Unable to update the assignment user information on the form.System was unable to complete the operation", "ERROR IN GetDrawingFileName")
            Return String.Empty
        Finally

        End Try

    End Function
    Private Function GetDrawingWidth(ByVal DrawingCategoryID As Integer) As Integer
        Try
            ' The geographic background category is swapped for the assignment's
            ' AuxiliaryReportTypeID before the lookup, so its width comes from the assigned
            ' auxiliary report's row.
            If DrawingCategoryID = AuxillaryReports.GeoGraphic_Background Then
                DrawingCategoryID = Assignment.GetFieldValue("AuxiliaryReportTypeID")
            End If
            Dim SQL As String = " select DrawingWidth from tbAdmin_AssignmentDrawingCategories where AssignmentDrawingCategoryID=" & DrawingCategoryID
            Return cnn.SelectScalar(SQL, True, False)
        Catch ex As Exception
            ReportError(ex, "GetDrawingWidth: Unable to update the assignment user information on the form.System was unable to complete the operation", "ERROR IN GetDrawingWidth")
            ' Returning Nothing from an Integer function yields 0, so callers see a width of 0 on
            ' failure.
            Return Nothing
        Finally

        End Try

    End Function
    Private Function GetDrawingHeight(ByVal DrawingCategoryID As Integer) As Integer
        Try
            ' The same substitution as GetDrawingWidth applies, so background width and height
            ' come from one row.
            If DrawingCategoryID = AuxillaryReports.GeoGraphic_Background Then
                DrawingCategoryID = Assignment.GetFieldValue("AuxiliaryReportTypeID")
            End If
            Dim SQL As String = " select DrawingHeight from tbAdmin_AssignmentDrawingCategories where AssignmentDrawingCategoryID=" & DrawingCategoryID
            Dim ResultString As String = cnn.SelectScalar(SQL, True, False)

            ' The scalar text is converted with CInt, e.g. "850" gives 850; empty or non-numeric
            ' text throws, reaches the Catch, and 0 is returned.
            Return CInt(ResultString)
        Catch ex As Exception
            ReportError(ex, "GetDrawingHeight: Unable to update the assignment user information on the form.System was unable to complete the operation", "ERROR IN GetDrawingHeight")
            Return Nothing
        Finally

        End Try

    End Function


    Private Sub bDirectionalDrilling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDirectionalDrilling.Click
        ReverseCheckBoxValue(bDirectionalDrilling)

    End Sub
    Public Shared Function FormatDate(ByVal inputDate As Date) As String
        Try
            ' Builds year-month-day without zero padding: month 3 and day 5 end in "-3-5", not
            ' "-03-05".
            Return inputDate.Year & "-" & inputDate.Month & "-" & inputDate.Day
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "Database FormatDate: System was unable to complete the operation", "ERROR IN Database FormatDate:")
            Return String.Empty
        Finally
        End Try
    End Function

    Private Sub calExcavationDate_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
        Try
            ' A change is acted on only when the stored ExcavationDate is empty or differs from
            ' the calendar. If DateChanged fires again after the calendar is reset below, the
            ' dates match and the handler exits at once.
            If Assignment.GetFieldValue("ExcavationDate") = "" OrElse DateTime.Compare(calExcavationDate.SelectedDate, DateTime.Parse(Assignment.GetFieldValue("ExcavationDate"))) <> 0 Then
                ' The MsgBoxResult is stored in an Integer; only Yes goes on to ask who approved
                ' the change.
                Dim responce As Integer = MsgBox("Please confirm you want to change the excavation date of this locate to " & calExcavationDate.SelectedDate & ".", MsgBoxStyle.YesNo, "CONFIRM EXCAVATION DATE CHANGE")
                If responce = MsgBoxResult.Yes Then
                    Dim ExcavatorName As String = String.Empty
                    Dim inputForm As New frmInput("Important:  Identify the person who okayed the excavation date change: ", "INPUT Name of person")
                    inputForm.ShowDialog()
                    If inputForm.Cancelled = True Then
                        ' The calendar is restored from the stored date only when the
                        ' ExcavationDate label is non-empty; with an empty label the calendar
                        ' keeps the new, unsaved date.
                        If ExcavationDate.Text <> "" Then calExcavationDate.SelectedDate = DateTime.Parse(Assignment.GetFieldValue("ExcavationDate"))
                        Exit Sub
                    End If
                    ExcavatorName = inputForm.GetResult
                    ' Apostrophes are removed from the entered name before it is appended to
                    ' CommentsToExcavator and written to the autolog.
                    ExcavatorName = ExcavatorName.Replace("'", "")
                    CommentsToExcavator.Text = CommentsToExcavator.Text & " Start date revised as per " & ExcavatorName & "."

                    ' The autolog records the approving name, then the label takes the new date
                    ' and UpdateAssignment is called with both the date and the appended comment
                    ' in place.
                    CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, LogTypeActions.StartDateRevisedPerUserRequest, ExcavatorName, Now, False)
                    ExcavationDate.Text = calExcavationDate.SelectedDate
                    UpdateAssignment()
                Else
                    ' Declining restores the calendar under the same non-empty-label condition as
                    ' cancelling the name prompt.
                    If ExcavationDate.Text <> "" Then calExcavationDate.SelectedDate = DateTime.Parse(Assignment.GetFieldValue("ExcavationDate"))
                    Exit Sub
                End If
            Else : Exit Sub
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.calExcavationDate_ClickEvent: System was unable to complete the operation", "ERROR IN frmCompletions.calExcavationDate_ClickEvent")
        Finally

        End Try
    End Sub


End Class
