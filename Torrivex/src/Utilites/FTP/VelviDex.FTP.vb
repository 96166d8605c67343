Imports System.IO
Imports System.Net

Imports VelviDex

Namespace Utilites.FTP

''' <summary>
''' Wrapper over FtpWebRequest. Every operation builds a fresh request from Hostname plus a rooted
''' path, and most errors are shown through CodeConstructionTools rather than thrown.
''' </summary>
Public Class FTPclient
    Private SuccessNotification As VelviDex.INotification
    Private ErrorNotification As VelviDex.INotification

    Private _lastDirectory As String = ""
#Region "Construction"
    ''' <summary>
    ''' Creates a new client
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The current directory starts at the root.
        _currentDirectory = "/"
    End Sub

    ''' <summary>
    ''' Creates a new client for a specific host
    ''' </summary>
    ''' <param name="Hostname"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Hostname As String)
        _currentDirectory = "/"
        _hostname = Hostname
    End Sub

    ''' <summary>
    ''' Creates a new client that points to a specific host and can log on with a specific username and password
    ''' </summary>
    ''' <param name="Hostname">Hostname of the server</param>
    ''' <param name="Username">Username</param>
    ''' <param name="Password">Password</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Hostname As String, ByVal Username As String, ByVal Password As String)
        _currentDirectory = "/"

        _hostname = Hostname
        _username = Username
        _password = Password
        ' Successes stay silent and errors show a message box until changed through
        ' ChangeSuccessNotification or ChangeErrorNotification.
        SuccessNotification = NotificationFactory.getNotifyNone()
        ErrorNotification = NotificationFactory.getNotifyMsgBox()
    End Sub

    ''' <summary>
    ''' Creates a new client that points to a specific host and port and can log on with a specific username and password
    ''' </summary>
    ''' <param name="Hostname">Hostname of the server</param>
    ''' <param name="Username">Username</param>
    ''' <param name="Password">Password</param>
    ''' <param name="Port">Port</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Hostname As String, ByVal Username As String, ByVal Password As String, ByVal Port As Integer)
        _currentDirectory = "/"

        Try
            _hostname = Hostname & ":" & Port
            _username = Username
            _password = Password
            _port = Port
            SuccessNotification = NotificationFactory.getNotifyNone()
            ErrorNotification = NotificationFactory.getNotifyMsgBox()
        Catch ex As Exception
        Finally
        End Try
    End Sub
#End Region

#Region "Public methods"
    ''' <summary>
    ''' Lists a specific directory (or the current directory when omitting the directory) and returns the info as list of strings
    ''' </summary>
    ''' <param name="Directory"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ListDirectory(Optional ByVal Directory As String = "") As List(Of String)
        Dim ftp As FtpWebRequest
        Dim list As List(Of String)
        Dim str As String

        Try
            'create the request
            ftp = GetRequest(GetDirectory(Directory))

            'specify the command
            ftp.Method = WebRequestMethods.Ftp.ListDirectory

            'get the raw response
            str = GetStringResponse(ftp)

            'workaround, got an error: cannot convert list to string()
            str = str.Replace(vbCrLf, vbCr).TrimEnd(vbCr)

            'return the result as a List of strings
            list = New List(Of String)
            ' After CRLF becomes CR and the trailing CR is trimmed, "a.txt" CRLF "b.txt" CRLF
            ' splits into two names with no empty last entry. An empty listing still yields one
            ' empty string.
            list.AddRange(str.Split(vbCr))
            Return list
        Catch ex As Exception
            CodeConstructionTools.DisplayError(ex, "FtpClient.ListDirectory(Optional: ")
            ' Nothing signals failure, so callers must check the result before use.
            Return Nothing
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Lists the current directory and parses the information in a FTPdirectory object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ListDirectoryDetail(Optional ByVal directory As String = "") As FTPdirectory
        Dim ftp As FtpWebRequest
        Dim str As String

        ' GetDirectory must run before the FTPdirectory is built, because it records the listed
        ' path in _lastDirectory, which is passed along with the raw listing.
        Try
            'create the request
            ftp = GetRequest(GetDirectory(directory))

            'specify the command
            ftp.Method = WebRequestMethods.Ftp.ListDirectoryDetails

            'get the raw response
            str = GetStringResponse(ftp)

            'workaround, got an error: cannot convert list to string()
            str = str.Replace(vbCrLf, vbCr).TrimEnd(vbCr)

            'return the result as a List of strings
            Return New FTPdirectory(str, _lastDirectory)

        Catch ex As Exception
            CodeConstructionTools.DisplayError(ex, "ListDirectoryDetail: System was unable to complete the operation ")
            Return Nothing
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Uploads a file from the local harddisk to the FTP site
    ''' </summary>
    ''' <param name="localFilename">Full path of the local file</param>
    ''' <param name="targetFilename">Target filename, when omitting the current file name will be used</param>
    ''' <returns>True if succesfull, False if not</returns>
    ''' <remarks>Not sure what happens when the response is not Ok</remarks>
    Public Function Upload(ByVal localFilename As String, Optional ByVal targetFilename As String = "") As Boolean
        'check for the file
        If (Not File.Exists(localFilename)) Then Throw New ApplicationException("File " & localFilename & " not found")

        'pass the call
        Dim fi As New FileInfo(localFilename)
        ' A missing local file throws ApplicationException here instead of returning False.
        Return Upload(fi, targetFilename)
    End Function

    ''' <summary>
    ''' Uploads a file from the local harddisk to the FTP site, specifying a target filename
    ''' </summary>
    ''' <param name="fi">FileInfo object of the file to be transfered</param>
    ''' <param name="targetFilename">Target filename or full path, when a full path is specified, the directories must exist or an error will occur</param>
    ''' <remarks></remarks>
    Public Function Upload(ByVal fi As FileInfo, Optional ByVal targetFilename As String = "") As Boolean
        Dim target As String

        Try
            ' A blank target uses the local file name in the current directory. A name with a
            ' slash is taken from the root. A bare name goes into the current directory.
            If targetFilename.Trim = "" Then
                target = Me.CurrentDirectory & fi.Name
            ElseIf targetFilename.Contains("/") Then
                target = Me.AdjustDir(targetFilename)
            Else
                target = Me.CurrentDirectory & targetFilename
            End If

            Dim URI As String = Hostname & target
            Dim ftp As FtpWebRequest = GetRequest(URI)

            'Set request to do upload
            ftp.Method = WebRequestMethods.Ftp.UploadFile

            'Set the Type property as the asset type
            ftp.UseBinary = True

            'Notify FTP of the expected size, otherwise we wont get a stream from ftp
            ftp.ContentLength = fi.Length

            'setup
            Dim buffLength As Integer = 2048
            Dim b As Byte() = New Byte(buffLength - 1) {}
            Dim i As Integer

            'open the file
            Using fs As FileStream = fi.OpenRead()
                Try
                    'Get file stream to FTP target                    
                    Using strm As Stream = ftp.GetRequestStream()
                        ' Read from file & write to ftp
                        Do
                            ' The loop stops at the first read shorter than the buffer. A
                            ' 5000-byte file goes out as 2048, 2048 and 904 bytes. A length that
                            ' is an exact multiple of 2048 ends with one zero-byte write.
                            i = fs.Read(b, 0, buffLength)
                            strm.Write(b, 0, i)
                        Loop While i >= buffLength
                        ' Close Stream
                        strm.Close()
                    End Using
                Finally
                    'Close File
                    fs.Close()
                End Try

            End Using
            ftp = Nothing

            Return True
        Catch ex As Exception
            CodeConstructionTools.DisplayError(ex, "Upload: System was unable to complete the operation ")
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Downloads a file from the FTP site to the local harddisk
    ''' </summary>
    ''' <param name="sourceFilename">Name or full path on the remote host</param>
    ''' <param name="localFilename">Full path on the local system</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Download(ByVal sourceFilename As String, ByVal localFilename As String, Optional PermitOverwrite As Boolean = False) As Boolean
        'pass the call
        Dim fi As New FileInfo(localFilename)
        Return Download(sourceFilename, fi, PermitOverwrite)
    End Function

    ''' <summary>
    ''' Downloads a file from the FTP site to the local harddisk
    ''' </summary>
    ''' <param name="file">FTPfileInfo object containing the actual name that needs to be copied</param>
    ''' <param name="localFilename">Full path on the local system</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Download(ByVal [file] As FTPfileInfo, ByVal localFilename As String, Optional PermitOverwrite As Boolean = False) As Boolean
        'pass the call
        Return Download([file].FullName, localFilename, PermitOverwrite)
    End Function

    ''' <summary>
    ''' Downloads a file from the FTP site to the local harddisk
    ''' </summary>
    ''' <param name="file">FTPfileInfo object containing the actual name that needs to be copied, will be copied with the originally specified name</param>
    ''' <param name="localFI">FileInfo object containing the local filename</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Download(ByVal [file] As FTPfileInfo, ByVal localFI As FileInfo, Optional PermitOverwrite As Boolean = False) As Boolean
        'pass the call
        Return Download([file].FullName, localFI, PermitOverwrite)
    End Function

    ''' <summary>
    ''' Downloads a file from the FTP site to the local harddisk
    ''' </summary>
    ''' <param name="sourceFilename">Name or full path on the remote host</param>
    ''' <param name="targetFI">FileInfo object containing the local filename</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Download(ByVal sourceFilename As String, ByVal targetFI As FileInfo, Optional PermitOverwrite As Boolean = False) As Boolean
        'sanity check
        If targetFI.Exists And Not PermitOverwrite Then Throw New ApplicationException("Target file already exists")
        ' Like the overwrite check above, this throws to the caller instead of being shown and
        ' turned into False, because both sit outside the Try.
        If sourceFilename.Trim = "" Then Throw New ApplicationException("File not specified")

        'start the process
        Dim target As String

        'did we get a full or a local path
        If sourceFilename.Contains("/") Then
            target = AdjustDir(sourceFilename)
        Else
            target = CurrentDirectory & sourceFilename
        End If
        Dim URI As String = Hostname & target

        Try
            'setup the connection
            Dim ftp As FtpWebRequest = GetRequest(URI)
            ftp.Method = WebRequestMethods.Ftp.DownloadFile
            ' Binary mode copies bytes unchanged, without line-ending translation.
            ftp.UseBinary = True

            'get the file
            Using resp As FtpWebResponse = CType(ftp.GetResponse, FtpWebResponse)
                Using responseStream As Stream = resp.GetResponseStream
                    ' FileMode.Create truncates an existing file. That is only reached when
                    ' PermitOverwrite is set.
                    Using fs As FileStream = targetFI.Open(FileMode.Create, FileAccess.Write)
                        Try
                            Dim buffer As Byte() = New Byte(2047) {}
                            Dim read As Integer = 0
                            Do
                                read = responseStream.Read(buffer, 0, buffer.Length)
                                fs.Write(buffer, 0, read)
                            Loop Until read = 0
                            responseStream.Close()
                            fs.Flush()
                            fs.Close()
                        Catch ex As Exception
                            '' catch error and delete file only partially downloaded
                            fs.Close()
                            ' delete target file as it's incomplete
                            targetFI.Delete()
                            ' Rethrown after the partial file is removed, so the outer handler
                            ' shows the error and returns False.
                            Throw
                        End Try
                    End Using
                    responseStream.Close()
                End Using
                resp.Close()
            End Using
            Return True
        Catch ex As Exception
            ' The error notification is applied before the error is shown.
            CodeConstructionTools.ChangeNotification(ErrorNotification)
            CodeConstructionTools.DisplayError(ex, "DownloadFile: System was unable to complete the operation")
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Deletes a file on the remote host. Naming convension ist FtpDelete() to avoid overloading problems
    ''' </summary>
    ''' <param name="filename">Name of the file or full path</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FtpDelete(ByVal filename As String) As Boolean
        ' Resolved like the other file operations: a name with a slash is rooted, a bare name goes
        ' into the current directory.
        Dim target As String = Hostname & GetFullPath(filename)
        Dim ftp As FtpWebRequest = GetRequest(target)
        ftp.Method = WebRequestMethods.Ftp.DeleteFile

        Try
            Dim str As String = GetStringResponse(ftp)
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Checks for the existance of a file on the remote host
    ''' </summary>
    ''' <param name="filename">Name or full path of the file</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FtpFileExists(ByVal filename As String) As Boolean
        'try to get the filesize and swallow the error
        Try
            Dim size As Long = GetFileSize(filename)
            Return True
        Catch ex As Exception
            If TypeOf ex Is WebException Then
                ' 550 is the FTP reply for an unavailable file. Only that reply is read as "does
                ' not exist"; any other failure is rethrown.
                If ex.Message.Contains("550") Then
                    Return False
                Else
                    Throw
                End If
            Else
                Throw
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the filesize of a file on the remote host
    ''' </summary>
    ''' <param name="filename">Name or full path of the file</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFileSize(ByVal filename As String) As Long
        Try
            Dim target As String
            If filename.Contains("/") Then
                target = AdjustDir(filename)
            Else
                target = CurrentDirectory & filename
            End If

            Dim URI As String = Hostname & target
            Dim ftp As FtpWebRequest = GetRequest(URI)

            'specify the command
            ftp.Method = WebRequestMethods.Ftp.GetFileSize

            'get the response
            Dim str As String = GetStringResponse(ftp)

            'it looks like the response is the length of the file, 
            ' plus some other info, so read the content-length header instead
            Return GetSize(ftp)
        Catch ex As Exception
            ' A failure is raised to the caller; FtpFileExists reads a 550 reply as "does not exist".
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Renames a file on the remote host
    ''' </summary>
    ''' <param name="sourceFilename">Full path of orginal file</param>
    ''' <param name="newName">New name of the file (same path as original)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FtpRename(ByVal sourceFilename As String, ByVal newName As String) As Boolean
        Try
            'determine full paths
            Dim SourcePath As String = Me.GetFullPath(sourceFilename)
            ' Both names are resolved to full paths before comparing, so "a.txt" and "/dir/a.txt"
            ' match when the current directory is "/dir/". The comparison is case-sensitive.
            If Not FtpFileExists(SourcePath) Then Throw New FileNotFoundException("File " & SourcePath & " not found")

            Dim targetPath As String = Me.GetFullPath(newName)
            If targetPath = SourcePath Then Throw New ApplicationException("Source and target are the same")
            If Me.FtpFileExists(targetPath) Then Throw New ApplicationException("Target file " & targetPath & " already exists")

            'create the request
            Dim URI As String = Hostname & SourcePath
            Dim ftp As FtpWebRequest = GetRequest(URI)

            ftp.Method = WebRequestMethods.Ftp.Rename

            'specify the RenameTo property
            ftp.RenameTo = targetPath

            'Get the Response object
            'as there is no response from the server (unless an error is made), we assume everything is OK when there is no error. 
            'If there is an error, an exception will automatically thrown by .NET and catched
            Try
                Dim str As String = GetStringResponse(ftp)
            Catch ex As Exception
                Return False
            End Try

            Return True
        Catch ex As Exception
            CodeConstructionTools.DisplayError(ex, "FtpRename: System was unable to complete the operation ")
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Creates a directory on the remote host
    ''' </summary>
    ''' <param name="dirpath">Full path of the directory</param>
    ''' <returns></returns>
    ''' <remarks>Should work, but doesn't yet</remarks>
    Public Function FtpCreateDirectory(ByVal dirpath As String) As Boolean
        Try
            ' Directory paths are always rooted with AdjustDir and never joined to
            ' CurrentDirectory, so "docs" means "/docs".
            Dim URI As String = Hostname & Me.AdjustDir(dirpath)

            Dim ftp As FtpWebRequest = GetRequest(URI)
            ftp.Method = WebRequestMethods.Ftp.MakeDirectory

            'as there is no response from the server (unless an error is made), we assume everything is OK when there is no error. 
            'If there is an error, an exception will automatically thrown by .NET and catched
            Try
                Dim str As String = GetStringResponse(ftp)
            Catch ex As Exception
                Return False
            End Try

            Return True
        Catch ex As Exception
            CodeConstructionTools.DisplayError(ex, "FtpCreateDirectory: System was unable to complete the operation ")
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Deletes a directory on the remote host
    ''' </summary>
    ''' <param name="dirpath">Full path of the directory</param>
    ''' <returns></returns>
    ''' <remarks>Should work, but doesn't yet</remarks>
    Public Function FtpDeleteDirectory(ByVal dirpath As String) As Boolean
        Try
            ' As with creation, "docs" means "/docs" regardless of the current directory.
            Dim URI As String = Hostname & Me.AdjustDir(dirpath)

            Dim ftp As FtpWebRequest = GetRequest(URI)
            ftp.Method = WebRequestMethods.Ftp.RemoveDirectory

            'as there is no response from the server (unless an error is made), we assume everything is OK when there is no error. 
            'If there is an error, an exception will automatically thrown by .NET and catched
            Try
                Dim str As String = GetStringResponse(ftp)
            Catch ex As Exception
                Return False
            End Try

            Return True
        Catch ex As Exception
            CodeConstructionTools.DisplayError(ex, "FtpDeleteDirectory: System was unable to complete the operation ")
            Return False
        Finally
        End Try
    End Function
#End Region

#Region "Private methods"

#Region "support methods"
    ''' <summary>
    ''' Returns a preconfigured FtpWebRequest
    ''' </summary>
    ''' <param name="URI"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetRequest(ByVal URI As String) As FtpWebRequest
        Try
            'create the request
            Dim result As FtpWebRequest = CType(FtpWebRequest.Create(URI), FtpWebRequest)

            'Get the credentials
            result.Credentials = GetCredentials()

            ' Each request closes its control connection when done, so every operation logs in
            ' anew.
            result.KeepAlive = False
            Return result
        Catch ex As Exception
            CodeConstructionTools.DisplayError(ex, "GetRequest: System was unable to complete the operation ")
            ' Nothing is returned after the error is shown.
            Return Nothing
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Get the needed credentials. By default anonymous credentials are used
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCredentials() As ICredentials
        ' Username falls back to anonymous when unset or empty.
        Return New System.Net.NetworkCredential(Username, Password)
    End Function

    ''' <summary>
    ''' Accepts either a full path or a path relative to the current directory and returns a full path
    ''' </summary>
    ''' <param name="file"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFullPath(ByVal [file] As String) As String
        ' Any slash makes the name rooted: "sub/a.txt" becomes "/sub/a.txt", not a path under the
        ' current directory.
        If [file].Contains("/") Then
            Return AdjustDir([file])
        Else
            Return CurrentDirectory & [file]
        End If
    End Function

    ''' <summary>
    ''' Adjusts a directory name to a format suitable to be appended with a filename and be a target for file transfers
    ''' </summary>
    ''' <param name="path">Input path</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AdjustDir(ByVal path As String) As String
        ' Adds a leading slash only when missing: "a/b" gives "/a/b", and "/a/b" is unchanged.
        Return CStr(IIf(path.StartsWith("/"), "", "/")) & path
    End Function

    ''' <summary>
    ''' Gets the base directory (where necessary) for listing
    ''' </summary>
    ''' <param name="directory">A specific directory (optional)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDirectory(Optional ByVal directory As String = "") As String
        ' Records the listed path in _lastDirectory as a side effect. An explicit directory must
        ' start with "/"; otherwise the error is shown and an empty string is returned.
        Try
            Dim result As String

            'no directory specified
            If directory = "" Then
                result = Hostname & CurrentDirectory
                _lastDirectory = CurrentDirectory

                'directory is specified
            Else
                If Not directory.StartsWith("/") Then Throw New ApplicationException("Directory should start with /")
                result = Hostname & directory
                _lastDirectory = directory
            End If

            Return result
        Catch ex As Exception
            CodeConstructionTools.DisplayError(ex, "GetDirectory: System was unable to complete the operation ")
            Return String.Empty
        Finally
        End Try
    End Function
#End Region

#Region "get response"
    Private Function GetStringResponse(ByVal ftp As FtpWebRequest) As String
        Dim result As String = ""
        Try
            Using resp As FtpWebResponse = CType(ftp.GetResponse, FtpWebResponse)
                Dim size = resp.ContentLength

                Using datastream As Stream = resp.GetResponseStream
                    Using sr As New StreamReader(datastream)
                        result = sr.ReadToEnd()
                        sr.Close()
                    End Using
                    datastream.Close()
                End Using

                resp.Close()
            End Using

            ' A failure is raised to the caller, which reports it or returns False.
            Return result
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' The size comes from the response's ContentLength, which FtpWebResponse fills from the
    ''' server's reply to a size request.
    ''' </summary>
    Private Function GetSize(ByVal ftp As FtpWebRequest) As Long
        Dim result As Long

        Using resp As FtpWebResponse = CType(ftp.GetResponse, FtpWebResponse)
            result = resp.ContentLength
            resp.Close()
        End Using

        Return result
    End Function
#End Region
#End Region

#Region "Public properties"
    Public Property Hostname() As String
        Get
            If Not _hostname.StartsWith("ftp://") Then
                Return "ftp://" & _hostname
            Else
                Return _hostname
            End If
        End Get
        Set(ByVal value As String)
            _hostname = value
        End Set
    End Property
    Private _hostname As String

    Public Property Username() As String
        Get
            ' In Visual Basic an unset string compares equal to "", so an unset name also gives
            ' "anonymous".
            Return (IIf(_username = "", "anonymous", _username))
        End Get
        Set(ByVal value As String)
            _username = value
        End Set
    End Property
    Private _username As String

    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property
    Private _password As String

    Public Property Port() As Integer
        Get
            Return _port
        End Get
        Set(ByVal value As Integer)
            _port = value
        End Set
    End Property
    Private _port As Integer

    Public Property CurrentDirectory() As String
        Get
            ' Stored as given; the trailing slash is added on read, so "/docs" reads as "/docs/"
            ' and file names can be appended directly.
            Return _currentDirectory & CStr(IIf(_currentDirectory.EndsWith("/"), "", "/"))
        End Get
        Set(ByVal value As String)
            ' Only absolute paths are accepted.
            If Not value.StartsWith("/") Then Throw New ApplicationException("Directory should start with /")
            _currentDirectory = value
        End Set
    End Property
    Private _currentDirectory As String
#End Region

#Region "Public logging routine"
    Public Sub ChangeSuccessNotification(newNotification As INotification)
        SuccessNotification = newNotification
    End Sub

    Public Sub ChangeErrorNotification(newNotification As INotification)
        ErrorNotification = newNotification
    End Sub
#End Region
End Class
End Namespace
