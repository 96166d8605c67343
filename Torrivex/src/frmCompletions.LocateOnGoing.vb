' Moves a ticket, meaning the form's Assignment and its Primary sheet, to an on-going status or to
' assistance needed, clears its excavation date, and sets which command buttons are visible.
' Marking a ticket on-going runs a chain of steps: settings gates, the primary validations in
' VerifyLocateIsCompleted, the drawing checks, a save, and a Crystal Reports PDF export into a
' per-assignment Documents folder under the startup path, with each PDF recorded as a supplemental
' document. It then sets the new status, saves again, writes a log entry, reloads the assignment
' and refreshes the lists. All of this shares the form's Assignment and Primary objects, the
' Settings dictionary keyed by number, and the form's controls. The failure paths after the first
' save attempt put CompletingLocatorID and LocateStatusID back to their earlier values.
Imports System.Data.SQLite
Imports System.Data.Odbc
Imports System.IO
Imports System.Data.OleDb
Imports VelviDex
Imports VelviDex.CodeConstructionTools
Imports Torrivex.MySQLDBO
Imports Torrivex.modGV
Imports Torrivex.modGlobalFunctions

Partial Class frmCompletions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs every completion check in turn and collects the messages instead of stopping at the
    ''' first, so the user sees all problems in one dialog. Returns True only when every check
    ''' passes, or when the user accepts the override offered while setting 53 is not 1. Returns
    ''' False when a check fails and no override is given, when Primary is Nothing, or when an
    ''' exception occurs.
    ''' </summary>
    Private Function VerifyLocateIsCompleted(Optional checkTimes As Boolean = True) As Boolean
        Try
            ' Each failed check appends line breaks, a heading and the text returned by that
            ' check. For example, if VerifyFilledIn returns a list and VerifyMinimumValue also
            ' returns one, both sections appear in the single message.
            Dim completedMsg As String = String.Empty
            Dim returnValue As Boolean = True

            ' The time check applies only when setting 68 is missing or 0 and checkTimes is True.
            ' Then a blank TimeIn or TimeOut fails. With setting 68 set to 1, the times are never
            ' checked.
            If (Not Settings.ContainsKey(68) OrElse Settings(68) = 0) _
            AndAlso checkTimes _
            AndAlso (TimeIn.Text = String.Empty Or TimeOut.Text = String.Empty) Then
                returnValue = False
                completedMsg = completedMsg & vbCrLf & "The time in or time out has not been entered."
            End If

            ' Placed before the Primary checks because each of them calls into Primary. This exit
            ' shows no message, even if the time check has already failed.
            If Primary Is Nothing Then
                Return False
            End If

            ' Check primary
            If Not Primary.verifyCompleted Then
                returnValue = False
                completedMsg = completedMsg & vbCrLf & vbCrLf & "A utility billing/tracking section is empty. "
            End If

            ' The Primary checks share one rule: an empty string means pass, and any other text
            ' lists the failing utilities and is added to the message.
            Dim VerifyOnlyOneBillingItem As String = Primary.VerifyOnlyOneBillingItem()
            If VerifyOnlyOneBillingItem <> String.Empty Then
                returnValue = False
                completedMsg &= vbCrLf & vbCrLf & "Utilities With More than One Billing Item Selected: " & VerifyOnlyOneBillingItem
            End If

            Dim VerifyOnlyTwoBillingItem As String = Primary.VerifyOnlyTwoBillingItem()
            If VerifyOnlyTwoBillingItem <> String.Empty Then
                returnValue = False
                completedMsg &= vbCrLf & vbCrLf & "Utilities With More than Two Valid Billing Items Selected: " & VerifyOnlyTwoBillingItem
            End If

            Dim result As String = Primary.VerifyFilledIn()
            If result <> String.Empty Then
                returnValue = False
                completedMsg = completedMsg & vbCrLf & vbCrLf & "Utilities With a Compulsory field Not Filled In:" & result
            End If

            Dim VerifyCallTypeSpecificFields As String = Primary.VerifyCallTypeSpecificFields()
            If VerifyCallTypeSpecificFields <> String.Empty Then
                returnValue = False
                completedMsg &= vbCrLf & vbCrLf & "Utilities with this specific call type have an error in the field section: " & VerifyCallTypeSpecificFields
            End If

            Dim OneOfEachCompletionDetail As String = Primary.VerifyOneOfEachCompletionDetailSelected
            If OneOfEachCompletionDetail <> String.Empty Then
                returnValue = False
                completedMsg = completedMsg & vbCrLf & vbCrLf & "Issue in the Completion Details Tab: " & vbCrLf & OneOfEachCompletionDetail
            End If

            Dim resultTwoFields As String = Primary.VerifyAtLeastTwoCompletionDetaildFileldIn
            If resultTwoFields <> String.Empty Then
                returnValue = False
                completedMsg = completedMsg & vbCrLf & vbCrLf & "Issue in the Completion Details Tab: " & vbCrLf & resultTwoFields
            End If

            Dim LocatorResults As String = Primary.VerifyLocatorEmptyCompletionFields()
            If LocatorResults <> String.Empty Then
                returnValue = False
                completedMsg = completedMsg & vbCrLf & vbCrLf & "Issue in the Completion Details Tab: " & vbCrLf & LocatorResults
            End If

            Dim MinimumValue As String = Primary.VerifyMinimumValue()
            If MinimumValue <> String.Empty Then
                returnValue = False
                completedMsg = completedMsg & vbCrLf & vbCrLf & "These Utilities have a field that is under a minimum value: " & vbCrLf & MinimumValue
            End If

            ' With setting 53 equal to 1, a failure is final: the list is shown and False is
            ' returned with no way to override. With any other value, or no setting, the user gets
            ' a Yes/No override prompt.
            If Settings.ContainsKey(53) AndAlso _
            Settings(53) = 1 Then
                If Not returnValue Then
                    MsgBox("Cannot complete this ticket." & vbCrLf & vbCrLf & "Please fix the following:" & vbCrLf & completedMsg, , "Unable to Complete")
                    Return False
                End If
            Else
                If Not returnValue Then
                    Dim response As MsgBoxResult = MsgBox("The system verification of the completion " & vbCrLf & _
                                                          "indicates that there is one or more problems" & vbCrLf & _
                                                          "that must be corrected before you can complete" & vbCrLf & _
                                                          "this operation:" & vbCrLf & vbCrLf & _
                                                          completedMsg & vbCrLf & vbCrLf & _
                                                          "Would you like to Override?", MsgBoxStyle.YesNo)
                    If response = MsgBoxResult.Yes Then
                        ' An override is logged as AutologType.Override and counts as a pass for the
                        ' caller.
                        CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutologType.Override, "User overrode verification check", Now, False)
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If

            ' Reached only when returnValue is still True, because both branches above return when
            ' it is False.
            Return returnValue
        Catch ex As Exception
            ' Any exception counts as a failed check. The error is reported only when the debug
            ' mode is reportError.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "VerifyLocateIsCompleted: System was unable to complete the operation", "ERROR IN VerifyLocateIsCompleted")
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Marks the ticket as locate on going, or project on going, after checks and a PDF export. The
    ''' order matters: validate, save with the completion fields set, export and verify the PDFs,
    ''' then change the status and save again. Each abort after the completion fields are set
    ''' restores CompletingLocatorID and the original LocateStatusID.
    ''' </summary>
    Private Sub cmdMarkAsLocateOnGoing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMarkAsLocateOnGoing.Click
        ' Setting 49 equal to 1 turns this button off entirely and tells the user to change the
        ' substatus instead.
        If Settings.ContainsKey(49) AndAlso Settings(49) = 1 Then
            MsgBox("This button is currently ""DISABLED""" & vbCrLf & _
                   "Please follow these steps." & vbCrLf & _
                   "1. To let your dispatch know to not reassign this ticket, change" & vbCrLf & _
                   "the substatus to ""DON'T REASSIGN""")
            Exit Sub
        End If

        'check if the ticket is already a waiting sewer lateral open air ticket
        If Me.Assignment.GetFieldValue("CallTypeID") = CallTypes.SewerLateral Then
            MsgBox("Invalid Status for Sewer Lateral Locate")
            Return
        End If

        ' Declared outside the Try so the Catch block can put the original status back.
        Dim LocateStatusID As Integer

        Try

            Dim PrimaryID As String
            Dim AssignmentID As String

            Dim response As MsgBoxResult

            ' Saves the form's pending edits before any check reads them. The result is not
            ' checked at this point.
            UpdateAssignment()


            'make sure the drawing form is not visible, since we need to print it
            Dim drawingform As UDraw.frmDrawing
            ' Settings 1 and 13 and RequireLocatingFor set the north arrow prompt, colour and
            ' locating-for options on the returned drawing form before its visibility is tested.
            drawingform = UDraw.frmDrawing.GetInstance()
            drawingform.FormType = DrawFormType
            If Settings.ContainsKey(1) AndAlso Settings(1) = 1 Then drawingform.NorthArrowPrompt = True
            If Settings.ContainsKey(13) AndAlso Settings(13) = 1 Then drawingform.Colour = True
            If Settings.ContainsKey(SettingListType.RequireLocatingFor) AndAlso Settings(SettingListType.RequireLocatingFor) = 1 Then drawingform.LocatingFor = True

            ' A visible drawing form blocks the status change, because its drawings still have to
            ' be printed.
            If drawingform.Visible = True Then
                MsgBox("Please close your drawing form.  You cannot complete a ticket with an open drawing window.")
                Return
            End If

            ' The status as it was before any change. Every failure path writes it back to the
            ' assignment.
            LocateStatusID = Me.Assignment.GetFieldValue("LocateStatusID")

            response = MsgBox("Are you sure you want to mark this locate as ongoing? " & vbCrLf & _
                              "You must have completed some aspect of the locate " & vbCrLf & _
                              "today in order to do this.  This means you should have " & vbCrLf & _
                              "billing units recorded and some of your drawings finished. " & vbCrLf & vbCrLf & _
                              "If you do not yet have units to charge, please simply leave" & vbCrLf & _
                              "with a status of 'IN THE FIELD'. You will receive it again" & vbCrLf & _
                              "on your next day." & vbCrLf & vbCrLf & _
                              "If you continue, a new primary sheet will be created and" & vbCrLf & _
                              "automatically assigned to you for future work. This current " & vbCrLf & _
                              "primary sheet will be closed and archived. ", MsgBoxStyle.YesNo, "PLEASE CONFIRM TICKET STATUS CHANGE")


            ' The dialog is Yes/No, so only Yes continues.
            If response = MsgBoxResult.No Then Return


            For Each Auxiliary As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
            Next Auxiliary

            ' An accepted override inside the check returns True here even though some checks
            ' failed.
            'Exit sub if it's not complete
            If VerifyLocateIsCompleted(True) = False Then
                Return
            End If

            'any errors or non complete selected this method will return false, exit sub
            If VerifyDrawingsAreCompleted() = False Then Return


            ' Both Assignment and Primary must be loaded. Otherwise the user gets the "not in a
            ' state" message further down.
            If Not Me.Assignment Is Nothing AndAlso Not Me.Primary Is Nothing Then

                'As of Sept 30th 2016 the drawing reports would be for the most part put into the database as supplemental drawings
                'This is slightly risky as if a report is not created, the ticket will still be complete
                'However others issues will be implemented as soon as the user tries to print the drawings

                AssignmentID = Me.Assignment.GetFieldValue("AssignmentID")
                PrimaryID = Me.Primary.GetFieldValue("PrimaryID")

                ' Lists the drawings of the given category IDs for this primary. Its row count
                ' picks the report template and decides whether an auxiliary PDF must be produced.
                Dim auxilaryDrawingsTable As DataTable = modGV.cnn.SelectTable(" SELECT DrawingID, DrawingName, To1, To2, From1, From2, LocateArea  FROM tbCompletions_AssignmentDetailDrawings where  primaryID =" & Me.Primary.GetFieldValue("PrimaryID") & " and  AssignmentDrawingCategoryID in (2, 6, 11, 14, 15, 16, 17, 22)", True, False)

                ' Counts the category 3 drawings, which the message below calls a basemap. For
                ' example, a count of 1 with zero rows in the table above stops the change before
                ' any field is touched.
                Dim BaseMapSelected As Integer = CInt(modGV.cnn.SelectScalar(" SELECT Count(*)  FROM tbCompletions_AssignmentDetailDrawings where  primaryID =" & Me.Primary.GetFieldValue("PrimaryID") & " and  AssignmentDrawingCategoryID = 3", True, False))

                If BaseMapSelected > 0 AndAlso auxilaryDrawingsTable.Rows.Count = 0 Then
                    MsgBox("There appears to be a basemap attached to this ticket with no corresponding Auxiliary drawings" & vbCrLf & "Please review the drawings, and either add Auxiliary drawings or remove the unused basemap", MsgBoxStyle.OkOnly, "Unused Basemap Found")
                    Return
                End If

                ' Completion date and locator are set before the save so that the save stores
                ' them. The failure paths below clear them again.
                DateCompleted.Text = Now
                Me.Primary.SetFieldValue("CompletingLocatorID", UserID)
                'Update primary, assignment and drawings
                If UpdateAssignment() = False Then
                    Me.Primary.SetFieldValue("CompletingLocatorID", String.Empty)
                    Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusID)
                    DateCompleted.Text = String.Empty
                    MsgBox("Due to an update error the system is unable to complete " & vbCrLf & "this ticket. Please contact your support personnel for " & vbCrLf & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")

                    Exit Sub
                End If

                Dim primaryDataTable As New DataTable
                Dim auxilaryDataTable As New DataTable
                Dim DocReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                'Updating the paths to use the application startup path.

                If auxilaryDrawingsTable.Rows.Count = 0 And Not Assignment.GetFieldValue("PrimaryReportTypeID") = 9 And Not Assignment.GetFieldValue("PrimaryReportTypeID") = 8 Then
                    DocReport.Load(Application.StartupPath & "\Reports\" & GetDrawingFileName(DrawingType.PrimaryWithDisclaimer))
                Else
                    DocReport.Load(Application.StartupPath & "\Reports\" & GetDrawingFileName(Me.Assignment.GetFieldValue("PrimaryReportTypeID")))
                End If

                ' Both data tables are built against the loaded report. The code below treats
                ' Nothing as a failed preparation.
                primaryDataTable = PreparePrimaryDrawingsForViewingNew(DocReport)
                auxilaryDataTable = PrepareAuxilaryDrawingsForViewing(DocReport, modGV.DrawingType.AuxilaryLocateReport, False)

                Dim PrintFileName As String

                ' Makes sure the Documents\AssignmentID folder exists before any export writes
                ' into it.
                If System.IO.Directory.Exists(Application.StartupPath & "\Documents\" & Me.Assignment.GetFieldValue("AssignmentID") & "\") Then

                Else

                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\Documents\" & Me.Assignment.GetFieldValue("AssignmentID") & "\")

                End If

                ' Setting 57 equal to 1 changes three things: the primary PDF is not exported, the
                ' auxiliary PDF takes the plain ".pdf" name, and at least one auxiliary drawing
                ' becomes required. For assignment 100 and primary 7, the names are
                ' "100_7_pri.pdf" and "100_7_aux.pdf", or just "100_7.pdf" with the setting on.
                Dim TypeFixName As String = "_aux.pdf"
                Dim ExportAuxiliary As Boolean = False
                If Settings.ContainsKey(57) = True AndAlso Settings(57) = 1 Then
                    TypeFixName = ".pdf"
                    ExportAuxiliary = True
                End If


                If ExportAuxiliary = False Then
                    If Not IsNothing(primaryDataTable) Then

                        PrintFileName = Me.Assignment.GetFieldValue("AssignmentID") & "_" & Me.Primary.GetFieldValue("PrimaryID") & "_pri.pdf"

                        DocReport.SetDataSource(primaryDataTable)
                        ' The file check that follows confirms the export really wrote the PDF
                        ' before the ticket is allowed to proceed.
                        DocReport.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, Application.StartupPath & "\Documents\" & Me.Assignment.GetFieldValue("AssignmentID") & "\" & PrintFileName)
                        DocReport.Close()

                        ' Verify that it exists
                        If Not File.Exists(Application.StartupPath & "\Documents\" & Me.Assignment.GetFieldValue("AssignmentID") & "\" & PrintFileName) Then
                            MsgBox("Due to an report generation error the system is unable to complete " & vbCrLf & "this ticket. Please contact your support personnel for " & vbCrLf & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                            Me.Primary.SetFieldValue("CompletingLocatorID", String.Empty)
                            DateCompleted.Text = String.Empty
                            Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusID)
                            Exit Sub
                        End If
                        'create an entry in the DB to indicate a PDF was exported
                        AddSupplementalDocumentToLocalTable(Me.Assignment.GetFieldValue("AssignmentID"), PrintFileName, "Completed Locate Document", True, SupplementalDocumentTypes.CompletionLocateDocument)
                    Else
                        ' A Nothing primary table restores the two fields and throws. The Catch
                        ' block then reports the error and restores them again.
                        Me.Primary.SetFieldValue("CompletingLocatorID", String.Empty)
                        Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusID)
                        Throw New ApplicationException
                    End If
                End If

                ' Auxiliary drawings exist but their data table could not be built, so the change
                ' is aborted rather than completed without their PDF.
                If IsNothing(auxilaryDataTable) And Not auxilaryDrawingsTable.Rows.Count = 0 Then
                    Me.Primary.SetFieldValue("CompletingLocatorID", String.Empty)
                    Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusID)
                    DateCompleted.Text = ""
                    MsgBox("Due to an report generation error the system is unable to complete " & vbCrLf & "this ticket. Please contact your support personnel for " & vbCrLf & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                    Return
                End If

                'create the export file name
                If Not IsNothing(auxilaryDataTable) Then

                    'prepare the print file location
                    PrintFileName = Me.Assignment.GetFieldValue("AssignmentID") & "_" & Me.Primary.GetFieldValue("PrimaryID") & TypeFixName

                    ' A fresh report document for the auxiliary template. The previous one is
                    ' closed first.
                    DocReport.Close()
                    DocReport = New CrystalDecisions.CrystalReports.Engine.ReportDocument

                    Dim ReportPath As String = Application.StartupPath & "\Reports\" & GetDrawingFileName(Me.Assignment.GetFieldValue("AuxiliaryReportTypeID"))
                    DocReport.Load(Application.StartupPath & "\Reports\" & GetDrawingFileName(Me.Assignment.GetFieldValue("AuxiliaryReportTypeID")))
                    DocReport.SetDataSource(auxilaryDataTable)
                    DocReport.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, Application.StartupPath & "\Documents\" & Me.Assignment.GetFieldValue("AssignmentID") & "\" & PrintFileName)
                    DocReport.Close()

                    ' Verify that it exists
                    If Not File.Exists(Application.StartupPath & "\Documents\" & Me.Assignment.GetFieldValue("AssignmentID") & "\" & PrintFileName) Then
                        MsgBox("Due to an report generation error the system is unable to complete " & vbCrLf & "this ticket. Please contact your support personnel for " & vbCrLf & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                        Me.Primary.SetFieldValue("CompletingLocatorID", String.Empty)
                        DateCompleted.Text = String.Empty
                        Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusID)
                        Exit Sub
                    End If
                    'create an entry in the DB to indicate a PDF was exported
                    AddSupplementalDocumentToLocalTable(Me.Assignment.GetFieldValue("AssignmentID"), PrintFileName, "Completed Locate Document", True, SupplementalDocumentTypes.CompletionLocateDocument)
                ElseIf Settings.ContainsKey(57) AndAlso Settings(57) = 1 Then
                    MsgBox("There must be at least one drawing to complete " & vbCrLf & "this ticket.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                    Me.Primary.SetFieldValue("CompletingLocatorID", String.Empty)
                    Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusID)
                    DateCompleted.Text = ""
                    Exit Sub
                End If

                Dim StatusChangeLog As String
                ' Project locate types go to ProjectOnGoing and all others go to LocateOnGoing.
                ' The log text starts from the status description still shown on the form, i.e.
                ' the old status.
                If Me.Assignment.GetFieldValue("LocateTypeID") = LocateCompletionModeTypes.Project Then
                    Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusType.ProjectOnGoing)
                    StatusChangeLog = LocateStatusDesc.Text & " to Project On Going because user requested change "
                Else

                    Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusType.LocateOnGoing)
                    StatusChangeLog = LocateStatusDesc.Text & " to Locate On Going because user requested change "
                End If


                'Update assignment
                If UpdateAssignment() = False Then
                    Me.Primary.SetFieldValue("CompletingLocatorID", String.Empty)
                    Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusID)
                    DateCompleted.Text = String.Empty
                    MsgBox("Due to an update error the system is unable to complete " & vbCrLf & "this ticket. Please contact your support personnel for " & vbCrLf & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                    Exit Sub
                End If
                ' The status change is logged only once the save has succeeded.
                CreateNewAutolog(Me.Assignment.GetFieldValue("AssignmentID"), UserID, AutologType.ChangeStatus, StatusChangeLog, Now, False)

                'Load assignment back in (fixes change reference ID bug)
                LoadAssignment(AssignmentID, PrimaryID)

                'Refresh data grids
                LoadListViewWithRequestNumbers(0)

                'Update display
                UpdateDisplay()
            Else
                MsgBox("The change you requested can not be completed, since " & vbCrLf & "the ticket in not in state that allows a status change. " & vbCrLf & "Pleaes contact your support contact for assistance.")
            End If
            ' Runs after both the success path and the "not in a state" message, but not after the
            ' earlier returns or an exception.
            If UserCategoryID = EnumUserCategoryID.Locator Then Me.frmLocatorOverview.RefreshFormData()

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.cmdMarkAsLocateOnGoing_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdMarkAsLocateOnGoing_Click")
            ' Any exception after the completion fields were set still leaves the locator cleared
            ' and the original status in place.
            Me.Primary.SetFieldValue("CompletingLocatorID", String.Empty)
            Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusID)
        Finally
        End Try


    End Sub

    ''' <summary>
    ''' Asks for confirmation and a reason, logs the old excavation date as changed to Date Pending,
    ''' clears the date, and saves. Cancelling either dialog leaves everything unchanged.
    ''' </summary>
    Private Sub cmdMarkAsExcavDatePending_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim response As MsgBoxResult = MsgBox("Please confirm you want to change " & _
                                      "the excavation date of this locate to " & _
                                      "Date Pending.", _
                                      MsgBoxStyle.YesNo, _
                                      "CONFIRM EXCAVATION DATE CHANGE")
            If response = MsgBoxResult.Yes Then
                Dim ChangeReason As String = ""

                Dim frmNew As New frmInput("Please provide an explanation for why you are changing the excavation date", "INPUT Explanation")

                frmNew.ShowDialog()

                If frmNew.Cancelled = True Then
                    Return
                Else
                    ChangeReason = frmNew.GetResult
                    ' Apostrophes are removed from the user's text before it is built into the log
                    ' entry.
                    ChangeReason = ChangeReason.Replace("'", "")
                    ' Logged before the field is cleared so that the entry records the old date
                    ' text. The save that follows runs after the log is written, and its result is
                    ' not checked.
                    CreateNewAutolog(Me.Assignment.GetFieldValue("AssignmentID"), UserID, LogTypeActions.StartDateRevisedPerUserRequest, ExcavationDate.Text & " to Date Pending" & " because " & ChangeReason, Now, False)

                    ExcavationDate.Text = ""


                    UpdateAssignment()

                End If
            Else
                Exit Sub
            End If


        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.cmdMarkAsExcavDatePending_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdMarkAsExcavDatePending_Click")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Sets the ticket to assistance needed after an OK/Cancel confirmation and a required reason,
    ''' saves it, logs it, and then reloads and refreshes the form. Cancelling either dialog exits
    ''' before anything changes.
    ''' </summary>
    Private Sub cmdMarkAssistanceRequired_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMarkAssistanceRequired.Click
        Try
            Dim MyResponse As MsgBoxResult
            Dim AssignmentID As String
            Dim PrimaryID As String

            If Not Me.Assignment Is Nothing AndAlso Not Me.Primary Is Nothing Then

                MyResponse = MsgBox("You have requested that the current ticket requires office " & vbCrLf & _
                                    "assistance in order to complete. You would do this if you " & vbCrLf & _
                                    "need the office to setup or reschedule a meet, arrange for " & vbCrLf & _
                                    "additional information, the locate site was inaccessible, " & vbCrLf & _
                                    "or the ticket needs to be reassigned. If you can complete the " & vbCrLf & _
                                    "locate without such assistence please do so the usual way.", MsgBoxStyle.OkCancel, "CONFIRM LOCATE STATUS CHANGE")

                If MyResponse = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
                Dim AssistanceReason As String = String.Empty
                Dim AssistanceLog As String = String.Empty

                Dim frmNew As New frmInput("Please provide an explanation for why you are " & vbCrLf & _
                                            "changing the status to Assistance Required" & vbCrLf & _
                                           "Cancel will abort the changing of the status to Assistance Needed", _
                                           "INPUT Explanation")
                frmNew.ShowDialog()

                If frmNew.Cancelled = True Then
                    Exit Sub
                Else
                    ' Apostrophes are removed as for the excavation date reason. The log entry is
                    ' written only after the status change is saved.
                    AssistanceReason = frmNew.GetResult
                    AssistanceReason = AssistanceReason.Replace("'", "")
                    AssistanceLog = UserName & " as changed " & LocateStatusDesc.Text & " to Mark as Assistance Required  " & AssistanceReason
                End If

                ' Kept so that a failed save can put the previous status back.
                Dim PreviousStatusID As Integer = Me.Assignment.GetFieldValue("LocateStatusID")
                '26 is the ID for Assistance Required
                Me.Assignment.SetFieldValue("LocateStatusID", LocateStatusType.AssistanceNeeded)

                ' The completion date is cleared together with the status change, so it is saved
                ' empty.
                DateCompleted.Text = String.Empty

                'Update assignment
                If UpdateAssignment() = False Then
                    ' Only the status is restored here. The cleared completion date stays cleared
                    ' on the form.
                    Me.Assignment.SetFieldValue("LocateStatusID", PreviousStatusID)
                    MsgBox("Due to an update error the system is unable to change the status " & vbCrLf & "of this ticket. Please contact your support personnel for " & vbCrLf & "assistance.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                    Exit Sub
                End If
                CreateNewAutolog(Me.Assignment.GetFieldValue("AssignmentID"), UserID, 12, AssistanceLog, Now, False)

                'Grab assignment id
                AssignmentID = Me.Assignment.GetFieldValue("AssignmentID")
                PrimaryID = Me.Primary.GetFieldValue("PrimaryID")

                'Load assignment back in (fixes change reference ID bug)
                LoadAssignment(AssignmentID, PrimaryID)

                'Refresh data grids
                LoadListViewWithRequestNumbers(0)

                'Update display
                UpdateDisplay()
            Else
                MsgBox("The change you requested can not be completed, since " & vbCrLf & "the ticket in not in state that allows a status change. " & vbCrLf & "Pleaes contact your support contact for assistance.")
            End If

            If UserCategoryID = EnumUserCategoryID.Locator Then Me.frmLocatorOverview.RefreshFormData()

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "cmdMarkAssistanceRequired_Click: System was unable to complete the operation", "ERROR IN cmdMarkAssistanceRequired_Click")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Hides the appointment buttons and locks the appointment calendar.
    ''' </summary>
    Private Sub DisableCommandFunctions()
        cmdChangeAppointment.Visible = False
        cmdCancelAppointment.Visible = False
        calAppointmentDate.Enabled = False
        cmdAddAppointment.Visible = False
    End Sub
    ''' <summary>
    ''' Shows the drawing grid and the print and drawing buttons. The add-auxiliary button is hidden
    ''' when setting 57 is 1, the same setting that makes the auxiliary PDF the ticket's only
    ''' exported document.
    ''' </summary>
    Private Sub EnablePrintingFunctions()
        dgvDrawingDetails.Visible = True
        cmdPrintReports.Visible = True
        cmdRemoveDrawing.Visible = True
        cmdAddPrimaryDrawing.Visible = True
        If Settings.ContainsKey(57) AndAlso Settings(57) = 1 Then
            cmdAddAuxiliaryDrawing.Visible = False
        Else
            cmdAddAuxiliaryDrawing.Visible = True
        End If
        cmdPrintReports.Visible = True

    End Sub
End Class
