' Stand-in for the twips/pixels conversions of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6,
' not to be had on this machine): 1440 twips an inch, at the screen's resolution.
Imports System.Drawing

Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        Private _dpiX As Single
        Private _dpiY As Single

        Private Sub ReadResolution()
            If _dpiX > 0 Then Return
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                _dpiX = g.DpiX
                _dpiY = g.DpiY
            End Using
        End Sub

        Public Function TwipsToPixelsX(ByVal x As Double) As Double
            ReadResolution()
            Return x * _dpiX / 1440
        End Function

        Public Function TwipsToPixelsY(ByVal y As Double) As Double
            ReadResolution()
            Return y * _dpiY / 1440
        End Function

        Public Function PixelsToTwipsX(ByVal x As Double) As Double
            ReadResolution()
            Return x * 1440 / _dpiX
        End Function

        Public Function PixelsToTwipsY(ByVal y As Double) As Double
            ReadResolution()
            Return y * 1440 / _dpiY
        End Function
    End Module
End Namespace
