' Decides whether a transaction time falls outside working hours, and looks up a sub-region
' description, using the shared cnn connection. Both after-hours checks first test the clock hour
' and the weekday. They then query tbAdmin_Holidays for that calendar day, so a holiday turns any
' time into after hours. The locator check uses a narrower 6:00 to 15:30 working window than the
' general 7:00 to 17:00 one. Failures go to ReportError only when the debug mode is set to report
' errors.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports VelviDex.CodeConstructionTools


Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

#Region "General Functions and Routines"
    Private Function GetSubRegion(subRegionId As String) As String
        Try
            Dim sSQL As String = String.Empty
            Dim subRegionNumber As Long
            ' A non-numeric id returns "ERROR" before any query runs, so only a parsed number is
            ' placed into the SQL text.
            If Not Long.TryParse(subRegionId, subRegionNumber) Then Return "ERROR"
            sSQL = "SELECT SubRegionDesc FROM tbAdmin_SubRegionsList WHERE SubRegionID = " & subRegionNumber.ToString()
            Return cnn.SelectScalar(sSQL, True, False)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "GetSubRegion: System was unable to complete the operation", "ERROR IN GetSubRegion")
            ' This is the same sentinel as the parse failure, so callers cannot tell a bad id from
            ' a failed lookup.
            Return "ERROR"
        Finally
        End Try
    End Function


    Private Function IsAfterHours(transDate As Date) As Boolean
        Dim blnAfterHours As Boolean = False
        Try
            ' Only whole hours are tested, so 16:59 counts as working time while 17:00 onward and
            ' anything up to 6:59 is after hours.
            If transDate.Hour < 7 Or transDate.Hour > 16 Then
                blnAfterHours = True    'it is after 4PM or before 7AM and outside of standard work hours
            ElseIf transDate.DayOfWeek = DayOfWeek.Saturday Or transDate.DayOfWeek = DayOfWeek.Sunday Then
                blnAfterHours = True    'it is the weekend
            Else
                blnAfterHours = False
            End If
            'Let's check for holidays...
            Dim strDate As String = " HolidayDate = '" & transDate.Year & "-" & transDate.Month & "-" & transDate.Day & "  00:00:00'"
            ' The date is written without zero padding and at midnight, so only rows whose
            ' HolidayDate equals that day at 00:00 match.
            Dim strSQL As String = "select * from tbAdmin_Holidays where " & strDate
            Dim dtHolidayCheck As DataTable = cnn.SelectTable(strSQL, True, False)
            ' A holiday overrides the clock and weekday result, but only when exactly one row
            ' matches.
            If dtHolidayCheck.Rows.Count = 1 Then blnAfterHours = True
            Return blnAfterHours
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "IsAfterHours: System was unable to complete the operation", "ERROR IN IsAfterHours")
            ' Any failure reports the result of the hour and weekend checks.
            Return blnAfterHours
        Finally
        End Try
    End Function


    Private Function IsLocatorAfterHours(transDate As Date) As Boolean
        Dim blnAfterHours As Boolean = False
        Try
            ' For example, 15:29 is working time, 15:30 has Minute 30 > 29 and is after hours, and
            ' hour 16 onward is caught by the last test.
            If (transDate.Hour = 15 And transDate.Minute > 29) Or transDate.Hour < 6 Or transDate.Hour > 15 Then
                blnAfterHours = True    'it is after 3:30PM or before 6AM and outside of standard work hours
            ElseIf transDate.DayOfWeek = DayOfWeek.Saturday Or transDate.DayOfWeek = DayOfWeek.Sunday Then
                blnAfterHours = True    'it is the weekend
            Else
                blnAfterHours = False
            End If
            'Let's check for holidays...
            Dim strDate As String = " HolidayDate = '" & transDate.Year & "-" & transDate.Month & "-" & transDate.Day & "  00:00:00'"
            Dim strSQL As String = "select * from tbAdmin_Holidays where " & strDate
            Dim dtHolidayCheck As DataTable = cnn.SelectTable(strSQL, True, False)
            ' As in IsAfterHours, a single matching holiday row makes every time of that day after
            ' hours.
            If dtHolidayCheck.Rows.Count = 1 Then blnAfterHours = True
            Return blnAfterHours
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "IsAfterHours: System was unable to complete the operation", "ERROR IN IsAfterHours")
            ' Any failure reports the result of the locator hour and weekend checks.
            Return blnAfterHours
        Finally
        End Try
    End Function

#End Region

End Class
