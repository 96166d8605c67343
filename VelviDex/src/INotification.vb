''' <summary>
''' Contract for any object that can be given a text message to report.
''' </summary>
Public Interface INotification
	Sub Notify(ByVal Message As String)
End Interface
