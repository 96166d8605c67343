''' <summary>
''' Holds one named parameter and its value as text, both set at construction.
''' </summary>
Public Class SQLParameter
	Public ParameterName As String
	Public ParameterValue As String

	Public Sub New(NewParameterName As String, NewParameterValue As String)
		ParameterName = NewParameterName
		ParameterValue = NewParameterValue
	End Sub
End Class
