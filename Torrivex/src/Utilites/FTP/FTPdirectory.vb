Namespace Utilites.FTP

    ''' <summary>
    ''' A parsed directory listing (ListDirectoryDetail): one FTPfileInfo per line of the server's
    ''' Unix-style "ls -l" reply, all under the listed path.
    ''' </summary>
    Public Class FTPdirectory
        Inherits List(Of FTPfileInfo)

        Public Sub New(ByVal listing As String, ByVal path As String)
            For Each line As String In listing.Split(vbCr)
                If line.Trim <> "" Then Me.Add(New FTPfileInfo(line, path))
            Next
        End Sub
    End Class

    ''' <summary>
    ''' One line of a listing, e.g. "-rw-r--r-- 1 ftp ftp 512 Jan 01 10:00 a.xml": the name is what
    ''' follows the eighth field. FullName is the file's path on the server.
    ''' </summary>
    Public Class FTPfileInfo
        Public ReadOnly Filename As String
        Public ReadOnly Path As String

        Public Sub New(ByVal line As String, ByVal path As String)
            Dim fields() As String = line.Trim.Split(New Char() {" "c}, 9, StringSplitOptions.RemoveEmptyEntries)
            Filename = fields(fields.Length - 1).Trim
            Me.Path = path
        End Sub

        Public ReadOnly Property FullName As String
            Get
                Return Path & If(Path.EndsWith("/"), "", "/") & Filename
            End Get
        End Property
    End Class

End Namespace
