' Stand-in for the Tinkerforge API bindings (IPConnection to brickd over TCP, Brick and Bricklet
' classes). Devices cannot be had here: the stand-in plays a brickd whose modules and events a run
' gives in plain files beside the program (Application.StartupPath), and it records what the
' program sends to the modules. It connects to nothing, whatever host and port it is given.
'
' Input:
' - Tinkerforge-moduli.txt: the modules attached, one a line, "<type> <uid>", type being the class
'   name without Brick/Bricklet: Master, LCD20x4, NFC, NFCRFID, PiezoSpeaker, DualRelay,
'   IndustrialDualRelay, SolidStateRelay, RGBLED, RGBLEDV2, RemoteSwitch, MotionDetectorV2.
'   Enumerate reports them in that order. Without the file no module is attached.
' - Tinkerforge-eventi.txt: what happens at the modules, one a line; the file is taken (and
'   removed) as soon as it appears, and one left from an earlier run is dropped at the start:
'     tag <uid> <byte> <byte> ...   a tag laid on the NFC reader <uid>, its ID bytes in decimal;
'                                   the reader hands it over at its next tag request
'     moto <uid>                    the motion detector <uid> sees a movement
' Output:
' - Tinkerforge.log, started anew by the first connection of a process: one line for each thing
'   the program sends to a module (LCD text that changes the display, clear and backlight, beeps,
'   relay monoflops, LED colours, remote socket switching), with the time and the module's uid.
'
' Callbacks come on one thread of the stand-in, as the real bindings deliver them on their own
' callback thread. Written from the program's callers only. DEVICE_IDENTIFIER of BrickletNFC
' (286) and BrickletNFCRFID (246) and the NFC/RFID states 130/192 follow the public API docs;
' the other constant values are placeholders that only need to be distinct.

Namespace Tinkerforge

    ' The brickd of a run: the modules of Tinkerforge-moduli.txt, the events of
    ' Tinkerforge-eventi.txt and the record in Tinkerforge.log.
    Friend Class Brickd
        Private Shared ReadOnly blocco As New Object
        Private Shared ReadOnly coda As New Queue(Of Action)
        ' The newest object made for each uid receives its events, as the real bindings keep one
        ' device object per uid.
        Private Shared ReadOnly dispositivi As New Dictionary(Of String, Device)
        Private Shared ReadOnly tagInAttesa As New Dictionary(Of String, Queue(Of Byte()))
        Private Shared filo As Threading.Thread
        Private Shared logIniziato As Boolean

        Friend Shared Function Percorso(ByVal nome As String) As String
            Return IO.Path.Combine(Application.StartupPath, nome)
        End Function

        ' Starts the record and the callback thread the first time a connection is made.
        Friend Shared Sub Avvia()
            SyncLock blocco
                If Not logIniziato Then
                    IO.File.WriteAllText(Percorso("Tinkerforge.log"), "")
                    IO.File.Delete(Percorso("Tinkerforge-eventi.txt"))
                    logIniziato = True
                End If
                If filo Is Nothing Then
                    filo = New Threading.Thread(AddressOf Esegui)
                    filo.IsBackground = True
                    filo.Name = "Tinkerforge callbacks"
                    filo.Start()
                End If
            End SyncLock
        End Sub

        ' Runs a callback on the callback thread.
        Friend Shared Sub Invia(ByVal callback As Action)
            SyncLock blocco
                coda.Enqueue(callback)
            End SyncLock
        End Sub

        Friend Shared Sub Registra(ByVal dispositivo As Device)
            SyncLock blocco
                dispositivi(dispositivo.UID) = dispositivo
            End SyncLock
        End Sub

        Friend Shared Sub Annota(ByVal uid As String, ByVal testo As String)
            SyncLock blocco
                IO.File.AppendAllText(Percorso("Tinkerforge.log"), Now.ToString("HH:mm:ss.fff") & " " & uid & " " & testo & vbCrLf)
            End SyncLock
        End Sub

        ' The modules of Tinkerforge-moduli.txt as pairs (type, uid).
        Friend Shared Function Moduli() As List(Of String())
            Dim elenco As New List(Of String())
            If IO.File.Exists(Percorso("Tinkerforge-moduli.txt")) Then
                For Each riga In IO.File.ReadAllLines(Percorso("Tinkerforge-moduli.txt"))
                    Dim campi = riga.Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
                    If campi.Length >= 2 Then elenco.Add(campi)
                Next
            End If
            Return elenco
        End Function

        ' Takes the next tag laid on the reader uid, or Nothing.
        Friend Shared Function PrendiTag(ByVal uid As String) As Byte()
            SyncLock blocco
                If tagInAttesa.ContainsKey(uid) AndAlso tagInAttesa(uid).Count > 0 Then
                    Return tagInAttesa(uid).Dequeue()
                End If
                Return Nothing
            End SyncLock
        End Function

        Private Shared Sub Esegui()
            Do
                Dim callback As Action = Nothing
                SyncLock blocco
                    If coda.Count > 0 Then callback = coda.Dequeue()
                End SyncLock
                If callback IsNot Nothing Then
                    Try
                        callback()
                    Catch ex As Exception
                        ' As in the real bindings, an exception in a callback does not stop the
                        ' callback thread.
                    End Try
                Else
                    LeggiEventi()
                    Dim lettori As List(Of Device)
                    SyncLock blocco
                        lettori = New List(Of Device)(dispositivi.Values)
                    End SyncLock
                    For Each lettore In lettori
                        If TypeOf lettore Is BrickletNFC Then CType(lettore, BrickletNFC).Controlla()
                        If TypeOf lettore Is BrickletNFCRFID Then CType(lettore, BrickletNFCRFID).Controlla()
                    Next
                    Threading.Thread.Sleep(100)
                End If
            Loop
        End Sub

        Private Shared Sub LeggiEventi()
            Dim eventi = Percorso("Tinkerforge-eventi.txt")
            If Not IO.File.Exists(eventi) Then Exit Sub
            Dim righe() As String
            Try
                IO.File.Move(eventi, eventi & ".letto")
                righe = IO.File.ReadAllLines(eventi & ".letto")
                IO.File.Delete(eventi & ".letto")
            Catch ex As Exception
                Exit Sub
            End Try
            For Each riga In righe
                Dim campi = riga.Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
                If campi.Length < 2 Then Continue For
                If campi(0) = "tag" Then
                    Dim tag(campi.Length - 3) As Byte
                    For i = 2 To campi.Length - 1
                        tag(i - 2) = Byte.Parse(campi(i))
                    Next
                    SyncLock blocco
                        If Not tagInAttesa.ContainsKey(campi(1)) Then tagInAttesa(campi(1)) = New Queue(Of Byte())
                        tagInAttesa(campi(1)).Enqueue(tag)
                    End SyncLock
                ElseIf campi(0) = "moto" Then
                    Dim sensore As Device = Nothing
                    SyncLock blocco
                        dispositivi.TryGetValue(campi(1), sensore)
                    End SyncLock
                    If TypeOf sensore Is BrickletMotionDetectorV2 Then
                        Invia(AddressOf CType(sensore, BrickletMotionDetectorV2).Movimento)
                    End If
                End If
            Next
        End Sub
    End Class

    Public Class IPConnection
        Public Const ENUMERATION_TYPE_DISCONNECTED As Short = 3

        Public Delegate Sub EnumerateEventHandler(ByVal sender As IPConnection, ByVal uid As String,
                                                  ByVal connectedUid As String, ByVal position As Char,
                                                  ByVal hardwareVersion As Short(), ByVal firmwareVersion As Short(),
                                                  ByVal deviceIdentifier As Integer, ByVal enumerationType As Short)
        Public Delegate Sub ConnectedEventHandler(ByVal sender As IPConnection, ByVal connectReason As Short)

        Public Event EnumerateCallback As EnumerateEventHandler
        Public Event Connected As ConnectedEventHandler

        ' Nothing is reached over the network: the connection is made to the stand-in's brickd,
        ' and the Connected callback follows (reason 0, by request).
        Public Sub Connect(ByVal host As String, ByVal port As Integer)
            Brickd.Avvia()
            Brickd.Annota("brickd", "Connect(" & host & ", " & port & ")")
            Brickd.Invia(Sub() RaiseEvent Connected(Me, 0))
        End Sub

        Public Sub Disconnect()
        End Sub

        ' Reports each module of Tinkerforge-moduli.txt as available (enumeration type 0).
        Public Sub Enumerate()
            For Each modulo In Brickd.Moduli()
                Dim identificatore As Integer
                Select Case modulo(0)
                    Case "Master" : identificatore = BrickMaster.DEVICE_IDENTIFIER
                    Case "LCD20x4" : identificatore = BrickletLCD20x4.DEVICE_IDENTIFIER
                    Case "NFC" : identificatore = BrickletNFC.DEVICE_IDENTIFIER
                    Case "NFCRFID" : identificatore = BrickletNFCRFID.DEVICE_IDENTIFIER
                    Case "PiezoSpeaker" : identificatore = BrickletPiezoSpeaker.DEVICE_IDENTIFIER
                    Case "DualRelay" : identificatore = BrickletDualRelay.DEVICE_IDENTIFIER
                    Case "IndustrialDualRelay" : identificatore = BrickletIndustrialDualRelay.DEVICE_IDENTIFIER
                    Case "SolidStateRelay" : identificatore = BrickletSolidStateRelay.DEVICE_IDENTIFIER
                    Case "RGBLED" : identificatore = BrickletRGBLED.DEVICE_IDENTIFIER
                    Case "RGBLEDV2" : identificatore = BrickletRGBLEDV2.DEVICE_IDENTIFIER
                    Case "RemoteSwitch" : identificatore = BrickletRemoteSwitch.DEVICE_IDENTIFIER
                    Case "MotionDetectorV2" : identificatore = BrickletMotionDetectorV2.DEVICE_IDENTIFIER
                    Case Else : Continue For
                End Select
                Dim uid = modulo(1)
                Brickd.Invia(Sub() RaiseEvent EnumerateCallback(Me, uid, "0", "a"c, New Short() {1, 0, 0}, New Short() {2, 0, 0}, identificatore, 0))
            Next
        End Sub
    End Class

    ' Base of every Brick/Bricklet: the UID the program reads from the callback's sender.
    Public MustInherit Class Device
        Private ReadOnly deviceUid As String
        Protected ReadOnly ipcon As IPConnection

        Protected Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            Me.deviceUid = uid
            Me.ipcon = ipcon
            Brickd.Registra(Me)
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

    ' The display keeps its four lines of 20 characters; a write is recorded when it changes them.
    Public Class BrickletLCD20x4
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1002
        Private ReadOnly righe() As String = {Space(20), Space(20), Space(20), Space(20)}

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub WriteLine(ByVal line As Byte, ByVal position As Byte, ByVal text As String)
            Dim nuova = (righe(line).Substring(0, position) & text & righe(line).Substring(Math.Min(20, position + text.Length))).Substring(0, 20)
            If nuova <> righe(line) Then
                righe(line) = nuova
                Brickd.Annota(UID, "WriteLine(" & line & ", " & position & ", """ & text & """)")
            End If
        End Sub

        Public Sub ClearDisplay()
            For i = 0 To 3
                righe(i) = Space(20)
            Next
            Brickd.Annota(UID, "ClearDisplay()")
        End Sub

        Public Sub BacklightOn()
            Brickd.Annota(UID, "BacklightOn()")
        End Sub

        Public Sub BacklightOff()
            Brickd.Annota(UID, "BacklightOff()")
        End Sub
    End Class

    ' Only imported by the program (Form1.LettoreNFC.vb), never used.
    Public Class BrickletLCD16x2
        Inherits Device

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub
    End Class

    ' The new NFC Bricklet, used in reader mode. Setting the mode reports initialization and then
    ' idle; a tag request waits until a tag is laid on the reader, which then reports the tag ID
    ' ready and, once the ID is read, idle again.
    Public Class BrickletNFC
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 286
        Public Const MODE_READER As Byte = 1
        Public Const READER_STATE_INITIALIZATION As Byte = 10
        Public Const READER_STATE_IDLE As Byte = 11
        Public Const READER_STATE_REQUEST_TAG_ID_READY As Byte = 12

        Public Delegate Sub ReaderStateChangedEventHandler(ByVal sender As BrickletNFC, ByVal state As Byte, ByVal idle As Boolean)
        Public Event ReaderStateChangedCallback As ReaderStateChangedEventHandler

        Private richiesta As Boolean
        Private tag As Byte() = New Byte() {}

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetMode(ByVal mode As Byte)
            richiesta = False
            Brickd.Invia(Sub() RaiseEvent ReaderStateChangedCallback(Me, READER_STATE_INITIALIZATION, False))
            Brickd.Invia(Sub() RaiseEvent ReaderStateChangedCallback(Me, READER_STATE_IDLE, True))
        End Sub

        Public Sub ReaderRequestTagID()
            richiesta = True
        End Sub

        Public Sub ReaderGetTagID(ByRef tagType As Byte, ByRef tagID As Byte())
            tagType = 0
            tagID = tag
            Brickd.Invia(Sub() RaiseEvent ReaderStateChangedCallback(Me, READER_STATE_IDLE, True))
        End Sub

        ' Called by the callback thread: a waiting request takes the next tag laid on the reader.
        Friend Sub Controlla()
            If Not richiesta Then Exit Sub
            Dim nuovo = Brickd.PrendiTag(UID)
            If nuovo Is Nothing Then Exit Sub
            richiesta = False
            tag = nuovo
            RaiseEvent ReaderStateChangedCallback(Me, READER_STATE_REQUEST_TAG_ID_READY, True)
        End Sub
    End Class

    ' The old NFC/RFID Bricklet. A tag request waits until a tag is laid on the reader, which then
    ' reports the tag ID ready.
    Public Class BrickletNFCRFID
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 246
        Public Const TAG_TYPE_MIFARE_CLASSIC As Byte = 0
        Public Const STATE_REQUEST_TAG_ID_READY As Byte = 130
        Public Const STATE_ERROR As Byte = 192

        Public Delegate Sub StateChangedEventHandler(ByVal sender As BrickletNFCRFID, ByVal state As Byte, ByVal idle As Boolean)
        Public Event StateChanged As StateChangedEventHandler

        Private richiesta As Boolean
        Private tag As Byte() = New Byte() {}

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub RequestTagID(ByVal tagType As Byte)
            richiesta = True
        End Sub

        Public Sub GetTagID(ByRef tagType As Byte, ByRef tidLength As Byte, ByRef tid As Byte())
            tagType = 0
            tidLength = CByte(tag.Length)
            tid = tag
        End Sub

        Friend Sub Controlla()
            If Not richiesta Then Exit Sub
            Dim nuovo = Brickd.PrendiTag(UID)
            If nuovo Is Nothing Then Exit Sub
            richiesta = False
            tag = nuovo
            RaiseEvent StateChanged(Me, STATE_REQUEST_TAG_ID_READY, True)
        End Sub
    End Class

    Public Class BrickletPiezoSpeaker
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1003

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub Beep(ByVal duration As Long, ByVal frequency As Integer)
            Brickd.Annota(UID, "Beep(" & duration & ", " & frequency & ")")
        End Sub
    End Class

    Public Class BrickletDualRelay
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1004

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetMonoflop(ByVal relay As Byte, ByVal state As Boolean, ByVal time As Long)
            Brickd.Annota(UID, "SetMonoflop(" & relay & ", " & state & ", " & time & ")")
        End Sub
    End Class

    Public Class BrickletIndustrialDualRelay
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1005

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetMonoflop(ByVal channel As Byte, ByVal value As Boolean, ByVal time As Long)
            Brickd.Annota(UID, "SetMonoflop(" & channel & ", " & value & ", " & time & ")")
        End Sub
    End Class

    Public Class BrickletSolidStateRelay
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1006

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetMonoflop(ByVal state As Boolean, ByVal time As Long)
            Brickd.Annota(UID, "SetMonoflop(" & state & ", " & time & ")")
        End Sub
    End Class

    Public Class BrickletRGBLED
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1007

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetRGBValue(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
            Brickd.Annota(UID, "SetRGBValue(" & r & ", " & g & ", " & b & ")")
        End Sub
    End Class

    Public Class BrickletRGBLEDV2
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1008

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SetRGBValue(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
            Brickd.Annota(UID, "SetRGBValue(" & r & ", " & g & ", " & b & ")")
        End Sub
    End Class

    Public Class BrickletRemoteSwitch
        Inherits Device
        Public Const DEVICE_IDENTIFIER As Integer = 1009

        Public Sub New(ByVal uid As String, ByVal ipcon As IPConnection)
            MyBase.New(uid, ipcon)
        End Sub

        Public Sub SwitchSocketA(ByVal houseCode As Byte, ByVal receiverCode As Byte, ByVal switchTo As Byte)
            Brickd.Annota(UID, "SwitchSocketA(" & houseCode & ", " & receiverCode & ", " & switchTo & ")")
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

        Friend Sub Movimento()
            RaiseEvent MotionDetectedCallback(Me)
        End Sub
    End Class

End Namespace
