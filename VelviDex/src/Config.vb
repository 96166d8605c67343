Imports System.Xml

''' <summary>
''' Reads the database options of a settings file written by Settings.Save (ConfigValues rows of
''' OptionName and OptionValue), for programs such as PatchControl that need only the connection.
''' </summary>
Public Class Config
    Public Enum Setting
        ConfigServer
        ConfigDatabase
        ConfigUsername
        ConfigPassword
    End Enum

    Private Shared ReadOnly OptionNames As String() = {"DBServer", "DBName", "DBUsername", "DBPassword"}
    Private Shared Options As New Dictionary(Of String, String)

    Public Shared Sub Initialize(ByVal path As String)
        Options.Clear()
        Dim xDoc As New XmlDocument
        xDoc.Load(path)
        For Each xNode As XmlNode In xDoc.SelectNodes("//ConfigValues")
            Options(xNode("OptionName").InnerText) = If(xNode("OptionValue") Is Nothing, "", xNode("OptionValue").InnerText)
        Next
    End Sub

    Public Shared Function GetOption(ByVal Name As Setting) As String
        Dim value As String = ""
        Options.TryGetValue(OptionNames(Name), value)
        Return value
    End Function
End Class
