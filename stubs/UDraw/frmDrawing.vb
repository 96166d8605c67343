' Stand-in for the UDraw drawing editor (an outside program no registry serves): a plain stand-in, not an editor.
' frmDrawing is one shared window that opens the drawing it is given (the preloaded image, else Drawings\<id> when
' it holds an image, else Drawings\<id>.jpg, else a blank page of DrawingWidth x DrawingHeight), shows it, and on
' btnExit saves it as Drawings\<id> (PNG) and Drawings\<id>.jpg and hides; btnCancel hides without saving.
' The drawing options the program sets (north arrow, colour, locating-for, ...) are kept and change nothing.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Forms

Namespace UDraw
    Public Module GlobalVariables
        ''' <summary>True while the drawing shown is not yet saved to its files.</summary>
        Public SavableChanges As Boolean
    End Module

    Public Class frmDrawing
        Inherits Form

        Private Shared _instance As frmDrawing

        Private ReadOnly _picture As New PictureBox()
        Public WithEvents btnExit As New Button()
        Public WithEvents btnCancel As New Button()

        Public Property FormType As Integer
        Public Property NorthArrowPrompt As Boolean
        Public Property Colour As Boolean
        Public Property LocatingFor As Boolean
        Public Property LocatingForType As Integer
        Public Property LineColourPreset As Boolean
        Public Property UtilityCategories As Boolean
        Public Property MultiviewNorthSticker As Boolean
        Public Property SetDrawingID As Integer
        Public Property SetDrawingType As Integer
        Public Property SetDrawingObj As Object
        Public Property DrawingWidth As Integer
        Public Property DrawingHeight As Integer
        Public Property PrimaryID As Integer
        Public Property AssignmentID As Integer
        Public Property PreLoadedImage As Image

        Public Shared Function GetInstance() As frmDrawing
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmDrawing()
            Return _instance
        End Function

        Private Sub New()
            Text = "Drawing"
            Size = New Size(800, 600)
            _picture.Dock = DockStyle.Fill
            _picture.SizeMode = PictureBoxSizeMode.Zoom
            _picture.BackColor = Color.Gray
            Dim buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
            btnExit.Text = "Save && Exit"
            btnExit.AutoSize = True
            btnCancel.Text = "Cancel"
            btnCancel.AutoSize = True
            buttons.Controls.Add(btnExit)
            buttons.Controls.Add(btnCancel)
            Controls.Add(_picture)
            Controls.Add(buttons)
        End Sub

        Private ReadOnly Property DrawingFile As String
            Get
                Return Path.Combine(Application.StartupPath, "Drawings", SetDrawingID.ToString())
            End Get
        End Property

        ''' <summary>Opens the drawing set by SetDrawingID and the properties before it.</summary>
        Public Sub Init()
            Text = "Drawing " & SetDrawingID
            Dim image As Image = Nothing
            If PreLoadedImage IsNot Nothing Then
                image = New Bitmap(PreLoadedImage)
            Else
                image = ReadImage(DrawingFile)
                If image Is Nothing Then image = ReadImage(DrawingFile & ".jpg")
            End If
            GlobalVariables.SavableChanges = PreLoadedImage IsNot Nothing OrElse Not File.Exists(DrawingFile & ".jpg")
            If image Is Nothing Then
                image = New Bitmap(Math.Max(1, DrawingWidth), Math.Max(1, DrawingHeight))
                Using g As Graphics = Graphics.FromImage(image)
                    g.Clear(Color.White)
                End Using
            End If
            If _picture.Image IsNot Nothing Then _picture.Image.Dispose()
            _picture.Image = image
        End Sub

        ''' <summary>The image in the file, read without keeping the file open; Nothing when it holds none.</summary>
        Private Shared Function ReadImage(ByVal fileName As String) As Image
            If Not File.Exists(fileName) Then Return Nothing
            Try
                Using stream As New MemoryStream(File.ReadAllBytes(fileName)), image As Image = Image.FromStream(stream)
                    Return New Bitmap(image)
                End Using
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
            If _picture.Image IsNot Nothing Then
                Directory.CreateDirectory(Path.GetDirectoryName(DrawingFile))
                _picture.Image.Save(DrawingFile, ImageFormat.Png)
                _picture.Image.Save(DrawingFile & ".jpg", ImageFormat.Jpeg)
            End If
            GlobalVariables.SavableChanges = False
            Hide()
        End Sub

        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
            GlobalVariables.SavableChanges = False
            Hide()
        End Sub

        ''' <summary>Closing the window by its frame cancels, like btnCancel; the one window stays for the next drawing.</summary>
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                btnCancel.PerformClick()
            End If
        End Sub
    End Class
End Namespace

Namespace UDraw.Resources
    Public Module Resources
        ''' <summary>A new drawing with nothing on it: an empty file, which opens as a blank page.</summary>
        Public ReadOnly Property emptyDrawing As Byte()
            Get
                Return New Byte() {}
            End Get
        End Property
    End Module
End Namespace
