Imports VelviDex

Public Class ReportingSettings
    Inherits Settings
    Public Sub New(ByVal settingsFileLocation As String)
        Try
            ' Exceptions from Load are discarded, leaving whatever settings the base class holds.
            Load(settingsFileLocation)
        Catch

        End Try
    End Sub

End Class
