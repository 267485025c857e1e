' The other readers through their stand-ins (stubs/): the webcam's frames come from an image file
' (AForge-camere.txt), the finger on the SecuGen reader from a template file (SecuGen-lettore.txt),
' the smart card from a data file (Subsembly-lettore.txt), the uFR card from a UID file
' (uFCoder-lettore.txt); the serial RFID reader is one end of a socat pseudo-terminal pair.
Public Class LettoriTest
    Implements IDisposable

    ' The program's default form instances (FormN in its own code).
    Private ReadOnly Schede As RilevatoreVirtuale.My.MyProject.MyForms = RilevatoreVirtuale.My.MyProject.Forms
    Private socat As Process

    Private Shared Function Percorso(ByVal nome As String) As String
        Return Path.Combine(Application.StartupPath, nome)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Schede.Form25.Visible Then
            Schede.Form1.salvaimpronta = True
            Schede.Form25.Close()
        End If
        If Schede.Form19.Visible Then Schede.Form19.Close()
        If Schede.Form22.Visible Then Schede.Form22.Close()
        If Schede.HelloCardForm.Visible Then
            Schede.HelloCardForm.Hide()
            Subsembly.SmartCard.CardTerminalManager.Singleton.Shutdown()
        End If
        For Each f In {"AForge-camere.txt", "qr.png", "SecuGen-lettore.txt", "dito.bin", "Subsembly-lettore.txt", "carta.txt",
                       "SmartCard.txt", "uFCoder-lettore.txt", "ufr.txt", "UFR.txt", "uFCoder.log", "RFID.txt", "PenRFID.txt", "PortaIDT.txt", "Camma.txt"}
            File.Delete(Percorso(f))
        Next
        If socat IsNot Nothing Then
            socat.Kill()
            socat.WaitForExit()
        End If
    End Sub

    ' A new start on the same data, as after closing the program.
    Private Function Riavvia() As Form1
        Schede.Form1 = Nothing
        Dim nuovo = Schede.Form1
        nuovo.Show()
        Terminale.Attendi(500)
        Return nuovo
    End Function

    ' The camera "Webcam" sees qr.png, a QR code of testo.
    Private Sub Inquadra(ByVal testo As String)
        File.WriteAllText(Percorso("AForge-camere.txt"), "Webcam;" & Percorso("qr.png") & vbLf)
        Dim scrittore As New ZXing.BarcodeWriter With {.Format = ZXing.BarcodeFormat.QR_CODE}
        scrittore.Options.Width = 200
        scrittore.Options.Height = 200
        scrittore.Write(testo).Save(Percorso("qr.png"), Drawing.Imaging.ImageFormat.Png)
    End Sub

    ' Form45 (code 45) turns QR reading on with the camera and the prefix to strip; after a
    ' restart the camera's QR code stamps its person.
    <Fact>
    Public Sub UnQrCodeInquadratoTimbraLaSuaPersona()
        Inquadra("ID:000001")
        Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        Schede.Form45.Show()
        Schede.Form45.ComboBox1.SelectedItem = "Si"
        Schede.Form45.ComboBox2.SelectedItem = "Webcam"
        Schede.Form45.TextBox1.Text = "ID:"
        Schede.Form45.Button1.PerformClick()
        ' The same code is read again from the next minute (ShowResult): the stamp stays inside one.
        If Now.Second > 50 Then Terminale.Attendi((61 - Now.Second) * 1000)
        Riavvia()
        ' The code is taken away once read, as a person does (the tests allow a second stamp at once).
        Terminale.AttendiFinche(Function() Terminale.Timbrature().Rows.Count > 0)
        File.Delete(Percorso("qr.png"))
        Terminale.Attendi(1000)
        Assert.Matches("^000001;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())
        Assert.Equal("I", Terminale.Timbrature().Rows(0)("IO"))
    End Sub

    ' Form17 (code 9) turns the hidden camera on; after a restart each stamp keeps the camera's
    ' frame in foto\.
    <Fact>
    Public Sub LaTimbraturaSalvaLaFotoDellaWebcam()
        Inquadra("000009")
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Schede.Form17.Show()
        Schede.Form17.ComboBox1.SelectedIndex = 1
        Schede.Form17.ComboBox2.SelectedItem = "Webcam"
        Dim chiudi As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler chiudi.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList
                                        f.Close()
                                    Next
                                End Sub
        chiudi.Start()
        Schede.Form17.Button1.PerformClick()
        chiudi.Stop()
        rilevatore = Riavvia()
        Terminale.Attendi(1000)
        Terminale.Timbra(rilevatore, "000001")
        Dim foto = Directory.GetFiles(Path.Combine(Terminale.Cartella, "foto"), "ROSSI MARIO*.jpg")
        Assert.Single(foto)
        Using immagine = Drawing.Image.FromFile(foto(0))
            Assert.Equal(200, immagine.Width)
        End Using
    End Sub

    ' Form23 (code 8) enrols two captures of the finger for the chosen person.
    Private Sub Memorizza(ByVal dito As Byte())
        File.WriteAllText(Percorso("SecuGen-lettore.txt"), Percorso("dito.bin") & vbLf)
        File.WriteAllBytes(Percorso("dito.bin"), dito)
        Schede.Form23.Show()
        Schede.Form23.ComboBox1.SelectedIndex = 0
        Schede.Form23.Button1.PerformClick()
        Schede.Form23.Button2.PerformClick()
        Schede.Form23.Button3.PerformClick()
        Schede.Form23.Close()
        File.Delete(Percorso("dito.bin"))
    End Sub

    ' Lays a finger on the reader, lifting the one there first.
    Private Sub Appoggia(ByVal dito As Byte())
        File.Delete(Percorso("dito.bin"))
        Terminale.Attendi(500)
        File.WriteAllBytes(Percorso("dito.bin"), dito)
        Terminale.Attendi(2000)
    End Sub

    ' Form25 identifies the enrolled finger and stamps its person; another finger is refused.
    <Fact>
    Public Sub UnImprontaMemorizzataTimbraEUnAltraERifiutata()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        Dim rossi = Enumerable.Range(1, 400).Select(Function(i) CByte(i Mod 251)).ToArray()
        Memorizza(rossi)
        Schede.Form25.Show()
        Appoggia(rossi)
        Assert.Matches("^000002;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())
        Appoggia(Enumerable.Range(1, 400).Select(Function(i) CByte(i Mod 7)).ToArray())
        Assert.Equal(1, Terminale.Timbrature().Rows.Count)
        Assert.Equal("Impronta non riconosciuta", rilevatore.Label3.Text)
    End Sub

    ' With Form24's "verify after the code" (FingerOp3), Form29 lets the code stamp only with the
    ' person's own finger on the reader.
    <Fact>
    Public Sub DopoIlCodiceLImprontaDellaPersonaConsenteLaTimbratura()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        Dim rossi = Enumerable.Range(1, 400).Select(Function(i) CByte(i Mod 251)).ToArray()
        Memorizza(rossi)
        Schede.Form24.Show()
        Schede.Form24.ComboBox3.SelectedItem = "Si"
        Schede.Form24.Button1.PerformClick()
        File.WriteAllBytes(Percorso("dito.bin"), Enumerable.Range(1, 400).Select(Function(i) CByte(i Mod 7)).ToArray())
        Terminale.Timbra(rilevatore, "000002")
        Assert.Equal(0, Terminale.Timbrature().Rows.Count)
        File.WriteAllBytes(Percorso("dito.bin"), rossi)
        Terminale.Timbra(rilevatore, "000002")
        Assert.Equal("I", Terminale.Timbrature().Rows(0)("IO"))
    End Sub

    ' Form31 (code 17) turns smart card stamping on with the main window hidden; the card read by
    ' HelloCardForm stamps the person whose CodiceFiscale is the number the card carries.
    <Fact>
    Public Sub UnaSmartCardInseritaTimbraLaSuaPersona()
        File.WriteAllText(Percorso("Subsembly-lettore.txt"), Percorso("carta.txt") & vbLf)
        Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        GestioneDB.AggiornaP("UPDATE [Elenco] SET CodiceFiscale = @p0 WHERE Codice = @p1", Terminale.Cartella & "\DB.s3db", "8038000123456789", "000002")
        Schede.Form31.Show()
        Schede.Form31.ComboBox1.SelectedIndex = 0
        Schede.Form31.ComboBox2.SelectedIndex = 1
        Schede.Form31.ComboBox3.SelectedIndex = 1
        Schede.Form31.Button1.PerformClick()
        File.WriteAllText(Percorso("carta.txt"), "000001" & "00" & "00" & "00" & "10BNCNNA80A41H501X" & "07BIANCHI" & "04ANNA" & "0801011980" & "04ROMA" & "10" & "8038000123456789" & "00" & "00")
        Terminale.Attendi(3000)
        Assert.Matches("^000002;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())
    End Sub

    ' Form19 (RFID.txt "Si", port on line 2) types the badge read from the serial port.
    <Fact>
    Public Sub UnBadgeDallaSerialeTimbraLaSuaPersona()
        Dim lettore = "/tmp/ttyRFID" & Process.GetCurrentProcess().Id
        socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & lettore & " pty,raw,echo=0,link=" & lettore & "b") With {.UseShellExecute = False})
        Threading.Thread.Sleep(1000)
        File.WriteAllText(Percorso("RFID.txt"), "Si" & vbCrLf & lettore & vbCrLf)
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Terminale.Attendi(2000)
        Using badge As New FileStream(lettore & "b", FileMode.Open, FileAccess.Write)
            badge.Write(New Byte() {2, 48, 48, 48, 48, 48, 49, 13, 10, 3}, 0, 10)
        End Using
        Terminale.Attendi(2000)
        Assert.Matches("^000001;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())
        Assert.Equal("ROSSI MARIO", Schede.Form19.Label3.Text)
    End Sub

    ' With PenRFID.txt the badge window is Form22, on the port of PortaIDT.txt. On the first start
    ' (a new data folder) the settings that Form1_Load seeds take effect at once: Form22 opens with no
    ' error, and the stamps are confirmed by voice without an error row.
    <Fact>
    Public Sub AlPrimoAvvioIlLettoreDellaPennaTimbraEConfermaAVoce()
        Dim lettore = "/tmp/ttyIDT" & Process.GetCurrentProcess().Id
        socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & lettore & " pty,raw,echo=0,link=" & lettore & "b") With {.UseShellExecute = False})
        Threading.Thread.Sleep(1000)
        File.WriteAllText(Percorso("RFID.txt"), "Si" & vbCrLf)
        File.WriteAllText(Percorso("PenRFID.txt"), "")
        File.WriteAllText(Percorso("PortaIDT.txt"), lettore & vbCrLf)
        ' A message box (the reader's error) is counted and closed, so that it cannot block the test.
        Dim messaggi = 0
        Dim chiudi As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler chiudi.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList
                                        messaggi += 1
                                        f.Close()
                                    Next
                                End Sub
        chiudi.Start()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Terminale.AttendiFinche(Function() Schede.Form22.Visible)
        Terminale.Attendi(1500)
        chiudi.Stop()
        Assert.Equal(0, messaggi)
        Assert.True(Schede.Form22.Visible)
        Assert.False(rilevatore.Visible)
        Using badge As New FileStream(lettore & "b", FileMode.Open, FileAccess.Write)
            badge.Write(New Byte() {48, 48, 48, 48, 48, 49, 13}, 0, 7)
        End Using
        Terminale.Attendi(2000)
        Assert.Matches("^000001;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())
        For Each errori In {Percorso("Errori.s3db"), Terminale.Cartella & "\Errori.s3db"}
            Dim vocali = GestioneDB.Seleziona("SELECT * FROM [Errori] WHERE Categoris = 'messaggio vocale'", errori, "")
            Assert.True(vocali.Tables.Count = 0 OrElse vocali.Tables(0).Rows.Count = 0, errori)
        Next
    End Sub

    ' Form70 (code 70) turns the uFR reader on; after a restart a card on it stamps the person
    ' whose CodiceFiscale is its UID, and the reader signals the stamp.
    <Fact>
    Public Sub UnaCartaSulLettoreUfrTimbraLaSuaPersona()
        File.WriteAllText(Percorso("uFCoder-lettore.txt"), Percorso("ufr.txt") & vbLf)
        Terminale.Avvia("000001;ROSSI MARIO")
        GestioneDB.AggiornaP("UPDATE [Elenco] SET CodiceFiscale = @p0 WHERE Codice = @p1", Terminale.Cartella & "\DB.s3db", "4171329", "000001")
        Schede.Form70.Show()
        Schede.Form70.ComboBox1.Text = "Si"
        Schede.Form70.Button1.PerformClick()
        Riavvia()
        File.WriteAllText(Percorso("ufr.txt"), "4 171 32 9")
        Terminale.Attendi(2500)
        Assert.Matches("^000001;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())
        Assert.Contains("ReaderUISignal(1, 4)", File.ReadAllText(Percorso("uFCoder.log")))
    End Sub
End Class
