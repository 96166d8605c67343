''' <summary>
''' A dialog for picking a locate status. The caller sets currLocateStatus, Load checks the matching
''' radio button, and Accept turns the checked button into selectedLocateStatus and
''' selectedStatusDesc. Accept asks for confirmation only when the choice differs from the current
''' status. Exit and Accept hide the form rather than close it, so the caller can read the public
''' fields afterwards. Only Exit sets bCancelled to True.
''' </summary>
Public Class frmChangeLocateStatus
    ''' <summary>
    ''' -1 means no current status. Load then checks no button, and Accept treats any real choice as
    ''' a change.
    ''' </summary>
    Public currLocateStatus As Integer = -1
    Public selectedLocateStatus As Integer = -1
    Public selectedStatusDesc As String = String.Empty
    Public bCancelled As Boolean = False

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Hiding keeps the instance and its fields readable. The selected values are not cleared,
        ' so they keep whatever Accept last set.
        bCancelled = True
        Me.Hide()
    End Sub

    Private Sub frmChangeLocateStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A value that matches no case leaves every button as designed, just as -1 does by
            ' exiting early.
            Select Case currLocateStatus
                Case -1
                    Exit Sub
                Case LocateStatusType.NoShow
                    rbSelectNoShow.Checked = True
                Case LocateStatusType.ReadyForDispatching
                    rbSelectReadyForDispatching.Checked = True
                Case LocateStatusType.NotStarted
                    rbSelectNotStarted.Checked = True
                Case LocateStatusType.DigCompleted
                    rbSelectDigCompleted.Checked = True
                Case LocateStatusType.ProjectFinished
                    rbSelectProjectFinished.Checked = True
                Case LocateStatusType.LocateCompleted
                    rbSelectLocateCompleted.Checked = True
                Case LocateStatus.OnHold
                    rbSelectOnHold.Checked = True
                Case LocateStatusType.OfficeCancelled 'office cancelled
                    rbOfficeCancelled.Checked = True

            End Select
        Catch ex As Exception
            ' Errors are reported only in reportError debug mode. Otherwise they are swallowed and
            ' the form still shows.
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
                selectedLocateStatus = LocateStatusType.NoShow
                selectedStatusDesc = "No Show"
            ElseIf rbSelectNotStarted.Checked Then
                selectedLocateStatus = LocateStatusType.NotStarted
                selectedStatusDesc = "Not Started"
            ElseIf rbSelectReadyForDispatching.Checked Then
                selectedLocateStatus = LocateStatusType.ReadyForDispatching
                selectedStatusDesc = "Ready for Dispatching"
            ElseIf rbSelectDigCompleted.Checked Then
                selectedLocateStatus = LocateStatusType.DigCompleted
                selectedStatusDesc = "Dig Completed"
            ElseIf rbSelectProjectFinished.Checked Then
                selectedLocateStatus = LocateStatusType.ProjectFinished
                selectedStatusDesc = "Project Finshed"
            ElseIf rbSelectLocateCompleted.Checked Then
                selectedLocateStatus = LocateStatusType.LocateCompleted
                selectedStatusDesc = "Locate Completed"
            ElseIf rbSelectOnHold.Checked Then
                selectedLocateStatus = LocateStatus.OnHold
                selectedStatusDesc = "On Hold"
            ElseIf rbOfficeCancelled.Checked Then
                selectedLocateStatus = LocateStatusType.OfficeCancelled
                selectedStatusDesc = "OFFICE CANCELLED"
            End If

            ' For example, if currLocateStatus is NotStarted and the user keeps NotStarted, the
            ' form hides without a prompt. If no button is checked on first use,
            ' selectedLocateStatus stays -1. A current status of -1 then hides silently, while any
            ' real current status prompts with an empty description.
            If selectedLocateStatus <> currLocateStatus Then
                Dim retval As Integer = MsgBox("You have chosen to change the locate status " & vbCrLf & "to " & selectedStatusDesc & " Is this correct?", MsgBoxStyle.YesNo, "PLEASE VERIFY YOUR SELECTION")
                ' No keeps the dialog open for another choice and clears bCancelled.
                If retval = MsgBoxResult.No Then
                    bCancelled = False
                    Exit Sub
                End If
                ' The form is hidden only after Yes, so the caller reads a confirmed choice.
                Me.Hide()
            Else
                Me.Hide()
            End If

        Catch ex As Exception
            ' Failures are reported only in reportError debug mode and otherwise swallowed. In
            ' that case the form stays open.
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                VelviDex.CodeConstructionTools.ReportError(ex, "frmSelectPersonToAssignTicket.cmdAccept_Click : System was unable to complete the operation", "ERROR IN frmSelectPersonToAssignTicket.cmdAccept_Click")
            End If
        Finally

        End Try
    End Sub

End Class
