Imports System.IO
Imports System.Text

Public Class StreamString
    Private ioStream As Stream
    Private streamEncoding As UnicodeEncoding
    Public PrimaryID As Integer

    Public Sub New(ByVal ioStream As Stream)
        Me.ioStream = ioStream
        streamEncoding = New UnicodeEncoding()
    End Sub

    Public Function ReadString() As String
        Dim len As Integer
        len = ioStream.ReadByte() * 256
        len = len + ioStream.ReadByte()
        Dim inBuffer() As Byte = New Byte(len) {}
        ioStream.Read(inBuffer, 0, len)

        Return streamEncoding.GetString(inBuffer, 0, len)

    End Function

    Public Function ReadImage() As Image
        Dim verifybuffer(4) As Byte
        ioStream.Read(verifybuffer, 0, 4)
        PrimaryID = BitConverter.ToInt32(verifybuffer, 0)

        Dim inBuffer() As Byte = New Byte(32768) {}
        Using ms As New MemoryStream()
            While True
                Dim bytesRead As Integer = ioStream.Read(inBuffer, 0, inBuffer.Length)
                If bytesRead <= 0 Then
                    Return byteArrayToImage(ms.ToArray())
                End If
                ms.Write(inBuffer, 0, bytesRead)
            End While
        End Using
    End Function

    Public Function WriteString(ByVal outString As String) As Integer
        Dim outBuffer As Byte()
        outBuffer = streamEncoding.GetBytes(outString)
        Dim len As Integer = outBuffer.Length
        If len > UInt16.MaxValue Then
            len = UInt16.MaxValue
        End If
        ioStream.WriteByte(CByte(len \ 256))
        ioStream.WriteByte(CByte(len And 255))
        ioStream.Write(outBuffer, 0, len)
        ioStream.Flush()

        Return outBuffer.Length + 2
    End Function

    Public Sub WriteImage(ByVal buffer As Byte())
        ioStream.Write(buffer, 0, buffer.Length)
        ioStream.Flush()
    End Sub

    Public Function byteArrayToImage(byteArrayIn As Byte()) As Image
        Dim ms As New MemoryStream(byteArrayIn)
        Return Image.FromStream(ms)
    End Function
End Class
