' Stand-in for the ZetaCompressionLibrary (CompressionHelper), an outside library no registry serves.
' The work is handed on to SharpZipLib. Compression always writes gzip; decompression detects the
' format of the stored bytes: zip ("PK"), gzip (1F 8B) or zlib (78 xx); other bytes come back as they are.
Imports System.IO
Imports ICSharpCode.SharpZipLib.GZip
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams

Namespace ZetaCompressionLibrary
    Public NotInheritable Class CompressionHelper
        Private Sub New()
        End Sub

        Public Shared Function CompressBytes(ByVal bytes As Byte()) As Byte()
            If bytes Is Nothing Then Return Nothing
            Using output As New MemoryStream()
                Using gzip As New GZipOutputStream(output)
                    gzip.IsStreamOwner = False
                    gzip.Write(bytes, 0, bytes.Length)
                End Using
                Return output.ToArray()
            End Using
        End Function

        ''' <summary>Nothing in gives Nothing back (a query that found no row).</summary>
        Public Shared Function DecompressBytes(ByVal bytes As Byte()) As Byte()
            If bytes Is Nothing Then Return Nothing
            Using input As New MemoryStream(bytes), output As New MemoryStream()
                If bytes.Length >= 4 AndAlso bytes(0) = &H50 AndAlso bytes(1) = &H4B Then
                    Using zip As New ZipInputStream(input)
                        If zip.GetNextEntry() Is Nothing Then Return New Byte() {}
                        zip.CopyTo(output)
                    End Using
                ElseIf bytes.Length >= 2 AndAlso bytes(0) = &H1F AndAlso bytes(1) = &H8B Then
                    Using gzip As New GZipInputStream(input)
                        gzip.CopyTo(output)
                    End Using
                ElseIf bytes.Length >= 2 AndAlso (bytes(0) And &HF) = 8 AndAlso (CInt(bytes(0)) * 256 + bytes(1)) Mod 31 = 0 Then
                    Using zlib As New InflaterInputStream(input)
                        zlib.CopyTo(output)
                    End Using
                Else
                    Return bytes
                End If
                Return output.ToArray()
            End Using
        End Function
    End Class
End Namespace
