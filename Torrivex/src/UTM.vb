''' <summary>
''' Stores one UTM position whose zone, hemisphere, easting and northing are fixed at construction
''' and read through properties. Convergence and scale are optional and kept only in private fields
''' that no property returns.
''' </summary>
Public Class UTM
    Public ReadOnly Property zone As Integer
        Get
            Return _zone
        End Get
    End Property

    Public ReadOnly Property Hemisphere As String
        Get
            Return _hemisphere
        End Get
    End Property

    Public ReadOnly Property Easting As Double
        Get
            Return _easting
        End Get
    End Property

    Public ReadOnly Property Northing As Double
        Get
            Return _northing
        End Get
    End Property

    Private _zone As Integer
    Private _hemisphere As String
    Private _easting, _northing, _convergence, _scale As Double
    Public Sub New(ByVal Zone As Integer, ByVal Hemisphere As String, ByVal Easting As Double, ByVal Northing As Double, Optional ByVal Convergence As Double = 0, Optional ByVal Scale As Double = 0)
        _zone = Zone
        _hemisphere = Hemisphere
        _easting = Easting
        _northing = Northing
        ' The checks only skip assigning zero, which the fields already hold.
        If Convergence <> 0 Then _convergence = Convergence
        If Scale <> 0 Then _scale = Scale

    End Sub

End Class
