' Stand-in for the SecuGen FDx SDK Pro .NET wrapper (SecuGen.FDxSDKPro.Windows), which drives the
' fingerprint reader through the vendor's Windows driver. No reader can be had here: enumeration
' finds no device (NumberOfDevice = 0) and every device call returns ERROR_DEVICE_NOT_FOUND.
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

        ' Enumeration itself succeeds; it just finds no reader.
        Public Function EnumerateDevice() As Integer
            Return SGFPMError.ERROR_NONE
        End Function

        Public ReadOnly Property NumberOfDevice As Integer
            Get
                Return 0
            End Get
        End Property

        Public Function GetEnumDeviceInfo(ByVal index As Integer, ByVal devList As SGFPMDeviceList) As Integer
            Return NoDevice
        End Function

        Public Function Init(ByVal devName As SGFPMDeviceName) As Integer
            Return NoDevice
        End Function

        Public Function OpenDevice(ByVal devId As Integer) As Integer
            Return NoDevice
        End Function

        ' Nothing is open, so there is nothing to close.
        Public Function CloseDevice() As Integer
            Return SGFPMError.ERROR_NONE
        End Function

        Public Function GetDeviceInfo(ByVal info As SGFPMDeviceInfoParam) As Integer
            Return NoDevice
        End Function

        Public Function EnableAutoOnEvent(ByVal enable As Boolean, ByVal hwnd As Integer) As Integer
            Return NoDevice
        End Function

        Public Function SetLedOn(ByVal [on] As Boolean) As Integer
            Return NoDevice
        End Function

        Public Function Configure(ByVal hwnd As Integer) As Integer
            Return NoDevice
        End Function

        Public Function SetBrightness(ByVal brightness As Integer) As Integer
            Return NoDevice
        End Function

        Public Function GetImage(ByVal buffer As Byte()) As Integer
            Return NoDevice
        End Function

        Public Function GetImageQuality(ByVal width As Integer, ByVal height As Integer, ByVal imgBuf As Byte(), ByRef quality As Integer) As Integer
            quality = 0
            Return NoDevice
        End Function

        Public Function CreateTemplate(ByVal rawImage As Byte(), ByVal minTemplate As Byte()) As Integer
            Return NoDevice
        End Function

        Public Function MatchTemplate(ByVal minTemplate1 As Byte(), ByVal minTemplate2 As Byte(), ByVal secuLevel As SGFPMSecurityLevel, ByRef matched As Boolean) As Integer
            matched = False
            Return NoDevice
        End Function

        Public Function GetMatchingScore(ByVal minTemplate1 As Byte(), ByVal minTemplate2 As Byte(), ByRef score As Integer) As Integer
            score = 0
            Return NoDevice
        End Function
    End Class

End Namespace
