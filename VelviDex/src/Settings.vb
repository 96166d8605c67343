' Persists each public shared Setting field of Settings to an XML file through a two-column
' DataTable of option names and values, with a companion XSD schema describing the table. Load
' rebinds both file paths and fills every field by name, giving missing or null entries an empty
' Setting, so all fields are non-null afterwards. Save reflects over the same fields and writes
' one row per field. Because Save reads value.value from each field, every field must be assigned
' first; a Nothing field raises an exception that Save reports as False.
Imports System.IO
Imports System.Reflection

Public Class Settings
    'Common Settings 

    Public Shared DBServer As Setting
    Public Shared DBName As Setting
    Public Shared DBUsername As Setting
    Public Shared DBPassword As Setting
    Public Shared DBPort As Setting
    Public Shared DBLocalServer As Setting
    Public Shared DBLocalUsername As Setting
    Public Shared DBLocalPassword As Setting
    Public Shared DBLocalPort As Setting
    Public Shared EmailFromAddress As Setting
    Public Shared EmailFromName As Setting
    Public Shared EmailSMTPServer As Setting
    Public Shared EmailSMTPPort As Setting
    Public Shared EmailUsername As Setting
    Public Shared EmailPassword As Setting
    Public Shared FtpHost As Setting
    Public Shared FtpPassword As Setting
    Public Shared FtpUser As Setting
    Public Shared FtpPort As Setting
    Public Shared Ftptimeout As Setting
    Public Shared PrimaryReportImageHeight As Setting
    Public Shared PrimaryReportImageWidth As Setting
    Public Shared AuxilaryReportImageHeight As Setting
    Public Shared AuxilaryReportImageWidth As Setting
    Public Shared AuxiliaryReportFile As Setting
    Public Shared PrimaryReportFile As Setting
    Public Shared DBDrawingDatabase As Setting
    'Common Settings
    Public Shared CompletionsForm As Setting
    Public Shared Company As Setting
    Public Shared FaxDocDirectory As Setting
    Public Shared ProductKey As Setting
    Public Shared Patched As Setting
    Public Shared ApplicationID As Setting
    Public Shared PDFViewerVersion As Setting
    Public Shared PDFID As Setting
    Public Shared XSLBackupFile As Setting
    Public Shared LogFile As Setting
    Public Shared DispatchEmail As Setting
    Public Shared Logerrors As Setting
    Public Shared Sound As Setting
    Public Shared XMLSchemaFile As Setting
    Public Shared TempFile As Setting
    Public Shared OOCFields As Setting
    Public Shared FtpDownloadDirectory As Setting
    Public Shared DBFStorageDir As Setting
    Public Shared Goodnightstoragedir As Setting
    Public Shared Imagestoragedir As Setting
    Public Shared EmergencySound As Setting
    Public Shared FtpInterval As Setting
    Public Shared FtpRemoteDirectory As Setting
    Public Shared XSLFile As Setting
    Public Shared FTP2CurrentLocatorID As Setting
    Public Shared DocumentsDBServer As Setting
    Public Shared DocumentsDBName As Setting
    Public Shared DocumentsDBUsername As Setting
    Public Shared DocumentsDBPassword As Setting
    Public Shared DocumentsDBPort As Setting
    Public Shared ComputerID As Setting
    Public Shared VolumeSerial As Setting


    ''' <summary>
    ''' Paths are relative to the working directory; Load overwrites both, so Save writes to
    ''' wherever the last Load read from.
    ''' </summary>
    Private SettingsFile As String = "settings.xml"
    Private SettingsXSD As String = "settings.xsd"

    Public Function Save() As Boolean
        'the data tables are an easy means to persist data to an arbitrary datastore format
        Try
            ' FlattenHierarchy also returns public shared fields of base classes; each returned
            ' field must hold a Setting, or the DirectCast fails and the save returns False.
            Dim SettingFields As FieldInfo() = Me.GetType.GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

            Dim ConfigValues As DataTable = New DataTable("ConfigValues")
            ' An existing schema fixes the column layout so the written file matches what Load
            ' expects; without one, the two string columns are created by hand.
            If File.Exists(SettingsXSD) Then
                ConfigValues.ReadXmlSchema(SettingsXSD)
            Else
                ConfigValues.Columns.Add("OptionName", GetType(String))
                ConfigValues.Columns.Add("OptionValue", GetType(String))
            End If

            For Each field In SettingFields
                Dim Row As DataRow = ConfigValues.NewRow
                Row("OptionName") = field.Name
                Dim value As Setting = DirectCast(field.GetValue(Me), Setting)
                Row("OptionValue") = value.value
                ConfigValues.Rows.Add(Row)
            Next
            ' The schema is rewritten alongside the data on every save.
            ConfigValues.WriteXmlSchema(SettingsXSD)
            ConfigValues.WriteXml(SettingsFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function Load(ByVal settingsFileLocation As String) As Boolean
        SettingsFile = settingsFileLocation
        ' The extension after the last dot is swapped, so "C:\app\settings.xml" gives
        ' "C:\app\settings.xsd". A path with no dot makes Substring throw before the Try block, so
        ' that error reaches the caller.
        SettingsXSD = settingsFileLocation.Replace(settingsFileLocation.Substring(settingsFileLocation.LastIndexOf(".")), ".xsd")
        Try 'We load by field, so if a person adds a new setting we can still load the most recent version!
            Dim SettingFields As FieldInfo() = Me.GetType.GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            Dim ConfigValues As DataTable = New DataTable("ConfigValues")

            If File.Exists(SettingsXSD) Then
                ConfigValues.ReadXmlSchema(SettingsXSD)
            Else
                ConfigValues.Columns.Add("OptionName", GetType(String))
                ConfigValues.Columns.Add("OptionValue", GetType(String))
            End If

            If File.Exists(SettingsFile) Then
                ConfigValues.ReadXml(SettingsFile)
            End If
            For Each fieldinfo In SettingFields
                ' Field names never contain a quote, so the quoted filter matches them literally;
                ' if the file holds duplicate names, only the first matching row is used.
                Dim row As DataRow() = ConfigValues.Select("OptionName = '" & fieldinfo.Name & "'")
                If Not row Is Nothing AndAlso row.Length > 0 AndAlso Not TypeOf (row(0)("OptionValue")) Is DBNull Then
                    fieldinfo.SetValue(Me, New Setting(row(0)("OptionValue")))
                Else
                    ' A missing or null entry still gets an empty Setting, so later conversions
                    ' see "" (Integer 0, Boolean False) rather than Nothing.
                    fieldinfo.SetValue(Me, New Setting(""))

                End If
            Next
            Return True
        Catch ex As Exception
            ' Any failure is reported only through the False return; fields assigned before the
            ' failure keep their new values.
            Return False
        End Try
    End Function
End Class
