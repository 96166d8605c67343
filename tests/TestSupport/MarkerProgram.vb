''' <summary>
''' Tests.exe's own start: a copy of Tests.exe stands in as a program that PatchControl or AutoUpdate
''' starts. It appends its name and arguments to ran.txt beside itself, so a test sees that it ran.
''' </summary>
Public Module MarkerProgram
    Public Sub Main(ByVal args As String())
        Dim self As String = Reflection.Assembly.GetEntryAssembly().Location
        File.AppendAllText(Path.Combine(Path.GetDirectoryName(self), "ran.txt"), Path.GetFileName(self) & " " & String.Join(" ", args) & vbLf)
    End Sub
End Module
