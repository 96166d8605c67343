''' <summary>
''' Parameter step for reports without parameters: it always succeeds.
''' </summary>
Public Class ParametersNone
    Implements IGetParameters


    Public Function getParameterValues() As Boolean Implements IGetParameters.getParameterValues
        Return True
    End Function
End Class
