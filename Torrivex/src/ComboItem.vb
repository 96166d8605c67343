''' <summary>
''' An entry of a ComboBox or ListBox: the database id and the text shown.
''' </summary>
Public Class ComboItem
    Implements IComparable

    Public ID As Object
    Public name As String = String.Empty

    Public Sub New()
    End Sub

    Public Sub New(ByVal ID As Object, ByVal name As String)
        Me.ID = ID
        Me.name = name
    End Sub

    Public Overrides Function ToString() As String
        Return name
    End Function

    ''' <summary>0 when obj is a ComboItem with the same ID.</summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim other As ComboItem = TryCast(obj, ComboItem)
        If other Is Nothing Then Return 1
        Return String.Compare(CStr(If(ID, "")), CStr(If(other.ID, "")), StringComparison.Ordinal)
    End Function
End Class

''' <summary>ComboItems by id.</summary>
Public Class ComboDictionary
    Inherits Dictionary(Of Integer, ComboItem)
End Class
