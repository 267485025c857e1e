' Stand-in for AForge.NET (AForge.Video, AForge.Video.DirectShow, AForge.Controls). The real
' capture goes through DirectShow (Windows COM), which cannot be had here: the stand-in's cameras
' are image files that a run names.
'
' Input: AForge-camere.txt beside the program (Application.StartupPath), one camera a line,
' "<name>;<image file>", listed in that order by FilterInfoCollection (the image file is the
' camera's moniker). Without the file no camera is found. A started camera raises a frame about
' five times a second, read anew each time from its image file while that file exists: changing the
' file changes what the camera sees, removing it leaves the camera without frames.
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

    ' The cameras of AForge-camere.txt, whatever the category.
    Public Class FilterInfoCollection
        Inherits System.Collections.CollectionBase

        Public Sub New(ByVal category As Guid)
            Dim elenco = IO.Path.Combine(Application.StartupPath, "AForge-camere.txt")
            If Not IO.File.Exists(elenco) Then Exit Sub
            For Each riga In IO.File.ReadAllLines(elenco)
                Dim campi = riga.Split(";"c)
                If campi.Length >= 2 AndAlso campi(0).Trim <> "" Then InnerList.Add(New FilterInfo(campi(0).Trim, campi(1).Trim))
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As FilterInfo
            Get
                Return CType(InnerList(index), FilterInfo)
            End Get
        End Property
    End Class

    ' The camera whose moniker is an image file: once started, a thread of its own raises the
    ' file's picture as a frame every 200 ms while the file exists.
    Public Class VideoCaptureDevice
        Implements AForge.Video.IVideoSource

        Private ReadOnly moniker As String
        Private filo As Threading.Thread
        Private ferma As Boolean

        Public Event NewFrame As AForge.Video.NewFrameEventHandler Implements AForge.Video.IVideoSource.NewFrame

        Public Sub New(ByVal deviceMoniker As String)
            moniker = deviceMoniker
        End Sub

        Public ReadOnly Property IsRunning As Boolean Implements AForge.Video.IVideoSource.IsRunning
            Get
                Return filo IsNot Nothing AndAlso filo.IsAlive
            End Get
        End Property

        Public Sub Start() Implements AForge.Video.IVideoSource.Start
            If IsRunning Then Exit Sub
            ferma = False
            filo = New Threading.Thread(AddressOf Riprendi)
            filo.IsBackground = True
            filo.Start()
        End Sub

        Public Sub SignalToStop() Implements AForge.Video.IVideoSource.SignalToStop
            ferma = True
        End Sub

        Public Sub WaitForStop() Implements AForge.Video.IVideoSource.WaitForStop
            ferma = True
            If filo IsNot Nothing Then filo.Join()
        End Sub

        Private Sub Riprendi()
            Do Until ferma
                Dim fotogramma As Bitmap = Nothing
                Try
                    If IO.File.Exists(moniker) Then
                        Using flusso As New IO.MemoryStream(IO.File.ReadAllBytes(moniker))
                            Using immagine = Image.FromStream(flusso)
                                fotogramma = New Bitmap(immagine)
                            End Using
                        End Using
                    End If
                Catch ex As Exception
                    ' A file being written is read again at the next frame.
                End Try
                If fotogramma IsNot Nothing Then
                    RaiseEvent NewFrame(Me, New AForge.Video.NewFrameEventArgs(fotogramma))
                    fotogramma.Dispose()
                End If
                Threading.Thread.Sleep(200)
            Loop
        End Sub
    End Class

End Namespace

Namespace AForge.Controls

    ' The designer puts it on Form1: it starts and stops its video source, keeps the last frame
    ' and shows it.
    Public Class VideoSourcePlayer
        Inherits Control

        Private sorgente As AForge.Video.IVideoSource
        Private ultimo As Bitmap
        Private ReadOnly blocco As New Object

        Public Property VideoSource As AForge.Video.IVideoSource
            Get
                Return sorgente
            End Get
            Set(ByVal value As AForge.Video.IVideoSource)
                If sorgente IsNot Nothing Then RemoveHandler sorgente.NewFrame, AddressOf Fotogramma
                sorgente = value
                If sorgente IsNot Nothing Then AddHandler sorgente.NewFrame, AddressOf Fotogramma
            End Set
        End Property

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

        ' A copy of the last frame, or Nothing before the first one.
        Public Function GetCurrentVideoFrame() As Bitmap
            SyncLock blocco
                If ultimo Is Nothing Then Return Nothing
                Return CType(ultimo.Clone(), Bitmap)
            End SyncLock
        End Function

        Private Sub Fotogramma(ByVal sender As Object, ByVal e As AForge.Video.NewFrameEventArgs)
            SyncLock blocco
                If ultimo IsNot Nothing Then ultimo.Dispose()
                ultimo = CType(e.Frame.Clone(), Bitmap)
            End SyncLock
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf Invalidate))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            SyncLock blocco
                If ultimo IsNot Nothing Then e.Graphics.DrawImage(ultimo, ClientRectangle)
            End SyncLock
        End Sub
    End Class

End Namespace
