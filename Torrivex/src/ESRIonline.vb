''' <summary>
''' Shows a web page in a browser control and captures the browser's on-screen area as a bitmap,
''' either to the clipboard or to a PNG that is passed to frmComplete, which must already be
''' assigned. Setting URL navigates the page straight away.
''' </summary>
Friend Class ESRIonline

    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
            ' _URL is already stored before this line runs, so a string that is not a valid
            ' absolute URI throws here and leaves the old page showing.
            Me.WebBrowser1.Url = New Uri(_URL)
        End Set
    End Property
    Private _URL As String
    Public frmComplete As frmCompletions

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim img As New Bitmap(WebBrowser1.Width, WebBrowser1.Height)
        Dim gd As Graphics = Graphics.FromImage(img)
        Dim p As Point = Me.PointToScreen(WebBrowser1.Location)
        ' Copies screen pixels, so any window covering the browser is captured as well.
        gd.CopyFromScreen(p.X, p.Y, 0, 0, img.Size)
        gd.Dispose()
        System.Windows.Forms.Clipboard.SetImage(img)
        img.Dispose()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try

            Dim img As New Bitmap(WebBrowser1.Width, WebBrowser1.Height)
            Dim gd As Graphics = Graphics.FromImage(img)
            Dim p As Point = Me.PointToScreen(WebBrowser1.Location)
            gd.CopyFromScreen(p.X, p.Y, 0, 0, img.Size)
            ' The file always has the same name, so each capture overwrites the last one.
            img.Save(Application.StartupPath & "\" & "test.png")
            gd.Dispose()
            img.Dispose()

            frmComplete.AddESRIImagetoDocuments(True, "test.png", Application.StartupPath & "\" & "test.png")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
