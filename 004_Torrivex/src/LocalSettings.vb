Public Class LocalSettings
    Inherits VelviDex.Settings

    ''' <summary>Folder the reports export their fixed-name files to.</summary>
    Public Shared ReportExportFolder As VelviDex.Setting

    Public Sub New(ByVal settingsFileLocation As String)
        MyBase.New()
        ' Any load failure is swallowed, leaving the settings as the base constructor set them.
        Try
            Me.Load(settingsFileLocation)
        Catch ex As Exception

        End Try
    End Sub

End Class
