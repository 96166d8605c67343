' Reads the current time from the MySQL server and sets the local machine clock to it.
' UpdateSystemTime opens a server connection and runs now(). It copies each date part into a Win32
' SYSTEMTIME and passes that to SetLocalTime, returning that call's result. Any exception is
' reported when debug reporting is on and gives False. The connection is closed in every case.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports VelviDex.CodeConstructionTools


Public Class SetDateTime
    ''' <summary>
    ''' Field order and Short widths must match the Win32 SYSTEMTIME layout, because the structure
    ''' is passed by reference to SetLocalTime; reordering the fields would set the wrong parts of
    ''' the clock.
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
        Dim cmdCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim cnnServerConnection As New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString(ConnectionType.Server))
        Dim stUpdateTime As SYSTEMTIME
        Dim dtmSetDateTime As Date

        Try
            cmdCommand = New MySql.Data.MySqlClient.MySqlCommand("Select now()", cnnServerConnection)
            cnnServerConnection.Open()
            dtmSetDateTime = cmdCommand.ExecuteScalar
            With stUpdateTime
                .Day = dtmSetDateTime.Day
                .DayOfWeek = dtmSetDateTime.DayOfWeek
                .Hour = dtmSetDateTime.Hour
                .Milliseconds = dtmSetDateTime.Millisecond
                .Second = dtmSetDateTime.Second
                .Minute = dtmSetDateTime.Minute
                .Month = dtmSetDateTime.Month
                .Year = dtmSetDateTime.Year
            End With
            Return SetLocalTime(stUpdateTime)
        Catch excError As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(excError, "UpdateSystemTime: System was unable to complete the operation", "ERROR IN UpdateSystemTime")
            Return False
        Finally
            cnnServerConnection.Close()
        End Try
    End Function


End Class
