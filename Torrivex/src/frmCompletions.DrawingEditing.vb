Imports VelviDex
Imports VelviDex.CodeConstructionTools

Partial Class frmCompletions
    Inherits System.Windows.Forms.Form


#Region "MEMBER VARIABLES"

    'which dispatched locator retrieved the ticket from the ticket ready for dispatch queue
    'remarks field, so that their changes will be applied to the DB

#End Region


#Region "FUNCTIONS"

    Public Function UpdateAssignment() As Boolean
        Try
            If UserCategoryID <> EnumUserCategoryID.Locator And TicketOwnership = False Then
                If Not IsNothing(Assignment) Then CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, 56, "Exiting Update Assignment (Ticket Ownership)", Now, False)
                Exit Function
            End If

            If Not Assignment Is Nothing And Not Primary Is Nothing Then

                Assignment.SetFieldValue("RequestNumber", RequestNumber.Text)


                'allows users of the dptcompleted role to add comments to tickets they don't own and need to follow up on.
                If Me.Assignment.GetFieldValue("CurrentLocatorID") = UserID Or UserCategoryID = EnumUserCategoryID.GarteVoLite Or UserCategoryID = EnumUserCategoryID.Dispatcher Or UserCategoryID = EnumUserCategoryID.GARTEVO Then 'if the primary locator has ticket ownership

                    If Settings.ContainsKey(36) _
                    AndAlso Settings(36) = 1 _
                    AndAlso Me.Assignment.GetFieldValue("CallTypeID") = calltypes.PrivateOther Then

                        Assignment.TransferPrivatesContentsFromGroupBox(frmCompletions_ExcavatorDetails)
                        Assignment.TransferPrivatesContentsFromGroupBox(gBoxHeaderData)
                    End If

                    'This branch is used to manage the Dispatcher Remarks field, in the event it has been modified
                    If UpdateInternalRemarks Then
                        Assignment.TransferInternalRemarks(DispatcherRemarks)
                        UpdateInternalRemarks = False 'Reset the Update Flag to False until it is changed again
                    End If

                    Primary.TransferContentsFromGroupBox(gbAdditionalInformation)
                    Primary.TransferContentsFromGroupBox(gBoxPrimary)
                    Primary.TransferContentsFromGroupBox(gbStartEndTimes)

                    If Settings.ContainsKey(EnumSettings.e_TDLocationEntry) _
                        AndAlso Settings(EnumSettings.e_TDLocationEntry) = 1 Then
                        Assignment.TransferContentsFromGroupBox(lblTDLocateEntry_MiscellaneousDetails)
                        Assignment.TransferContentsFromGroupBox(gbOutputRequested)
                    End If


                    'transfers all private tab fields to assignment table/object
                    Assignment.TransferContentsFromGroupBox(tpPrivate)

                    If UserCategoryID = EnumUserCategoryID.Locator Then
                        Primary.TransferContentsFromGridToSubCollection(dgvDrawingDetails, dgvDetailsColumn.ValueDescriptionType, dgvDetailsColumn.ValueDescription, Primary.assignmentDrawingCollection)
                    End If

                    'if the email and fax fields are left blank by the locator during excavator contact entry, then
                    'an automated email will be generated.  In this event, the system should write "Automated Email" 
                    'into the email field as a convenient reminder, which will also help the completing team to 
                    'identify and sift out such locates for mass processing.

                    'Works along with Dispatcher email field and faxnumber validation in the primary save function

                    If Settings.ContainsKey(11) _
                        AndAlso Settings(11) = 1 _
                        AndAlso (email.Text = "" And FaxNumber.Text = "") Then
                        Me.Assignment.SetFieldValue("email", modGV.AutoEmailAddress)
                    End If

                    'get the private email and fax numbers
                    If Settings.ContainsKey(EnumSettings.e_RequesterEmailFAX) _
                        AndAlso (Settings(EnumSettings.e_RequesterEmailFAX) = 1) Then
                        Assignment.SetFieldValue("email", email.Text)
                        Assignment.SetFieldValue("FaxNumber", FaxNumber.Text)
                    End If


                    If AcceptedBy.Text <> "" Then
                        Assignment.SetFieldValue("AcceptedBy", AcceptedBy.Text)
                    End If

                    'Sets the fields ExcavatorCopyStatusID & prints "left on site"/"mailbox"
                    If rbLeftOnSite.Checked Then
                        Primary.SetFieldValue("ExcavatorCopyStatusID", ExcavatorStatusCopyStatus.LeftOnSite)
                    ElseIf rbMailbox.Checked Then
                        Primary.SetFieldValue("ExcavatorCopyStatusID", ExcavatorStatusCopyStatus.InMailbox)
                    End If


                    Me.Assignment.Update()

                End If


                If Me.Assignment.GetFieldValue("CurrentLocatorID") <> UserID Then
                    UpdateDispatcherFieldsIfChanged()
                End If

                'Following code is used for completing supervisors and also to allow users of the dptcompleted role to add comments to tickets
                'they don't own and need to follow up on.
                If UserCategoryID = EnumUserCategoryID.GarteVoLite Or UserCategoryID = EnumUserCategoryID.Dispatcher Or UserCategoryID = EnumUserCategoryID.GARTEVO Then

                    Dim SQL As String = Nothing

                    If Assignment.GetFieldValue("Typeofwork") <> Typeofwork.Text Then
                        Typeofwork.Text = Typeofwork.Text.Replace("'", "")
                        SQL = "update tbCompletions_Assignments set Typeofwork = '" & Typeofwork.Text & "' where assignmentID=" & Assignment.GetFieldValue("AssignmentID")
                        cnnServerConnection.ExecuteNonQuery(SQL)
                    End If
                    If Assignment.GetFieldValue("WorkDoneFor") <> WorkDoneFor.Text Then
                        WorkDoneFor.Text = WorkDoneFor.Text.Replace("'", "")
                        SQL = "update tbCompletions_Assignments set WorkDoneFor = '" & WorkDoneFor.Text & "' where assignmentID=" & Assignment.GetFieldValue("AssignmentID")
                        cnnServerConnection.ExecuteNonQuery(SQL)
                    End If
                    If Assignment.GetFieldValue("DepthofWork") <> DepthofWork.Text Then
                        DepthofWork.Text = DepthofWork.Text.Replace("'", "")
                        SQL = "update tbCompletions_Assignments set DepthofWork = '" & DepthofWork.Text & "' where assignmentID=" & Assignment.GetFieldValue("AssignmentID")
                        cnnServerConnection.ExecuteNonQuery(SQL)
                    End If
                    If Assignment.GetFieldValue("ExtentOfWork") <> ExtentOfWork.Text Then
                        ExtentOfWork.Text = ExtentOfWork.Text.Replace("'", "")
                        SQL = "update tbCompletions_Assignments set ExtentOfWork = '" & ExtentOfWork.Text & "' where assignmentID=" & Assignment.GetFieldValue("AssignmentID")
                        cnnServerConnection.ExecuteNonQuery(SQL)
                    End If
                    If Assignment.GetFieldValue("Remarks") <> Remarks.Text Then
                        Remarks.Text = Remarks.Text.Replace("'", "")
                        SQL = "update tbCompletions_Assignments set Remarks = '" & Remarks.Text & "' where assignmentID=" & Assignment.GetFieldValue("AssignmentID")
                        cnnServerConnection.ExecuteNonQuery(SQL)
                    End If

                End If

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.UpdateAssignment: System was unable to complete the operation", "ERROR IN frmCompletions.UpdateAssignment")
            Return False
        Finally
        End Try
    End Function

#End Region

#Region "EVENT HANDLERS"

    Private Sub frmCompletions_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        Assignment = Nothing
    End Sub

    Private Sub LaunchDrawingForm(ByVal drawingID As Integer, Optional ByVal PreLoadedImage As System.Drawing.Image = Nothing)
        Dim frmNewDrawing As UDraw.frmDrawing = UDraw.frmDrawing.GetInstance
        frmNewDrawing.TopMost = True
        frmNewDrawing.FormType = DrawFormType
        Dim oAssignmentDrawing As AssignmentDrawings = Me.Primary.assignmentDrawingCollection(drawingID & "")
        'to avoid many database calls declare variable to store drawing category
        Dim iDrawingCategoryID As Integer = oAssignmentDrawing.GetFieldValue("AssignmentDrawingCategoryID")
        If Settings.ContainsKey(1) _
            AndAlso (Settings(1) = 1 _
            AndAlso Not ((DrawFormType = 5 Or DrawFormType = 6) _
            And iDrawingCategoryID = 1)) Then
            frmNewDrawing.NorthArrowPrompt = True
        End If

        If Settings.ContainsKey(13) _
            AndAlso Settings(13) = 1 _
            Then
            frmNewDrawing.Colour = True
        End If

        If Settings.ContainsKey(SettingListType.RequireLocatingFor) _
            AndAlso Settings(SettingListType.RequireLocatingFor) = 1 _
            Then
            frmNewDrawing.LocatingFor = True
            frmNewDrawing.LocatingForType = LocatingForType
        End If

        If Settings.ContainsKey(31) _
            AndAlso Settings(31) = 1 _
            Then
            frmNewDrawing.LineColourPreset = True
        End If

        If Settings.ContainsKey(52) _
        AndAlso Settings(52) = 1 Then
            frmNewDrawing.UtilityCategories = True
        End If

        If Settings.ContainsKey(76) _
        AndAlso Settings(76) = 1 Then
            frmNewDrawing.MultiviewNorthSticker = True
        End If

        frmNewDrawing.Activate()

        If frmNewDrawing.Visible And UDraw.GlobalVariables.SavableChanges Then 'NOTE: There are differing versions of "Visible"
            '  in .NET whether the control is visible or not.  If on a form, is visible.Text should also return true.
            'I converted the line to read (frmnewdraw.visible), so that I can be certain of its value.  It seems that you
            'can bring up a Yes/No/Cancel dialog whenever you like, even though "Visible" independently is assigned False.

            Select Case MsgBox("Would you like to save these changes before closing?", MsgBoxStyle.YesNoCancel, "Changes have been made")
                Case MsgBoxResult.Yes
                    frmNewDrawing.btnExit.PerformClick()
                    If frmNewDrawing.Visible Then
                        frmNewDrawing.TopMost = False
                        Exit Sub
                    End If
                Case MsgBoxResult.No
                    frmNewDrawing.btnCancel.PerformClick()
                Case Else
                    frmNewDrawing.TopMost = False
                    Exit Sub
            End Select
        End If


        'fill in the drawing ID and drawing type
        frmNewDrawing.SetDrawingID = drawingID
        frmNewDrawing.SetDrawingType = iDrawingCategoryID
        frmNewDrawing.DrawingWidth = GetDrawingWidth(iDrawingCategoryID)
        frmNewDrawing.DrawingHeight = GetDrawingHeight(iDrawingCategoryID)


        'freeze dataview so drawings can be opened while in autorefresh
        Select Case UserCategoryID
            Case EnumUserCategoryID.GarteVoLite, EnumUserCategoryID.GARTEVO
                frmDispatchOverview.timerRefreshOverview.Stop()
                'standby
            Case EnumUserCategoryID.Dispatcher
                frmDispatchOverview.timerRefreshOverview.Stop()
            Case Else
                'do nothing
        End Select

        Try

            'pass the image to the drawing form
            frmNewDrawing.PrimaryID = oAssignmentDrawing.GetFieldValue("PrimaryID")
            frmNewDrawing.AssignmentID = Me.Assignment.GetFieldValue("AssignmentID")

            frmNewDrawing.PreLoadedImage = PreLoadedImage
            frmNewDrawing.SetDrawingObj = oAssignmentDrawing
            frmNewDrawing.Show()
            frmNewDrawing.Init()
            frmNewDrawing.BringToFront()
            frmNewDrawing.TopMost = False
            AddHandler frmNewDrawing.VisibleChanged, AddressOf DrawingFormHidden

        Catch e As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(e, "frmCompletions.LaunchDrawingForm: System was unable to complete the operation", "ERROR IN frmCompletions.LaunchDrawingForm")
        Finally
            Select Case UserCategoryID
                Case EnumUserCategoryID.GarteVoLite, EnumUserCategoryID.GARTEVO
                    frmDispatchOverview.timerRefreshOverview.Start()
                    'standby
                Case EnumUserCategoryID.Dispatcher
                    frmDispatchOverview.timerRefreshOverview.Start()
                Case Else
                    'do nothing
            End Select
        End Try
    End Sub

    Public Sub RefreshDrawingFormColors()
        Dim rowdgvDrawingDetails As DataGridViewRow
        Dim aryMissingJpgs As List(Of Integer)
        Dim aryOtherDrawing As List(Of Integer)
        Dim cErr As System.Drawing.Color = System.Drawing.Color.MistyRose
        Dim cLocatingFor As System.Drawing.Color = System.Drawing.Color.LightBlue

        aryMissingJpgs = Me.Primary.VerifyAllDrawingsHaveJpgs
        aryOtherDrawing = Nothing

        If modGV.Settings.ContainsKey(SettingListType.RequireLocatingFor) _
            AndAlso (modGV.Settings(SettingListType.RequireLocatingFor) = 1) Then
            aryOtherDrawing = Primary.VerifyAllDrawingsHaveLocatingFor
        End If

        For Each rowdgvDrawingDetails In dgvDrawingDetails.Rows
            If Not aryOtherDrawing Is Nothing AndAlso aryOtherDrawing.Contains(CInt(rowdgvDrawingDetails.Cells(7).Value)) Then
                rowdgvDrawingDetails.Cells(5).Style.BackColor = cLocatingFor
            ElseIf aryMissingJpgs.Contains(CInt(rowdgvDrawingDetails.Cells(7).Value)) Then
                rowdgvDrawingDetails.Cells(5).Style.BackColor = cErr
            Else
                rowdgvDrawingDetails.Cells(5).Style.BackColor = dgvDrawingDetails.DefaultCellStyle.BackColor
            End If
        Next
    End Sub

    Public Sub DrawingFormHidden(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frmNewDrawing As UDraw.frmDrawing
        frmNewDrawing = DirectCast(sender, UDraw.frmDrawing)
        RemoveHandler frmNewDrawing.VisibleChanged, AddressOf DrawingFormHidden
        RefreshDrawingFormColors()
    End Sub

    Private Sub cmdAddPrimaryDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPrimaryDrawing.Click

        If Settings.ContainsKey(57) _
            AndAlso (Settings(57) = 1) Then
            'if the system is set up to due auxulary drawings only, using this button will be
            'applied as as an auxiliary drawing button rather than a primary button.
            cmdAddAuxiliaryDrawing_Click(sender, e)
        Else
            If Me.Assignment.GetFieldValue("CallTypeID") = calltypes.SewerLateral Then
                MsgBox("No Drawing area on Primary form for Sewer Laterals.  Choose Stop/Proceed at completion step")
            Else
                'adds the primary report type to the add button
                AddDrawingToLocate(Me.Assignment.GetFieldValue("PrimaryReportTypeID"))
            End If
        End If

    End Sub

    Private Sub cmdAddAuxiliaryDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAuxiliaryDrawing.Click
        Dim adr As AssignmentDrawings
        Dim answer As MsgBoxResult
        Dim drawingid As Integer
        Dim blFoundBaseMap As Boolean = False
        Dim iLocateTypeID As Integer


        If Me.Assignment.GetFieldValue("LocateStatusID") = locateStatus.Field_Verified _
            Or Me.Assignment.GetFieldValue("LocateStatusID") = locateStatus.Non_Mappable_Field_Verify _
            Or Me.Assignment.GetFieldValue("LocateStatusID") = locateStatus.Non_Mappable_Not_In_District_Field_Verify _
            Or Me.Assignment.GetFieldValue("LocateStatusID") = locateStatus.Completed_Stop _
            Or Me.Assignment.GetFieldValue("LocateStatusID") = locateStatus.Completed_Proceed Then

            MsgBox("You cannot add a drawing to a completed locate, mark the locate as 'In the Field' to add more drawings")
            Exit Sub
        End If

        For Each adr In Me.Primary.assignmentDrawingCollection
            If adr.GetFieldValue("AssignmentDrawingCategoryID") = 3 Then
                drawingid = adr.GetFieldValue("DrawingId")
                blFoundBaseMap = True
            End If
        Next

        iLocateTypeID = Me.Assignment.GetFieldValue("AuxiliaryReportTypeID")
        'resets creation of locate from household sewer to sewer lateral
        If Me.Assignment.GetFieldValue("CallTypeID") = calltypes.SewerLateral Then
            iLocateTypeID = LocateTypeIDs.SewerInspection
        End If

        If blFoundBaseMap Then
            answer = MsgBox("There is a previously created base map for this locate. " & ControlChars.NewLine & _
                            "Would you like to use this base map for your new auxiliary " & ControlChars.NewLine & _
                            "drawing?", MsgBoxStyle.YesNo, "USE EXISTING BASE MAP")
            If answer = MsgBoxResult.Yes Then
                AddDrawingToLocate(iLocateTypeID, drawingid)
            Else
                AddDrawingToLocate(iLocateTypeID)
            End If
        Else
            AddDrawingToLocate(iLocateTypeID)
        End If

    End Sub

    Private Function AddDrawingToLocate(ByVal locateType As Integer, Optional ByVal baseMapID As Integer = -1, Optional ByVal Name As String = "", Optional ByVal SourceFilePath As String = Nothing, Optional ByVal ReloadDrawings As Boolean = True) As Boolean
        Try
            Dim intPrimaryDrawingCount As Integer = 0 'MUST have one and only one primary drawing allowable to uDraw series
            For Each ad As AssignmentDrawings In Primary.assignmentDrawingCollection
                Select Case ad.GetFieldValue("AssignmentDrawingCategoryID")
                    Case Drawingcategory.Primary_Paper_Map, _
                        Drawingcategory.Primary_Paper_Map_RP, _
                        Drawingcategory.Primary_FieldVerified_Map

                        intPrimaryDrawingCount += 1
                End Select
            Next
            Select Case locateType 'Also check to see if being asked to add another primary-type drawing
                Case LocateTypeIDs.Locate, _
                    LocateTypeIDs.GPSMapping, _
                    LocateTypeIDs.HouseholdSewer
                    If intPrimaryDrawingCount = 1 Then 'There's already a primary drawing; adding a second is not allowed
                        MsgBox("There locate has a primary locate sheet drawing " + ControlChars.NewLine + _
                        "and cannot be given another one.  Please edit the  " + ControlChars.NewLine + _
                        "existing drawing, or delete it and create a new one.", MsgBoxStyle.Exclamation, _
                            "UNABLE TO ADD SECOND PRIMARY SHEET DRAWING")
                        AddDrawingToLocate = False
                        Exit Function
                    End If
            End Select
            'This function basically addes a drawing to the assignment drawing bj diagramming module
            Primary.AddLocateDrawing(locateType, Name, baseMapID, SourceFilePath, ReloadDrawings)
            'This function basically resets the dgvDrawingDetails to avoid the error message:
            'An CurrencyManager is attempted to establish a binding twice. This is due to improper refreshing environment within the datagrid.
            'The error is caused when we try to add a diagram to a locate that already has a diagram. For stability reason, such action is 
            'not allowed in uDispatcher. The following commands are used: 

            If UserCategoryID = EnumUserCategoryID.Locator Then
                Me.SetupDetailDataGrid(Me.dgvDrawingDetails, AssignmentDrawings.getCatList, AssignmentDrawings.getSubCatList)
                Me.PopulateDetailDataGrid(Me.dgvDrawingDetails, Me.Primary.assignmentDrawingCollection, False)
                Me.RefreshDrawingFormColors()
            End If
            AddDrawingToLocate = True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.AddDrawingToLocate: System was unable to complete the operation", "ERROR IN frmCompletions.AddDrawingToLocate")
        Finally
        End Try
    End Function

    '   These routines appear in "Completors" usage of this form,
    Private Sub cmdRemoveDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveDrawing.Click
        Try
            Dim answer As Integer
            Dim retVal As Boolean

            If Me.Assignment.GetFieldValue("LocateStatusID") = locateStatus.Field_Verified _
            Or Me.Assignment.GetFieldValue("LocateStatusID") = locateStatus.Non_Mappable_Field_Verify _
            Or Me.Assignment.GetFieldValue("LocateStatusID") = locateStatus.Non_Mappable_Not_In_District_Field_Verify _
            Or Me.Assignment.GetFieldValue("LocateStatusID") = locateStatus.Completed_Stop _
            Or Me.Assignment.GetFieldValue("LocateStatusID") = locateStatus.Completed_Proceed Then

                MsgBox("You cannot remove a drawing from a completed locate, mark the locate as 'In the Field' to edit drawings")
                Exit Sub
            End If


            If dgvDrawingDetails.CurrentCell Is Nothing OrElse dgvDrawingDetails.Rows(dgvDrawingDetails.CurrentCell.RowIndex).Cells(6).Value = "" Then
                MsgBox("A delete drawing operation cannot be performed, since" & _
               " there is no drawing selected.  Please select the drawing" & _
               " you wish to delete by clicking on it is the data table," & _
               " and try again.", MsgBoxStyle.Information, Title:="CANNOT COMPLETE OPERATION")
            Else
                answer = MsgBox("Are you sure you want to remove the selected drawing from this locate?", MsgBoxStyle.OkCancel, "CONFIRM DRAWING DELETION")

                If answer = 1 Then
                    retVal = Me.Primary.DeleteDrawingFromLocate(dgvDrawingDetails.Rows(dgvDrawingDetails.CurrentCell.RowIndex).Cells(7).Value)
                    If Not retVal Then
                        MsgBox("Delete operation aborted.  Drawing has been preserved", MsgBoxStyle.Information, Title:="OPERATION CANCELLED")
                    End If
                ElseIf answer = 2 Then
                    MsgBox("Delete operation cancelled.  Drawing has been preserved", MsgBoxStyle.Information, Title:="OPERATION CANCELLED")
                End If
            End If

            'change made as final stage to refresh the drawing details after adding drawing or deleting
            Me.SetupDetailDataGrid(Me.dgvDrawingDetails, AssignmentDrawings.getCatList, AssignmentDrawings.getSubCatList)
            Me.PopulateDetailDataGrid(Me.dgvDrawingDetails, Me.Primary.assignmentDrawingCollection, False)

            RefreshDrawingFormColors()


        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.cmdRemoveDrawing_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdRemoveDrawing_Click")
        Finally
        End Try
    End Sub

#End Region
End Class
