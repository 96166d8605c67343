Imports System.ComponentModel

<ToolboxBitmap(GetType(VerticalLabel), "Varticallabel.ico")>
Public Class VerticalLabel
    Inherits Control

    Private labelText As String
    Private components As System.ComponentModel.Container

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Component Designer generated code "
    <DebuggerStepThrough>
    Private Sub InitializeComponent()
        Me.Size = New Size(24, 100)
    End Sub
#End Region

    ''' <summary>
    ''' MyBase.OnPaint runs before the drawing, so Paint handlers draw underneath this text.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' create a pen for the border and a brush for the background
        Dim borderColor As Color
        Dim p As New System.Drawing.Pen(borderColor, 0)
        Dim b As New System.Drawing.SolidBrush(borderColor)

        ' create a brush to draw the text in the foreground color
        Dim textBrush As New System.Drawing.SolidBrush(Me.ForeColor)

        MyBase.OnPaint(e)

        Dim h, w As Single
        w = Me.Size.Width
        h = Me.Size.Height

        ' draw the border and background onto the graphics surface
        ' This must be done before the rotation is done.
        e.Graphics.DrawRectangle(p, 0, 0, w, h)
        e.Graphics.FillRectangle(b, 0, 0, w, h)

        ' rotate it
        e.Graphics.TranslateTransform(0, h)
        ' After the origin moves to the bottom-left and turns 270 degrees, x runs up the control
        ' and y runs right.
        e.Graphics.RotateTransform(270)

        ' draw the string
        e.Graphics.DrawString(labelText, Me.Font, textBrush, 0, 0)

        p.Dispose()
        b.Dispose()
        textBrush.Dispose()

    End Sub


    ''' <summary>
    ''' The rotation depends on the height, so a resize must repaint.
    ''' </summary>
    Private Sub VerticalLabel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Invalidate()
    End Sub

    Public Overrides Property Text As String
        Get
            Return labelText
        End Get
        Set(value As String)
            ' MyBase.Text is never set, so the text lives only in labelText.
            labelText = value
            Me.Invalidate()
        End Set
    End Property

End Class
