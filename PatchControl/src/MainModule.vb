Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.VisualBasic
Imports MySql.Data.MySqlClient
Imports System.Xml
Imports VelviDex


Friend Class MainModule
    ''' <summary>
    ''' Expects the caller's process id, the patch count, a program path, a "True" flag to start
    ''' that program and, optionally, a version to log. A missing required argument or a failed
    ''' extraction throws, and the outer Catch shows the message followed by "Invalid Arguments".
    ''' </summary>
    Public Shared Sub main(ByVal sArgs() As String)
        If sArgs.GetLength(0) = 0 Then
            MsgBox("No Arguments given")
            Exit Sub
        End If
        Try
            Dim PatchForm As New Form1
            PatchForm.Show()
            Try
                ' Waits at most 30 seconds for the calling process to exit before files in the
                ' startup folder are replaced; if no process has that id, GetProcessById throws
                ' and the wait and first progress step are skipped.
                Dim callerProcess As Process = Process.GetProcessById(CInt(sArgs(0)))
                callerProcess.WaitForExit(30000)
                PatchForm.ProgressBar1.Increment(10)
            Catch
            End Try

            ' Patch1.zip through PatchN.zip are processed in order, so a later patch overwrites
            ' files from an earlier one; a count of 0 skips the loop.
            Dim iPatchCount As Integer = CInt(sArgs(1))
            For i = 1 To iPatchCount
                ExtractArchive(Application.StartupPath() & "\Patch" & i & ".zip", Application.StartupPath)
                ' 30 / N is rounded to Integer for Increment, e.g. N = 3 gives 10 per step and 30
                ' per patch.
                PatchForm.ProgressBar1.Increment(30 / iPatchCount)
                ' Runs the Manifest.xml extracted from this patch before the next archive is
                ' opened.
                Call RunAdditionalPrograms(PatchForm)
                PatchForm.ProgressBar1.Increment(30 / iPatchCount)
                File.Delete(Application.StartupPath() & "\Patch" & i & ".zip")'delete the archive
                PatchForm.ProgressBar1.Increment(30 / iPatchCount)
            Next

            ' The update is logged only when the version argument is present; any failure while
            ' logging is ignored so the program restart below still happens.
            If sArgs.Length > 4 Then
                Try
                    RecordUpdate(GetLastUserID(Application.StartupPath), getComputerName(), sArgs(4), 1)
                Catch
                End Try
            End If

            ' Only the exact string "True" starts the program named in the third argument.
            If sArgs(3) = "True" Then
                System.Diagnostics.Process.Start(sArgs(2))
            End If

        Catch argex As Exception
            MsgBox(argex.Message & argex.StackTrace)
            MsgBox("Invalid Arguments")
        End Try

    End Sub


    ''' <summary>
    ''' Reads the file names in the first column of the manifest's first table, relative to the
    ''' startup folder. Each is started and given up to 30 seconds, then all are deleted. The
    ''' manifest itself is deleted last so a later patch without one does not rerun it.
    ''' </summary>
    Public Shared Sub RunAdditionalPrograms(ByRef PatchForm As Form1)
        Dim programs As String = Application.StartupPath() & "\Manifest.xml"
        If Not File.Exists(programs) Then Exit Sub
        Dim manifest As New DataSet
        manifest.ReadXml(programs)
        Dim dt As DataTable = manifest.Tables(0)
        Dim progressStep As Integer
        For Each dr As DataRow In dt.Rows
            Dim p As System.Diagnostics.Process = Process.Start(Application.StartupPath() & "\" & dr(0))
            p.WaitForExit(30000)
            ' 20 divided by the row count, rounded, e.g. 3 rows give 7 each.
            progressStep = 20 / dt.Rows.Count
            PatchForm.ProgressBar1.Increment(progressStep)
        Next
        ' Absolute value, independent of the increments made so far.
        PatchForm.ProgressBar1.Value = 50
        ' A failed delete stops the remaining deletions without error, and the manifest is still
        ' removed.
        Try
            For Each dr As DataRow In dt.Rows
                File.Delete(Application.StartupPath() & "\" & dr(0))
                progressStep = 20 / dt.Rows.Count
                PatchForm.ProgressBar1.Increment(progressStep)
            Next
            PatchForm.ProgressBar1.Value = 70
        Catch
        End Try
        File.Delete(programs)
    End Sub

    ''' <summary>
    ''' Extracts every entry under ExtractDir in archive order, creating folders as needed and
    ''' replacing existing files through FileMode.Create.
    ''' </summary>
    Public Shared Sub ExtractArchive(ByVal zipFilename As String, ByVal ExtractDir As String)

        Dim i As Integer = 1
        Dim fs As FileStream = Nothing
        Dim zipEntry As ZipEntry = Nothing

        Dim zi As New ZipInputStream(New FileStream(zipFilename, FileMode.Open, FileAccess.Read))
        zipEntry = zi.GetNextEntry()

        System.IO.Directory.CreateDirectory(ExtractDir)

        While (Not zipEntry Is Nothing)

            Dim targetPath As String = ResolveEntryPath(ExtractDir, zipEntry.Name)

            ' Such entries are skipped and extraction continues with the next one.
            If targetPath Is Nothing Then
                ' Entry does not resolve to a location below the extraction folder
            ElseIf (zipEntry.IsDirectory) Then
                System.IO.Directory.CreateDirectory(targetPath)

            Else

                ' Create directory path when it doesn't exist
                Dim targetDir As String = IO.Path.GetDirectoryName(targetPath)
                If Not (IO.Directory.Exists(targetDir)) Then
                    System.IO.Directory.CreateDirectory(targetDir)
                End If

                ' Stream output
                fs = New FileStream(targetPath, FileMode.Create, FileAccess.Write)
                Dim data(4096) As Byte
                ' Read returns bytes of the current entry only and 0 at its end, so this loop
                ' copies exactly one entry in chunks of up to 4096 bytes.
                Dim size As Integer = zi.Read(data, 0, 4096)

                While (size > 0)
                    fs.Write(data, 0, size)
                    size = zi.Read(data, 0, 4096)

                End While


                fs.Close()
            End If
            ' Get next file (zipEntry)
            Try
                ' An error reading the next entry header is rethrown, leaving later entries
                ' unextracted.
                zipEntry = zi.GetNextEntry()
            Catch exGetNextEntry As Exception
                zipEntry = Nothing
                Throw
            End Try

        End While
        If Not (zi Is Nothing) Then zi.Close()
        If Not (IsNothing(fs)) Then fs.Close()

    End Sub

    ''' <summary>
    ''' Returns the absolute target path, or Nothing when it lies outside baseDir. The added
    ''' trailing separator keeps C:\App from matching C:\AppOld\x. E.g. base C:\App with entry
    ''' sub/a.txt gives C:\App\sub\a.txt, while ../x.txt gives C:\x.txt and is rejected.
    ''' </summary>
    Private Shared Function ResolveEntryPath(ByVal baseDir As String, ByVal entryName As String) As String
        Dim root As String = Path.GetFullPath(baseDir)
        If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then root &= Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(Path.Combine(root, entryName.Replace("/"c, Path.DirectorySeparatorChar)))
        If fullPath.StartsWith(root, StringComparison.OrdinalIgnoreCase) OrElse _
           String.Equals(fullPath & Path.DirectorySeparatorChar, root, StringComparison.OrdinalIgnoreCase) Then
            Return fullPath
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Inserts one AutoUpdateLog row with connection settings from settings.dat. An Open failure
    ''' propagates to the caller; insert failures are only reported in reportError mode. Finally
    ''' closes the connection either way.
    ''' </summary>
    Public Shared Sub RecordUpdate(ByVal UserID As Integer, ByVal ComputerName As String, ByVal Version As String, ByVal AppID As Integer)
        VelviDex.Config.Initialize(Application.StartupPath & "\settings.dat")
        Dim myConnection As New MySqlConnection("Server=" & Config.GetOption(Config.Setting.ConfigServer) & ";Database=" & Config.GetOption(Config.Setting.ConfigDatabase) & ";Uid=" & Config.GetOption(Config.Setting.ConfigUsername) & ";Pwd=" & Config.GetOption(Config.Setting.ConfigPassword) & ";")

        myConnection.Open()
        Try
            Dim strCodeString As String = "insert into AutoUpdateLog (UserID, ComputerName,Version, ApplicationID) values (@UserID,@ComputerName,@Version,@ApplicationID)"
            Dim Command = New MySqlCommand(strCodeString, myConnection)
            Command.Parameters.AddWithValue("@UserID", UserID)
            Command.Parameters.AddWithValue("@ComputerName", ComputerName)
            Command.Parameters.AddWithValue("@Version", Version)
            Command.Parameters.AddWithValue("@ApplicationID", AppID)
            Command.ExecuteNonQuery()
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "RecordUpdate: System was unable to complete the operation", "ERROR IN RecordUpdate")

        Finally
            myConnection.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Takes the inner XML of the second child of the last /U2/ConfigValues node as an integer;
    ''' returns 0 when the file is missing, no value is found, or any step throws, such as a
    ''' non-numeric value.
    ''' </summary>
    Public Shared Function GetLastUserID(ByVal ApplicationStartupPath As String) As Integer

        Try
            Dim UserID As String = String.Empty
            Dim xDoc As New XmlDocument


            If IO.File.Exists(ApplicationStartupPath & "\localSettings.dat") = True Then
                xDoc.Load(ApplicationStartupPath & "\localSettings.dat")

                Dim xNodes As XmlNodeList = xDoc.SelectNodes("/U2/ConfigValues")

                For Each xNode As XmlNode In xNodes
                    UserID = xNode.ChildNodes.Item(1).InnerXml

                Next
                If Not String.IsNullOrEmpty(UserID) Then
                    Return CInt(UserID)
                End If
            Else
                Return 0
            End If

            Return 0
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "frmLogin.SetListToLastUserIfPossible: The system was unable to access the local database" & System.Environment.NewLine & _
                          "and is unable to start up. Please contact your " & System.Environment.NewLine & _
                          "support administrator for assistance", "ERROR IN SetListToLastUserIfPossible")
            Return 0
        End Try
    End Function

    Public Shared Function getComputerName() As String

        Try
            ' If the name cannot be read, an empty string is returned.
            Return System.Environment.MachineName
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "getComputerName: The system was unable to access the local database" & System.Environment.NewLine & _
                          "and is unable to start up. Please contact your " & System.Environment.NewLine & _
                          "support administrator for assistance", "ERROR IN getComputerName")
            Return String.Empty
        End Try
    End Function


End Class
