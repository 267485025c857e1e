' Stand-in for the Tinkerforge API bindings (IPConnection to brickd over TCP, Brick and Bricklet
' classes). Devices cannot be had here: the stand-in behaves like a brickd with no module attached.
' Connect succeeds, Enumerate finds nothing, so no Bricklet object is ever created by the program.
' Writes to a device (LCD text, beep, relays, LEDs, remote switch) do nothing.
' Written from the program's callers only. DEVICE_IDENTIFIER of BrickletNFC (286) and
' BrickletNFCRFID (246) and the NFC/RFID states 130/192 follow the public API docs; the other
' constant values are placeholders that only need to be distinct.

Namespace Tinkerforge

    Public Class IPConnection
        Public Const ENUMERATION_TYPE_DISCONNECTED As Short = 3

        Public Delegate Sub EnumerateEventHandler(ByVal sender As IPConnection, ByVal uid As String,
                                                  ByVal connectedUid As String, ByVal position As Char,
                                                  ByVal hardwareVersion As Short(), ByVal firmwareVersion As Short(),
                                                  ByVal deviceIdentifier As Integer, ByVal enumerationType As Short)
        Public Delegate Sub ConnectedEventHandler(ByVal sender As IPConnection, ByVal connectReason As Short)

        Public Event EnumerateCallback As EnumerateEventHandler
        Public Event Connected As ConnectedEventHandler

        ' No brickd to reach: the connection "succeeds" with nothing behind it.
        Public Sub Connect(ByVal host As String, ByVal port As Integer)
        End Sub

        Public Sub Disconnect()
        End Sub

        ' No module is attached, so EnumerateCallback is never raised.
        Public Sub Enumerate()
        End Sub
    End Class

    ' Base of every Brick/Bricklet: the UID the program reads from the callback's sender.
    Public MustInherit Class Device
        Private ReadOnly deviceUid As String
        Protected ReadOnly ipcon As IPConnection

        Protected Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            Me.deviceUid = uid
            Me.ipcon = ipcon
        End Sub

        Public ReadOnly Property UID As String
            Get
                Return deviceUid
            End Get
        End Property
    End Class

    Public Class BrickMaster
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1001

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub
    End Class

    Public Class BrickletLCD20x4
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1002

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub WriteLine(ByVal line As Byte, ByVal position As Byte, ByVal text As String)
        End Sub

        Public Sub ClearDisplay()
        End Sub

        Public Sub BacklightOn()
        End Sub

        Public Sub BacklightOff()
        End Sub
    End Class

    ' Only imported by the program (Form1.14.vb), never used.
    Public Class BrickletLCD16x2
        Inherits Device

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub
    End Class

    ' The new NFC Bricklet, used in reader mode.
    Public Class BrickletNFC
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 286
        Public Const MODE_READER As Byte = 1
        Public Const READER_STATE_INITIALIZATION As Byte = 10
        Public Const READER_STATE_IDLE As Byte = 11
        Public Const READER_STATE_REQUEST_TAG_ID_READY As Byte = 12

        Public Delegate Sub ReaderStateChangedEventHandler(ByVal sender As BrickletNFC, ByVal state As Byte, ByVal idle As Boolean)
        Public Event ReaderStateChangedCallback As ReaderStateChangedEventHandler

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetMode(ByVal mode As Byte)
        End Sub

        Public Sub ReaderRequestTagID()
        End Sub

        Public Sub ReaderGetTagID(ByRef tagType As Byte, ByRef tagID As Byte())
            tagType = 0
            tagID = New Byte() {}
        End Sub
    End Class

    ' The old NFC/RFID Bricklet.
    Public Class BrickletNFCRFID
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 246
        Public Const TAG_TYPE_MIFARE_CLASSIC As Byte = 0
        Public Const STATE_REQUEST_TAG_ID_READY As Byte = 130
        Public Const STATE_ERROR As Byte = 192

        Public Delegate Sub StateChangedEventHandler(ByVal sender As BrickletNFCRFID, ByVal state As Byte, ByVal idle As Boolean)
        Public Event StateChanged As StateChangedEventHandler

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub RequestTagID(ByVal tagType As Byte)
        End Sub

        Public Sub GetTagID(ByRef tagType As Byte, ByRef tidLength As Byte, ByRef tid As Byte())
            tagType = 0
            tidLength = 0
            tid = New Byte() {}
        End Sub
    End Class

    Public Class BrickletPiezoSpeaker
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1003

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub Beep(ByVal duration As Long, ByVal frequency As Integer)
        End Sub
    End Class

    Public Class BrickletDualRelay
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1004

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetMonoflop(ByVal relay As Byte, ByVal state As Boolean, ByVal time As Long)
        End Sub
    End Class

    Public Class BrickletIndustrialDualRelay
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1005

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetMonoflop(ByVal channel As Byte, ByVal value As Boolean, ByVal time As Long)
        End Sub
    End Class

    Public Class BrickletSolidStateRelay
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1006

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetMonoflop(ByVal state As Boolean, ByVal time As Long)
        End Sub
    End Class

    Public Class BrickletRGBLED
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1007

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetRGBValue(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
        End Sub
    End Class

    Public Class BrickletRGBLEDV2
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1008

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetRGBValue(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
        End Sub
    End Class

    Public Class BrickletRemoteSwitch
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1009

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SwitchSocketA(ByVal houseCode As Byte, ByVal receiverCode As Byte, ByVal switchTo As Byte)
        End Sub
    End Class

    Public Class BrickletMotionDetectorV2
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1010

        Public Delegate Sub MotionDetectedEventHandler(ByVal sender As BrickletMotionDetectorV2)
        Public Event MotionDetectedCallback As MotionDetectedEventHandler

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub
    End Class

End Namespace
