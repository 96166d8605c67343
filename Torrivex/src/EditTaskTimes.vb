''' <summary>
''' Lets the user change the start and end times of a Task while keeping their calendar dates. The
''' constructor fills the hour combos with 1–12, the minute combos in five-minute steps, and the
''' AM/PM combos. It then selects the entries that match the task's current times, converting
''' 24-hour values to 12-hour ones. Save converts back, rebuilds both dates, and passes them to
''' SetStartDateTime and SetEndDateTime only when the start is before the end. Exceptions go to
''' U2Error.DisplayError instead of escaping the form.
''' </summary>
Public Class EditTaskTimes
    Private _Task As Task
    Public Sub New(ByVal task As Task)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            _Task = task
            Me.Text = "Set Times for:" + _Task.ExcavatorName + "-" + _Task.SubDivision


            'Populate Combo Boxes

            Dim i As Integer

            For i = 1 To 12
                cbStartHour.Items.Add(i)
                cbEndHour.Items.Add(i)
            Next i

            For i = 0 To 11
                If i < 2 Then
                    ' Minutes 0 and 5 are added as the strings "00" and "05" so they show two
                    ' digits, while later minutes are Integers. The preselection below must use
                    ' the same type to match an item.
                    cbStartMin.Items.Add("0" & (i * 5))
                    cbEndMinute.Items.Add("0" & (i * 5))
                Else
                    cbStartMin.Items.Add(i * 5)
                    cbEndMinute.Items.Add(i * 5)
                End If
            Next i

            'Populate AMPM combos:
            cbStartAMPM.Items.Add("AM")
            cbStartAMPM.Items.Add("PM")
            cbEndAMPM.Items.Add("AM")
            cbEndAMPM.Items.Add("PM")


            cbStartAMPM.SelectedItem = If(_Task.StartDate.Hour < 12, "AM", "PM")
            ' Maps a 24-hour value to the 12-hour list, e.g. 0 gives 12, 13 gives 2, and 12 stays
            ' 12.
            cbStartHour.SelectedItem = (_Task.StartDate.Hour + 11) Mod 12 + 1
            If _Task.StartDate.Minute < 10 Then
                ' A minute of 5 becomes the string "05" and matches that item. Minutes that are
                ' not multiples of five have no matching item.
                cbStartMin.SelectedItem = ("0" & _Task.StartDate.Minute)
            Else
                cbStartMin.SelectedItem = _Task.StartDate.Minute
            End If

            cbEndAMPM.SelectedItem = If(_Task.EndDate.Hour < 12, "AM", "PM")
            cbEndHour.SelectedItem = (_Task.EndDate.Hour + 11) Mod 12 + 1
            If _Task.EndDate.Minute < 10 Then
                cbEndMinute.SelectedItem = ("0" & _Task.EndDate.Minute)
            Else
                cbEndMinute.SelectedItem = _Task.EndDate.Minute
            End If
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try

    End Sub
    Private Sub PopulateCombo(ByRef cb As ComboBox, ByVal ComboItems As ComboDictionary)
        Try
            ' Clears first, so the combo holds only the dictionary's values, in its enumeration
            ' order.
            cb.Items.Clear()

            For Each comboitem As KeyValuePair(Of Integer, ComboItem) In ComboItems
                cb.Items.Add(comboitem.Value)
            Next
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim HourStart, HourEnd, MinuteStart, MinuteEnd As Integer
            ' 12 AM is hour 0 and 12 PM is hour 12, e.g. 3 PM becomes 15.
            HourStart = cbStartHour.SelectedItem Mod 12
            ' A string item such as "05" is converted to the Integer 5 here.
            MinuteStart = cbStartMin.SelectedItem
            If cbStartAMPM.SelectedItem = "PM" Then HourStart = HourStart + 12
            HourEnd = cbEndHour.SelectedItem Mod 12
            MinuteEnd = cbEndMinute.SelectedItem
            If cbEndAMPM.SelectedItem = "PM" Then HourEnd = HourEnd + 12

            ' Only the time changes; the task's existing dates are kept.
            Dim NewStart As New Date(_Task.StartDate.Year, _Task.StartDate.Month, _Task.StartDate.Day, HourStart, MinuteStart, 0)
            ' The end keeps its own date, so an end on a later day passes the check below even
            ' when its clock time is earlier.
            Dim NewEnd As New Date(_Task.EndDate.Year, _Task.EndDate.Month, _Task.EndDate.Day, HourEnd, MinuteEnd, 0)
            ' Equal times are rejected too, and the form stays open with the task unchanged.
            If NewStart < NewEnd Then
                _Task.SetStartDateTime(NewStart)
                _Task.SetEndDateTime(NewEnd)
                Close()
            Else
                MsgBox("End Time cannot be earlier than the start Time")
            End If
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try


    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without calling the Task setters, so the task keeps its original times.
        Close()
    End Sub
End Class
