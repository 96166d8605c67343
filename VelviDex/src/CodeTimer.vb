''' <summary>
''' Measures elapsed time between checkpoints, and only in DEBUG builds, because the Conditional
''' attributes on Start and Report remove calls to them when DEBUG is undefined. Start records the
''' current time and the caller's source line, and resets the report count to 1. Report then stores
''' the time since Start and the caller's line, and adds one to the count. Start must run first, or
''' elapsed time is measured from Date's default value. Both methods swallow every exception,
''' including a Nothing file name when no debug symbols are present.
''' </summary>
<Conditional("DEBUG")>
Public Class CodeTimer
    Private Shared Start_Time As Date
    Private Shared PreviousTime As TimeSpan
    Private Shared Reports As Integer = 0
    Private Shared previousLine As Integer = 0
    <Conditional("DEBUG")>
    Public Shared Sub Start()
        Try
            Start_Time = Now()
            Dim st = New StackTrace(True)
            previousLine = st.GetFrame(1).GetFileLineNumber()
            Reports = 1
            PreviousTime = New TimeSpan(0)
        Catch ex As Exception

        End Try
    End Sub
    <Conditional("DEBUG")>
    Public Shared Sub Report()
        Try
            Dim TimeDiff As TimeSpan = Now() - Start_Time
            Dim st = New StackTrace(True)
            Dim CallerFile As String = st.GetFrame(1).GetFileName()
            Dim FileName As String = CallerFile.Substring(CallerFile.LastIndexOf("\") + 1)
            Dim Line As Object = st.GetFrame(1).GetFileLineNumber()
            previousLine = st.GetFrame(1).GetFileLineNumber()
            PreviousTime = TimeDiff
            Reports += 1
        Catch ex As Exception

        End Try

    End Sub
End Class
