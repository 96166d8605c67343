''' <summary>
''' Plays a sound file through the Windows PlaySound function in winmm.dll each time Notify runs,
''' ignoring the message text. The file path comes from the constructor. The SND_ASYNC flag lets the
''' call return while the sound plays, so Notify does not block. Exceptions from the call are
''' swallowed, and Notify does not use PlayWav's success result.
''' </summary>
Public Class NotifySound : Implements iNotification


#Region "Variables"

        Private Const SND_FILENAME As Integer = &H20000
        Private Const SND_ASYNC As Integer = 1

    Private filename As String

#End Region

#Region "API Calls"

        'This function calls the APIs to play the sound
        Private Declare Auto Function PlaySound Lib "winmm.dll" (ByVal lpszSoundName As String,
                                          ByVal hModule As Int32,
                                          ByVal dwFlags As Integer) As Integer

#End Region
    Public Sub New(File As String)
        filename = File
    End Sub

        Public Sub Notify(ByVal message As String) Implements iNotification.Notify
            PlayWav(filename)
        End Sub

#Region "Methods"


        Private Function PlayWav(ByVal fileFullPath As String) As Boolean
            Dim intReturn As Integer = 0
            Try
                intReturn = PlaySound(fileFullPath, 0, SND_ASYNC)
            Catch
            End Try
            Return (intReturn <> 0)
        End Function
#End Region
    End Class
