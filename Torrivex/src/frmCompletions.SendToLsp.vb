Imports VelviDex
Imports System.Data.Odbc
Partial Class frmCompletions
    Inherits System.Windows.Forms.Form

#Region "Controls"
#End Region

#Region "Variables"
#End Region

#Region "Functions"

    Public Sub SendToLSP(ByVal Assign As Torrivex.Assignment, ByVal StationCodesToClear As Collection, ByVal StationCodesToLocate As Collection, ByVal StationCodesToCancel As Collection)
        Try
            Dim RequestNumber As String = Assign.GetFieldValue("RequestNumber")
            Dim AssignmentID As Long = Assign.GetFieldValue("AssignmentID")
            For Each s As String In StationCodesToClear
                Dim result As VelviDex.DBResult = Torrivex.modGV.cnnServerConnection.SelectScalar("Select isEmail from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where PolygonCode='" & SqlText(s) & "'", True, False)
                If Not IsNothing(result.result) Then
                    Dim isEmail As Boolean = CBool(result.result)

                    If Not isEmail Then
                        Dim sSQL As String = "Insert Into LSP_Queue (RequestNumber, Status,StationCode) Values (" & RequestNumber & ",'CLEAR','" & SqlText(s) & "')"
                        cnn.ExecuteNonQuery(sSQL)
                        CreateNewAutolog(AssignmentID, UserID, 42, "Queued Cleared to LSP:" & s, Now, False)
                    End If
                End If
            Next

            For Each s As String In StationCodesToCancel
                Dim result As VelviDex.DBResult = Torrivex.modGV.cnnServerConnection.SelectScalar("Select isEmail from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where PolygonCode='" & SqlText(s) & "'", True, False)
                If Not IsNothing(result.result) Then
                    Dim isEmail As Boolean = CBool(result.result)

                    If Not isEmail Then
                        Dim sSQL As String = "Insert Into LSP_Queue (RequestNumber, Status,StationCode) Values (" & RequestNumber & ",'CANCEL','" & SqlText(s) & "')"
                        cnn.ExecuteNonQuery(sSQL)
                        CreateNewAutolog(AssignmentID, UserID, 42, "Queued CANCEL to LSP:" & s, Now, False)
                    End If
                End If
            Next

            If StationCodesToLocate.Count > 0 Then
                Dim sLocSQL As String = "Update tbCompletions_Assignments Set CurrentLocatorID = 0, LocateStatusID=28 where AssignmentID = " & Assign.GetFieldValue("AssignmentID")
                cnn.ExecuteNonQuery(sLocSQL)
                sLocSQL = "Update tbCompletions_Primary Set Archived = 1 where AssignmentID = " & Assign.GetFieldValue("AssignmentID")
                cnn.ExecuteNonQuery(sLocSQL)
            End If
            For Each s As String In StationCodesToLocate
                CreateNewAutolog(Assign.GetFieldValue("AssignmentID"), UserID, 43, s & " Assigned By " & UserName, Now, False)
                Dim dtLSPs As DataTable = Torrivex.modGV.cnnServerConnection.SelectTable("Select `Name`,isEmail,EmailAddress,UtilityID,BillingCategoryID from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where PolygonCode='" & SqlText(s) & "'", True, False)
                Dim emailAddress As String
                Dim isEmail As Boolean
                Dim sSQL As String
                Dim BillingCategoryID As Integer
                For Each dr As DataRow In dtLSPs.Rows
                    isEmail = CBool(dr("isEmail"))
                    emailAddress = If(IsDBNull(dr("EmailAddress")), String.Empty, CStr(dr("EmailAddress")))
                    Dim UtilityID As Integer = dr("UtilityID")
                    BillingCategoryID = CInt(dr("BillingCategoryID"))

                    If Not isEmail Then
                        sSQL = "Insert Into LSP_Queue (RequestNumber, Status,StationCode) Values (" & RequestNumber & ", 'TO BE LOCATED','" & SqlText(s) & "')"
                        cnn.ExecuteNonQuery(sSQL)
                    Else
                        If dr("Name") = "NHC" Then
                            emailAddress = TempGetNHCEmailAddress(AssignmentID)
                        End If
                        sSQL = "Insert Into EmailQueue (PrimaryID,AssignmentID,EmailAddress, StatusID,FormatID,RegionID) Values (" & CLng(PrimaryID.Text) & "," & AssignmentID & ",'" & SqlText(emailAddress) & "',12,2,1)"
                        cnn.ExecuteNonQuery(sSQL)

                    End If

                    If Settings.ContainsKey(100) Then
                        If Settings(100) = 1 Then
                            If isValidEmail(Assignment.GetFieldValue("email")) Then
                                Dim sUser As String
                                Select Case True
                                    Case dr("Name").contains("EVBENOR")
                                        sUser = "Insert Into EmailQueue (PrimaryID,AssignmentID,EmailAddress, StatusID,FormatID,RegionID) Values (" & CLng(PrimaryID.Text) & "," & AssignmentID & ",'" & SqlText(Assignment.GetFieldValue("email")) & "',12,3,1)"
                                    Case dr("Name").contains("NHC")
                                        sUser = "Insert Into EmailQueue (PrimaryID,AssignmentID,EmailAddress, StatusID,FormatID,RegionID) Values (" & CLng(PrimaryID.Text) & "," & AssignmentID & ",'" & SqlText(Assignment.GetFieldValue("email")) & "',12,4,1)"
                                    Case dr("Name").contains("ALRONIA")
                                        sUser = "Insert Into EmailQueue (PrimaryID,AssignmentID,EmailAddress, StatusID,FormatID,RegionID) Values (" & CLng(PrimaryID.Text) & "," & AssignmentID & ",'" & SqlText(Assignment.GetFieldValue("email")) & "',12,5,1)"
                                End Select
                                Torrivex.modGV.cnnServerConnection.ExecuteNonQuery(sUser)
                            End If
                        End If
                    End If
                    'We could optimize this, but it introduces maintenance uncertainly
                    'so we're doing this instead
                    Dim sSelect As String = "Select AuxiliaryDetailID from tbCompletions_AuxiliaryDetails where PrimaryID=" & CLng(PrimaryID.Text) & " and UtilityID=" & UtilityID
                    Dim lpID As Long = CLng(Torrivex.modGV.cnnServerConnection.SelectScalar(sSelect, True, False))

                    Dim sBilling As String = "update tbCompletions_Billing set FieldValue=1 where AuxiliaryDetailID=" & lpID & " and UtilityBillingCatID=" & BillingCategoryID
                    Torrivex.modGV.cnnServerConnection.ExecuteNonQuery(sBilling)
                Next
                If dtLSPs.Rows.Count > 0 Then CreateNewAutolog(AssignmentID, UserID, 42, "Queued TO BE LOCATED to LSP(" & dtLSPs.Rows(0).Item("Name") & "):" & s, Now, False)
            Next

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    Private Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return String.Empty
        Return CStr(value).Replace("\", "\\").Replace("'", "''")
    End Function

    Private Function TempGetNHCEmailAddress(ByVal AssignmentID As Long) As String
        Dim result As String
        Dim sSQL As String
        Dim mSubRegion As String
        sSQL = "Select LocateSubRegionName from tbCompletions_Assignments where AssignmentID=" & AssignmentID
        mSubRegion = Torrivex.modGV.cnnServerConnection.SelectScalar(sSQL, True, False)
        mSubRegion = mSubRegion.ToUpper

        Select Case True
            Case mSubRegion.Contains("Cornwall".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("Hawkesbury".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("Champlain".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("L'original".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("Avonmore".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("South Stormont".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("South Glen Garry".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("Vankleek Hill".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("Ingleside".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("Tyotown".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("Glen Walter".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("Lancaster".ToUpper)
                result = "cornwall.locates@lsp-partner.example"
            Case mSubRegion.Contains("Pembroke".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Petawawa".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Deep River".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Arnprior".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Renfrew".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("McNabb/Braeside".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Whitewater".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Whitewater Region".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Laurentian Valley".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Adamston/Bromley".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Calabogie".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Greater Madawaska".ToUpper)
                result = "pembroke.locates@lsp-partner.example"
            Case mSubRegion.Contains("Smith's Falls".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Perth".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Brockville".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Prescott".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("North Grenville".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Maitland".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Rideau Lakes".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Elizabethtown".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Elizabethtown/Kitley".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Drummond/North Elmsley".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Edwardsburg/Cardinal".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Horton".ToUpper)
                result = "smithsfalls.locates@lsp-partner.example"
            Case mSubRegion.Contains("Kingston".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Gananoque".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Napanee".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Greater Napanee".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Deseronto".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Loyalist".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Amherstview".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Belleville".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Shannonville".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Stirling".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Prince Edward County".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Bloomfield".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Wellington".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Quinte West".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Cramahe".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Smithfield".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Plainfield".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Foxboro".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Frankford".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Glen Ross".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Stockdale".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Brighton".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Cannifton".ToUpper)
                result = "kingston.locates@lsp-partner.example"
            Case mSubRegion.Contains("Peterborough".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case mSubRegion.Contains("Lindsay".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case mSubRegion.Contains("Kawartha Lakes".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case mSubRegion.Contains("Selwyn".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case mSubRegion.Contains("Brock Township".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case mSubRegion.Contains("Cobourg".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case mSubRegion.Contains("Port hope".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case mSubRegion.Contains("Hamilton Township".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case mSubRegion.Contains("Baltimore".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case mSubRegion.Contains("Otanabee/South Monaghan".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case mSubRegion.Contains("Duoro-Dummer".ToUpper)
                result = "peterborough.locates@lsp-partner.example"
            Case Else
                result = "fallback.locates@lsp-partner.example"
        End Select
        Return result
    End Function

#End Region

#Region "Handles"

    Private Sub btnResendAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResendAgain.Click
        Panel1.Visible = True
        Panel2.Visible = False
    End Sub

    Private Sub bSiteMeetRequired_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bSiteMeetRequired.Click
        If UserCategoryID <> UserCategoryType.Locator Then
            Dim explanation As String
            Dim sResult As String = String.Empty
            Dim frm As New frmInput("Please provide an explanation for why you are altering the site meet required", "INPUT Explanation")
            frm.ShowDialog()
            If frm.Cancelled Then
                bSiteMeetRequired.Checked = Not bSiteMeetRequired.Checked
                Exit Sub
            Else
                sResult = frm.GetResult()
            End If
            explanation = sResult.Replace("'", "''")
            Dim newValue As Integer = 0
            If bSiteMeetRequired.Checked = True Then
                newValue = 1
            End If
            Assignment.SetFieldValue("bSiteMeetRequired", newValue)
            UpdateAssignment()
            UpdateDisplay()
            Dim nValue As String = "Required: "
            If bSiteMeetRequired.Checked = False Then
                nValue = "Not Required: "
            End If
            CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, 53, nValue & explanation, Now, False)
            LoadListViewWithRequestNumbers(0)

        End If
    End Sub


    Private Sub dgvAutolog_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAutolog.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Dim sEx As String = dgvAutolog.Rows(e.RowIndex).Cells("Explanation").Value
        Dim frmBox As New CustomMessageBox(2, sEx, "Full Autolog Message", Nothing)
        frmBox.ShowDialog()
    End Sub

    Private Sub cbAutologFilterExamines_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutologFilterExamines.CheckedChanged
        If cbAutologFilterExamines.IsHandleCreated Then
            dgvAutolog.DataSource = PopulateAutologGrid(dgvAutolog, Assignment.GetFieldValue("AssignmentID"))
        End If
    End Sub

    Private Sub cbAutologFilterDownUps_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutologFilterDownUps.CheckedChanged
        If cbAutologFilterDownUps.IsHandleCreated Then
            dgvAutolog.DataSource = PopulateAutologGrid(dgvAutolog, Assignment.GetFieldValue("AssignmentID"))
        End If
    End Sub

    Private Sub cbAutologFilterTicketProtection_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutologFilterTicketProtection.CheckedChanged
        If cbAutologFilterTicketProtection.IsHandleCreated Then
            dgvAutolog.DataSource = PopulateAutologGrid(dgvAutolog, Assignment.GetFieldValue("AssignmentID"))
        End If
    End Sub

    Private Function CheckTicketOwnership(ByVal AssignmentID As Long) As Long
        Try
            TicketOwnership = False
            Dim rVal As DataSet = cnnServerConnection.StoredProcedure("UpdateProtectedTickets", New SQLParameter("AssignID", AssignmentID), New SQLParameter("User_ID", UserID))
            If Not rVal Is Nothing Then
                TicketOwnership = CBool(rVal.Tables(0).Rows(0).Item("ticketOwnership"))
                Dim ReturnValue As Object = rVal.Tables(0).Rows(0).Item("returnValue")
                If ReturnValue <> -1 Then
                    Return ReturnValue
                End If
            End If

            TicketOwnership = False
            Return 0
        Catch ex As Exception
            Return 0
        Finally

        End Try
    End Function


    Private Sub frmCompletions_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If CheckOwnership Then
            If ProtectedTicketsCheck(0) = False OrElse TicketOwnership = False Then
                LockTicket_L1(True)
                LockTicket_L2_ProtectedTickets(True)
            Else
                Select Case CInt(Assignment.GetFieldValue("LocateStatusID"))
                    Case 18, 19, 20, 28
                        LockTicket_L1(True)
                        LockTicket_L2_ProtectedTickets(True)
                        Me.cmdOfficeCompletionOngoing.Enabled = True
                    Case 21, 23, 24, 25, 26, 27
                        LockTicket_L1(False)
                        LockTicket_L2_ProtectedTickets(False)
                    Case Else
                        LockTicket_L1(False)
                        LockTicket_L2_ProtectedTickets(False)
                End Select
            End If
        Else
            'This is here in case the mouse is moving after the ticket lock check
            TicketTimeout.Stop()
            TicketTimeout.Start()
        End If
    End Sub

    Private Function ProtectedTicketsCheck(Optional ByVal AssignmentID As Long = 0) As Boolean
        Try
            If UserCategoryID <> UserCategoryType.Locator Then
                If AssignmentID = 0 Then
                    AssignmentID = Assignment.GetFieldValue("AssignmentID")
                End If
                'API version
                Dim CurrentLockingUserID As Long = CheckTicketOwnership(AssignmentID)
                If CurrentLockingUserID = 0 Then
                    MsgBox("There has been an error connecting to the server" & vbCrLf & vbCrLf & "Please check your connection and attempt to load another ticket", , "Connection Error")
                    CheckOwnership = False
                    Return False
                End If
                If CurrentLockingUserID <> UserID Then
                    Dim Locker As String = cnn.SelectScalar("Select Concat(LastName, "", "", FirstName) From tbLogin_Users Where UserID = " & CurrentLockingUserID, True, False)
                    MsgBox("This ticket is currently being accessed by " & Locker & vbCrLf & vbCrLf & "Operations are limited to viewing until this ticket is released", , "Ticket in use")
                Else
                    TicketTimeout.Stop()
                    TicketTimeout.Start()
                    TicketUpdater.Stop()
                    TicketUpdater.Start()
                End If
                CheckOwnership = False
                Return True
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "frmCompletions.ProtectedTicketsCheck: System was unable to complete the operation", "ERROR IN frmCompletions.ProtectedTicketsCheck")
            Return False
        Finally

        End Try

    End Function

#End Region

End Class
