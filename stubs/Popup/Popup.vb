' Stand-in for the outside Popup window class (global namespace; no registry serves it) that CustomTooltip shows its
' tooltip control in: a small working replacement over ToolStripDropDown. Show opens the content just below the parent
' control, its left edge on the parent's left (ePlacement.Left) or its right edge on the parent's right (Right); it
' closes when the user clicks elsewhere. There is no opening animation, so AnimationSpeed is kept and does nothing.
Imports System.Drawing
Imports System.Windows.Forms

Public Class Popup
    Inherits ToolStripDropDown

    Public Enum ePlacement
        Left
        Right
    End Enum

    Private ReadOnly _content As Control
    Private ReadOnly _parent As Control

    Public Property HorizontalPlacement As ePlacement
    Public Property AnimationSpeed As Integer

    Public Property ShowShadow As Boolean
        Get
            Return DropShadowEnabled
        End Get
        Set(ByVal value As Boolean)
            DropShadowEnabled = value
        End Set
    End Property

    Public Sub New(ByVal content As Control, ByVal parent As Control)
        _content = content
        _parent = parent
        AutoSize = False
        Padding = Padding.Empty
        Dim host As New ToolStripControlHost(content) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False}
        Items.Add(host)
    End Sub

    Public Overloads Sub Show()
        Items(0).Size = _content.Size
        Size = _content.Size
        Dim x As Integer = If(HorizontalPlacement = ePlacement.Right, _parent.Width - _content.Width, 0)
        MyBase.Show(_parent, New Point(x, _parent.Height))
    End Sub
End Class
