Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports DirectShowLib

''' <summary>
''' Takes a still picture with the first video input device (DirectShow capture graph with a sample
''' grabber). OK hands the last picture taken back in bitmap; Cancel leaves bitmap Nothing.
''' </summary>
Public Class frmCaptureImage
    Public bitmap As Bitmap
    Private graph As IFilterGraph2
    Private grabber As ISampleGrabber
    Private videoWidth As Integer
    Private videoHeight As Integer

    Private Sub frmCaptureImage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Dim devices As DsDevice() = DsDevice.GetDevicesOfCat(FilterCategory.VideoInputDevice)
            If devices.Length = 0 Then
                MsgBox("No camera was found on this computer.", MsgBoxStyle.Exclamation, "NO CAMERA")
                btnCapture.Enabled = False
                Exit Sub
            End If
            lblCamera.Text = devices(0).Name
            graph = CType(New FilterGraph(), IFilterGraph2)
            Dim source As IBaseFilter = Nothing
            DsError.ThrowExceptionForHR(graph.AddSourceFilterForMoniker(devices(0).Mon, Nothing, devices(0).Name, source))

            grabber = CType(New SampleGrabber(), ISampleGrabber)
            Dim media As New AMMediaType
            media.majorType = MediaType.Video
            media.subType = MediaSubType.RGB24
            media.formatType = FormatType.VideoInfo
            DsError.ThrowExceptionForHR(grabber.SetMediaType(media))
            DsUtils.FreeAMMediaType(media)
            DsError.ThrowExceptionForHR(grabber.SetBufferSamples(True))
            DsError.ThrowExceptionForHR(graph.AddFilter(CType(grabber, IBaseFilter), "Grabber"))

            Dim builder As ICaptureGraphBuilder2 = CType(New CaptureGraphBuilder2(), ICaptureGraphBuilder2)
            DsError.ThrowExceptionForHR(builder.SetFiltergraph(graph))
            DsError.ThrowExceptionForHR(builder.RenderStream(PinCategory.Capture, MediaType.Video, source, Nothing, CType(grabber, IBaseFilter)))

            media = New AMMediaType
            DsError.ThrowExceptionForHR(grabber.GetConnectedMediaType(media))
            Dim header As VideoInfoHeader = CType(Marshal.PtrToStructure(media.formatPtr, GetType(VideoInfoHeader)), VideoInfoHeader)
            videoWidth = header.BmiHeader.Width
            videoHeight = header.BmiHeader.Height
            DsUtils.FreeAMMediaType(media)
            DsError.ThrowExceptionForHR(CType(graph, IMediaControl).Run())
        Catch ex As Exception
            ReportError(ex, "frmCaptureImage_Load: The camera could not be started", "ERROR IN frmCaptureImage_Load")
            btnCapture.Enabled = False
        End Try
    End Sub

    Private Sub btnCapture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCapture.Click
        Dim size As Integer = 0
        DsError.ThrowExceptionForHR(grabber.GetCurrentBuffer(size, IntPtr.Zero))
        Dim buffer As IntPtr = Marshal.AllocCoTaskMem(size)
        Try
            DsError.ThrowExceptionForHR(grabber.GetCurrentBuffer(size, buffer))
            ' The frame is bottom-up RGB24 with rows padded to four bytes.
            Using frame As New Bitmap(videoWidth, videoHeight, (videoWidth * 3 + 3) And Not 3, PixelFormat.Format24bppRgb, buffer)
                bitmap = frame.Clone(New Rectangle(0, 0, videoWidth, videoHeight), PixelFormat.Format24bppRgb)
            End Using
            bitmap.RotateFlip(RotateFlipType.RotateNoneFlipY)
            picPreview.Image = bitmap
            btnOK.Enabled = True
        Finally
            Marshal.FreeCoTaskMem(buffer)
        End Try
    End Sub

    Private Sub frmCaptureImage_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If graph IsNot Nothing Then CType(graph, IMediaControl).Stop()
        If DialogResult <> DialogResult.OK Then bitmap = Nothing
    End Sub
End Class
