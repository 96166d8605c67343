' A call-type picker: the caller sets currCallType, shows the form and reads the public fields
' after it closes. On load, the radio button matching currCallType is pre-checked. Accept maps the
' checked button to a callType value and a display text, asks for confirmation only when the
' choice differs from the current type, and then closes. Exit closes with bCancelled set, so the
' caller can tell a cancel from an accepted choice.
Imports VelviDex
Public Class frmChangeCallType
    ''' <summary>
    ''' Read only in the Load handler, so it must be set before the form is shown. The default of -1
    ''' equals nonAssigned and leaves every radio button unchecked.
    ''' </summary>
    Public currCallType As Int32 = -1
    ''' <summary>
    ''' Keeps -1 if no radio button is checked at Accept. When currCallType is also -1, the two
    ''' compare equal and the form closes without a prompt.
    ''' </summary>
    Public selectedCallType As Int32 = -1
    ''' <summary>
    ''' Only Exit sets this True. Answering No at the confirmation prompt sets it back to False.
    ''' </summary>
    Public bCancelled As Boolean = False
    Public selectedCallTypeDesc As String = String.Empty

    ''' <summary>
    ''' The integer fields above hold these values. Nothing is numbered 0, and the numbering jumps
    ''' from -1 straight to 1.
    ''' </summary>
    Public Enum callType
        nonAssigned = -1
        Emergency = 1
        Priority0 = 2
        Priority1 = 3
        Priority2 = 4
        Priority3 = 5
        Priority4 = 6
        Standard = 7
        ProjectWork = 8
        PrivateWork = 9
    End Enum


    Public Enum transType
        Normal = 12
        Relocate = 13
        Update = 14
        Cancelled = 15
        Correction = 16
    End Enum

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        bCancelled = True
        Me.Close()
    End Sub


    Private Sub frmChangeTransmissionType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A currCallType outside these cases, including nonAssigned, leaves every radio button
            ' unchecked.
            Select Case currCallType
                Case callType.nonAssigned
                Case callType.Emergency
                    Me.rbSelectEmergency.Checked = True
                Case callType.Priority0
                    Me.rbSelectPriority0.Checked = True
                Case callType.Priority1
                    Me.rbSelectPriority1.Checked = True
                Case callType.Priority2
                    Me.rbSelectPriority2.Checked = True
                Case callType.Priority3
                    Me.rbSelectPriority3.Checked = True
                Case callType.Priority4
                    Me.rbSelectPriority4.Checked = True
                Case callType.PrivateWork
                    Me.rbSelectPrivate.Checked = True
                Case callType.Standard
                    Me.rbSelectStandard.Checked = True
                Case callType.ProjectWork
                    Me.rbSelectProjectWork.Checked = True
            End Select
        Catch Ex As Exception
            ' Outside reportError mode the exception is ignored and the form still opens.
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(Ex, "frmChangeTransmissionType_Load : System was unable to complete the operation", "ERROR IN frmChangeTransmissionType_Load")
            End If
        Finally

        End Try
    End Sub

    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        Try
            ' Tested in this fixed order, so the first checked button in the chain decides the
            ' result.
            If Me.rbSelectEmergency.Checked = True Then
                selectedCallType = callType.Emergency
                selectedCallTypeDesc = "Emergency"
            ElseIf Me.rbSelectPriority0.Checked = True Then
                selectedCallType = callType.Priority0
                selectedCallTypeDesc = "Priority 0"
            ElseIf Me.rbSelectPriority1.Checked = True Then
                selectedCallType = callType.Priority1
                selectedCallTypeDesc = "Priority 1"
            ElseIf Me.rbSelectPriority2.Checked = True Then
                selectedCallType = callType.Priority2
                selectedCallTypeDesc = "Priority 2"
            ElseIf Me.rbSelectPriority3.Checked = True Then
                selectedCallType = callType.Priority3
                selectedCallTypeDesc = "Priority 3"
            ElseIf Me.rbSelectPriority4.Checked = True Then
                selectedCallType = callType.Priority4
                selectedCallTypeDesc = "Priority 4"
            ElseIf Me.rbSelectPrivate.Checked = True Then
                selectedCallType = callType.PrivateWork
                selectedCallTypeDesc = "Private"
            ElseIf Me.rbSelectStandard.Checked = True Then
                selectedCallType = callType.Standard
                selectedCallTypeDesc = "Standard"
            ElseIf Me.rbSelectProjectWork.Checked = True Then
                selectedCallType = callType.ProjectWork
                selectedCallTypeDesc = "Project Work"
            End If
            ' For example, a current value of 3 (Priority1) with Emergency picked gives 1 <> 3, so
            ' the user is asked to confirm.
            If selectedCallType <> currCallType Then
                Dim resp As Int32 = MsgBox("You have chosen to change the call type " & vbCrLf & "to " & selectedCallTypeDesc & " Is this correct?", MsgBoxStyle.YesNo, "PLEASE VERIFY YOUR SELECTION")
                ' With No, the form stays open so the user can pick again.
                If resp = MsgBoxResult.No Then
                    bCancelled = False
                Else
                    ' Closing a dialog shown with ShowDialog keeps the instance and its public
                    ' fields for the caller to read (a hidden one leaves the caller disabled under Mono).
                    Me.Close()
                End If
            Else
                ' An unchanged choice closes at once, with no prompt and bCancelled left False.
                Me.Close()
            End If
        Catch ex As Exception
            ' As in Load, the error is reported only in reportError mode. The form stays open
            ' after a failure.
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmSelectPersonToAssignTicket.cmdAccept_Click : System was unable to complete the operation", "ERROR IN frmSelectPersonToAssignTicket.cmdAccept_Click")
            End If
        Finally

        End Try
    End Sub

End Class
