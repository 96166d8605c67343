Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.VisualBasic
Imports System.Diagnostics


Public Class Form1

    ''' <summary>
    ''' Program path that btnOK_Click starts; it must be set before that handler runs.
    ''' </summary>
    Public NewProcess As String



    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Starts NewProcess and then closes this form.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start(NewProcess)
        Close()
    End Sub
End Class
