Imports VelviDex.CodeConstructionTools

Partial Public Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    Private Sub btnCancelTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelTicket.Click, btnCancelMyTicket.Click, btnCancelSearchTicket.Click, btnCancelActiveTicket.Click, btnCancelUnprocTicket.Click, btnCancelSpecialTicket.Click, btnCancelTicketLookup.Click
        Try
            Dim dgView As Object
            dgView = DetermineActiveGrid()
            Dim Explanation As String = String.Empty
            If dgView.SelectedRows.Count = 0 Then
                MsgBox("Currently there are no selected tickets in the selection " & vbNewLine & "grid.  You must choose one or more tickets before you " & vbNewLine & "can assign them.  Please select the desired tickets  " & vbNewLine & "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
                Exit Sub
            End If
            Dim cont As MsgBoxResult = MsgBox("Are you sure you would like to cancel these " & dgView.SelectedRows.Count & " ticket(s)?", MsgBoxStyle.OkCancel, "Confirm Cancel Operation")
            If cont = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            Dim frm As New frmInput("Please provide an explanation for why you are cancelling the selected tickets", "INPUT Explanation")
            frm.ShowDialog()
            If frm.Cancelled Then
                Exit Sub
            End If
            Explanation = frm.GetResult()
            Explanation = Explanation.Replace("'", "''")

            For Each row As DataGridViewRow In dgView.SelectedRows
                CancelTicket(row.Cells("AssignmentID").Value, Explanation)

                For Each frmComp As frmCompletions In frmCompletionCollection

                    If Not frmComp.Assignment Is Nothing And Not frmComp.Primary Is Nothing Then

                        If (frmComp.Assignment.GetFieldValue("AssignmentID") = row.Cells("AssignmentID").Value) And (frmComp.Primary.GetFieldValue("PrimaryID") = row.Cells("SubNum").Value) Then

                            If frmComp.Assignment.GetFieldValue("SubStatusID") = 4 Or frmComp.Assignment.GetFieldValue("SubStatusID") = 10 Then frmComp.Assignment.SetFieldValue("SubStatusID", 0)
                            frmComp.Assignment = Nothing
                            frmComp.DisplayAssignmentIfPossible(False)
                        End If


                        frmComp.LoadListViewWithRequestNumbers(0)
                    End If
                Next frmComp

            Next row

            If tcOverviewScreen.SelectedTab.Name = "tpSearchScreen" Then
                DontReorderColumns = True
                dgView.DataSource = PopulateGrid(DirectCast(dgView, CustomDataGridView), searchClause, "", "")
                DontReorderColumns = False
            Else
                cmdRefresh.PerformClick()
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmDispatchOverview.btnCancelTicket_Click : System was unable to complete the operation", "ERROR IN frmDispatchOverview.btnCancelTicket_Click")
        Finally
            timerRefreshOverview.Start()
        End Try
    End Sub

    Private Sub CancelTicket(ByVal AssignmentID As Long, Optional ByVal Explanation As String = "User Requested Change")
        Try
            Dim Query As String
            Query = "Update tbCompletions_Assignments a, tbCompletions_Primary b " & _
                    "Set a.CurrentLocatorID = 0, " & _
                    "a.LocateStatusID = 25, " & _
                    "b.Archived = 1, " & _
                    "b.DateCompleted = null " & _
                    "where a.AssignmentID = b.AssignmentID and a.AssignmentID = " & AssignmentID
            If Not cnn.ExecuteNonQuery(Query) Then Throw New Exception
            CreateNewAutolog(AssignmentID, UserID, 9, "Cancelled: " & Explanation, Now, False)

            ' queue an autolog for 360
            Queue360(AssignmentID, ThreeSixty.ThreeSixtyResponseType.SendNotes, "Ticket Cancelled" & Explanation)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmDispatchOverview.btnCancelTicket_Click : System was unable to complete the operation", "ERROR IN frmDispatchOverview.btnCancelTicket_Click")
        Finally
            timerRefreshOverview.Start()
        End Try
    End Sub

    Private Sub chkMapRef_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMapRef.CheckedChanged
        Dim count As Integer = 0
        If chkMapRef.Checked Then
            cbMapReference.BackColor = Color.DeepSkyBlue
            If ActiveFilterType = 1 Then
                ActiveWhereClauses.Add(" and InternalMapRef='" & Replace(Replace(CStr(cbMapReference.SelectedItem), "\", "\\"), "'", "''") & "'", "mapref")
            ElseIf ActiveFilterType = 2 Then
                Dim areaRows As DataTable = cnn.SelectTable("Select AreaID From DispatchAreas Join DispatchManagerAreas Using (ManagerAreaID) Where ManagerAreaName ='" & Replace(Replace(CStr(cbMapReference.SelectedItem), "\", "\\"), "'", "''") & "'", True, False)
                Dim Append As String = " and DispatchAreas.AreaID in ("
                If cbMapReference.SelectedItem = "No Manager Assigned" Then Append &= "0,"
                For Each d As DataRow In areaRows.Rows
                    Append += d(0) & ","
                Next
                Append = Append.Remove(Append.Length - 1, 1)
                Append &= ")"
                If Append = " and DispatchAreas.AreaID in )" Then Append = " and AreaID = -1"
                ActiveWhereClauses.Add(Append, "mapref")
            End If
        Else
            cbMapReference.BackColor = Color.White
            ActiveWhereClauses.Remove("mapref")
        End If


        Dim strBuilder As String = String.Empty
        For Each Clause As String In ActiveWhereClauses
            strBuilder &= " " & Clause & " "
        Next

        If formLoading = False Then
            Dim dgView As Object
            dgView = DetermineActiveGrid()
            DontReorderColumns = True
            dgView.DataSource = PopulateGrid(DirectCast(dgView, CustomDataGridView), strBuilder, "", "")
            tbActiveResults.Text = "THERE ARE " & dgView.Rows.Count & " ACTIVE TICKETS MATCHING THIS CRITERIA"
            DontReorderColumns = False
        End If
    End Sub

    Private Sub cbMapReference_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMapReference.SelectedValueChanged
        If chkMapRef.Checked Then

            Dim Query As String
            ActiveWhereClauses.Remove("mapref")
            If ActiveFilterType = 1 Then
                ActiveWhereClauses.Add(" and InternalMapRef='" & Replace(Replace(CStr(cbMapReference.SelectedItem), "\", "\\"), "'", "''") & "'", "mapref")
            ElseIf ActiveFilterType = 2 Then
                Dim areaRows As DataTable = cnn.SelectTable("Select AreaID From DispatchAreas Join DispatchManagerAreas Using (ManagerAreaID) Where ManagerAreaName ='" & Replace(Replace(CStr(cbMapReference.SelectedItem), "\", "\\"), "'", "''") & "'", True, False)
                Dim Append As String = " and DispatchAreas.AreaID in ("
                If cbMapReference.SelectedItem = "No Manager Assigned" Then Append &= "0,"
                For Each d As DataRow In areaRows.Rows
                    Append += d(0) & ","
                Next
                Append = Append.Remove(Append.Length - 1, 1)
                Append &= ")"
                If Append = " and DispatchAreas.AreaID in )" Then Append = " and AreaID = -1"
                ActiveWhereClauses.Add(Append, "mapref")
            End If
            Query = String.Empty
            For Each Clause As String In ActiveWhereClauses
                Query = Query & " " & Clause & " "
            Next
            If formLoading = False Then
                Dim dgView As Object
                dgView = DetermineActiveGrid()
                DontReorderColumns = True
                dgView.DataSource = PopulateGrid(DirectCast(dgView, CustomDataGridView), Query, "", "")
                DontReorderColumns = False
                tbActiveResults.Text = "THERE ARE " & dgView.Rows.Count & " ACTIVE TICKETS MATCHING THIS CRITERIA"
            End If

        End If
    End Sub

    Private Sub btnRuralManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRuralManager.Click, btnRuralManagerLookup.Click
        Dim frm As New frmRuralvsUrban
        frm.ShowDialog()
    End Sub

    Private Sub cmdViewReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewReports.Click
        Try
            Dim frm As Form = New frmRouteSheet
            frm.Show()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmMain.cmdViewReports_Click(ByVal: System was unable to complete the operation", "ERROR IN frmMain.cmdViewReports_Click(ByVal")
        Finally
        End Try
    End Sub

    Private Sub cmdMarkDamageAsComplete_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMarkDamageAsComplete.Click
        Try
            If Me.dgvDamages.SelectedRows.Count > 0 Then
                Dim q As String
                q = " update tbCompletions_DamageReports  " & _
                    " set tbCompletions_DamageReports.LocateStatusID = " & _
                    DBDamageAgreementStatus.Completed & " where " & _
                    " tbCompletions_DamageReports.AssignmentID = " & Me.dgvDamages.SelectedRows(0).Cells("AssignmentID").Value

                cnnServerConnection.ExecuteNonQuery(q)
                PopulateDamages()
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, " cmdMarkDamageAsComplete_Click: System was unable to complete the operation", "ERROR IN ")
        Finally
        End Try
    End Sub

    Private Sub dateFaxCheck_CloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dateFaxCheck.CloseUp, dateFaxCheck.ValueChanged
        DontReorderColumns = True
        PopulateFaxCheck()
        DontReorderColumns = False
    End Sub
    Private Sub PopulateFaxCheck()
        Dim strBeginDate As String = String.Empty
        Dim strEndDate As String = String.Empty
        strBeginDate = dateFaxCheck.Value.Year & "-" & dateFaxCheck.Value.Month & "-" & dateFaxCheck.Value.Day
        strEndDate = DateAdd(DateInterval.Day, 1.0, dateFaxCheck.Value).Year & "-" & DateAdd(DateInterval.Day, 1, _
                dateFaxCheck.Value).Month & "-" & DateAdd(DateInterval.Day, 1, dateFaxCheck.Value).Day
        Dim strCheck As String = " where ( DateCompleted >= '" & strBeginDate & "' and DateCompleted < '" & strEndDate & "') AND (tbCompletions_Primary.DateCompleted is not NULL) and ((tbCompletions_Assignments.FaxNumber is not null and tbCompletions_Assignments.FaxNumber <> '') or (tbCompletions_Assignments.email is not null and tbCompletions_Assignments.email <>'')) and RequestNumber "
        Dim strFaxed As String = "in (Select RequestNumber from tbCompletions_Assignments inner JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID inner join tbCompletions_Autolog on tbCompletions_Assignments.AssignmentID = tbCompletions_Autolog.AssignmentID where ( DateCompleted >= '" & strBeginDate & "' and DateCompleted < '" & strEndDate & "') AND (tbCompletions_Primary.DateCompleted is not NULL)  and DescID in (24,25,29,30)) "
        dgvFaxCheck.DataSource = PopulateGrid(dgvFaxCheck, strCheck & "not " & strFaxed, "", "")
        dgvFaxed.DataSource = PopulateGrid(dgvFaxed, strCheck & strFaxed, "", "")
    End Sub

    Private Sub btnDispatcherRemarks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDispatcherRemarks.Click, btnDispatcherRemarksLookup.Click, btnDispatcherRemarksUnproc.Click, btnDispatcherRemarksProc.Click, btnDispatcherRemarksSearch.Click, btnDispatcherRemarksActive.Click, btnDispatcherRemarksSpecial.Click

        Try
            Dim dgView As Object
            dgView = DetermineActiveGrid()
            If dgView.SelectedRows.Count = 0 Then
                Exit Sub
            End If
            Dim frm As New MultipleTicketChangeSelectionForm
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                frm.SystemClosed = True
                frm.Close()
                Exit Sub
            End If
            Dim item As ComboItem = DirectCast(frm.cbSubStatus.SelectedItem, ComboItem)
            For Each row As DataGridViewRow In dgView.SelectedRows
                ' update excavation date if chosen to
                If frm.ChangeExcavationDate = True Then
                    cnn.ExecuteNonQuery("Update tbCompletions_Assignments Set ExcavationDate = """ & Replace(Replace(cnnServerConnection.ConvertDateAndTime(frm.tbExcavationDate.Text), "\", "\\"), """", """""") & """ Where AssignmentID = " & row.Cells("AssignmentID").Value)
                    CreateNewAutolog(row.Cells("AssignmentID").Value, UserID, LogTypeActions.StartDateRevisedPerUserRequest, frm.ExcavationDateExplanation, Now, False)
                End If

                'if sub status changed
                If frm.ChangeSubStatus = True Then
                    cnn.ExecuteNonQuery("Update tbCompletions_Assignments Set SubStatusID = " & item.ID & " Where AssignmentID = " & row.Cells("AssignmentID").Value)
                    CreateNewAutolog(row.Cells("AssignmentID").Value, UserID, 47, "Changed to " & item.name & " because " & frm.SubStatusExplanation, Now, False)
                End If

                'if remarks changed
                If frm.AddDispatcherRemark = True Then
                    AddDispatcherRemarks(row.Cells("AssignmentID").Value, frm.tbInternalRemarks.Text)
                End If

                'add a custom autolog entry
                If frm.AddCustomAutolog = True Then
                    CreateNewAutolog(row.Cells("AssignmentID").Value, UserID, 48, frm.tbAddAutolog.Text, Now, False)
                End If
            Next
            'refresh the data
            RefreshFormData(True, False, False, dgView.tag)
            frm.SystemClosed = True
            frm.Close()
        Catch : End Try
    End Sub

    Private Sub AddDispatcherRemarks(ByVal AID As Long, ByVal remark As String)
        Dim query As String
        query = "Update tbCompletions_Assignments Set DispatcherRemarks = """ & Replace(Replace(remark, "\", "\\"), """", """""") & """ Where AssignmentID = " & AID
        cnn.ExecuteNonQuery(query)
    End Sub

    Private Sub UpdateSearchGrid(ByVal data As DataTable)
        Dim dgv As Object
        dgv = DetermineActiveGrid()
        DontReorderColumns = True
        dgv.DataSource = data
        DontReorderColumns = False
    End Sub

    Private Function PopulateGridSearch(ByVal objects() As Object) As Boolean
        Try

            Dim dgView As Object = objects(0)
            Dim clause As String = objects(1)

            Using data As DataTable = PopulateGrid(dgView, clause, "", "")
                dgView.Invoke(New UpdateSearchGridCallback(AddressOf UpdateSearchGrid), New Object() {data})
            End Using
            Return True
        Catch ex As Exception
            Return False
        Finally
            bSearchingThread = False
        End Try
    End Function

    Private Sub tpLocalMap_Enter() Handles tpLocalMap.Enter
        PopulateMap(MapData)
    End Sub
    Private Sub ShowMap()
        wbMap.Navigate(IO.Path.GetFullPath(Application.StartupPath & "\Utility\HTMLPage1.html"))
    End Sub
    Private Sub EraseDefaultLabels()
        lblRequest.Text = ""
        lblAssign.Text = ""
        lblCity.Text = ""
        lblSubDivision.Text = ""
        lblAddress.Text = ""
        lblHouseNum.Text = ""
    End Sub

End Class
