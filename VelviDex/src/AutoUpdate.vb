Imports MySql.Data.MySqlClient

Public Class AutoUpdate
    ''' <summary>
    ''' Any failure, such as an unreachable database or a version string System.Version cannot
    ''' parse, yields False instead of an exception.
    ''' </summary>
    Public Function NewVersionAvailable(ByVal ApplicationVersion As String) As Boolean
        Try
            Dim ReturnValue As Boolean = False
            Dim NewVersionIDs As List(Of Integer) = Me.AvailableVersionList(ApplicationVersion)
            If NewVersionIDs.Count > 0 Then
                ReturnValue = True
            End If
            Return ReturnValue
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the IDs of every AutoUpdate row whose VersionNumber is newer than
    ''' ApplicationVersion, highest ID first. Fill opens and closes the connection itself.
    ''' </summary>
    Private Function AvailableVersionList(ByVal ApplicationVersion) As List(Of Integer)
        ' Drops any '+' suffix before parsing, so 1.4.2+abc becomes 1.4.2.
        Dim tmpVersion = New System.Version(CStr(ApplicationVersion).Split("+"c)(0))
        Dim VersionList As New List(Of Integer)
        Dim Connection As New MySqlConnection("Server=" & Settings.DBServer & ";Port=" & Settings.DBPort & ";Database=" & Settings.DBName & ";Uid=" & Settings.DBUsername & ";Pwd=" & Settings.DBPassword & ";" & "Connect Timeout=7;")
        Dim Command As New MySqlCommand("SELECT VersionNumber,ID FROM AutoUpdate where ApplicationId = 1 ORDER BY ID DESC ", Connection)
        Dim DataAdapter As New MySqlDataAdapter(Command)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet)
        For Each row As DataRow In DataSet.Tables(0).Rows
            Dim dbVersion = New System.Version(row.Item("VersionNumber"))
            ' Compares component by component, so 1.10 counts as newer than 1.9, unlike a text
            ' comparison.
            If tmpVersion.CompareTo(dbVersion) < 0 Then
                VersionList.Add(row.Item("ID"))
            End If
        Next

        Return VersionList
    End Function

    ''' <summary>
    ''' Downloads each newer patch into numbered zip files beside the program and starts
    ''' PatchControl.exe to apply them. Returns True once that process is started, and False when
    ''' there is nothing to download or any step throws.
    ''' </summary>
    Public Function UpdateMe(ByVal ApplicationStartupPath As String, ByVal ApplicationVersion As String, Optional ByVal RestartProgram As Boolean = True) As Boolean

        Dim ConnectionOREADER As New MySqlConnection("Server=" & Settings.DBServer & ";Port=" & Settings.DBPort & ";Database=" & Settings.DBName & ";Uid=" & Settings.DBUsername & ";Pwd=" & Settings.DBPassword & ";" & "Connect Timeout=7;")
        ' Starts as Nothing so the Catch block disposes the progress form only if it was created.
        Dim form As AutoPatch = Nothing
        Try
            Dim UpdateDataAdapter As MySqlDataAdapter
            Dim PatchControlArguments As String
            Dim PatchCount As Integer
            Dim UpdateDataSet As DataSet

            form = New AutoPatch
            form.Show()
            form.lblStatus.Text = "Searching Database For New Patches"
            ' Runs before the download so that, when a copy was staged, the PatchControl.exe
            ' launched at the end is the replaced one.
            Me.PatchControlPatch(ApplicationStartupPath)

            ConnectionOREADER.Open()
            Dim AppList As List(Of Integer)
            Dim SqlList As String = ""

            AppList = Me.AvailableVersionList(ApplicationVersion)

            For Each appitem In AppList
                SqlList &= appitem.ToString() & ","
            Next
            SqlList = SqlList.Remove(SqlList.Length - 1, 1)
            Dim AppID As Integer = Settings.ApplicationID
            ' The ID list is built from integers only. Ascending order makes Patch1 the oldest
            ' patch and the last row the newest version.
            Dim UpdateSqlCommand As New MySqlCommand("SELECT VersionNumber,ID, Patch FROM AutoUpdate where ApplicationId = 1 and ID in (" & SqlList & ") ORDER BY ID ASC", ConnectionOREADER)
            UpdateDataAdapter = New MySqlDataAdapter(UpdateSqlCommand)
            ' The rows carry the patch blobs, so the query may run for up to 300 seconds.
            UpdateDataAdapter.SelectCommand.CommandTimeout = 300
            UpdateDataSet = New DataSet
            UpdateDataAdapter.Fill(UpdateDataSet)
            form.lblStatus.Text = "Downloading " & UpdateDataSet.Tables(0).Rows.Count & " New Patches"
            ' With no rows, closes the progress form and reports no update.
            If UpdateDataSet.Tables(0).Rows.Count = 0 Then
                form.Dispose()
                Return False
            End If

            PatchCount = 0
            For Each row As DataRow In UpdateDataSet.Tables(0).Rows
                PatchCount += 1
                Dim ByteArr As Byte()
                ' FileMode.Create overwrites a PatchN.zip left from an earlier run.
                Using fsnew As IO.FileStream = New IO.FileStream(ApplicationStartupPath & "\Patch" & PatchCount & ".zip", IO.FileMode.Create, IO.FileAccess.Write)
                    ByteArr = CType(row.Item("Patch"), Byte())
                    fsnew.Write(ByteArr, 0, ByteArr.Length)
                End Using
                ' Increment takes an Integer, so 100 divided by 3 patches rounds to 33 per step.
                form.ProgressBar1.Increment(100 / UpdateDataSet.Tables(0).Rows.Count)
            Next
            form.lblStatus.Text = "Download Complete"

            Dim p As Process = Process.GetCurrentProcess
            ' Path.Combine, not "\": under Mono a program started by a "\" path misses its .exe.config.
            PatchControlArguments = """" & p.Id & """" & " " & """" & PatchCount & """" & " " & """" & IO.Path.Combine(ApplicationStartupPath, p.ProcessName & ".exe") & """" & " " & """" & RestartProgram & """" & " " & """" & UpdateDataSet.Tables(0).Rows(UpdateDataSet.Tables(0).Rows.Count - 1).Item("VersionNumber") & """"
            Process.Start(IO.Path.Combine(ApplicationStartupPath, "PatchControl.exe"), PatchControlArguments)
            Return True
        Catch ex As Exception
            If form IsNot Nothing Then form.Dispose()
            ' Errors are reported only in reportError debug mode; otherwise the method just
            ' returns False.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "AutoUpdate.UpdateMe(): System was unable to complete the operation", "ERROR IN AutoUpdate.UpdateMe()" & ex.StackTrace)
            End If
            Return False
        Finally
            ' Also runs after the early Return False when no rows were found.
            ConnectionOREADER.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the number of AutoUpdate rows whose VersionNumber the database ranks above
    ''' ApplicationVersion for the given application, or 0 after any error.
    ''' </summary>
    Private Function HowManyUpdates(ByVal ApplicationVersion As String, ByVal AppID As Integer) As Long
        Dim ConnectionOREADER As New MySqlConnection("Server=" & Settings.DBServer & ";Port=" & Settings.DBPort & ";Database=" & Settings.DBName & ";Uid=" & Settings.DBUsername & ";Pwd=" & Settings.DBPassword & ";" & "Connect Timeout=7;")
        Try
            ConnectionOREADER.Open()
            Dim cnt As New MySqlCommand
            cnt.Connection = ConnectionOREADER
            cnt.CommandText = "SELECT count(ID) FROM AutoUpdate where VersionNumber > @Version and ApplicationID=" & AppID
            cnt.Parameters.AddWithValue("@Version", ApplicationVersion)
            Return cnt.ExecuteScalar
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "AutoUpdate.HowManyUpdates(): System was unable to complete the operation", "ERROR IN AutoUpdate.HowManyUpdates()" & ex.StackTrace)
            End If
            Return 0
        Finally
            ConnectionOREADER.Close()
        End Try
    End Function

    ''' <summary>
    ''' Removes the file if present; a failure is only reported, never rethrown.
    ''' </summary>
    Private Sub DeleteOldZip(ByVal FileName As String)
        Try
            If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "AutoUpdate.DeleteOldZip(): System was unable to complete the operation", "ERROR IN AutoUpdate.DeleteOldZip()")
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' When a staged _patchcontrol.exe exists, it replaces PatchControl.exe. The delete comes first
    ''' because File.Move fails when the target exists, and File.Delete does nothing if
    ''' PatchControl.exe is missing.
    ''' </summary>
    Private Sub PatchControlPatch(ByVal ApplicationStartupPath As String)
        Try
            If (System.IO.File.Exists(ApplicationStartupPath & "\_patchcontrol.exe")) Then
                System.IO.File.Delete(ApplicationStartupPath & "\PatchControl.exe")
                System.IO.File.Move(ApplicationStartupPath & "\_patchcontrol.exe", ApplicationStartupPath & "\PatchControl.exe")

            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "UpdateMe: System was unable to complete the operation", "ERROR IN UpdateMe")
            End If
        Finally
        End Try
    End Sub

End Class
