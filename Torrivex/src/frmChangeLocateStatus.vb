Public Class frmChangeLocateStatus
    Public currLocateStatus As Integer = -1
    Public selectedLocateStatus As Integer = -1
    Public selectedStatusDesc As String = String.Empty
    Public bCancelled As Boolean = False

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        bCancelled = True
        ' Hiding rather than closing keeps the instance, so the caller can still read bCancelled
        ' and the selected fields.
        Me.Hide()
    End Sub

    Private Sub frmChangeLocateStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' These codes must match the ones set in cmdAccept_Click.
            Select Case currLocateStatus
                ' With no current status, the radio left checked by the designer stays as the
                ' default.
                Case -1
                    Exit Sub
                Case 12
                    rbSelectNoShow.Checked = True
                Case 15
                    rbSelectReadyForDispatching.Checked = True
                Case 14
                    rbSelectNotStarted.Checked = True
                Case 18
                    rbSelectDigCompleted.Checked = True
                Case 19
                    rbSelectProjectFinished.Checked = True
                Case 20
                    rbSelectLocateCompleted.Checked = True
                Case 21
                    rbSelectOnHold.Checked = True
                Case 25 'office cancelled
                    rbOfficeCancelled.Checked = True

            End Select
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "frmChangeTransmissionType_Load : System was unable to complete the operation", "ERROR IN frmChangeTransmissionType_Load")
            End If
        Finally

        End Try
    End Sub

    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        Try
            ' With no option checked, the status and description keep their earlier values,
            ' -1 and empty on first use.
            If rbSelectNoShow.Checked Then
                selectedLocateStatus = 12
                selectedStatusDesc = "No Show"
            ElseIf rbSelectNotStarted.Checked Then
                selectedLocateStatus = 14
                selectedStatusDesc = "Not Started"
            ElseIf rbSelectReadyForDispatching.Checked Then
                selectedLocateStatus = 15
                selectedStatusDesc = "Ready for Dispatching"
            ElseIf rbSelectDigCompleted.Checked Then
                selectedLocateStatus = 18
                selectedStatusDesc = "Dig Completed"
            ElseIf rbSelectProjectFinished.Checked Then
                selectedLocateStatus = 19
                selectedStatusDesc = "Project Finshed"
            ElseIf rbSelectLocateCompleted.Checked Then
                selectedLocateStatus = 20
                selectedStatusDesc = "Locate Completed"
            ElseIf rbSelectOnHold.Checked Then
                selectedLocateStatus = 21
                selectedStatusDesc = "On Hold"
            ElseIf rbOfficeCancelled.Checked Then
                selectedLocateStatus = 25
                selectedStatusDesc = "OFFICE CANCELLED"
            End If

            ' Picking the current status again hides the form without asking.
            If selectedLocateStatus <> currLocateStatus Then
                Dim retval As Integer = MsgBox("You have chosen to change the locate status " & vbCrLf & "to " & selectedStatusDesc & " Is this correct?", MsgBoxStyle.YesNo, "PLEASE VERIFY YOUR SELECTION")
                ' 7 is the value MsgBox returns for No, so the dialog stays open for another
                ' choice and bCancelled is cleared.
                If retval = 7 Then
                    bCancelled = False
                    Exit Sub
                End If
                Me.Hide()
            Else
                Me.Hide()
            End If

        Catch ex As Exception
            ' Errors are reported only in debug mode 1; otherwise they are swallowed and the form
            ' stays open.
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "frmSelectPersonToAssignTicket.cmdAccept_Click : System was unable to complete the operation", "ERROR IN frmSelectPersonToAssignTicket.cmdAccept_Click")
            End If
        Finally

        End Try
    End Sub

End Class
