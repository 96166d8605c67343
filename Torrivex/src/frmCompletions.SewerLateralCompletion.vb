' Handles ticket status changes on the completions form for sewer laterals, mainly marking a
' locate complete, with smaller paths for returning a ticket to in-the-field and for
' pre-completion checks. Completion runs in a fixed order: refuse while the drawing form is open,
' choose Proceed or Stop, warn when late, run the verification functions, save the completed
' status, then export the primary and auxiliary Crystal Reports drawings to PDF under
' Documents\<AssignmentID>\ and register each file through AddSupplementalDocumentToLocalTable.
' The methods share the form's Assignment and Primary field objects, the DateCompleted text box,
' the cnn connection and the Settings dictionary. Each failure after the first save puts back the
' saved status, locator and date and saves again, so the ticket does not stay completed.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports VelviDex
Imports Torrivex.modGV

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form
    '=========================================================================================================================
    '=================== BEGIN SECTION 2 COMPLETION CODE =====================================================================
    '=========================================================================================================================

    Private Sub MarkAsLocateCompleted_SewerLateral()

        ' Captured before anything changes so that every failure branch and the Catch block can
        ' put the ticket back to the status it had on entry.
        Dim LastStatusID As Integer
        Dim sPostFix As String
        Dim usesPdfs As Boolean
        ' Stays False until the first UpdateAssignment succeeds; the Catch block uses it to decide
        ' whether the restored fields must be written back to storage or only reset in memory.
        Dim completionSaved As Boolean
        Try
            Dim f As UDraw.frmDrawing
            f = UDraw.frmDrawing.GetInstance()
            f.FormType = DrawFormType

            ' Defaults to no substatus and becomes SSIEscalation only when the user picks Stop; it
            ' is written to the assignment only after every PDF step has succeeded.
            Dim SubStatusToSet As Object = SubStatusType.NoSubstatus
            ' This check runs before any field is changed, so leaving here has nothing to undo.
            If f.Visible Then
                MsgBox("Please close your drawing form.  You cannot complete a ticket with an open drawing window.")
                Exit Sub
            End If

            LastStatusID = Assignment.GetFieldValue("LocateStatusID")


            sPostFix = "_aux.pdf"
            usesPdfs = False
            ' The setting must both exist and equal 1. When it does, usesPdfs becomes True, which
            ' skips the Proceed/Stop dialog and the primary PDF export below, while the auxiliary
            ' export still runs.
            If Settings.ContainsKey(SettingListType.SendFullPDFPrimaryWithFigure) AndAlso Settings(SettingListType.SendFullPDFPrimaryWithFigure) = 1 Then
                sPostFix = ".pdf"
                usesPdfs = True
            End If

            Dim DrawingToDisplayTypeID As DrawingType
            If usesPdfs = False Then
                'Display the Proceed/Stop form and let user  choose only if not set to exclusively print  PDFs
                Dim pff As New SewerLateral

                'Display the Proceed/Stop form and let user  choose only if not set to exclusively print  PDFs
                pff.ShowDialog()
                ' A value of 0 means the dialog closed without a choice, so completion stops with
                ' nothing changed. Any nonzero value other than ProceedPrimarySewer is treated as
                ' Stop.
                If pff.PrimaryFormSelected = 0 Then
                    Exit Sub
                End If
                If pff.PrimaryFormSelected = DrawingType.ProceedPrimarySewer Then
                    DrawingToDisplayTypeID = DrawingType.ProceedPrimarySewer
                Else
                    DrawingToDisplayTypeID = DrawingType.StopPrimarySewer
                    SubStatusToSet = SubStatusType.SSIEscalation
                End If
                pff.Close()
            End If
            Dim CurrentTime As System.DateTime
            Dim ExcavationDateDate As System.DateTime = Assignment.GetFieldValue("ExcavationDate")
            CurrentTime = Now

            ' Warns when the excavation date is at or before now, or falls on today's calendar
            ' day. For example, an excavation at 3 PM checked at 9 AM the same day is not earlier
            ' than now, but the day, month and year match, so the warning still appears. Cancel
            ' ends the operation with nothing changed.
            If ExcavationDateDate <= CurrentTime Or (ExcavationDateDate.Month = CurrentTime.Month And ExcavationDateDate.Year = Now.Year And ExcavationDateDate.Day = CurrentTime.Day) Then
                If MsgBox("You have chosen to mark this ticket as Complete, but the Excavation Date indicates" &
                                          " that this ticket is late.  " & vbCrLf &
                                          "You may want to change the excavation date if approved by the Contractor." & vbCrLf &
                                          " Press Ok to continue, or Cancel to abort", vbOKCancel,
                                          "Urgent - This Ticket is Late.") = vbCancel Then
                    Exit Sub
                End If
            End If


            Dim temp As AuxiliaryDetail
            For Each temp In Primary.auxiliaryDetailsCollection

            Next
            ' Both verification functions show their own messages, so a False result only needs to
            ' end the operation here.
            If Not VerifyLocateIsCompleted(True) Then
                Exit Sub
            End If

            If Not VerifyDrawingsAreCompleted() Then
                Exit Sub
            End If

            ' The Finally block resets the cursor on every path, including each Exit Sub inside
            ' the Try.
            Me.Cursor = Cursors.WaitCursor

            If Not Assignment Is Nothing AndAlso Not Primary Is Nothing Then
                ' Project-type locates get LocateCompletedByCity and all other types get
                ' LocateCompleted; both share the same save and rollback path.
                If Assignment.GetFieldValue("LocateTypeID") = LocateCompletionModeTypes.Project Then

                    Assignment.SetFieldValue("LocateStatusID", LocateStatus.LocateCompletedByCity)
                Else

                    Assignment.SetFieldValue("LocateStatusID", LocateStatus.LocateCompleted)
                End If
                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutoLogType.ChangeStatus, LocateStatusDesc.Text & " to Locate Completed because user requested change ", Now, False)
                ' The completion time is written into the form's DateCompleted box, and each
                ' rollback below clears it back to an empty string.
                DateCompleted.Text = Now()
                Primary.SetFieldValue("CompletingLocatorID", UserID)
                ' If this first save fails, the fields are reset in memory only. completionSaved
                ' is still False, so no second save is attempted.
                If Not UpdateAssignment() Then
                    Primary.SetFieldValue("CompletingLocatorID", "")
                    Assignment.SetFieldValue("LocateStatusID", LastStatusID)
                    DateCompleted.Text = ""
                    MsgBox("Due to an update error the system is unable to complete " & vbCrLf &
                           "this ticket. Please contact your support personnel for " & vbCrLf &
                           "assistance.  The ticket will not be marked as completed.",
                            MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                    Exit Sub
                End If
                completionSaved = True
                Dim AssignmentID As String = Assignment.GetFieldValue("AssignmentID")
                Dim PrimaryID As String = Primary.GetFieldValue("PrimaryID")
                Dim sDocFileName As String
                ' Makes sure the per-assignment folder exists before any PDF is exported into it.
                If System.IO.Directory.Exists(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\") Then
                Else
                    'Create the folder.
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\")
                End If

                'Prepare primary drawing - will check for secondary when calling it.
                Dim dt As New DataTable()
                Dim dtAux As New DataTable()
                Dim report As New CrystalDecisions.CrystalReports.Engine.ReportDocument()

                ' The report layout file comes from GetReportFile for the chosen drawing type and
                ' must be loaded before its data table is prepared.
                report.Load(Application.StartupPath & "\Reports\" & GetReportFile(DrawingToDisplayTypeID))
                ' A Nothing result is treated as a report generation failure in the primary branch
                ' below.
                dt = PreparePrimaryDrawingsForViewingNew(report)
                Dim reportAux As New CrystalDecisions.CrystalReports.Engine.ReportDocument()

                ' The auxiliary report is always loaded and prepared, whether or not the primary
                ' PDF is produced.
                reportAux.Load(Application.StartupPath & "\Reports\" & GetReportFile(DrawingType.AuxSewer))
                dtAux = PrepareAuxilaryDrawingsForViewing(reportAux, DrawingType.AuxSewer, False)

                ' The primary PDF is produced only when the Proceed/Stop dialog was shown, that
                ' is, when usesPdfs is False.
                If Not usesPdfs Then
                    If IsNothing(dt) Then
                        Primary.SetFieldValue("CompletingLocatorID", "")
                        Assignment.SetFieldValue("LocateStatusID", LastStatusID)
                        DateCompleted.Text = ""
                        UpdateAssignment()
                        MsgBox("Due to an report generation error the system is unable to complete " & vbCrLf &
                               "this ticket. Please contact your support personnel for " & vbCrLf &
                               "assistance.  The ticket will not be marked as completed.",
                                MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                        Exit Sub
                    ElseIf Not IsNothing(dt) Then
                        ' The name joins the assignment and primary IDs. For example, assignment
                        ' 1200 with primary 34 gives "1200_34_pri.pdf" inside Documents\1200\.
                        sDocFileName = Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & "_pri.pdf"
                        report.SetDataSource(dt)
                        report.ExportToDisk(ExportFormatType.PortableDocFormat, Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & sDocFileName)
                        report.Close()
                        ' By this point UpdateAssignment has already succeeded once. The failure
                        ' branches below restore CompletingLocatorID, status and date and save
                        ' them again, so the ticket is not left completed.
                        If System.IO.File.Exists(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & sDocFileName) Then
                        Else
                            MsgBox("Due to an report generation error the system is unable to complete " & vbCrLf &
                            "this ticket. " &
                   "Please reboot your computer and try again.  If this continues to happen contact" & vbCrLf &
                   "your system administrator for assistance.  The ticket will not be marked as completed.",
                   MsgBoxStyle.Critical, "ERROR: UNABLE TO CREATE PRIMARY PDF!")
                            DateCompleted.Text = ""
                            Primary.SetFieldValue("CompletingLocatorID", "")
                            Assignment.SetFieldValue("LocateStatusID", LastStatusID)
                            UpdateAssignment()
                            Exit Sub
                        End If
                        ' Registers the exported primary PDF as a sendable completion document for
                        ' this assignment.
                        AddSupplementalDocumentToLocalTable(Assignment.GetFieldValue("AssignmentID"), sDocFileName, "Completed Locate Document", True, SupplementalDocumentTypes.CompletionLocateDocument)

                    Else
                        Throw New System.ApplicationException
                    End If
                End If


                'Prepare Auxilary drawings if they exist
                Dim DrawingCount As Integer
                ' Counts the category 5 drawings for this primary. The count is used only to
                ' decide whether a missing auxiliary table is an error.
                DrawingCount = cnn.SelectScalar(" SELECT count(DrawingID)  " &
        "FROM tbCompletions_AssignmentDetailDrawings where  primaryID =" & Primary.GetFieldValue("PrimaryID") & " and  AssignmentDrawingCategoryID = 5", True, False)

                ' A missing auxiliary table is an error only when such drawings exist. With a
                ' count of zero and no table, neither branch runs and completion continues. A
                ' non-Nothing table is exported whatever the count.
                If IsNothing(dtAux) And DrawingCount <> 0 Then
                    Primary.SetFieldValue("CompletingLocatorID", "")
                    Assignment.SetFieldValue("LocateStatusID", LastStatusID)
                    DateCompleted.Text = ""
                    UpdateAssignment()
                    MsgBox("Due to an report generation error the system is unable to complete " & vbCrLf &
                           "this ticket. Please contact your support personnel for " & vbCrLf &
                           "assistance.  The ticket will not be marked as completed.",
                            MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                    Exit Sub
                ElseIf Not IsNothing(dtAux) Then
                    ' Same naming scheme as the primary file, with an "_aux.pdf" suffix, written
                    ' to the same folder.
                    sDocFileName = Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & "_aux.pdf"
                    reportAux.SetDataSource(dtAux)
                    reportAux.ExportToDisk(ExportFormatType.PortableDocFormat, Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & sDocFileName)
                    If System.IO.File.Exists(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & sDocFileName) Then
                    Else
                        MsgBox("Due to an report generation error the system is unable to complete " & vbCrLf &
                  "this ticket. " &
         "Please reboot your computer and try again.  If this continues to happen contact" & vbCrLf &
         "your system administrator for assistance.  The ticket will not be marked as completed.",
               MsgBoxStyle.Critical, "ERROR: UNABLE TO CREATE Auxiliary PDF!")
                        DateCompleted.Text = ""
                        Primary.SetFieldValue("CompletingLocatorID", "")
                        Assignment.SetFieldValue("LocateStatusID", LastStatusID)
                        UpdateAssignment()
                        Exit Sub
                    End If
                    AddSupplementalDocumentToLocalTable(Assignment.GetFieldValue("AssignmentID"), sDocFileName, "Completed Locate Document", True, SupplementalDocumentTypes.CompletionLocateDocument)

                End If
                ' The substatus is set only after both PDF steps have succeeded, and the second
                ' UpdateAssignment below saves it.
                Assignment.SetFieldValue("SubStatusID", SubStatusToSet)

                UpdateAssignment()
                ' Reloads the form from the IDs captured right after the first save, so the list
                ' and display show the stored state.
                LoadAssignment(AssignmentID, PrimaryID)
                LoadListViewWithRequestNumbers(0)
                UpdateDisplay()

            Else
                ' Reached when Assignment or Primary is Nothing; nothing has been changed at this
                ' point.
                MsgBox("The change you requested can not be completed, since " & vbCrLf &
                   "the ticket in not in state that allows a status change. " & vbCrLf &
                   "Pleaes contact your support contact for assistance.")
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.cmdMarkAsLocateCompleted_Click: System was unable to complete the operation", _
                                    "ERROR IN frmCompletions.cmdMarkAsLocateCompleted_Click")
            End If
            ' Any exception undoes the completion fields, and saves them again once the completion
            ' was saved. The error is reported only in production reporting mode.
            DateCompleted.Text = ""
            Primary.SetFieldValue("CompletingLocatorID", "")
            Assignment.SetFieldValue("LocateStatusID", LastStatusID)
            If completionSaved Then UpdateAssignment()
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Looks up a document row by file name and assignment. When one or more rows match, the first
    ''' match is marked field-added and sendable, and the function returns True. Otherwise a new row
    ''' is inserted with the next ID. Any failure is caught and returns False, and is reported only
    ''' in reportError mode.
    ''' </summary>
    Private Function AddSupplementalDocumentToLocalTable(AssignmentID As Integer, DocFileName As String, DocDesc As String, isSendable As Boolean, DocType As Integer) As Boolean
        Try
            Dim dt As DataTable
            ' Single quotes in the file name are doubled, so names containing an apostrophe still
            ' match in the SQL literal.
            dt = cnn.SelectTable("SELECT tbCompletions_Documents.FileName, tbCompletions_Documents.DocumentID FROM tbCompletions_Documents where tbCompletions_Documents.FileName ='" & Replace(DocFileName, "'", "''") & "' AND AssignmentID = " & AssignmentID, True, False)


            ' Both the single-row and multi-row cases update only the first returned row and set
            ' isSendable to 1 regardless of the isSendable argument.
            If dt.Rows.Count = 1 Then
                cnn.ExecuteNonQuery("Update tbCompletions_Documents Set bFieldAdded = 1, isSendable = 1 where DocumentID = " & dt.Rows(0)("DocumentID"))
                Return True
            ElseIf dt.Rows.Count > 1 Then
                cnn.ExecuteNonQuery("Update tbCompletions_Documents Set bFieldAdded = 1, isSendable = 1 where DocumentID = " & dt.Rows(0)("DocumentID"))
                Return True
            End If
            'Need INSERT with a new ID into the appropriate table (LocalAssignmentDocuments or LocalCompletedDcouments, ...
            Dim oMaxDocumentID As Object
            ' The new ID is one past the current maximum. For example, a maximum of 57 gives 58.
            ' An empty table returns DBNull, which gives 1.
            oMaxDocumentID = cnn.SelectScalar("SELECT Max(DocumentID) as maxID FROM tbCompletions_Documents", True, False).result
            Dim lNewID As Long
            If IsDBNull(oMaxDocumentID) Then
                lNewID = 1
            Else
                lNewID = oMaxDocumentID + 1
            End If

            Dim sSqlInsert As String
            ' AssignmentID and RequestNumber in the inserted row come from the form's current
            ' Assignment, not from the AssignmentID parameter. The string ends with a comma
            ' because the last two values are appended below.
            sSqlInsert = "Insert into tbCompletions_Documents (DocumentID,AssignmentID,CreationDate,Description,FileName,DocumentTypeID,RequestNumber,bFieldAdded,isSendable) values (" & _
                    lNewID & "," & _
                    Assignment.GetFieldValue("AssignmentID") & ",'" & _
                    cnn.ConvertDateAndTime(Now()) & "','" & _
                    Replace(DocDesc, "'", "''") & "','" & _
                    Replace(DocFileName, "'", "''") & "'," & _
                    DocType & "," & _
                    Assignment.GetFieldValue("RequestNumber") & ","
            Dim bOk As Boolean

            ' bFieldAdded is always inserted as 1. Only isSendable follows the argument, giving 1
            ' or 0.
            If isSendable Then
                sSqlInsert = sSqlInsert & 1 & ",1)"
            Else
                sSqlInsert = sSqlInsert & 1 & ",0)"
            End If
            bOk = cnn.ExecuteNonQuery(sSqlInsert)

            ' A failed insert throws with the SQL text as its message; the Catch below turns it
            ' into a False return.
            If Not bOk Then
                Throw New Exception(sSqlInsert)
            End If
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.AddSupplementalDocument: System was unable to complete the operation", _
                                    "ERROR IN frmCompletions.AddSupplementalDocument")
            End If
            Return False
        Finally

        End Try

    End Function


    ''' <summary>
    ''' Moves the ticket back to WorkInTheFieldCompleted. It first derives PrimaryReportTypeID from
    ''' CallTypeID: W gives Warranty, Rebel_WG gives Rebel, and anything else gives Standard. That
    ''' value is saved in its own UpdateAssignment call before the status change. Errors are only
    ''' reported; no fields are restored.
    ''' </summary>
    Private Sub MarkAsInTheField()
        Try
            Dim sAssignmentID As String
            Dim sPrimaryID As String
            Dim ReportTypeID As Integer
            Dim sCallTypeID As String = Assignment.GetFieldValue("CallTypeID")
            If sCallTypeID = CallType.W Then
                ReportTypeID = PrimaryReportType.Warranty
            ElseIf sCallTypeID = CallType.Rebel_WG Then
                ReportTypeID = PrimaryReportType.Rebel
            Else
                ReportTypeID = PrimaryReportType.Standard
            End If
            Assignment.SetFieldValue("PrimaryReportTypeID", ReportTypeID)
            UpdateAssignment()

            If Not Assignment Is Nothing AndAlso Not Primary Is Nothing Then
                ' Sets the status, writes the change to the autolog, clears the completion date
                ' and saves before reloading the form with the IDs read just above.
                Assignment.SetFieldValue("LocateStatusID", LocateStatus.WorkInTheFieldCompleted)
                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutoLogType.ChangeStatus, LocateStatusDesc.Text & " to Locate In the Field because user requested change ", Now, False)
                sAssignmentID = Assignment.GetFieldValue("AssignmentID")
                sPrimaryID = Primary.GetFieldValue("PrimaryID")
                DateCompleted.Text = String.Empty
                UpdateAssignment()
                LoadAssignment(sAssignmentID, sPrimaryID)
                LoadListViewWithRequestNumbers(0)
                UpdateDisplay()
            Else
                MsgBox("The change you requested can not be completed, since " & vbCrLf &
                       "the ticket in not in state that allows a status change. " & vbCrLf &
                       "Pleaes contact your support contact for assistance.")
            End If
            ' Locator users have their overview form refreshed even when the status change was
            ' refused above.
            If UserCategoryID = UserCategory.Locator Then
                frmLocatorOverview.RefreshFormData()
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.cmdMarkAsLocateCompleted_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdMarkAsInTheField_Click")
            End If
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' The button handler only delegates, so MarkAsInTheField can also be called from elsewhere in
    ''' the form.
    ''' </summary>
    Private Sub cmdMarkAsInTheField_Click(sender As System.Object, e As System.EventArgs) Handles cmdMarkAsInTheField.Click
        MarkAsInTheField()

    End Sub

    ''' <summary>
    ''' Checks only that both TimeIn and TimeOut have text. When either is empty, the user may
    ''' override; Yes writes an Override autolog entry and returns True. Any exception returns False
    ''' after an optional error report.
    ''' </summary>
    Private Function VerifyLocateIsDigCompletable() As Boolean
        Try

            Dim AssignmentErrorMeassage As String
            AssignmentErrorMeassage = String.Empty
            Dim AssignmentsVerify As Boolean = True
            ' Each failed check appends its line to the message, so more checks can be added
            ' before the prompt below.
            If (TimeIn.Text = String.Empty Or TimeOut.Text = String.Empty) Then
                AssignmentsVerify = False
                AssignmentErrorMeassage = AssignmentErrorMeassage + vbCrLf & "The time in or time out has not been completed."
            End If


            If Not AssignmentsVerify Then
                Dim erg As MsgBoxResult
                erg = MsgBox("The system verification of the completion " & vbCrLf &
                "indicates that there is one or more problems" & vbCrLf &
                "that must be corrected before you can complete" & vbCrLf &
                "this operation:" & vbCrLf & vbCrLf &
                AssignmentErrorMeassage & vbCrLf & vbCrLf &
                "Would you like to Override?", MsgBoxStyle.YesNo)
                If erg = MsgBoxResult.Yes Then
                    CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutoLogType.Override, "User overrode verification check", Now, False)
                    Return True
                Else
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "VerifyLocateIsDigCompletable: System was unable to complete the operation", _
                            "ERROR IN VerifyLocateIsDigCompletable")
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the drawing checks that completion depends on. The Jpg check always runs, and the
    ''' LocatingFor check runs only when that setting exists and equals 1. Unlike the dig check,
    ''' failures offer no override: the message lists every failing check and the function returns
    ''' False. An exception also returns False, without any report.
    ''' </summary>
    Private Function VerifyDrawingsAreCompleted() As Boolean
        Try

            Dim AssignmentErrorMeassage As String
            AssignmentErrorMeassage = String.Empty
            Dim AssignmentsVerify As Boolean = True


            ' A non-empty list means at least one drawing has no saved Jpg, and that alone fails
            ' the verification.
            Dim bad As List(Of Integer) = Primary.VerifyAllDrawingsHaveJpgs
            If IsNothing(Primary) OrElse bad.Count > 0 Then
                AssignmentsVerify = False
                AssignmentErrorMeassage = AssignmentErrorMeassage + vbCrLf & "The highlighted drawings (Red) do not have saved Jpgs. Please open these drawings and save them to generate a new Jpg"
            End If
            ' Both conditions must hold, so a missing RequireLocatingFor setting skips the
            ' LocatingFor check entirely.
            If Settings.ContainsKey(SettingListType.RequireLocatingFor) AndAlso Settings(SettingListType.RequireLocatingFor) = 1 Then
                Dim badLocating As List(Of Integer) = Primary.VerifyAllDrawingsHaveLocatingFor
                If IsNothing(Primary) OrElse badLocating.Count > 0 Then
                    AssignmentsVerify = False
                    AssignmentErrorMeassage = AssignmentErrorMeassage + vbCrLf & "The highlighted drawings (Blue) do not have LocatingFor Data. Please open these drawings and check off the appropriate utilities"
                End If
            End If

            If Not AssignmentsVerify Then
                Dim erg As MsgBoxResult
                erg = MsgBox("The drawing verification of the completion " & vbCrLf &
                "indicates that there is one or more problems" & vbCrLf &
                "that must be corrected before you can complete" & vbCrLf &
                "this operation:" & vbCrLf & vbCrLf &
                AssignmentErrorMeassage)

            End If
            Return AssignmentsVerify
        Catch ex As Exception
            'report not mandatory
            Return False
        End Try
    End Function
End Class
