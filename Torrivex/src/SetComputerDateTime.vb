' Sets this computer's local clock to the current time reported by the MySQL server.
' UpdateSystemTime opens a server connection, runs Select now() and copies the result field by
' field into a SYSTEMTIME. It passes that to the Windows SetLocalTime call and returns its success
' flag. Any exception gives False, and the connection is closed in every case.
Imports MySql.Data.MySqlClient
Imports VelviDex.CodeConstructionTools

Public Class SetComputerDateTime
    ''' <summary>
    ''' Fields must stay in this order and stay 16-bit, because the structure is passed by reference
    ''' to SetLocalTime and has to match the Windows SYSTEMTIME layout.
    ''' </summary>
    Private Structure SYSTEMTIME
        Public Year As Short
        Public Month As Short
        Public DayOfWeek As Short
        Public Day As Short
        Public Hour As Short
        Public Minute As Short
        Public Second As Short
        Public Milliseconds As Short
    End Structure

    Private Declare Function SetLocalTime Lib "kernel32.dll" (ByRef lpSystemTime As SYSTEMTIME) As Boolean

    Public Shared Function UpdateSystemTime() As Boolean
        Dim serverConnection As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        Try
            Dim serverTimeCommand As New MySqlCommand("Select now()", serverConnection)
            serverConnection.Open()
            Dim StdDate As Date = serverTimeCommand.ExecuteScalar
            ' The .NET DayOfWeek enum counts Sunday as 0, the same numbering the Windows structure
            ' uses.
            Dim SysTime As New SYSTEMTIME With {.Day = StdDate.Day, .DayOfWeek = StdDate.DayOfWeek, .Hour = StdDate.Hour, .Milliseconds = StdDate.Millisecond, .Second = StdDate.Second, .Minute = StdDate.Minute, .Month = StdDate.Month, .Year = StdDate.Year}
            Return SetLocalTime(SysTime)
        Catch ex As Exception
            ' The error is reported only when debug mode is reportError; otherwise it is dropped
            ' silently and only the False result shows the failure.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "cmd360ProgramUpdate_Click: System was unable to complete the operation", "ERROR IN cmd360ProgramUpdate_Click")
            Return False
        Finally
            serverConnection.Close()
        End Try
    End Function


End Class
