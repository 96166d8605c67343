Imports System
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' List box where each entry is a SeldenorItem drawn with its own brush. The DrawItem event is
''' raised only when DrawMode is OwnerDrawFixed or OwnerDrawVariable.
''' </summary>
Public Class ColourListbox
    Inherits ListBox
    Sub New()
        MyBase.New()
        ' The list box's own collection (CreateItemCollection), so entries added through it are the ones painted.
        classItems = MyBase.Items
        DrawMode = DrawMode.OwnerDrawFixed
    End Sub
    Protected Overrides Function CreateItemCollection() As ObjectCollection
        Return New Items(Me)
    End Function
    Private classItems As Items
    Protected Overrides Sub RefreshItem(ByVal index As Integer)
        MyBase.RefreshItem(index)
    End Sub
    Protected Overrides Sub SetItemsCore(ByVal items As System.Collections.IList)
        MyBase.SetItemsCore(items)
    End Sub
    Public Property Items(ByVal num As Integer) As SeldenorItem
        Get
            ' Throws InvalidCastException if the entry at num was added without being wrapped in a
            ' SeldenorItem.
            Return CType(classItems.item(num), SeldenorItem)
        End Get
        Set(ByVal value As SeldenorItem)
            classItems.item(num) = value
        End Set
    End Property
    Public ReadOnly Property Items As Items
        Get
            Return classItems
        End Get
    End Property
    Public Sub DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MyBase.DrawItem
        e.DrawBackground()
        ' Late bound through sender. When the list is empty, only the background and focus
        ' rectangle are drawn.
        If (sender.items.count > 0) Then
            ' The text comes from SeldenorItem.toString and is painted with that item's brush.
            e.Graphics.DrawString(sender.Items(e.Index).ToString(), e.Font, sender.items(e.Index).colour, e.Bounds, StringFormat.GenericDefault)
        End If
        e.DrawFocusRectangle()
    End Sub
End Class
Public Class Items
    Inherits System.Windows.Forms.ListBox.ObjectCollection
    Private classListbox As ListBox
    Sub New(ByVal Listbox As ListBox)
        MyBase.New(Listbox)
        classListbox = Listbox
    End Sub
    Public Overloads Sub add(ByVal item As Object, ByVal colour As Brush)
        ' Only the item's text is kept, so the original object cannot be recovered from the list.
        Dim Litem As New SeldenorItem(item.ToString, colour)
        MyBase.Add(Litem)
    End Sub
    Public Overloads Function add(ByVal item As Object) As Integer
        ' The brush is built from ForeColor at the time of adding. Changing ForeColor later does
        ' not recolour entries that already exist.
        Dim Litem As New SeldenorItem(item, New SolidBrush(classListbox.ForeColor))
        Return MyBase.Add(Litem)
    End Function

End Class
''' <summary>
''' Pairs display text with a brush. toString returns the text, which is what the list shows.
''' </summary>
Public Class SeldenorItem
    Private classColour As Brush
    Private classText As String
    Sub New(ByVal text As String, ByVal colour As Brush)
        classText = text
        classColour = colour
    End Sub
    Public Property text As String
        Get
            Return classText
        End Get
        Set(value As String)
            classText = value
        End Set
    End Property
    Public Property colour As Brush
        Get
            Return classColour
        End Get
        Set(value As Brush)
            classColour = value
        End Set
    End Property
    Overrides Function toString() As String
        Return classText
    End Function
End Class
