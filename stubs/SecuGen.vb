' Stand-in for the SecuGen FDx SDK Pro .NET wrapper (SecuGen.FDxSDKPro.Windows), which drives the
' fingerprint reader through the vendor's Windows driver. No reader can be had here: the stand-in's
' reader and the finger on it are files that a run gives.
'
' Input: SecuGen-lettore.txt beside the program (Application.StartupPath) attaches one reader; its
' first line names the finger's template file. While that file exists a finger lies on the reader:
' a capture (GetImage, then CreateTemplate) gives its first 400 bytes as the template, and with
' EnableAutoOnEvent on, the window is sent the finger-on message (&H8100, wParam 1) when the file
' appears and finger-off (wParam 0) when it goes. To lay another finger, remove the file, wait a
' moment and write the other template there. Without SecuGen-lettore.txt no reader is found.
' MatchTemplate matches two templates when they are equal, at any security level.
' Written from the program's callers only (Form25.vb). The enum values are placeholders that only
' need to be distinct.

Namespace SecuGen.FDxSDKPro.Windows

    Public Enum SGFPMError
        ERROR_NONE = 0
        ERROR_CREATION_FAILED = 1
        ERROR_FUNCTION_FAILED = 2
        ERROR_INVALID_PARAM = 3
        ERROR_NOT_USED = 4
        ERROR_DLLLOAD_FAILED = 5
        ERROR_DLLLOAD_FAILED_DRV = 6
        ERROR_DLLLOAD_FAILED_ALGO = 7
        ERROR_SYSLOAD_FAILED = 8
        ERROR_INITIALIZE_FAILED = 9
        ERROR_LINE_DROPPED = 10
        ERROR_TIME_OUT = 11
        ERROR_DEVICE_NOT_FOUND = 12
        ERROR_DRVLOAD_FAILED = 13
        ERROR_WRONG_IMAGE = 14
        ERROR_LACK_OF_BANDWIDTH = 15
        ERROR_DEV_ALREADY_OPEN = 16
        ERROR_GETSN_FAILED = 17
        ERROR_UNSUPPORTED_DEV = 18
        ERROR_FEAT_NUMBER = 19
        ERROR_INVALID_TEMPLATE_TYPE = 20
        ERROR_INVALID_TEMPLATE1 = 21
        ERROR_INVALID_TEMPLATE2 = 22
        ERROR_EXTRACT_FAIL = 23
        ERROR_MATCH_FAIL = 24
    End Enum

    ' The program only shows it (ToString) and passes it back to Init.
    Public Enum SGFPMDeviceName
        DEV_UNKNOWN = 0
    End Enum

    ' The program casts it from a combo box index (0-based).
    Public Enum SGFPMSecurityLevel
        LEVEL_0 = 0
    End Enum

    Public Class SGFPMDeviceList
        Public DevName As SGFPMDeviceName
        Public DevID As Integer
    End Class

    Public Class SGFPMDeviceInfoParam
        Public DeviceID As Integer
        Public DeviceSN As Byte()
        Public FWVersion As Integer
        Public ImageDPI As Integer
        Public ImageHeight As Integer
        Public ImageWidth As Integer
        Public Brightness As Integer
        Public Contrast As Integer
        Public Gain As Integer
    End Class

    Public Class SGFingerPrintManager
        Private Const NoDevice As Integer = SGFPMError.ERROR_DEVICE_NOT_FOUND
        Private Const Larghezza As Integer = 260
        Private Const Altezza As Integer = 300

        Private aperto As Boolean
        ' The template of the last capture, handed over by CreateTemplate.
        Private dito As Byte()
        Private finestra As Integer
        Private filo As Threading.Thread

        ' The finger's template file named by SecuGen-lettore.txt, or Nothing without a reader.
        Private Shared Function FileDito() As String
            Dim lettore = IO.Path.Combine(Application.StartupPath, "SecuGen-lettore.txt")
            If Not IO.File.Exists(lettore) Then Return Nothing
            Dim righe = IO.File.ReadAllLines(lettore)
            If righe.Length = 0 Then Return ""
            Return righe(0).Trim
        End Function

        Public Function EnumerateDevice() As Integer
            Return SGFPMError.ERROR_NONE
        End Function

        Public ReadOnly Property NumberOfDevice As Integer
            Get
                Return If(FileDito() Is Nothing, 0, 1)
            End Get
        End Property

        Public Function GetEnumDeviceInfo(ByVal index As Integer, ByVal devList As SGFPMDeviceList) As Integer
            If index >= NumberOfDevice Then Return NoDevice
            devList.DevName = SGFPMDeviceName.DEV_UNKNOWN
            devList.DevID = index
            Return SGFPMError.ERROR_NONE
        End Function

        Public Function Init(ByVal devName As SGFPMDeviceName) As Integer
            Return If(NumberOfDevice = 0, NoDevice, SGFPMError.ERROR_NONE)
        End Function

        Public Function OpenDevice(ByVal devId As Integer) As Integer
            If devId >= NumberOfDevice Then Return NoDevice
            aperto = True
            Return SGFPMError.ERROR_NONE
        End Function

        Public Function CloseDevice() As Integer
            aperto = False
            finestra = 0
            Return SGFPMError.ERROR_NONE
        End Function

        Public Function GetDeviceInfo(ByVal info As SGFPMDeviceInfoParam) As Integer
            If Not aperto Then Return NoDevice
            info.DeviceID = 0
            info.DeviceSN = System.Text.Encoding.ASCII.GetBytes("STANDIN")
            info.ImageDPI = 500
            info.ImageWidth = Larghezza
            info.ImageHeight = Altezza
            info.Brightness = 50
            info.Contrast = 50
            info.Gain = 1
            Return SGFPMError.ERROR_NONE
        End Function

        ' With enable and a window, a thread watches the finger file and sends the window the
        ' finger-on and finger-off messages, on the window's own thread.
        Public Function EnableAutoOnEvent(ByVal enable As Boolean, ByVal hwnd As Integer) As Integer
            If Not aperto Then Return NoDevice
            finestra = If(enable, hwnd, 0)
            If enable And filo Is Nothing Then
                filo = New Threading.Thread(AddressOf Sorveglia)
                filo.IsBackground = True
                filo.Start()
            End If
            Return SGFPMError.ERROR_NONE
        End Function

        Private Sub Sorveglia()
            Dim prima As Boolean = False
            Do While aperto And finestra <> 0
                Dim file = FileDito()
                Dim adesso As Boolean = file IsNot Nothing AndAlso file <> "" AndAlso IO.File.Exists(file)
                If adesso <> prima Then
                    prima = adesso
                    Dim destinatario = Control.FromHandle(New IntPtr(finestra))
                    If destinatario IsNot Nothing AndAlso Not destinatario.IsDisposed Then
                        Dim messaggio = Message.Create(New IntPtr(finestra), &H8100, New IntPtr(If(adesso, 1, 0)), IntPtr.Zero)
                        ' The driver posts the message to the window; WndProc is where it arrives.
                        destinatario.BeginInvoke(New MethodInvoker(Sub() GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(destinatario, New Object() {messaggio})))
                    End If
                End If
                Threading.Thread.Sleep(100)
            Loop
            filo = Nothing
        End Sub

        Public Function SetLedOn(ByVal [on] As Boolean) As Integer
            Return If(aperto, SGFPMError.ERROR_NONE, NoDevice)
        End Function

        Public Function Configure(ByVal hwnd As Integer) As Integer
            Return If(aperto, SGFPMError.ERROR_NONE, NoDevice)
        End Function

        Public Function SetBrightness(ByVal brightness As Integer) As Integer
            Return If(aperto, SGFPMError.ERROR_NONE, NoDevice)
        End Function

        ' Reads the finger on the reader; the picture is its template's bytes over and over.
        Public Function GetImage(ByVal buffer As Byte()) As Integer
            If Not aperto Then Return NoDevice
            Dim file = FileDito()
            If file = "" OrElse Not IO.File.Exists(file) Then Return SGFPMError.ERROR_TIME_OUT
            Dim letti = IO.File.ReadAllBytes(file)
            If letti.Length = 0 Then Return SGFPMError.ERROR_WRONG_IMAGE
            dito = New Byte(399) {}
            Array.Copy(letti, dito, Math.Min(letti.Length, dito.Length))
            For i = 0 To buffer.Length - 1
                buffer(i) = dito(i Mod dito.Length)
            Next
            Return SGFPMError.ERROR_NONE
        End Function

        Public Function GetImageQuality(ByVal width As Integer, ByVal height As Integer, ByVal imgBuf As Byte(), ByRef quality As Integer) As Integer
            quality = If(dito Is Nothing, 0, 80)
            Return If(aperto, SGFPMError.ERROR_NONE, NoDevice)
        End Function

        Public Function CreateTemplate(ByVal rawImage As Byte(), ByVal minTemplate As Byte()) As Integer
            If Not aperto Then Return NoDevice
            If dito Is Nothing Then Return SGFPMError.ERROR_EXTRACT_FAIL
            Array.Clear(minTemplate, 0, minTemplate.Length)
            Array.Copy(dito, minTemplate, Math.Min(dito.Length, minTemplate.Length))
            Return SGFPMError.ERROR_NONE
        End Function

        Public Function MatchTemplate(ByVal minTemplate1 As Byte(), ByVal minTemplate2 As Byte(), ByVal secuLevel As SGFPMSecurityLevel, ByRef matched As Boolean) As Integer
            matched = Uguali(minTemplate1, minTemplate2)
            Return SGFPMError.ERROR_NONE
        End Function

        Public Function GetMatchingScore(ByVal minTemplate1 As Byte(), ByVal minTemplate2 As Byte(), ByRef score As Integer) As Integer
            score = If(Uguali(minTemplate1, minTemplate2), 199, 0)
            Return SGFPMError.ERROR_NONE
        End Function

        ' Equal bytes over the shorter template; the longer one may only add zeros.
        Private Shared Function Uguali(ByVal uno As Byte(), ByVal due As Byte()) As Boolean
            If uno Is Nothing Or due Is Nothing Then Return False
            For i = 0 To Math.Max(uno.Length, due.Length) - 1
                If If(i < uno.Length, uno(i), 0) <> If(i < due.Length, due(i), 0) Then Return False
            Next
            Return True
        End Function
    End Class

End Namespace
