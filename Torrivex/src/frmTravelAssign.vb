' Copies part of an existing time log into a new TimeLogs row. The constructor takes the source
' log's ID and its remaining hours, and prefills the hours box. OK validates the hours and reads
' the source row. If a request number is given, it looks up an assignment for it. It then inserts
' the new row and copies the source's service items to the new row's key.
Imports VelviDex
Public Class frmTravelAssign
    Dim _TimeLogID As Int64
    ''' <summary>
    ''' Upper bound for the hours entered; a value equal to it is accepted.
    ''' </summary>
    Dim _HoursLeft As Double
    Public Sub New(ByVal TimeLogID As Int64, ByVal HoursLeft As Double)
        InitializeComponent()

        _TimeLogID = TimeLogID
        _HoursLeft = HoursLeft
        txtHours.Text = _HoursLeft
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If IsNumeric(txtHours.Text) Then
            ' The text is converted implicitly for these comparisons, and the IsNumeric check
            ' above keeps that conversion from failing.
            If txtHours.Text <= 0 Then
                MsgBox("Hours has to be greater than zero")
            ElseIf txtHours.Text <= _HoursLeft Then
                Dim r As DBResult
                Dim Table As DataTable
                Dim Sql As String
                r = cnnServerConnection.SelectTable("Select * from TimeLogs where TimeLogID=" & _TimeLogID, True, False)
                Table = r.result
                Dim StartDate As Date
                Dim EndDate As Date
                StartDate = Table.Rows(0).Item("StartDate")
                ' The end is the source start plus the hours in minutes, so 1.5 hours becomes 90
                ' minutes and an 08:00 start ends at 09:30.
                EndDate = DateAdd(DateInterval.Minute, txtHours.Text * 60, Table.Rows(0).Item("StartDate"))
                Dim Sql2 As String = String.Empty
                ' "-1" means no request number, so AssignmentID and PrimaryID are stored as -1 and
                ' no lookup is made.
                If Not txtRequestNumber.Text = "-1" Then
                    r = cnnServerConnection.SelectTable("Select * from tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID where RequestNumber='" & Replace(txtRequestNumber.Text, "'", "''") & "'", r.success, False)
                    Dim Table2 As DataTable
                    Table2 = r.result
                    ' An unknown request number stops before any insert and leaves the form open.
                    If Table2.Rows.Count = 0 Then
                        MsgBox("Request number not found")
                        Exit Sub
                    End If
                    ' Only the first matching row supplies AssignmentID and PrimaryID; SourceID
                    ' records the log this entry came from.
                    Sql2 = "insert into TimeLogs (StartDate,EndDate,Address,Title,RequestNumber,UserID,AssignmentID,PrimaryID,SourceID) values ('" & cnnServerConnection.ConvertDateAndTime(StartDate) & "','" & cnnServerConnection.ConvertDateAndTime(EndDate) & "','" & Replace(Table.Rows(0).Item("Address").ToString(), "'", "''") & "','" & Replace(Table.Rows(0).Item("Title").ToString(), "'", "''") & "','" & Replace(txtRequestNumber.Text, "'", "''") & "'," & Table.Rows(0).Item("UserID") & "," & Table2.Rows(0).Item("AssignmentID") & "," & Table2.Rows(0).Item("PrimaryID") & "," & _TimeLogID & ")"
                Else
                    Sql2 = "insert into TimeLogs (StartDate,EndDate,Address,Title,RequestNumber,UserID,AssignmentID,PrimaryID,SourceID) values ('" & cnnServerConnection.ConvertDateAndTime(StartDate) & "','" & cnnServerConnection.ConvertDateAndTime(EndDate) & "','" & Replace(Table.Rows(0).Item("Address").ToString(), "'", "''") & "','" & Replace(Table.Rows(0).Item("Title").ToString(), "'", "''") & "','" & txtRequestNumber.Text & "'," & Table.Rows(0).Item("UserID") & "," & "-1" & "," & "-1" & "," & _TimeLogID & ")"
                End If
                Dim NewKey As Long = cnnServerConnection.InsertWithNewKey(Sql2)
                ' This must follow the insert because it needs NewKey; it duplicates every service
                ' item of the source log under the new log.
                Sql = "insert into TimeLog_ServiceItems (TimeLogID,ServiceItemID) (select " & NewKey & " as TimeLogID, ServiceItemID from TimeLog_ServiceItems where TimeLogID=" & _TimeLogID & ")"
                cnnServerConnection.ExecuteNonQuery(Sql)
                ' The form closes only after both inserts, while each validation message leaves it
                ' open for correction.
                Close()
            Else
                MsgBox("Hours is greater than available time")
            End If
        Else
            MsgBox("Hours has to be a number")
        End If
    End Sub
End Class
