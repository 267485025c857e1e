' Stand-in for AForge.NET (AForge.Video, AForge.Video.DirectShow, AForge.Controls). The real
' capture goes through DirectShow (Windows COM), which cannot be had here: no camera is found,
' FilterInfoCollection is always empty, and a capture device never delivers a frame.
' Written from the program's callers only.

Namespace AForge.Video

    Public Class NewFrameEventArgs
        Inherits EventArgs
        Private ReadOnly frameBitmap As Bitmap

        Public Sub New(ByVal frame As Bitmap)
            frameBitmap = frame
        End Sub

        Public ReadOnly Property Frame As Bitmap
            Get
                Return frameBitmap
            End Get
        End Property
    End Class

    Public Delegate Sub NewFrameEventHandler(ByVal sender As Object, ByVal eventArgs As NewFrameEventArgs)

    ' What VideoSourcePlayer drives; VideoCaptureDevice is the only source the program uses.
    Public Interface IVideoSource
        Event NewFrame As NewFrameEventHandler
        ReadOnly Property IsRunning As Boolean
        Sub Start()
        Sub SignalToStop()
        Sub WaitForStop()
    End Interface

End Namespace

Namespace AForge.Video.DirectShow

    Public Class FilterCategory
        Public Shared ReadOnly VideoInputDevice As Guid = New Guid("00000000-0000-0000-0000-000000000001")
    End Class

    Public Class FilterInfo
        Private ReadOnly filterName As String
        Private ReadOnly moniker As String

        Public Sub New(ByVal name As String, ByVal monikerString As String)
            filterName = name
            moniker = monikerString
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return filterName
            End Get
        End Property

        Public ReadOnly Property MonikerString As String
            Get
                Return moniker
            End Get
        End Property
    End Class

    ' The devices of a category. No DirectShow here, so it is always empty.
    Public Class FilterInfoCollection
        Inherits System.Collections.CollectionBase

        Public Sub New(ByVal category As Guid)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As FilterInfo
            Get
                Return CType(InnerList(index), FilterInfo)
            End Get
        End Property
    End Class

    ' No camera behind any moniker: Start does not start anything and no frame is raised.
    Public Class VideoCaptureDevice
        Implements AForge.Video.IVideoSource

        Private ReadOnly moniker As String

        Public Event NewFrame As AForge.Video.NewFrameEventHandler Implements AForge.Video.IVideoSource.NewFrame

        Public Sub New(ByVal deviceMoniker As String)
            moniker = deviceMoniker
        End Sub

        Public ReadOnly Property IsRunning As Boolean Implements AForge.Video.IVideoSource.IsRunning
            Get
                Return False
            End Get
        End Property

        Public Sub Start() Implements AForge.Video.IVideoSource.Start
        End Sub

        Public Sub SignalToStop() Implements AForge.Video.IVideoSource.SignalToStop
        End Sub

        Public Sub WaitForStop() Implements AForge.Video.IVideoSource.WaitForStop
        End Sub
    End Class

End Namespace

Namespace AForge.Controls

    ' The designer puts it on Form1; it forwards Start/Stop to its video source.
    Public Class VideoSourcePlayer
        Inherits Control

        Public Property VideoSource As AForge.Video.IVideoSource

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return VideoSource IsNot Nothing AndAlso VideoSource.IsRunning
            End Get
        End Property

        Public Sub Start()
            If VideoSource IsNot Nothing Then VideoSource.Start()
        End Sub

        Public Sub SignalToStop()
            If VideoSource IsNot Nothing Then VideoSource.SignalToStop()
        End Sub

        Public Sub WaitForStop()
            If VideoSource IsNot Nothing Then VideoSource.WaitForStop()
        End Sub

        ' No frame ever arrives without a camera, so there is no current frame.
        Public Function GetCurrentVideoFrame() As Bitmap
            Return Nothing
        End Function
    End Class

End Namespace
