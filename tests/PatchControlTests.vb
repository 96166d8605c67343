Imports ICSharpCode.SharpZipLib.Zip
Imports MySql.Data.MySqlClient

''' <summary>
''' PatchControl.exe started under mono as AutoUpdate starts it, on a patch zip built here. The
''' program that the manifest names and the program restarted are copies of Tests.exe, which note
''' in ran.txt that they ran.
''' </summary>
<Collection("Database")>
Public Class PatchControlTests
    Private ReadOnly db As TestDatabase
    Private ReadOnly folder As String

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        db.LoadSchema()
        folder = Directory.CreateDirectory(Path.Combine(db.Folder, "patch_" & Guid.NewGuid().ToString("N").Substring(0, 6))).FullName
        Dim output = Path.GetDirectoryName(GetType(PatchControlTests).Assembly.Location)
        For Each file In Directory.GetFiles(output, "*.dll").Concat(Directory.GetFiles(output, "PatchControl.exe*"))
            IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)))
        Next
        Dim marker = GetType(MarkerProgram).Assembly.Location
        IO.File.Copy(marker, Path.Combine(folder, "setup.exe"))
        IO.File.Copy(marker, Path.Combine(folder, "Torrivex.exe"))
        IO.File.WriteAllText(Path.Combine(folder, "Manifest.xml"), "<Manifest><Program>setup.exe</Program></Manifest>")
        IO.File.WriteAllText(Path.Combine(folder, "readme.txt"), "version 2")
        Using zip = ZipFile.Create(Path.Combine(folder, "Patch1.zip"))
            zip.BeginUpdate()
            zip.Add(Path.Combine(folder, "setup.exe"), "setup.exe")
            zip.Add(Path.Combine(folder, "Manifest.xml"), "Manifest.xml")
            zip.Add(Path.Combine(folder, "readme.txt"), "docs/readme.txt")
            zip.CommitUpdate()
        End Using
        For Each file In {"setup.exe", "Manifest.xml", "readme.txt"}
            IO.File.Delete(Path.Combine(folder, file))
        Next
    End Sub

    Private Function RunPatchControl(ByVal ParamArray args As String()) As String
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(folder, "PatchControl.exe") & """ " & String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p = Process.Start(start)
            Assert.True(p.WaitForExit(90000), "PatchControl did not finish")
        End Using
        Dim ran = Path.Combine(folder, "ran.txt")
        Pump(Function() IO.File.Exists(ran) AndAlso IO.File.ReadAllText(ran).Contains("Torrivex.exe"), 20)
        Return IO.File.ReadAllText(ran)
    End Function

    <Fact>
    Public Sub AppliesThePatchRunsTheManifestAndRestarts()
        Dim ran = RunPatchControl("999999", "1", Path.Combine(folder, "Torrivex.exe"), "True")
        Assert.Equal("version 2", IO.File.ReadAllText(Path.Combine(folder, "docs", "readme.txt")))
        Assert.Contains("setup.exe", ran)
        Assert.Contains("Torrivex.exe", ran)
        Assert.All({"Patch1.zip", "setup.exe", "Manifest.xml"}, Sub(f) Assert.False(IO.File.Exists(Path.Combine(folder, f)), f))
    End Sub

    <Fact>
    Public Sub RecordsTheUpdateForTheLastUser()
        db.PointSettings(Nothing, Path.Combine(folder, "settings.dat")).Save()
        db.PointSettings()
        IO.File.WriteAllText(Path.Combine(folder, "localSettings.dat"), "<U2><ConfigValues><OptionName>LastUserID</OptionName><OptionValue>12</OptionValue></ConfigValues></U2>")
        RunPatchControl("999999", "1", Path.Combine(folder, "Torrivex.exe"), "True", "2.0.0")
        Assert.Equal(Environment.MachineName, db.Scalar("select ComputerName from AutoUpdateLog where UserID = 12 and Version = '2.0.0' and ApplicationID = 1"))
    End Sub

    <Fact>
    Public Sub TheUpdateStartsPatchControlWhichAppliesThePatchAndRestartsTheProgram()
        Dim restart = Process.GetCurrentProcess().ProcessName & ".exe"
        IO.File.Copy(GetType(MarkerProgram).Assembly.Location, Path.Combine(folder, restart))
        MySqlHelper.ExecuteNonQuery(db.ConnectionString, "INSERT INTO AutoUpdate (VersionNumber, Patch) VALUES ('9.0.0', @Patch)", New MySqlParameter("@Patch", IO.File.ReadAllBytes(Path.Combine(folder, "Patch1.zip"))))
        Try
            Assert.True(New VelviDex.AutoUpdate().UpdateMe(folder, "1.0.0"))
        Finally
            db.Execute("DELETE FROM AutoUpdate")
        End Try
        Dim ran = Path.Combine(folder, "ran.txt")
        Pump(Function() IO.File.Exists(ran) AndAlso IO.File.ReadAllText(ran).Contains(restart), 90)
        Application.OpenForms.OfType(Of VelviDex.AutoPatch)().Single().Close()
        Assert.Contains(restart, IO.File.ReadAllText(ran))
        Assert.Equal("version 2", IO.File.ReadAllText(Path.Combine(folder, "docs", "readme.txt")))
        Assert.False(IO.File.Exists(Path.Combine(folder, "Patch1.zip")))
    End Sub
End Class
