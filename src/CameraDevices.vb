Namespace AForgeDemo

    ' The video input devices of this machine and the one chosen to take frames from.
    Public Class CameraDevices
        ''' <summary>
        ''' Filled once, by the constructor, with the video input devices found at that moment.
        ''' Nothing else assigns it, so a camera attached later is not listed.
        ''' </summary>
        Private _devices As AForge.Video.DirectShow.FilterInfoCollection
        ''' <summary>
        ''' Nothing until SelectCamera is first called. Each later call replaces it with a new
        ''' device object.
        ''' </summary>
        Private _current As AForge.Video.DirectShow.VideoCaptureDevice

        Public Sub New()
            _devices = New AForge.Video.DirectShow.FilterInfoCollection(AForge.Video.DirectShow.FilterCategory.VideoInputDevice)
        End Sub

        Public ReadOnly Property Devices As AForge.Video.DirectShow.FilterInfoCollection
            Get
                Return _devices
            End Get
        End Property

        Public ReadOnly Property Current As AForge.Video.DirectShow.VideoCaptureDevice
            Get
                Return _current
            End Get
        End Property

        ''' <summary>
        ''' indice is a zero-based position in Devices. The MonikerString of that entry identifies
        ''' which device the new VideoCaptureDevice opens.
        ''' </summary>
        Public Sub SelectCamera(ByVal indice As Integer)
            _current = New AForge.Video.DirectShow.VideoCaptureDevice(_devices(indice).MonikerString)
        End Sub
    End Class

End Namespace
