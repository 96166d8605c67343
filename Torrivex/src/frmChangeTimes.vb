''' <summary>
''' Dialog that edits a time entry. Save returns the picked times and DialogResult.OK. Cancel
''' returns the strings passed in and DialogResult.Cancel.
''' </summary>
Public Class frmChangeTimes

    ' Private Var
    Private OriginalStartTime As String
    Private OriginalEndTime As String
    Public NewStartTime As String
    Public NewEndTime As String
    Public StartDate As Date
    Public enddate As Date
    ''' <summary>
    ''' These indexes must match the order of the combo items {"AM", "PM"}. Reordering the items
    ''' would swap the meaning.
    ''' </summary>
    Private Const AM As Integer = 0
    Private Const PM As Integer = 1

    Private Enum timeofday As Integer
        am
        pm
    End Enum

    ' Class Constructor
    Public Sub New(ByVal StartTime As String, ByVal EndTime As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadValues(StartTime, EndTime)
    End Sub


    ' Form Initialization
    Private Sub LoadValues(ByVal StartTime As String, ByVal EndTime As String)

        OriginalStartTime = StartTime
        OriginalEndTime = EndTime

        ' An empty or Nothing start time leaves the hour at 1, the minute at 0 and no AM/PM
        ' selection, so Save reads it as AM. A non-empty string that CDate cannot parse in the
        ' current culture throws.
        If Not String.IsNullOrEmpty(StartTime) Then

            ' We have a start time so lets populate the form
            StartDate = CDate(StartTime)

            TimeIn.Text = StartTime

            If TimeIn.Text <> String.Empty Then

                ' Format the calendar selection
                calTimeIn.SelectedDate = StartDate

                ' Lets format the time based upon 12 or 24 hour time
                If StartDate.Hour > 11 Then

                    ' 12 maps to 12 PM and 13 to 23 subtract 12, so 15:40 shows as 3:40 PM.
                    If StartDate.Hour = 12 Then

                        ' Set the hour value
                        TimeInHour.Value = 12

                        ' Set the PM Selection
                        comboTimeInAMPM.SelectedIndex = PM
                    Else

                        ' Set the hour value
                        TimeInHour.Value = StartDate.Hour - 12

                        ' Set the PM Selection
                        comboTimeInAMPM.SelectedIndex = PM
                    End If
                Else
                    ' Midnight shows as 12 AM because the hour control only accepts 1 to 12.
                    If StartDate.Hour = 0 Then

                        ' Set the hour value
                        TimeInHour.Value = 12

                        ' Set the AM Selection
                        comboTimeInAMPM.SelectedIndex = AM

                    Else

                        ' Set the hour value
                        TimeInHour.Value = StartDate.Hour

                        ' Set the AM Selection
                        comboTimeInAMPM.SelectedIndex = AM

                    End If
                End If

                ' Set the minute value
                TimeInMinute.Value = StartDate.Minute

            End If

        Else

            ' Starting on a new entry, set date to now
            calTimeIn.SelectedDate = Now

        End If

        ' Check the end time pass in
        If Not String.IsNullOrEmpty(EndTime) Then

            '  Try to format
            enddate = CDate(EndTime)
            TimeOut.Text = EndTime


            If TimeOut.Text <> String.Empty Then
                ' Format the calendar selection
                calTimeOut.SelectedDate = enddate

                ' Lets format the time based upon 12 or 24 hour time
                If enddate.Hour > 11 Then
                    'pm
                    If enddate.Hour = 12 Then

                        ' Set the hour value
                        TimeOutHour.Value = 12

                        ' Set the PM Selection
                        comboTimeOutAMPM.SelectedIndex = PM

                    Else

                        ' Set the hour value
                        TimeOutHour.Value = enddate.Hour - 12

                        ' Set the PM Selection
                        comboTimeOutAMPM.SelectedIndex = PM
                    End If
                Else
                    'am

                    If enddate.Hour = 12 Then

                        ' Set the hour value

                        TimeOutHour.Value = 12

                        ' Set the AM Selection
                        comboTimeOutAMPM.SelectedIndex = AM

                    Else
                        ' Hour 0 maps to 12 AM, as it does for the start time.
                        If enddate.Hour = 0 Then

                            ' Set the hour value
                            TimeOutHour.Value = 12

                        Else
                            ' Set the hour value
                            TimeOutHour.Value = enddate.Hour

                        End If

                        ' Set the AM Selection
                        comboTimeOutAMPM.SelectedIndex = AM

                    End If
                End If

                ' Set the minute value
                TimeOutMinute.Value = enddate.Minute

            End If

        Else
            'Starting on a new entry set date to now
            calTimeOut.SelectedDate = Now
        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' Time in and time out are built separately. Nothing here requires time out to be after
        ' time in.
        Dim TimeOutResult As DateTime
        Dim TimeInResult As DateTime

        ' Setup the timein 
        If comboTimeInAMPM.SelectedIndex = PM Then

            ' We know its PM so adjust the hours
            If TimeInHour.Value <> 12 Then


                ' Hours 1 to 11 PM add 12, so 3 PM becomes 15. Seconds are always set to 0.
                TimeInResult = New DateTime(calTimeIn.SelectedDate.Year, calTimeIn.SelectedDate.Month, calTimeIn.SelectedDate.Day, TimeInHour.Value + 12, TimeInMinute.Value, 0)

            Else
                ' 12 PM is 1200
                TimeInResult = New DateTime(calTimeIn.SelectedDate.Year, calTimeIn.SelectedDate.Month, calTimeIn.SelectedDate.Day, 12, TimeInMinute.Value, 0)

            End If

        Else
            ' We know its AM

            If TimeInHour.Value <> 12 Then

                ' AM hours 1 to 11 pass through unchanged. A combo with no selection (index -1)
                ' also lands here.
                TimeInResult = New DateTime(calTimeIn.SelectedDate.Year, calTimeIn.SelectedDate.Month, calTimeIn.SelectedDate.Day, TimeInHour.Value, TimeInMinute.Value, 0)

            Else
                ' 12 AM is 0000
                TimeInResult = New DateTime(calTimeIn.SelectedDate.Year, calTimeIn.SelectedDate.Month, calTimeIn.SelectedDate.Day, 0, TimeInMinute.Value, 0)

            End If

        End If

        ' Setup the timeout
        If comboTimeOutAMPM.SelectedIndex = PM Then

            ' We know its PM so adjust the hours

            If TimeOutHour.Value <> 12 Then
                TimeOutResult = New DateTime(calTimeOut.SelectedDate.Year, calTimeOut.SelectedDate.Month, calTimeOut.SelectedDate.Day, TimeOutHour.Value + 12, TimeOutMinute.Value, 0)
            Else
                ' 12 PM is 1200
                TimeOutResult = New DateTime(calTimeOut.SelectedDate.Year, calTimeOut.SelectedDate.Month, calTimeOut.SelectedDate.Day, 12, TimeOutMinute.Value, 0)
            End If

        Else
            ' We know its AM

            If TimeOutHour.Value <> 12 Then
                TimeOutResult = New DateTime(calTimeOut.SelectedDate.Year, calTimeOut.SelectedDate.Month, calTimeOut.SelectedDate.Day, TimeOutHour.Value, TimeOutMinute.Value, 0)
            Else
                ' 12 AM is 0000
                TimeOutResult = New DateTime(calTimeOut.SelectedDate.Year, calTimeOut.SelectedDate.Month, calTimeOut.SelectedDate.Day, 0, TimeOutMinute.Value, 0)
            End If
        End If

        ' The DateTime is converted to a string in the current culture's format. Callers must
        ' parse it back with the same culture.
        NewStartTime = TimeInResult
        NewEndTime = TimeOutResult

        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' A dialog closed after ShowDialog stays alive, so the caller can read NewStartTime and
        ' NewEndTime after ShowDialog returns.
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' The original strings come back unchanged, including Nothing or empty for a new entry.
        NewStartTime = OriginalStartTime
        NewEndTime = OriginalEndTime
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
