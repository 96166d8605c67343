Public Class LocalSettings
    Inherits VelviDex.Settings

    Public Sub New(ByVal settingsFileLocation As String)
        MyBase.New()
        ' Any load failure is swallowed, leaving the settings as the base constructor set them.
        Try
            Me.Load(settingsFileLocation)
        Catch ex As Exception

        End Try
    End Sub

End Class
