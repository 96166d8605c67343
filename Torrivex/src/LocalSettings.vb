Public Class LocalSettings
    Inherits VelviDex.Settings

    ''' <summary>Folder the reports export their fixed-name files to.</summary>
    Public Shared ReportExportFolder As VelviDex.Setting
    ''' <summary>What the completions screen's GIS button opens (modGV.GIS): Geopedia, OpenGIS, MultiView, CityOfLanralix, LanveLix or TestIntegrate.</summary>
    Public Shared GIS As VelviDex.Setting

    Public Sub New(ByVal settingsFileLocation As String)
        MyBase.New()
        ' Any load failure is swallowed, leaving the settings as the base constructor set them.
        Try
            Me.Load(settingsFileLocation)
            modGV.GIS = GIS
        Catch ex As Exception

        End Try
    End Sub

End Class
