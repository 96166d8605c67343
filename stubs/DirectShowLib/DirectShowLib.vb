' Stand-in for DirectShowLib (an outside wrapper of Windows' DirectShow camera API, which no registry serves and this
' machine lacks): a plain stand-in for a camera. It lists one video input device, and its graph, capture builder and
' sample grabber accept the still-capture calls and hand out one blank (white) 640 x 480 RGB24 frame, so the
' program's capture path runs. Only the members the program calls are here.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes

Namespace DirectShowLib
    Public NotInheritable Class FilterCategory
        Private Sub New()
        End Sub
        Public Shared ReadOnly VideoInputDevice As New Guid("860bb310-5d01-11d0-bd3b-00a0c911ce86")
    End Class

    Public NotInheritable Class PinCategory
        Private Sub New()
        End Sub
        Public Shared ReadOnly Capture As New Guid("fb6c4281-0353-11d1-905f-0000c0cc16ba")
    End Class

    Public NotInheritable Class MediaType
        Private Sub New()
        End Sub
        Public Shared ReadOnly Video As New Guid("73646976-0000-0010-8000-00aa00389b71")
    End Class

    Public NotInheritable Class MediaSubType
        Private Sub New()
        End Sub
        Public Shared ReadOnly RGB24 As New Guid("e436eb7d-524f-11ce-9f53-0020af0ba770")
    End Class

    Public NotInheritable Class FormatType
        Private Sub New()
        End Sub
        Public Shared ReadOnly VideoInfo As New Guid("05589f80-c356-11ce-bf01-00aa0055595a")
    End Class

    ''' <summary>A Guid where the API takes one by reference or as Nothing.</summary>
    Public Class DsGuid
        Private ReadOnly _guid As Guid

        Public Sub New(ByVal g As Guid)
            _guid = g
        End Sub

        Public Shared Widening Operator CType(ByVal g As Guid) As DsGuid
            Return New DsGuid(g)
        End Operator
    End Class

    Public Class DsDevice
        Private ReadOnly _name As String

        Private Sub New(ByVal name As String)
            _name = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        ''' <summary>The stand-in device has no COM moniker.</summary>
        Public ReadOnly Property Mon As IMoniker
            Get
                Return Nothing
            End Get
        End Property

        Public Shared Function GetDevicesOfCat(ByVal filterCategory As Guid) As DsDevice()
            If filterCategory = DirectShowLib.FilterCategory.VideoInputDevice Then Return New DsDevice() {New DsDevice("Stand-in camera (blank frame)")}
            Return New DsDevice() {}
        End Function
    End Class

    Public Class AMMediaType
        Public majorType As Guid
        Public subType As Guid
        Public formatType As Guid
        Public formatPtr As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential)>
    Public Structure BitmapInfoHeader
        Public Width As Integer
        Public Height As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Class VideoInfoHeader
        Public BmiHeader As BitmapInfoHeader
    End Class

    Public NotInheritable Class DsUtils
        Private Sub New()
        End Sub

        Public Shared Sub FreeAMMediaType(ByVal mediaType As AMMediaType)
            If mediaType Is Nothing OrElse mediaType.formatPtr = IntPtr.Zero Then Return
            Marshal.FreeCoTaskMem(mediaType.formatPtr)
            mediaType.formatPtr = IntPtr.Zero
        End Sub
    End Class

    Public NotInheritable Class DsError
        Private Sub New()
        End Sub

        Public Shared Sub ThrowExceptionForHR(ByVal hr As Integer)
            If hr < 0 Then Throw New COMException("DirectShow call failed.", hr)
        End Sub
    End Class

    Public Interface IBaseFilter
    End Interface

    Public Interface IGraphBuilder
        Function AddFilter(ByVal filter As IBaseFilter, ByVal name As String) As Integer
    End Interface

    Public Interface IFilterGraph2
        Inherits IGraphBuilder
        Function AddSourceFilterForMoniker(ByVal moniker As IMoniker, ByVal ctx As IBindCtx, ByVal filterName As String, ByRef filter As IBaseFilter) As Integer
    End Interface

    Public Interface IMediaControl
        Function Run() As Integer
        Function [Stop]() As Integer
    End Interface

    Public Interface ICaptureGraphBuilder2
        Function SetFiltergraph(ByVal graph As IGraphBuilder) As Integer
        Function RenderStream(ByVal category As DsGuid, ByVal type As DsGuid, ByVal source As Object, ByVal compressor As IBaseFilter, ByVal renderer As IBaseFilter) As Integer
    End Interface

    Public Interface ISampleGrabber
        Function SetMediaType(ByVal mediaType As AMMediaType) As Integer
        Function SetBufferSamples(ByVal bufferThem As Boolean) As Integer
        Function GetConnectedMediaType(ByVal mediaType As AMMediaType) As Integer
        Function GetCurrentBuffer(ByRef bufferSize As Integer, ByVal buffer As IntPtr) As Integer
    End Interface

    Friend Class CameraSource
        Implements IBaseFilter
    End Class

    Public Class FilterGraph
        Implements IFilterGraph2, IMediaControl

        Public Function AddFilter(ByVal filter As IBaseFilter, ByVal name As String) As Integer Implements IGraphBuilder.AddFilter
            Return 0
        End Function

        Public Function AddSourceFilterForMoniker(ByVal moniker As IMoniker, ByVal ctx As IBindCtx, ByVal filterName As String, ByRef filter As IBaseFilter) As Integer Implements IFilterGraph2.AddSourceFilterForMoniker
            filter = New CameraSource()
            Return 0
        End Function

        Public Function Run() As Integer Implements IMediaControl.Run
            Return 0
        End Function

        Public Function [Stop]() As Integer Implements IMediaControl.Stop
            Return 0
        End Function
    End Class

    Public Class CaptureGraphBuilder2
        Implements ICaptureGraphBuilder2

        Public Function SetFiltergraph(ByVal graph As IGraphBuilder) As Integer Implements ICaptureGraphBuilder2.SetFiltergraph
            Return 0
        End Function

        Public Function RenderStream(ByVal category As DsGuid, ByVal type As DsGuid, ByVal source As Object, ByVal compressor As IBaseFilter, ByVal renderer As IBaseFilter) As Integer Implements ICaptureGraphBuilder2.RenderStream
            Return 0
        End Function
    End Class

    ''' <summary>Hands out one blank frame: bottom-up RGB24, rows padded to 4 bytes.</summary>
    Public Class SampleGrabber
        Implements ISampleGrabber, IBaseFilter

        Private Const FrameWidth As Integer = 640
        Private Const FrameHeight As Integer = 480

        Public Function SetMediaType(ByVal mediaType As AMMediaType) As Integer Implements ISampleGrabber.SetMediaType
            Return 0
        End Function

        Public Function SetBufferSamples(ByVal bufferThem As Boolean) As Integer Implements ISampleGrabber.SetBufferSamples
            Return 0
        End Function

        Public Function GetConnectedMediaType(ByVal media As AMMediaType) As Integer Implements ISampleGrabber.GetConnectedMediaType
            Dim header As New VideoInfoHeader()
            header.BmiHeader.Width = FrameWidth
            header.BmiHeader.Height = FrameHeight
            media.majorType = MediaType.Video
            media.subType = MediaSubType.RGB24
            media.formatType = FormatType.VideoInfo
            media.formatPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(GetType(VideoInfoHeader)))
            Marshal.StructureToPtr(header, media.formatPtr, False)
            Return 0
        End Function

        Public Function GetCurrentBuffer(ByRef bufferSize As Integer, ByVal buffer As IntPtr) As Integer Implements ISampleGrabber.GetCurrentBuffer
            Dim size As Integer = ((FrameWidth * 3 + 3) \ 4) * 4 * FrameHeight
            If buffer <> IntPtr.Zero Then
                Dim frame(Math.Min(size, bufferSize) - 1) As Byte
                For i As Integer = 0 To frame.Length - 1
                    frame(i) = 255
                Next
                Marshal.Copy(frame, 0, buffer, frame.Length)
            End If
            bufferSize = size
            Return 0
        End Function
    End Class
End Namespace
