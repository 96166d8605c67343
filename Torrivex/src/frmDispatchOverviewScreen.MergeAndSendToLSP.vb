' Merges tickets that share a request number and hands assignments off to LSP or email queues. The
' merge button checks the selection, asks for confirmation and calls MergeTicket for each selected
' row. MergeTicket copies the other active assignments' utilities onto the chosen ticket through
' addCopyOfUtility and addCopyOfPrimaryDetails, cancels those assignments and writes an autolog.
' Each merge returns a reason string, which the handler gathers into one message. SendToLSP queues
' one entry per distinct polygon code of an assignment, sets billing flags, and then closes the
' assignment and archives its primary record.
Imports VelviDex

Partial Public Class frmDispatchOverviewScreen
  Inherits System.Windows.Forms.Form

  Private Sub btnMergeTicketUtilities_Click(sender As System.Object, e As System.EventArgs) Handles btnMergeTicketUtilities.Click
    Try
      ' The grid is typed as Object, so SelectedRows and the SubNum, AssignmentID and RequestNum
      ' cells are resolved late; a grid without those columns throws into the Catch below.
      Dim dgNewSelectionGrid As Object = DetermineActiveGrid()

      ' This stays empty and is passed explicitly, so MergeTicket's default explanation is not
      ' used and the autolog text is just "Merge: ".
      Dim strExplanation As String = String.Empty

      If dgNewSelectionGrid.SelectedRows.Count = 0 Then
        MsgBox("Currently there are no selected tickets in the selection " & vbCrLf & _
               "grid.  You must choose one or more tickets before you " & vbCrLf & _
               "can assign them.  Please select the desired tickets  " & vbCrLf & _
               "and try again.", MsgBoxStyle.Exclamation, "NO TICKETS CURRENTLY SELECTED")
        Exit Sub
      End If

      ' With three selected rows the prompt reads "merge these 3 ticket(s)?"; Cancel leaves before
      ' any refresh.
      Dim mResponse = MsgBox("Are you sure you would like to merge these " & dgNewSelectionGrid.SelectedRows.Count & " ticket(s)?", MsgBoxStyle.OkCancel, "Confirm Merge Operation")
      If mResponse = MsgBoxResult.Cancel Then
        Exit Sub
      Else
        ' The Finally block restores the cursor, including after an Exit Sub or an exception.
        Cursor = Cursors.WaitCursor

        ' This header is shown only if at least one row returns a non-empty result.
        Dim ErrorMessage As String = "The Following tickets Were unable to Merge." & vbLf & "Reasons:" + vbNewLine
        Dim ErrorOcurred As Boolean = False
        For Each dgNewSelectionRow As DataGridViewRow In dgNewSelectionGrid.SelectedRows
          ' The SubNum cell is passed as MergeTicket's PrimaryID; an empty return means success,
          ' and anything else is a reason to report.
          Dim _result As String = MergeTicket(dgNewSelectionRow.Cells("SubNum").Value, _
                                              dgNewSelectionRow.Cells("AssignmentID").Value, _
                                              dgNewSelectionRow.Cells("RequestNum").Value, _
                                              strExplanation)
          If _result <> String.Empty Then
            ErrorOcurred = True
            ' A return of " Ticket is Completed " adds the line "  -  this ticket  Ticket is
            ' Completed " under that request and sub number.
            ErrorMessage += "Request Number (" & dgNewSelectionRow.Cells("RequestNum").Value & "), with Sub Number (" & dgNewSelectionRow.Cells("SubNum").Value & "):" + vbNewLine + "  -  this ticket " & _result + vbNewLine
          End If
        Next
        If ErrorOcurred Then
          MsgBox(ErrorMessage, MsgBoxStyle.Exclamation, "Ticket(s) Failed to Merge")
        End If
      End If

      ' Both grids are refreshed after the loop whether or not any merge failed.
      RefreshVisableGrid()
      RefreshOpenedTickets()

    Catch ex As Exception
      ' Exceptions are only shown when debug mode is reportError; otherwise they are swallowed.
      If GetDebugMode() = DebugModeTypes.reportError Then
        ReportError(ex, " btnMergeTicketUtilities_Click: System was unable to complete the operation", "ERROR IN Merging the selected tickets")
      End If
    Finally
      Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Returns "" on success, a padded reason when the target ticket is not eligible, or "Error"
  ''' after an exception. Merging only starts when every status check passes.
  ''' </summary>
  Private Function MergeTicket(ByVal PrimaryID As Long, ByVal AssignmentID As Long, ByVal RequestNumber As Long, Optional ByVal Explanation As String = "User Requested Change") As String
    Try
      Dim rsCheckTicket As DBResult
      rsCheckTicket = cnnServerConnection.SelectTable("SELECT PrimaryID, RequestNumber, AssignmentID, LocateStatusID, Archived FROM tbCompletions_Primary inner join tbCompletions_Assignments using (AssignmentID) WHERE PrimaryID=" & PrimaryID, True, False)

      Dim dsCheckTicket As DataTable = rsCheckTicket.result
      Dim _results As String = String.Empty
      ' A missing or empty result counts as unavailable, and no merge is attempted.
      If dsCheckTicket Is Nothing OrElse dsCheckTicket.Rows.Count = 0 Then
        _results = " Ticket is Unavalable "
      Else
        ' The checks run in order and the first match wins, so Archived is tested only when the
        ' status is none of the three listed.
        If dsCheckTicket.Rows(0).Item("LocateStatusID") = LocateStatusType.LocateCompleted Then
          _results = " Ticket is Completed "
        ElseIf dsCheckTicket.Rows(0).Item("LocateStatusID") = LocateStatusType.InTheField Then
          _results = " Ticket is In the Field "
        ElseIf dsCheckTicket.Rows(0).Item("LocateStatusID") = LocateStatusType.OfficeCancelled Then
          _results = " Ticket is Cancelled "
        ElseIf dsCheckTicket.Rows(0).Item("Archived") = 1 Then
          _results = " Ticket is Archived "
        End If
      End If

      If _results = String.Empty Then
        Dim rsCurrentUtilitys As DBResult
        ' This collects the target's current utility IDs, leaving out status IDs 20, 22 and 25 and
        ' archived rows. The same filter is reused in the queries below, so utilities already on
        ' the target are never copied again.
        rsCurrentUtilitys = cnnServerConnection.SelectTable("Select UtilityID FROM tbCompletions_Primary inner join tbCompletions_AuxiliaryDetails Using (PrimaryID) inner join tbAdmin_Utilities Using (UtilityID) inner join tbCompletions_Assignments Using (AssignmentID) WHERE LocateStatusID <> 20 And LocateStatusID <> 22 And LocateStatusID <> 25 And tbCompletions_Primary.Archived=0 And PrimaryID=" & PrimaryID, True, False)

        Dim tdCurrentUtilitys As DataTable = rsCurrentUtilitys.result
        Dim _currentUtilitysID As New Generic.List(Of Integer)
        If Not tdCurrentUtilitys Is Nothing AndAlso tdCurrentUtilitys.Rows.Count > 0 Then
          For Each _result As DataRow In tdCurrentUtilitys.Rows
            _currentUtilitysID.Add(_result.Item("UtilityID"))
          Next
        End If

        ' The result includes the target's own assignment. The AssignmentID comparison below skips
        ' it, along with any other primary that shares that assignment.
        Dim rsOtherTickets = cnnServerConnection.SelectTable("Select PrimaryID, RequestNumber, AssignmentID FROM tbCompletions_Primary inner join tbCompletions_Assignments Using (AssignmentID) WHERE LocateStatusID <> 20 And LocateStatusID <> 22 And LocateStatusID <> 25 And Archived=0 And RequestNumber=" & RequestNumber, True, False)
        Dim dsOtherTickets As DataTable = rsOtherTickets.result
        If dsOtherTickets IsNot Nothing AndAlso dsOtherTickets.Rows.Count > 0 Then
          For Each dsOther As DataRow In dsOtherTickets.Rows
            If AssignmentID <> dsOther.Item("AssignmentID") Then
              Dim _rsOtherUtilitys = cnnServerConnection.SelectTable("Select UtilityID,UtilityName FROM tbCompletions_Primary inner join tbCompletions_AuxiliaryDetails Using (PrimaryID) inner join tbAdmin_Utilities Using (UtilityID) inner join tbCompletions_Assignments Using (AssignmentID) WHERE LocateStatusID <> 20 And LocateStatusID <> 22 And LocateStatusID <> 25 And tbCompletions_Primary.Archived=0 And PrimaryID=" & dsOther.Item("PrimaryID"), True, False)

              Dim _dsOtherUtilitys As DataTable = _rsOtherUtilitys.result
              If Not _dsOtherUtilitys Is Nothing AndAlso _dsOtherUtilitys.Rows.Count > 0 Then
                For Each _utility As DataRow In _dsOtherUtilitys.Rows
                  If Not _currentUtilitysID.Contains(_utility.Item("UtilityID")) Then
                    ' A utility is copied only if the other assignment carries a polygon belonging
                    ' to it; only the first matching row's PolygonCode is used.
                    Dim _rs As DBResult = cnnServerConnection.SelectTable("Select * FROM tbAdmin_UtilityPolygons inner join tbCompletions_AssignmentPolygons Using (PolygonCode) where AssignmentID=" & dsOther.Item("AssignmentID") & " And UtilityID=" & _utility.Item("UtilityID"), True, False)
                    Dim _dt As DataTable = _rs.result
                    If _dt IsNot Nothing AndAlso _dt.Rows.Count > 0 Then
                      Dim _row As DataRow = _dt.Rows(0)

                      ' Per copied utility the order is: attach the polygon, clear the map
                      ' reference, copy the auxiliary row, copy its primary details, then create
                      ' billing records keyed on the new auxiliary ID.
                      UpdatePolygon(AssignmentID, _row.Item("PolygonCode"))

                      Dim _sql As String = "Update tbCompletions_Assignments Set InternalMapRef='' where AssignmentID=" & AssignmentID
                      cnn.ExecuteNonQuery(_sql)

                      Dim auxiliaryID As Long = addCopyOfUtility(_utility.Item("UtilityID"), dsOther.Item("PrimaryID"), PrimaryID)

                      Call addCopyOfPrimaryDetails(_utility.Item("UtilityID"), dsOther.Item("PrimaryID"), PrimaryID)

                      modUpload_AddNewAuxilaryBillingRecords(auxiliaryID, _utility.Item("UtilityID"), False)
                    End If
                  End If
                Next
                ' This runs once for each other assignment that has any active utilities, even
                ' when every utility was already on the target. For target assignment 501 the
                ' reason reads "Merged Ticket With (SubNum); 501".
                Call CancelTicket(dsOther.Item("AssignmentID"), "Merged Ticket With (SubNum); " & AssignmentID)
              End If
            End If
          Next
          ' One autolog is written whenever another active row exists for the request number, even
          ' if every row was skipped by the AssignmentID check.
          CreateNewAutolog(AssignmentID, UserID, AutologType.TicketInfoChanged, "Merge: " & Explanation, Now, False)

        End If
      End If

      Return _results
    Catch ex As Exception
      If GetDebugMode() = DebugModeTypes.reportError Then
        ReportError(ex, "frmDispatchOverview.MergeTicket : System was unable to complete the operation", "ERROR IN frmDispatchOverview.MergeTicket")
      End If
      ' The caller shows this as "this ticket Error".
      Return "Error"
    End Try
  End Function

  ''' <summary>
  ''' Copies the first auxiliary detail row for the utility from the source primary to the target
  ''' primary. It returns the new AuxiliaryDetailID, or 0 when no source row exists or an exception
  ''' occurs.
  ''' </summary>
  Private Function addCopyOfUtility(ByVal UtilityID As Long, ByVal fromPrimaryID As Long, ByVal toPrimaryID As Long) As Long
    Try
      Dim _rs = cnnServerConnection.SelectTable("SELECT * FROM tbCompletions_AuxiliaryDetails where UtilityID=" & UtilityID & " and PrimaryID=" & fromPrimaryID, True, False)

      Dim _ds As DataTable = _rs.result
      Dim AuxiliaryID As Long = 0
      If Not _ds Is Nothing AndAlso _ds.Rows.Count > 0 Then
        Dim _row As DataRow = _ds.Rows(0)

        Dim _sql As String = "INSERT INTO tbCompletions_AuxiliaryDetails (PrimaryID,UtilityID,DrawingStatusID,bFieldAdded,isInvoiced,hasResponded,bFieldRemoved) VALUES (" & toPrimaryID & ", " & _row("UtilityID") & ", " & _row("DrawingStatusID") & ", " & _row("bFieldAdded") & ", " & _row("isInvoiced") & ", " & _row("hasResponded") & ", " & _row("bFieldRemoved") & ")"

        ' A False result from ExecuteNonQuery becomes an exception, so the Catch reports it and
        ' returns 0.
        If Not cnn.ExecuteNonQuery(_sql) Then
          Throw New Exception("INSERT INTO tbCompletions_AuxiliaryDetails" & _sql)
        End If

        ' The new ID is found again by searching on utility and target primary, not by reading an
        ' identity from the insert.
        AuxiliaryID = cnnServerConnection.SelectScalar("SELECT AuxiliaryDetailID FROM tbCompletions_AuxiliaryDetails where UtilityID=" & UtilityID & " And PrimaryID=" & toPrimaryID, True, False)
        Return AuxiliaryID
      End If

      Return AuxiliaryID
    Catch ex As Exception
      If GetDebugMode() = DebugModeTypes.reportError Then
        ReportError(ex, "frmDispatchOverview.reassignUtility :  System was unable to complete the operation", "ERROR IN frmDispatchOverview.reassignUtility")
      End If
      Return 0
    End Try
  End Function

  ''' <summary>
  ''' Unlike addCopyOfUtility, this moves the auxiliary rows by rewriting their PrimaryID; a failure
  ''' is only reported and nothing is returned.
  ''' </summary>
  Private Sub reassignUtility(ByVal UtilityID As Long, ByVal fromPrimaryID As Long, ByVal toPrimaryID As Long)
    Try
      Dim _sql As String = "Update tbCompletions_AuxiliaryDetails SET PrimaryID=" & toPrimaryID & " where UtilityID=" & UtilityID & " and PrimaryID=" & fromPrimaryID

      If Not cnn.ExecuteNonQuery(_sql) Then
        Throw New Exception("Update tbCompletions_AuxiliaryDetails Failed" & _sql)
      End If
    Catch ex As Exception
      If GetDebugMode() = DebugModeTypes.reportError Then
        ReportError(ex, "frmDispatchOverview.reassignUtility :  System was unable to complete the operation", "ERROR IN frmDispatchOverview.reassignUtility")
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Copies every primary detail row whose field category maps, through the utility type, to the
  ''' given utility. A failed insert throws and stops the loop, and rows already inserted are kept.
  ''' </summary>
  Private Sub addCopyOfPrimaryDetails(ByVal UtilityID As Long, ByVal fromPrimaryID As Long, ByVal toPrimaryID As Long)
    Try
      Dim _rs = cnnServerConnection.SelectTable("SELECT UtilityID,PrimaryDetailsFieldID,FieldValue,bFieldAdded,isUpdated FROM tbCompletions_PrimaryDetails inner join tbAdmin_PrimaryDetailFields using (PrimaryDetailsFieldID) inner join tbAdmin_PrimaryDetailsCategories using (PrimaryDetailCategoryID) inner join tbAdmin_Utilities using (UtilityType) where PrimaryID=" & fromPrimaryID & " and UtilityID=" & UtilityID, True, False)

      Dim _ds As DataTable = _rs.result
      If Not _ds Is Nothing AndAlso _ds.Rows.Count > 0 Then
        For Each _row As DataRow In _ds.Rows
          ' FieldValue is quoted as text with backslashes doubled and single quotes doubled; for
          ' example, it's a\b becomes 'it''s a\\b'. The numeric columns are concatenated unquoted.
          Dim _sql As String = "INSERT INTO tbCompletions_PrimaryDetails (PrimaryID,PrimaryDetailsFieldID,FieldValue,bFieldAdded,isUpdated) VALUES (" & toPrimaryID & ", " & _row("PrimaryDetailsFieldID") & ", '" & Replace(Replace(_row("FieldValue").ToString(), "\", "\\"), "'", "''") & "', " & _row("bFieldAdded") & ", " & _row("isUpdated") & ")"

          If Not cnn.ExecuteNonQuery(_sql) Then
            Throw New Exception("INSERT INTO tbCompletions_PrimaryDetails Failed" & _sql)
          End If

        Next
      End If
    Catch ex As Exception
      If GetDebugMode() = DebugModeTypes.reportError Then
        ReportError(ex, "frmDispatchOverview.reassignUtility : System was unable to complete the operation", "ERROR IN frmDispatchOverview.reassignUtility")
      End If
    End Try
  End Sub
  ''' <summary>
  ''' Selects the same rows as addCopyOfPrimaryDetails but moves each one to the target by
  ''' PrimaryDetailID instead of inserting a copy.
  ''' </summary>
  Private Sub reassignPrimaryDetails(ByVal UtilityID As Long, ByVal fromPrimaryID As Long, ByVal toPrimaryID As Long)
    Try
      Dim _rs = cnnServerConnection.SelectTable("SELECT PrimaryDetailID,UtilityID,PrimaryDetailsFieldID,FieldValue,bFieldAdded,isUpdated FROM tbCompletions_PrimaryDetails inner join tbAdmin_PrimaryDetailFields using (PrimaryDetailsFieldID) inner join tbAdmin_PrimaryDetailsCategories using (PrimaryDetailCategoryID) inner join tbAdmin_Utilities using (UtilityType) where PrimaryID=" & fromPrimaryID & " and UtilityID=" & UtilityID, True, False)

      Dim _ds As DataTable = _rs.result
      If Not _ds Is Nothing AndAlso _ds.Rows.Count > 0 Then
        For Each _row As DataRow In _ds.Rows
          Dim _sql As String = "UPDATE tbCompletions_PrimaryDetails SET PrimaryID=" & toPrimaryID & " WHERE PrimaryDetailID=" & _row("PrimaryDetailID")

          If Not cnn.ExecuteNonQuery(_sql) Then
            Throw New Exception("UPDATE tbCompletions_PrimaryDetails Failed" & _sql)
          End If

        Next
      End If
    Catch ex As Exception
      If GetDebugMode() = DebugModeTypes.reportError Then
        ReportError(ex, "frmDispatchOverview.reassignUtility :  System was unable to complete the operation", "ERROR IN frmDispatchOverview.reassignUtility")
      End If
    End Try
  End Sub

  ''' <summary>
  ''' For each distinct polygon code on the assignment it writes an autolog, reads the LSP settings
  ''' for that code and, for each settings row, queues either an LSP or an email entry and sets the
  ''' matching billing value to 1. The assignment and primary are then closed.
  ''' </summary>
  Public Sub SendToLSP(AssignmentID As Long, PrimaryID As Long)
    Try
      Dim RequestNum As Long
      ' The request number is used only in LSP_Queue rows.
      RequestNum = cnn.SelectScalar("Select RequestNumber from tbCompletions_Assignments where AssignmentID=" & AssignmentID, True, False)
      Dim Stations As New Collection
      Dim sql As String = ("Select PolygonCode from tbCompletions_AssignmentPolygons where AssignmentID=" & AssignmentID)
      Dim rs = cnnServerConnection.SelectTable(sql, True, False)
      Dim dt As DataTable = rs.result
      For Each row As DataRow In dt.Rows
        ' The Collection is keyed by polygon code, so Contains on the key drops duplicates; a code
        ' listed twice is processed once.
        If Not Stations.Contains(CType(row.Item("PolygonCode"), String)) Then
          Stations.Add(row.Item("PolygonCode"), CStr(row.Item("PolygonCode")))
        End If
      Next
      For Each Station As String In Stations
        CreateNewAutolog(AssignmentID, UserID, AutologType.LogFromOther, Station + " Assigned By " & UserName, Now, False)
        ' The station code is escaped the same way as FieldValue in addCopyOfPrimaryDetails before
        ' being quoted.
        Dim dtSettings As DataTable = cnnServerConnection.SelectTable("Select isEmail,EmailAddress,UtilityID,BillingCategoryID from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where PolygonCode='" & Replace(Replace(Station, "\", "\\"), "'", "''") & "'", True, False)
        Dim sqlNewRecord As String
        Dim isEmail As Boolean
        Dim EmailAddress As String
        Dim UtilityID As Integer
        Dim sqlFieldID As String
        Dim AuxiliaryDetailID As Long
        Dim BillingCategoryID As Integer
        Dim UpdateSQL As String
        For Each row As DataRow In dtSettings.Rows
          isEmail = row.Item("isEmail")
          ' EmailAddress is declared outside the loop, so a null here keeps the value from an
          ' earlier settings row, or Nothing if there was none.
          If Not IsDBNull(row.Item("EmailAddress")) Then
            EmailAddress = row.Item("EmailAddress")
          End If
          UtilityID = row.Item("UtilityID")
          BillingCategoryID = row.Item("BillingCategoryID")
          ' Non-email settings add a 'TO BE LOCATED' row to LSP_Queue. Email settings add an
          ' EmailQueue row with fixed StatusID 12, FormatID 2 and RegionID 1.
          If isEmail = False Then
            sqlNewRecord = ("Insert Into LSP_Queue (RequestNumber, Status,StationCode) Values (" & RequestNum & ", 'TO BE LOCATED','" & Replace(Replace(Station, "\", "\\"), "'", "''") & "')")
            cnn.ExecuteNonQuery(sqlNewRecord)
          Else
            sqlNewRecord = ("Insert Into EmailQueue (PrimaryID,AssignmentID,EmailAddress, StatusID,FormatID,RegionID) Values (" & PrimaryID & "," & AssignmentID & ",'" & Replace(Replace(EmailAddress, "\", "\\"), "'", "''") & "',12,2,1)")
            cnn.ExecuteNonQuery(sqlNewRecord)
          End If
          ' The billing flag is set on both paths, using the auxiliary row for this primary and
          ' the settings row's utility.
          sqlFieldID = ("Select AuxiliaryDetailID from tbCompletions_AuxiliaryDetails where PrimaryID=" & PrimaryID & " and UtilityID=" & UtilityID)
          AuxiliaryDetailID = cnnServerConnection.SelectScalar(sqlFieldID, True, False)
          UpdateSQL = "update tbCompletions_Billing set FieldValue=1 where AuxiliaryDetailID=" & AuxiliaryDetailID & " and UtilityBillingCatID=" & BillingCategoryID
          cnnServerConnection.ExecuteNonQuery(UpdateSQL)
        Next

      Next
      ' This runs after all stations, even when none were found. An earlier exception skips it,
      ' but the queue rows already inserted remain.
      Dim UpdateSQLAssignmentsTable As String = "Update tbCompletions_Assignments Set CurrentLocatorID = 0, LocateStatusID=28 where AssignmentID = " & AssignmentID
      cnn.ExecuteNonQuery(UpdateSQLAssignmentsTable)
      ' The current user is recorded as the completing locator, UserID is cleared and the primary
      ' is archived.
      UpdateSQLAssignmentsTable = "Update tbCompletions_Primary Set CompletingLocatorID=" & UserID & ",UserID=0,DateCompleted=now(), Archived = 1 where PrimaryID = " & PrimaryID
      cnn.ExecuteNonQuery(UpdateSQLAssignmentsTable)

    Catch ex As Exception
      If GetDebugMode() = DebugModeTypes.reportError Then
        ReportError(ex, "frmDispatchOverview.SendToLSP : System was unable to complete the operation", "ERROR IN frmDispatchOverview.SendToLSP")
      End If
    End Try
  End Sub
End Class
