' Lets the user set a start and end time for each of five activities (EM, GPR, Dimensioned,
' Paperwork, TTCCoord) and exchanges them with the caller through the public string fields. The
' caller fills the fields before the form loads, and Load parses them into the time pickers; a
' non-empty start also ticks that activity's checkbox. Each checkbox shows or hides a panel that
' marks the activity as empty. On OK the pickers are written back into the fields, activities
' whose empty panel is visible are blanked, and the form closes. Cancel only closes the form, so
' the fields keep whatever Load left in them, including any leading zero it added.
Imports VelviDex.CodeConstructionTools

Public Class frmMultiviewTimes
    ''' <summary>
    ''' Each Start/End string holds "hh:mm AM", "hh:mm PM" or an empty string for an unused
    ''' activity. Each matching PM flag is written only by btnOk_Click and is never reset when its
    ''' string is blanked.
    ''' </summary>
    Public EMStart As String
    Public EMEnd As String
    Public EMStartPM As Boolean
    Public EMEndPM As Boolean
    Public GPRStart As String
    Public GPRStartPM As Boolean
    Public GPREnd As String
    Public GPREndPM As Boolean
    Public DimensionedStart As String
    Public DimensionedStartPM As Boolean
    Public DimensionedEnd As String
    Public DimensionedEndPM As Boolean
    Public PaperworkStart As String
    Public PaperworkStartPM As Boolean
    Public PaperworkEnd As String
    Public PaperworkEndPM As Boolean
    Public TTCCoordStart As String
    Public TTCCoordStartPM As Boolean
    Public TTCCoordEnd As String
    Public TTCCoordEndPM As Boolean


    ''' <summary>
    ''' Converts each picker to a zero-padded 12-hour string plus a PM flag, using the 24-hour Hour
    ''' value to choose the suffix. For example, 13:05 gives Hour 13, and "hh" renders it as "01",
    ''' so the result is "01:05 PM" with PM True. Midnight plus 30 minutes gives "12:30 AM" with PM
    ''' False.
    ''' </summary>
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        If timeEMStart.Value.Hour < 12 Then
            EMStart = timeEMStart.Value.ToString("hh:mm") + " AM"
            EMStartPM = False
        Else
            EMStart = timeEMStart.Value.ToString("hh:mm") + " PM"
            EMStartPM = True
        End If
        If timeEMEnd.Value.Hour < 12 Then
            EMEnd = timeEMEnd.Value.ToString("hh:mm") + " AM"
            EMEndPM = False
        Else
            EMEnd = timeEMEnd.Value.ToString("hh:mm") + " PM"
            EMEndPM = True
        End If
        If timeGPRStart.Value.Hour < 12 Then
            GPRStartPM = False
            GPRStart = timeGPRStart.Value.ToString("hh:mm") + " AM"
        Else
            GPRStartPM = True
            GPRStart = timeGPRStart.Value.ToString("hh:mm") + " PM"
        End If
        If timeGPREnd.Value.Hour < 12 Then
            GPREndPM = False
            GPREnd = timeGPREnd.Value.ToString("hh:mm") + " AM"
        Else
            GPREnd = timeGPREnd.Value.ToString("hh:mm") + " PM"
            GPREndPM = True
        End If
        If timeDimStart.Value.Hour < 12 Then
            DimensionedStartPM = False
            DimensionedStart = timeDimStart.Value.ToString("hh:mm") + " AM"
        Else
            DimensionedStart = timeDimStart.Value.ToString("hh:mm") + " PM"
            DimensionedStartPM = True
        End If
        If timeDimEnd.Value.Hour < 12 Then
            DimensionedEndPM = False
            DimensionedEnd = timeDimEnd.Value.ToString("hh:mm") + " AM"
        Else
            DimensionedEnd = timeDimEnd.Value.ToString("hh:mm") + " PM"
            DimensionedEndPM = True
        End If
        If timePaperworkStart.Value.Hour < 12 Then
            PaperworkStartPM = False
            PaperworkStart = timePaperworkStart.Value.ToString("hh:mm") + " AM"
        Else
            PaperworkStart = timePaperworkStart.Value.ToString("hh:mm") + " PM"
            PaperworkStartPM = True
        End If
        If timePaperworkEnd.Value.Hour < 12 Then
            PaperworkEndPM = False
            PaperworkEnd = timePaperworkEnd.Value.ToString("hh:mm") + " AM"
        Else
            PaperworkEnd = timePaperworkEnd.Value.ToString("hh:mm") + " PM"
            PaperworkEndPM = True
        End If
        If timeTTCCoordStart.Value.Hour < 12 Then
            TTCCoordStartPM = False
            TTCCoordStart = timeTTCCoordStart.Value.ToString("hh:mm") + " AM"
        Else
            TTCCoordStart = timeTTCCoordStart.Value.ToString("hh:mm") + " PM"
            TTCCoordStartPM = True
        End If
        If timeTTCCoordEnd.Value.Hour < 12 Then
            TTCCoordEndPM = False
            TTCCoordEnd = timeTTCCoordEnd.Value.ToString("hh:mm") + " AM"
        Else
            TTCCoordEnd = timeTTCCoordEnd.Value.ToString("hh:mm") + " PM"
            TTCCoordEndPM = True
        End If
        ' Blanking runs after all ten conversions, so it overrides the formatted text for disabled
        ' activities. Their PM flags still reflect the hidden pickers. The test is the panel's
        ' visibility, which the CheckedChanged handlers keep as the inverse of each checkbox.
        If pnlEMEmpty.Visible = True Then
            EMStart = String.Empty
            EMEnd = String.Empty
        End If
        If pnlGPREmpty.Visible = True Then
            GPRStart = String.Empty
            GPREnd = String.Empty
        End If
        If pnlDimEmpty.Visible = True Then
            DimensionedStart = String.Empty
            DimensionedEnd = String.Empty
        End If
        If pnlPaperworkEmpty.Visible = True Then
            PaperworkStart = String.Empty
            PaperworkEnd = String.Empty
        End If
        If pnlTTCCoordEmpty.Visible = True Then
            TTCCoordStart = String.Empty
            TTCCoordEnd = String.Empty
        End If

        ' The fields are filled before closing, so a caller reading them after the form closes
        ' sees the new values.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Parses each "h:mm AM/PM" or "hh:mm AM/PM" field back into its picker. Only the hour and
    ''' minute matter, because btnOk_Click reads nothing else from the picker's date.
    ''' </summary>
    Private Sub frmMultiviewTimes_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' A one-digit hour such as "9:15 AM" has a colon within its first two characters, so
            ' "0" is prepended to make "09:15 AM". This lets the fixed offsets below work:
            ' characters 0–1 are the hour and characters 3–4 are the minutes.
            If EMStart <> String.Empty Then
                If EMStart.Substring(0, 2).Contains(":") Then
                    EMStart = "0" & EMStart
                End If
            End If
            ' An empty or "0" start leaves the picker unchanged. Any other start ticks the
            ' checkbox, which through cbEM_CheckedChanged hides the empty panel and so enables the
            ' pair for btnOk_Click.
            If EMStart = String.Empty Or EMStart = "0" Then
            Else
                Me.cbEM.Checked = True
                ' For PM, (hour Mod 12) + 12 maps "12:30 PM" to 12 and "01:05 PM" to 13. For AM,
                ' hour Mod 12 maps "12:10 AM" to 0. Any string containing "PM" anywhere takes the
                ' PM branch.
                If EMStart.Contains("PM") Then
                    timeEMStart.Value = New Date(2016, 1, 1, CInt((CDbl(EMStart.Substring(0, 2)) Mod 12) + 12), CInt(EMStart.Substring(3, 2)), 0)
                Else
                    timeEMStart.Value = New Date(2016, 1, 1, CInt(EMStart.Substring(0, 2)) Mod 12, CInt(EMStart.Substring(3, 2)), 0)
                End If
            End If
            If EMEnd <> String.Empty Then
                If EMEnd.Substring(0, 2).Contains(":") Then
                    EMEnd = "0" & EMEnd
                End If
            End If
            ' An end value sets only the picker and never ticks the checkbox, so an activity with
            ' an end time but an empty start still loads as empty.
            If EMEnd = String.Empty Or EMEnd = "0" Then
            Else
                If EMEnd.Contains("PM") Then
                    timeEMEnd.Value = New Date(2016, 1, 1, CInt((CDbl(EMEnd.Substring(0, 2)) Mod 12) + 12), CInt(EMEnd.Substring(3, 2)), 0)
                Else
                    timeEMEnd.Value = New Date(2016, 1, 1, CInt(EMEnd.Substring(0, 2)) Mod 12, CInt(EMEnd.Substring(3, 2)), 0)
                End If
            End If
            ' GPR follows the same pad, skip-if-empty, tick-on-start and 12-to-24-hour steps as
            ' EM.
            If GPRStart <> String.Empty Then
                If GPRStart.Substring(0, 2).Contains(":") Then
                    GPRStart = "0" & GPRStart
                End If
            End If
            If GPRStart = String.Empty Or GPRStart = "0" Then
            Else
                Me.cbGPR.Checked = True
                If GPRStart.Contains("PM") Then
                    timeGPRStart.Value = New Date(2016, 1, 1, CInt((CDbl(GPRStart.Substring(0, 2)) Mod 12) + 12), CInt(GPRStart.Substring(3, 2)), 0)
                Else
                    timeGPRStart.Value = New Date(2016, 1, 1, CInt(GPRStart.Substring(0, 2)) Mod 12, CInt(GPRStart.Substring(3, 2)), 0)
                End If
            End If
            If GPREnd <> String.Empty Then
                If GPREnd.Substring(0, 2).Contains(":") Then
                    GPREnd = "0" & GPREnd
                End If
            End If
            If GPREnd = String.Empty Or GPREnd = "0" Then
            Else
                If GPREnd.Contains("PM") Then
                    timeGPREnd.Value = New Date(2016, 1, 1, CInt((CDbl(GPREnd.Substring(0, 2)) Mod 12) + 12), CInt(GPREnd.Substring(3, 2)), 0)
                Else
                    timeGPREnd.Value = New Date(2016, 1, 1, CInt(GPREnd.Substring(0, 2)) Mod 12, CInt(GPREnd.Substring(3, 2)), 0)
                End If
            End If
            ' The Dimensioned pair uses timeDimStart and timeDimEnd and ticks cbDim, with the same
            ' parsing rules.
            If DimensionedStart <> String.Empty Then
                If DimensionedStart.Substring(0, 2).Contains(":") Then
                    DimensionedStart = "0" & DimensionedStart
                End If
            End If
            If DimensionedStart = String.Empty Or DimensionedStart = "0" Then
            Else
                Me.cbDim.Checked = True
                If DimensionedStart.Contains("PM") Then
                    timeDimStart.Value = New Date(2016, 1, 1, CInt((CDbl(DimensionedStart.Substring(0, 2)) Mod 12) + 12), CInt(DimensionedStart.Substring(3, 2)), 0)
                Else
                    timeDimStart.Value = New Date(2016, 1, 1, CInt(DimensionedStart.Substring(0, 2)) Mod 12, CInt(DimensionedStart.Substring(3, 2)), 0)
                End If
            End If
            If DimensionedEnd <> String.Empty Then
                If DimensionedEnd.Substring(0, 2).Contains(":") Then
                    DimensionedEnd = "0" & DimensionedEnd
                End If
            End If
            If DimensionedEnd = String.Empty Or DimensionedEnd = "0" Then

            Else
                If DimensionedEnd.Contains("PM") Then
                    timeDimEnd.Value = New Date(2016, 1, 1, CInt((CDbl(DimensionedEnd.Substring(0, 2)) Mod 12) + 12), CInt(DimensionedEnd.Substring(3, 2)), 0)
                Else
                    timeDimEnd.Value = New Date(2016, 1, 1, CInt(DimensionedEnd.Substring(0, 2)) Mod 12, CInt(DimensionedEnd.Substring(3, 2)), 0)
                End If
            End If
            ' Paperwork follows the same pattern, and a non-empty start ticks cbPaperwork.
            If PaperworkStart <> String.Empty Then
                If PaperworkStart.Substring(0, 2).Contains(":") Then
                    PaperworkStart = "0" & PaperworkStart
                End If
            End If
            If PaperworkStart = String.Empty Or PaperworkStart = "0" Then

            Else
                Me.cbPaperwork.Checked = True
                If PaperworkStart.Contains("PM") Then
                    timePaperworkStart.Value = New Date(2016, 1, 1, CInt((CDbl(PaperworkStart.Substring(0, 2)) Mod 12) + 12), CInt(PaperworkStart.Substring(3, 2)), 0)
                Else
                    timePaperworkStart.Value = New Date(2016, 1, 1, CInt(PaperworkStart.Substring(0, 2)) Mod 12, CInt(PaperworkStart.Substring(3, 2)), 0)
                End If
            End If
            If PaperworkEnd <> String.Empty Then
                If PaperworkEnd.Substring(0, 2).Contains(":") Then
                    PaperworkEnd = "0" & PaperworkEnd
                End If
            End If
            If PaperworkEnd = String.Empty Or PaperworkEnd = "0" Then

            Else
                If PaperworkEnd.Contains("PM") Then
                    timePaperworkEnd.Value = New Date(2016, 1, 1, CInt((CDbl(PaperworkEnd.Substring(0, 2)) Mod 12) + 12), CInt(PaperworkEnd.Substring(3, 2)), 0)
                Else
                    timePaperworkEnd.Value = New Date(2016, 1, 1, CInt(PaperworkEnd.Substring(0, 2)) Mod 12, CInt(PaperworkEnd.Substring(3, 2)), 0)
                End If
            End If

            ' TTCCoord is the last section, so a failure here leaves all earlier activities
            ' already loaded.
            If TTCCoordStart <> String.Empty Then
                If TTCCoordStart.Substring(0, 2).Contains(":") Then
                    TTCCoordStart = "0" & TTCCoordStart
                End If
            End If
            If TTCCoordStart = String.Empty Or TTCCoordStart = "0" Then

            Else
                Me.cbTTCCoord.Checked = True
                If TTCCoordStart.Contains("PM") Then
                    timeTTCCoordStart.Value = New Date(2016, 1, 1, CInt((CDbl(TTCCoordStart.Substring(0, 2)) Mod 12) + 12), CInt(TTCCoordStart.Substring(3, 2)), 0)
                Else
                    timeTTCCoordStart.Value = New Date(2016, 1, 1, CInt(TTCCoordStart.Substring(0, 2)) Mod 12, CInt(TTCCoordStart.Substring(3, 2)), 0)
                End If
            End If
            If TTCCoordEnd <> String.Empty Then
                If TTCCoordEnd.Substring(0, 2).Contains(":") Then
                    TTCCoordEnd = "0" & TTCCoordEnd
                End If
            End If
            If TTCCoordEnd = String.Empty Or TTCCoordEnd = "0" Then

            Else
                If TTCCoordEnd.Contains("PM") Then
                    timeTTCCoordEnd.Value = New Date(2016, 1, 1, CInt((CDbl(TTCCoordEnd.Substring(0, 2)) Mod 12) + 12), CInt(TTCCoordEnd.Substring(3, 2)), 0)
                Else
                    timeTTCCoordEnd.Value = New Date(2016, 1, 1, CInt(TTCCoordEnd.Substring(0, 2)) Mod 12, CInt(TTCCoordEnd.Substring(3, 2)), 0)
                End If
            End If
        Catch ex As Exception
            ' Any exception, such as a non-numeric hour or a string too short for Substring, skips
            ' every later section. Those activities stay as they were before Load, and the error
            ' is reported only when the debug mode is reportError.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmMultiviewTimes_Load: System was unable to complete the operation", "ERROR IN frmMultiviewTimes_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Closes without writing the pickers back into the fields.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicking either of the activity's two controls ticks its checkbox, which enables the
    ''' activity without requiring the box itself to be clicked.
    ''' </summary>
    Private Sub tbEM_Click(sender As System.Object, e As System.EventArgs) Handles tbEM1.Click, tbEM2.Click
        Me.cbEM.Checked = True
    End Sub
    Private Sub tbGPR_Click(sender As System.Object, e As System.EventArgs) Handles tbGPR1.Click, tbGPR2.Click
        Me.cbGPR.Checked = True
    End Sub
    Private Sub tbDim_Click(sender As System.Object, e As System.EventArgs) Handles tbDim1.Click, tbDim2.Click
        Me.cbDim.Checked = True
    End Sub
    Private Sub tbPaperwork_Click(sender As System.Object, e As System.EventArgs) Handles tbPaperwork1.Click, tbPaperwork2.Click
        Me.cbPaperwork.Checked = True
    End Sub
    Private Sub tbTTCCoord_Click(sender As System.Object, e As System.EventArgs) Handles tbTTCCoord1.Click, tbTTCCoord2.Click
        Me.cbTTCCoord.Checked = True
    End Sub


    ''' <summary>
    ''' Keeps the empty panel visible exactly when the box is unchecked. btnOk_Click reads this
    ''' panel, not the checkbox, to decide whether to blank the EM pair.
    ''' </summary>
    Private Sub cbEM_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbEM.CheckedChanged
        If Me.cbEM.Checked = True Then
            Me.pnlEMEmpty.Visible = False
        Else
            Me.pnlEMEmpty.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The GPR panel follows the same inverse rule and decides whether GPRStart and GPREnd are
    ''' blanked on OK.
    ''' </summary>
    Private Sub cbGPR_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbGPR.CheckedChanged
        If Me.cbGPR.Checked = True Then
            Me.pnlGPREmpty.Visible = False
        Else
            Me.pnlGPREmpty.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The Dimensioned panel's visibility decides whether both Dimensioned fields are cleared on
    ''' OK.
    ''' </summary>
    Private Sub cbDim_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbDim.CheckedChanged
        If Me.cbDim.Checked = True Then
            Me.pnlDimEmpty.Visible = False
        Else
            Me.pnlDimEmpty.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The Paperwork panel's visibility decides whether both Paperwork fields are cleared on OK.
    ''' </summary>
    Private Sub cbPaperwork_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbPaperwork.CheckedChanged
        If Me.cbPaperwork.Checked = True Then
            Me.pnlPaperworkEmpty.Visible = False
        Else
            Me.pnlPaperworkEmpty.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The TTCCoord panel's visibility decides whether both TTCCoord fields are cleared on OK.
    ''' </summary>
    Private Sub cbTTCCoord_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbTTCCoord.CheckedChanged
        If Me.cbTTCCoord.Checked = True Then
            Me.pnlTTCCoordEmpty.Visible = False
        Else
            Me.pnlTTCCoordEmpty.Visible = True
        End If
    End Sub
End Class
