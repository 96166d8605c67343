Imports System.IO.Pipes
Imports System.ComponentModel

Public Class MultiViewListener
    Private PipeServer As NamedPipeServerStream
    Private FormIsClosing As Boolean = False
    Private img As Image = Nothing
    Private PrimaryID As Integer = 0
    Private MultiviewThread As System.ComponentModel.BackgroundWorker

    Public Sub Terminate()
        FormIsClosing = True
        If Not IsNothing(PipeServer) Then PipeServer.Close()
    End Sub

    Public Sub Run(ByVal thisThread As BackgroundWorker)
        MultiviewThread = thisThread
        Dim WaiterCallback As New AsyncCallback(AddressOf Waiter)

        Do While Not FormIsClosing
            PipeServer = New NamedPipeServerStream("UtiLocateImage", PipeDirection.InOut, 2, PipeTransmissionMode.Byte, PipeOptions.Asynchronous)
            PipeServer.BeginWaitForConnection(WaiterCallback, 0)
            Do While Not FormIsClosing AndAlso PipeServer IsNot Nothing
                System.Threading.Thread.Sleep(1)
            Loop

            If Not FormIsClosing AndAlso PipeServer IsNot Nothing Then PipeServer.Close()
        Loop
    End Sub

    Private Sub Waiter(ByVal result As IAsyncResult)
        Try
            PipeServer.EndWaitForConnection(result)
            Dim ss As StreamString = New StreamString(PipeServer)
            Dim I As Image = ss.ReadImage
            PrimaryID = ss.PrimaryID
            img = I
            MultiviewThread.ReportProgress(1)
        Catch ex As Exception

        Finally
            ' The pipe is closed after a good read and after a failed one, so Run listens again.
            If Not IsNothing(PipeServer) Then PipeServer.Close()
            PipeServer = Nothing
        End Try
    End Sub

    Public Function GetImage() As Image
        Return img
    End Function
    Public Function getPrimaryID() As Integer
        Return PrimaryID
    End Function
    Public Delegate Sub UpdateTextFromThreadDelegate(ByVal I As Image)
    Private Sub AppendTextFromThread(ByVal I As Image)
    End Sub

    Public Sub SimpleThreadedMethod()
        Dim TheTime As String = ""
        While Not FormIsClosing
            Dim newTime As String = DateTime.Now.ToString()
            If TheTime <> newTime Then
                TheTime = newTime
            End If
        End While
    End Sub
End Class
