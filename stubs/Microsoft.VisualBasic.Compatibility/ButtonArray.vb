' Stand-in for the VB6 compatibility library's ButtonArray control array (Microsoft.VisualBasic.Compatibility.VB6, not to
' be had on this machine): buttons join the array with SetIndex, GetIndex gives a button's index back, the array's
' default property gives the button at an index, and a click on any member raises the array's Click with that button
' as sender.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Class ButtonArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _buttons As New Dictionary(Of Short, Button)

        Public Event Click As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As Button
            Get
                Return _buttons(index)
            End Get
        End Property

        Public Sub SetIndex(ByVal button As Button, ByVal index As Short)
            If _buttons.ContainsKey(index) Then RemoveHandler _buttons(index).Click, AddressOf MemberClick
            _buttons(index) = button
            AddHandler button.Click, AddressOf MemberClick
        End Sub

        Public Function GetIndex(ByVal button As Button) As Short
            For Each pair As KeyValuePair(Of Short, Button) In _buttons
                If pair.Value Is button Then Return pair.Key
            Next
            Throw New ArgumentException("The button is not a member of this array.", "button")
        End Function

        Private Sub MemberClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
