Public Class CustomTooltip
    ''' <summary>
    ''' One shared control backs every tooltip, so each call replaces the text and size of the last
    ''' one shown.
    ''' </summary>
    Private Shared instance As CustomTooltip = New CustomTooltip

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Shared Sub ShowTooltip(ByVal parent As Control, _
          ByVal placement As Popup.ePlacement, ByVal text As String)
        With instance
            'подбираем подходящий размер Label'а под текст тултипа
            Dim g As Graphics = .CreateGraphics()
            Dim i As Integer = 100
            Dim textSize As Drawing.SizeF
            ' Widens the measuring box by about root two each pass (100, 141, 199…) until the
            ' wrapped text is shorter than the box is wide, so long text grows into a rough square
            ' rather than a tall column.
            While True
                textSize = g.MeasureString(text, .Font, New Drawing.SizeF(i, Integer.MaxValue))
                If textSize.Height < i Then
                    Exit While
                End If
                i *= 1.414
            End While
            g.Dispose()

            'устанавливаем надпись и размер тултипа
            .Label1.Width = CInt(textSize.Width) + 1
            .Label1.Height = CInt(textSize.Height) + 1
            .Label1.Text = text
            .Size = New Size(.Label1.Width + 16, .Label1.Height + 16)

            'создаем и показываем popup с тултипом
            Dim p As New Popup(instance, parent)
            p.HorizontalPlacement = placement
            p.AnimationSpeed = 0
            p.ShowShadow = False
            p.Show()
        End With
    End Sub
End Class
