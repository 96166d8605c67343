Imports Torrivex.modGV
Imports VelviDex.CodeConstructionTools

Partial Class frmCompletions
    Inherits System.Windows.Forms.Form
    'this form holds all the ticket modifying by the completions team
#Region "CLASSES"

#End Region

#Region "SUB FUNCTIONS"


    ''' <summary>
    '''     Loads a list of request numbers into the side bar. If a primaryID is passed, this is excluded from the list
    '''                    because it is the one currently being edited.
    '''     </summary>
    Public Sub LoadListViewWithRequestNumbers(Optional ByVal excludedPrimaryID As Integer = 0)
        'Description: shows pending jobs

        Dim I, oldassignmentid, j, k As Integer
        Dim sqlSelect As String
        Dim dt As DataTable
        Dim dr As DataRow
        Dim dDate As DateTime

        Try
            oldassignmentid = -1
            j = oldassignmentid
            k = oldassignmentid

            sqlSelect = " SELECT tbCompletions_Assignments.AssignmentID, tbCompletions_Assignments.Remarks, tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.ExtentOfWork, " & _
                        " tbCompletions_Assignments.RequestNumber, tbCompletions_Assignments.AppointmentDate, tbCompletions_Assignments.ExcavationDate, tbCompletions_Primary.PrimaryID, tbAdmin_CallType.CallTypeDesc," & _
                        "tbCompletions_Assignments.bSiteMeetRequired, " & _
                        " tbCompletions_Assignments.OriginalExcavationDate" & _
                        " FROM tbCompletions_Assignments" & _
                        " INNER JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID =" & _
                        " tbCompletions_Primary.AssignmentID" & _
                        " INNER JOIN tbAdmin_CallType ON " & _
                        " tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID " & _
                        " WHERE tbCompletions_Assignments.CurrentLocatorID = " & UserID & " and ExcavatorID <> 0 and" & _
                        " tbCompletions_Primary.Archived = " & 0 & " and tbCompletions_Primary.PrimaryID <> " & excludedPrimaryID & _
                        " ORDER BY tbCompletions_Assignments.CallTypeID, " & _
                        " tbCompletions_Assignments.RequestNumber, tbCompletions_Primary.PrimaryID ASC"

            dt = cnn.SelectTable(sqlSelect, True, False)

            dgvNavigationSideBar.Rows.Clear()
            If dt Is Nothing Then Exit Sub
            If dt.Rows.Count = 0 Then Exit Sub
            dgvNavigationSideBar.Rows.Add(dt.Rows.Count)

            For I = 0 To dt.Rows.Count - 1
                dgvNavigationSideBar.Rows(I).ReadOnly = True
                dr = dt.Rows(I)
                dgvNavigationSideBar.Rows(I).Cells(0).Value = dr("AssignmentID")
                dgvNavigationSideBar.Rows(I).Cells(1).Value = dr("RequestNumber")
                If Not IsDBNull((dr("PrimaryID"))) Then
                    dgvNavigationSideBar.Rows(I).Cells(2).Value = dr("PrimaryID")
                End If

                If IsDBNull((dr("LocateStatusID"))) Then
                    MsgBox("Warning invalid locate status.  Please contact your support contact.")

                Else
                    Select Case (dr("LocateStatusID"))

                        Case LocateStatusType.ReadyForDispatching
                            'cannot be completed without dispatchers authorisation
                            dgvNavigationSideBar.Rows(I).Cells(1).Style.BackColor = Color.LightSeaGreen

                        Case LocateStatusType.NotStarted
                            dgvNavigationSideBar.Rows(I).Cells(1).Style.BackColor = Color.White

                        Case LocateStatusType.LocateCompleted, LocateStatusType.LocateOnGoing, LocateStatusType.ProjectFinished, LocateStatusType.ProjectOnGoing, LocateStatusType.DigCompleted, LocateStatusType.NoShow
                            dgvNavigationSideBar.Rows(I).Cells(1).Style.BackColor = Color.LightSeaGreen

                        Case LocateStatusType.InTheField
                            dgvNavigationSideBar.Rows(I).Cells(1).Style.BackColor = Color.White

                    End Select
                End If

                'late
                If Not IsDBNull(dr("ExcavationDate")) Then
                    dDate = CDate(dr("ExcavationDate"))
                    If DateDiff(DateInterval.Minute, Now, dDate) < 0 Then
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.BackColor = LateColour
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionBackColor = ControlPaint.Dark(LateColour, 15)
                    End If
                End If
                'meet required

                If Not IsDBNull(dr("ExtentOfWork")) Then
                    If InStr(dr("ExtentOfWork"), "meet", CompareMethod.Text) > 0 Then
                        'Can contain MEET, Meet def, Meet Defn
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.BackColor = MeetReqColour
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionBackColor = ControlPaint.Dark(MeetReqColour, 15)
                    End If
                End If
                If Not IsDBNull(dr("bSiteMeetRequired")) Then
                    If dr("bSiteMeetRequired") = True Or dr("bSiteMeetRequired") = 1 Then
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.BackColor = MeetReqColour
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionBackColor = ControlPaint.Dark(MeetReqColour, 15)
                    End If
                End If

                If Not IsDBNull(dr("Remarks")) Then
                    If InStr(dr("Remarks"), "meet", CompareMethod.Text) > 0 Then
                        'Can contain MEET, Meet def, Meet Defn
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.BackColor = MeetReqColour
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionBackColor = ControlPaint.Dark(MeetReqColour, 15)
                    End If
                End If

                If Not IsDBNull(dr("CallTypeDesc")) Then
                    If InStr(dr("CallTypeDesc"), "Priority", CompareMethod.Binary) > 0 Then
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.BackColor = PriorityCallColour
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionBackColor = PriorityCallColourDark
                    End If
                End If

                If Not IsDBNull(dr("AppointmentDate")) Then
                    dgvNavigationSideBar.Rows(I).Cells(2).Style.BackColor = MeetReqColour
                    dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionBackColor = ControlPaint.Dark(MeetReqColour, 15)
                End If

                If Not IsDBNull(dr("CallTypeDesc")) Then
                    If dr("CallTypeDesc") = "Emergency" Then
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.BackColor = EmergColour
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionBackColor = ControlPaint.Dark(EmergColour, 15)

                    ElseIf dr("CallTypeDesc") = "Sewer Lateral" Then
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.BackColor = SewerColour
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionBackColor = SewerColourDark
                    ElseIf dr("CallTypeDesc") = "Planning" Then
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.BackColor = Color.Violet
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionBackColor = Color.FromArgb(198, 99, 201)
                    ElseIf dr("CallTypeDesc") = "Private" Then
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.BackColor = PrivateColour
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionBackColor = PrivateColourSelected
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.ForeColor = PrivateColourText
                        dgvNavigationSideBar.Rows(I).Cells(2).Style.SelectionForeColor = PrivateColourText
                    End If
                End If
            Next

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "frmCompletions.LoadListViewWithRequestNumbers: System was unable to complete the operation", "ERROR IN frmCompletions.LoadListViewWithRequestNumbers")
            MsgBox("Unable to load request numbers.  Either no assignments are assigned, or database access" & _
                            " has been disrupted" & vbCrLf & Err.Description,
                            MsgBoxStyle.Critical, "ERROR LOADING REQUEST NUMBERS")
        End Try

    End Sub

 
    ''' <summary>
    '''     Sorts the data and loads a ticket into the Assignment and Primary objects and into the database.
    '''     </summary>
    '''     <returns>Returns a boolean representing the loading of a ticket's successfulness.</returns>
    Public Function LoadAssignment(ByVal assignmentID As Long, ByVal primaryID As Long) As Boolean
        Try

            If UserCategoryID <> EnumUserCategoryID.Locator Then
                If Not ProtectedTicketsCheck(assignmentID) Then
                    Return False
                End If
            End If


            rbLeftOnSite.Checked = False
            rbMailbox.Checked = False
            AcceptedBy.Text = String.Empty

            Me.Assignment = New Assignment

            Me.Primary = Nothing

            Dim success As Boolean

            If UserCategoryID = EnumUserCategoryID.Locator Then
                success = Me.Assignment.LoadRecord(assignmentID, primaryID)
            Else
                success = Me.Assignment.LoadRecordProcedure(assignmentID, primaryID)
            End If

            If success = True Then
                'retain id in order to recall this record
                LastAssignmentID = assignmentID

                If primaryID <> -1 Then
                    Me.Primary = DirectCast(Me.Assignment.primaryCollection.Item(1), Primary)

                    If Me.Primary Is Nothing Then Throw New ArgumentException
                End If

                AcceptedBy.Text = Me.Assignment.GetFieldValue("AcceptedBy")
                Dim excavatorStatus As String = If(Me.Primary Is Nothing, "", Me.Primary.GetFieldValue("ExcavatorCopyStatusID"))

                If excavatorStatus = CStr(ExcavatorStatusCopyStatus.LeftOnSite) Then
                    rbLeftOnSite.Checked = True
                ElseIf excavatorStatus = CStr(ExcavatorStatusCopyStatus.InMailbox) Then
                    rbMailbox.Checked = True
                End If

                Call CreateNewAutolog(CInt(Me.Assignment.GetFieldValue("AssignmentID")), _
                                                             UserID, CStr(AutoLogType.Loaded_Ticket), _
                                                             " ", Now, False)
                If Settings.ContainsKey(MySettings.LocateFormEnabled) Then
                    If Settings(MySettings.LocateFormEnabled) = 1 Then
                        btnClear.Visible = False
                        If UserCategoryID <> EnumUserCategoryID.Locator AndAlso UserCategoryID <> EnumUserCategoryID.Lead Then
                            cmdMarkAsReadyForDispatch.Visible = True
                        End If
                    End If
                End If
            Else
                Me.Assignment = Nothing
            End If
            Return success
        Catch ex As Exception
            Me.Assignment = Nothing
            Me.Primary = Nothing
            Throw ex
        End Try

    End Function


    ''' <summary>
    '''     Saves the appointment date, appointment area and meet location entered by a dispatcher.
    '''     </summary>
    Public Function UpdateDispatcherFieldsIfChanged() As Boolean
        Dim sqlstring As String = Nothing
        Try
            If UserCategoryID = EnumUserCategoryID.GarteVoLite Or UserCategoryID = EnumUserCategoryID.Dispatcher Or UserCategoryID = EnumUserCategoryID.GARTEVO Then
                Dim dt As Date
                If AppointmentDate.Text = "" And Assignment.GetFieldValue("AppointmentDate") = "" Then

                ElseIf (AppointmentDate.Text = "" And Assignment.GetFieldValue("AppointmentDate") <> "") OrElse _
                       (AppointmentDate.Text <> "" And Assignment.GetFieldValue("AppointmentDate") = "") OrElse _
                       (CDate(Assignment.GetFieldValue("AppointmentDate")) <> CDate(AppointmentDate.Text)) Then

                    If AppointmentDate.Text <> "" Then
                        dt = AppointmentDate.Text
                        sqlstring = "update tbCompletions_Assignments set AppointmentDate = '" & _
                            dt.Year & "-" & dt.Month & "-" & dt.Day & " " & dt.Hour & ":" & dt.Minute & ":" & "00" & _
                            "',AppointmentArea = '" & AppointmentArea.Text.Replace("'", "").Replace("\", "") & _
                            "' where assignmentID=" & Assignment.GetFieldValue("AssignmentID")

                    Else
                        sqlstring = "update tbCompletions_Assignments set AppointmentDate = NULL where assignmentID=" & Assignment.GetFieldValue("AssignmentID")

                    End If
                    cnnServerConnection.ExecuteNonQuery(sqlstring)
                End If


                If Assignment.GetFieldValue("MeetLocation") <> MeetLocation.Text Then
                    MeetLocation.Text = MeetLocation.Text.Replace("'", "").Replace("\", "")
                    sqlstring = "update tbCompletions_Assignments set MeetLocation = '" & MeetLocation.Text & _
                    "' where assignmentID=" & Assignment.GetFieldValue("AssignmentID")
                    cnnServerConnection.ExecuteNonQuery(sqlstring)
                End If
            End If

            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then Call ReportError(ex, "UpdateDispatcherRemarksIfChanged: System was unable to complete the operation " & sqlstring, "ERROR IN UpdateDispatcherRemarksIfChanged")
            Return False

        End Try

    End Function

    ''' <summary>
    '''     Synchronises the Sub Collection with the Grid.
    '''     </summary>
    Public Sub dgvDrawingDetails_EditCell()

        Me.Primary.TransferContentsFromGridToSubCollection(dgvDrawingDetails, dgvDetailsColumn.ValueDescriptionType, dgvDetailsColumn.ValueDescription, Me.Primary.assignmentDrawingCollection)

    End Sub


#End Region
    
End Class
