' Lets a user assign some or all of a time log's unassigned hours to a request number, or to -1
' for none. When fewer hours than remain are chosen, OK splits the log: it inserts a new log
' carrying the assignment and that log's service items, then shortens the original. When exactly
' the remaining hours are chosen, the original log is reassigned in place.
Imports VelviDex

Public Class frmTravelEditAssign

    Private _TimeLogID As Long
    Private _HoursLeft As Double

    Public Sub New(ByVal TimeLogID As Long, ByVal HoursLeft As Double)
        InitializeComponent()
        _TimeLogID = TimeLogID
        _HoursLeft = HoursLeft
        ' Prefilled with all remaining hours, so accepting the default takes the in-place
        ' reassignment branch.
        txtHours.Text = _HoursLeft
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Function SqlText(ByVal value As Object) As String
        ' Doubles single quotes so any value can sit inside a quoted SQL literal in the statements
        ' built below.
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If IsNumeric(txtHours.Text) Then
            If CDbl(txtHours.Text) <= 0 Then
                MsgBox("Hours has to be greater than zero")
            ElseIf CDbl(txtHours.Text) < _HoursLeft Then
                Dim Result As DBResult = cnnServerConnection.SelectTable("Select * from TimeLogs where TimeLogID=" & _TimeLogID, True, False)
                Dim dt As DataTable = Result.result

                'Get end date of timelog and adjust it
                Dim startdt As DateTime = CDate(dt.Rows(0)("StartDate"))
                ' The new log starts at the original's StartDate, e.g. 1.5 hours is 90 minutes, so
                ' 08:00 gives an end of 09:30.
                Dim enddt As DateTime = DateAdd(DateInterval.Minute, (CDbl(txtHours.Text) * 60), CDate(dt.Rows(0)("StartDate")))

                Dim RequestNumberUpdate As String = String.Empty
                ' The split points at the travel log this one was split from, if any, so that
                ' log's unassigned hours stay right.
                Dim SourceID As Long = If(CLng(dt.Rows(0)("SourceID")) > 0, CLng(dt.Rows(0)("SourceID")), _TimeLogID)

                ' "-1" means no request number and stores -1 for AssignmentID and PrimaryID
                ' instead of looking anything up.
                If txtRequestNumber.Text <> "-1" Then
                    'Select one with the assignment/primary
                    Result = cnnServerConnection.SelectTable("Select * from tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID where RequestNumber='" & SqlText(txtRequestNumber.Text) & "'", Result.success, False)
                    Dim dtRequestNumber As DataTable = Result.result
                    ' An unknown request number exits before any write, leaving the form open for
                    ' correction.
                    If dtRequestNumber.Rows.Count = 0 Then
                        MsgBox("Request number not found")
                        Exit Sub
                    End If
                    ' When several rows match, the first row's AssignmentID and PrimaryID are
                    ' used.
                    RequestNumberUpdate = "insert into TimeLogs (StartDate,EndDate,Address,Title,RequestNumber,UserID,AssignmentID,PrimaryID,SourceID) values ('" & cnnServerConnection.ConvertDateAndTime(startdt) & "','" & cnnServerConnection.ConvertDateAndTime(enddt) & "','" & SqlText(dt.Rows(0)("Address")) & "','" & SqlText(dt.Rows(0)("Title")) & "','" & SqlText(txtRequestNumber.Text) & "'," & dt.Rows(0)("UserID") & "," & dtRequestNumber.Rows(0)("AssignmentID") & "," & dtRequestNumber.Rows(0)("PrimaryID") & "," & SourceID & ")"
                Else
                    RequestNumberUpdate = "insert into TimeLogs (StartDate,EndDate,Address,Title,RequestNumber,UserID,AssignmentID,PrimaryID,SourceID) values ('" & cnnServerConnection.ConvertDateAndTime(startdt) & "','" & cnnServerConnection.ConvertDateAndTime(enddt) & "','" & SqlText(dt.Rows(0)("Address")) & "','" & SqlText(dt.Rows(0)("Title")) & "','" & SqlText(txtRequestNumber.Text) & "'," & dt.Rows(0)("UserID") & "," & "-1" & "," & "-1" & "," & SourceID & ")"
                End If

                ' The new key is needed so the service items below can be attached to the inserted
                ' log.
                Dim NewTimeLogID As Long = cnnServerConnection.InsertWithNewKey(RequestNumberUpdate)

                ' Copies every service item of the original log onto the new one in a single
                ' INSERT ... SELECT.
                Dim ServiceItemUpdate As String = "insert into TimeLog_ServiceItems (TimeLogID,ServiceItemID) (select " & NewTimeLogID & " as TimeLogID, ServiceItemID from TimeLog_ServiceItems where TimeLogID=" & _TimeLogID & ")"
                cnnServerConnection.ExecuteNonQuery(ServiceItemUpdate)

                ' Moves the original's EndDate back by the same minutes, e.g. an end of 12:00
                ' minus 90 minutes becomes 10:30. It uses the EndDate read before the insert.
                enddt = DateAdd(DateInterval.Minute, ((CDbl(txtHours.Text) * 60) * -1), CDate(dt.Rows(0)("EndDate")))
                Dim updateCommand As String = "update TimeLogs set EndDate='" & cnnServerConnection.ConvertDateAndTime(enddt) & "' where TimeLogID=" & _TimeLogID
                cnnServerConnection.ExecuteNonQuery(updateCommand)
                Me.Close()
            ElseIf CDbl(txtHours.Text) = _HoursLeft Then
                Dim Result As DBResult
                Dim RequestNumberUpdate As String = String.Empty

                If txtRequestNumber.Text <> "-1" Then
                    'Select one with the assignment/primary
                    Result = cnnServerConnection.SelectTable("Select * from tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID where RequestNumber='" & SqlText(txtRequestNumber.Text) & "'", True, False)
                    Dim dtRequestNumber As DataTable = Result.result
                    If dtRequestNumber.Rows.Count = 0 Then
                        MsgBox("Request number not found")
                        Exit Sub
                    End If
                    ' RequestNumber is written from the matched row rather than from the text box.
                    RequestNumberUpdate = "update TimeLogs set RequestNumber='" & SqlText(dtRequestNumber.Rows(0)("RequestNumber")) & "',AssignmentID=" & dtRequestNumber.Rows(0)("AssignmentID") & ",PrimaryID=" & dtRequestNumber.Rows(0)("PrimaryID") & " where TimeLogID=" & _TimeLogID
                Else
                    RequestNumberUpdate = "update TimeLogs set RequestNumber='-1',AssignmentID=-1,PrimaryID=-1 where TimeLogID=" & _TimeLogID
                End If

                cnnServerConnection.ExecuteNonQuery(RequestNumberUpdate)
                Me.Close()
            Else
                ' Reached when the entered hours exceed _HoursLeft. No database change is made.
                MsgBox("Hours is greater than available time")
            End If
        Else
            MsgBox("Hours has to be a number")
        End If
    End Sub

End Class
