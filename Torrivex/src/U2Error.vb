''' <summary>
''' Shows an error to the user the way the library does.
''' </summary>
Public Class U2Error
    Public Shared Sub DisplayError(ByVal ex As Exception)
        VelviDexError.DisplayError(ex)
    End Sub
End Class
