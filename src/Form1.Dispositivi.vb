' Connects the form to its hardware and to two local files. EnumerateCB is fed by the Tinkerforge
' connection. It fills the form's UID fields and device objects, and it hooks the reader and
' motion callbacks that later drive StateChangedCB, ReaderStateChangedCB and MotionDetectedCB.
' MotionDetectedCB answers only when chiamatomovimento has been set elsewhere, and it clears that
' flag together with motionautorizzato after one announcement. aggiustaMonitor changes the layout
' from Display.txt, elenco looks up the TextBox1 entry in Elenco.csv, and Ore2Double turns a time
' of day into decimal hours.
Imports System.Windows.Forms
Imports System.IO
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports System.Drawing.Imaging
Imports AForge.Controls
Imports System.Threading
Imports Tinkerforge
Imports System.Math
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Threading.Timer
Imports SecuGen.FDxSDKPro.Windows
Imports System.Drawing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once for each module every time the connection enumerates, so a module that was already
    ''' seen comes through the same branches again; the per-type branches below decide whether a
    ''' repeat changes anything.
    ''' </summary>
    Public Sub EnumerateCB(ByVal sender As IPConnection, ByVal uid As String, _
                           ByVal connectedUid As String, ByVal position As Char, _
                           ByVal hardwareVersion() As Short, _
                           ByVal firmwareVersion() As Short, _
                           ByVal deviceIdentifier As Integer, _
                           ByVal enumerationType As Short)

        Try
            ' A module that went away is reported too: nothing is made or sent for it.
            If enumerationType = IPConnection.ENUMERATION_TYPE_DISCONNECTED Then
                Exit Sub
            End If

            ' For masters, NFC readers and dual relays, the first UID fills the first slot and a
            ' repeat of that UID changes nothing. Any other UID (re)creates the second slot, so a
            ' third distinct module replaces the second one.
            If deviceIdentifier = Global.Tinkerforge.BrickMaster.DEVICE_IDENTIFIER Then
                If UIDMaster = "" Then
                    UIDMaster = uid.ToString
                    master1 = New BrickMaster(UIDMaster, ipcon)
                ElseIf UIDMaster <> uid.ToString Then
                    UIDMaster2 = uid.ToString
                    master2 = New BrickMaster(UIDMaster2, ipcon)
                End If
            ElseIf deviceIdentifier = BrickletLCD20x4.DEVICE_IDENTIFIER Then
                ' The LCD has one slot: each announcement replaces lcdT, clears the display and
                ' turns the backlight on.
                UIDLCD = uid.ToString
                lcdT = New BrickletLCD20x4(uid, ipcon)
                lcdT.ClearDisplay()
                lcdT.BacklightOn()

            ElseIf deviceIdentifier = BrickletNFCRFID.DEVICE_IDENTIFIER Then
                If UIDNFC = "" Then
                    UIDNFC = uid.ToString
                    nfc = New BrickletNFCRFID(UIDNFC, ipcon)
                    AddHandler nfc.StateChanged, AddressOf StateChangedCB
                    ' Starts a tag read on the new reader; the result arrives through
                    ' StateChangedCB, which both readers share, with the reader passed as sender.
                    nfc.RequestTagID(BrickletNFCRFID.TAG_TYPE_MIFARE_CLASSIC)
                ElseIf UIDNFC <> uid.ToString Then
                    UIDNFC2 = uid.ToString
                    nfc2 = New BrickletNFCRFID(UIDNFC2, ipcon)
                    AddHandler nfc2.StateChanged, AddressOf StateChangedCB
                    nfc2.RequestTagID(BrickletNFCRFID.TAG_TYPE_MIFARE_CLASSIC)
                End If

            ElseIf deviceIdentifier = BrickletNFC.DEVICE_IDENTIFIER Then
                If UIDNFCnew = "" Then
                    UIDNFCnew = uid.ToString
                    nfcnew = New BrickletNFC(UIDNFCnew, ipcon)
                    AddHandler nfcnew.ReaderStateChangedCallback, AddressOf ReaderStateChangedCB
                    ' The reader is put in reader mode here, and its state changes then arrive at
                    ' ReaderStateChangedCB, which both readers share.
                    nfcnew.SetMode(BrickletNFC.MODE_READER)

                ElseIf UIDNFCnew <> uid.ToString Then
                    UIDNFCnew2 = uid.ToString
                    nfcnew2 = New BrickletNFC(UIDNFCnew2, ipcon)
                    AddHandler nfcnew2.ReaderStateChangedCallback, AddressOf ReaderStateChangedCB
                    nfcnew2.SetMode(BrickletNFC.MODE_READER)

                End If

            ElseIf deviceIdentifier = BrickletPiezoSpeaker.DEVICE_IDENTIFIER Then
                UIDBUZ = uid.ToString
                pb = New BrickletPiezoSpeaker(UIDBUZ, ipcon)

            ElseIf deviceIdentifier = BrickletDualRelay.DEVICE_IDENTIFIER Then
                If UIDRELE = "" Then
                    UIDRELE = uid.ToString
                    rlt = New BrickletDualRelay(UIDRELE, ipcon)
                ElseIf UIDRELE <> uid.ToString Then
                    UIDRELE2 = uid.ToString
                    rlt2 = New BrickletDualRelay(UIDRELE2, ipcon)
                End If

            ElseIf deviceIdentifier = BrickletIndustrialDualRelay.DEVICE_IDENTIFIER Then
                ' Industrial relays share UIDRELE and UIDRELE2 with plain dual relays, so with
                ' both kinds attached the first one enumerated takes the first slot;
                ' releindustriale records that an industrial one was seen.
                releindustriale = True
                If UIDRELE = "" Then
                    UIDRELE = uid.ToString
                    rltind = New BrickletIndustrialDualRelay(UIDRELE, ipcon)
                ElseIf UIDRELE <> uid.ToString Then
                    UIDRELE2 = uid.ToString
                    rltind2 = New BrickletIndustrialDualRelay(UIDRELE2, ipcon)
                End If
            ElseIf deviceIdentifier = BrickletSolidStateRelay.DEVICE_IDENTIFIER Then
                UIDSSR = uid.ToString
                ssr = New BrickletSolidStateRelay(UIDSSR, ipcon)

            ElseIf deviceIdentifier = BrickletRGBLED.DEVICE_IDENTIFIER Then
                ' Up to four RGB LEDs go into the first empty UID slot, but only if the UID is not
                ' already held by a filled slot; once UIDRgb4 is set, further LEDs are ignored.
                ' Version 1 and version 2 LEDs share these UID fields, so a V1 in slot 1 and a V2
                ' in slot 2 leave rgb2 unset and rgb2V2 set.
                If UIDRgb = "" Then
                    UIDRgb = uid.ToString
                    rgb = New BrickletRGBLED(UIDRgb, ipcon)
                ElseIf UIDRgb2 = "" Then
                    If UIDRgb <> uid.ToString Then
                        UIDRgb2 = uid.ToString
                        rgb2 = New BrickletRGBLED(UIDRgb2, ipcon)
                    End If
                ElseIf UIDRgb3 = "" Then
                    If UIDRgb <> uid.ToString And UIDRgb2.ToString <> uid.ToString Then
                        UIDRgb3 = uid.ToString
                        rgb3 = New BrickletRGBLED(UIDRgb3, ipcon)
                    End If
                ElseIf UIDRgb4 = "" Then
                    If UIDRgb <> uid.ToString And UIDRgb3.ToString <> uid.ToString And UIDRgb2.ToString <> uid.ToString Then
                        UIDRgb4 = uid.ToString
                        rgb4 = New BrickletRGBLED(UIDRgb4, ipcon)
                    End If
                End If
            ElseIf deviceIdentifier = BrickletRGBLEDV2.DEVICE_IDENTIFIER Then
                If UIDRgb = "" Then
                    UIDRgb = uid.ToString
                    rgbV2 = New BrickletRGBLEDV2(UIDRgb, ipcon)
                ElseIf UIDRgb2 = "" Then
                    If UIDRgb <> uid.ToString Then
                        UIDRgb2 = uid.ToString
                        rgb2V2 = New BrickletRGBLEDV2(UIDRgb2, ipcon)
                    End If
                ElseIf UIDRgb3 = "" Then
                    If UIDRgb <> uid.ToString And UIDRgb2.ToString <> uid.ToString Then
                        UIDRgb3 = uid.ToString
                        rgb3V2 = New BrickletRGBLEDV2(UIDRgb3, ipcon)
                    End If
                ElseIf UIDRgb4 = "" Then
                    If UIDRgb <> uid.ToString And UIDRgb3.ToString <> uid.ToString And UIDRgb2.ToString <> uid.ToString Then
                        UIDRgb4 = uid.ToString
                        rgb4V2 = New BrickletRGBLEDV2(UIDRgb4, ipcon)
                    End If
                End If
            ElseIf deviceIdentifier = BrickletRemoteSwitch.DEVICE_IDENTIFIER Then
                UIDRem = uid.ToString
                remote = New BrickletRemoteSwitch(UIDRem, ipcon)

            ElseIf deviceIdentifier = BrickletMotionDetectorV2.DEVICE_IDENTIFIER Then
                ' The motion detector has one slot: a later one replaces motion1 and gets its own
                ' handler.
                UIDMotionv21 = uid.ToString
                motion1 = New BrickletMotionDetectorV2(UIDMotionv21, ipcon)
                AddHandler motion1.MotionDetectedCallback, AddressOf MotionDetectedCB

            End If
        Catch e As Exception
            ' On any failure the error text is appended, the references to the LCD, the first NFC
            ' reader, the buzzer and the connection are dropped, and Timer11 is started.
            elencoErrori = elencoErrori & "ERR Enumerate" & vbCrLf
            lcdT = Nothing
            nfc = Nothing
            pb = Nothing
            ipcon = Nothing
            Timer11.Start()


        End Try

    End Sub

    Public Sub MotionDetectedCB(ByVal sender As BrickletMotionDetectorV2)
        Try
            ' chiamatomovimento works as a one-shot arm: movement is announced only if it was set,
            ' and it is cleared below, so further movement stays silent until something sets it
            ' again.
            If chiamatomovimento = True Then
                If Not parla Then
                    ' Without an Italian voice (as under Mono) the phrase is played from its WAV
                    ' file, as parlapure does: MessaggiVocali\17.wav harmonic, 18.wav disharmonic.
                    My.Computer.Audio.Play(Application.StartupPath & "\MessaggiVocali\" & If(motionautorizzato, "17", "18") & ".wav")
                ElseIf motionautorizzato = True Then
                    speaker.SpeakAsync("Suono armonico")
                Else
                    speaker.SpeakAsync("Suono disarmonico")
                End If
                ' Because motionautorizzato is reset, the next arming gives the disharmonic phrase
                ' unless the flag is set again first.
                motionautorizzato = False
                chiamatomovimento = False

            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Public Sub aggiustaMonitor()
        ' If Display.txt is missing, or its first line is anything other than exactly "800x600",
        ' the designed layout is left unchanged.
        If File.Exists(Application.StartupPath & "\Display.txt") Then
            Dim sw As StreamReader
            Dim strRiga As String
            sw = New StreamReader(Application.StartupPath & "\Display.txt")
            strRiga = sw.ReadLine
            sw.Close()
            If strRiga = "800x600" Then
                monitoor = "800x600"
                ' Only the Y coordinates are fixed here; centra is then called with 132 for each
                ' control.
                Label4.Location = New System.Drawing.Point(Label4.Location.X, 27)
                Label5.Location = New System.Drawing.Point(Label5.Location.X, 175)
                Panel1.Location = New System.Drawing.Point(Panel1.Location.X, 202)
                Label2.Location = New System.Drawing.Point(Label2.Location.X, 279)
                Label3.Location = New System.Drawing.Point(Label3.Location.X, 351)
                GroupBox2.Location = New System.Drawing.Point(GroupBox2.Location.X, 382)
                centra(Label4, 132)
                centra(Label5, 132)
                centra(Label2, 132)
                centra(Label3, 132)
                centra(PictureBox1, 132)
                centra(Panel1, 132)
                centra(GroupBox2, 132)
                ' Takes the form's height at the moment of the call, minus 70.
                GroupBox1.Height = Height - 70
                GroupBox1.Width = 130
                ' In owner-drawn mode the ListBox1 items are painted by its DrawItem handler, not
                ' by the control itself.
                ListBox1.DrawMode = DrawMode.OwnerDrawFixed

            Else

            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns the semicolon-split fields of the first Elenco.csv row whose first field,
    ''' upper-cased, equals TextBox1.Text. TextBox1.Text is compared as it stands, so lower-case
    ''' input never matches.
    ''' </summary>
    Public Function elenco() As String()
        Dim elencostringa As String = ""
        Dim percorso As String = destinazione
        Dim tUt As String()
        Dim Riga As String()
        Dim sR As StreamReader
        Dim trovato As Boolean
        Try
            sR = New StreamReader(percorso & Path.DirectorySeparatorChar & "Elenco.csv")
            Dim cont As Int16 = 0
            Do
                cont = cont + 1
                elencostringa = sR.ReadLine
                Riga = elencostringa.Split(";")
                If Riga(0).ToUpper = TextBox1.Text Then
                    trovato = True
                    Exit Do
                End If
            Loop Until sR.EndOfStream = True Or cont = maxDip
            sR.Close()
            If trovato = True Then
                tUt = Riga
                Return tUt
            Else
                ' A file that ends at exactly maxDip lines with no match also gives "max;max",
                ' since cont equals maxDip there.
                If cont = maxDip Then
                    elencostringa = "max;max"
                Else
                    elencostringa = "niente;niente"
                End If
                Riga = elencostringa.Split(";")
                Return Riga
            End If
        Catch ex As Exception
            ' A missing file, a bad path or an empty file all end here as "niente;niente". With an
            ' empty file, ReadLine gives Nothing and the Split call fails.
            elencostringa = "niente;niente"
            Riga = elencostringa.Split(";")
            Return Riga
        End Try
    End Function
    ''' <summary>
    ''' Converts the time of day to decimal hours and ignores the date and milliseconds: 13:30:36
    ''' gives 13 + 30/60 + 36/3600 = 13.51.
    ''' </summary>
    Public Function Ore2Double(ByVal tempo As DateTime) As Double
        Dim TempotoD As Double
        TempotoD = Val(DatePart("h", tempo))
        TempotoD = TempotoD + Val(DatePart("n", tempo)) / 60
        TempotoD = TempotoD + Val(DatePart("s", tempo)) / 3600
        Return TempotoD

    End Function
End Class
