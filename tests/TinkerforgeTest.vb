' The Tinkerforge terminal through the stand-in brickd (stubs/Tinkerforge.vb): the modules are
' named in Tinkerforge-moduli.txt, tags are laid on the reader through Tinkerforge-eventi.txt, and
' what the program sends to the modules is read back from Tinkerforge.log.
Public Class TinkerforgeTest
    Implements IDisposable

    Private Shared Function Percorso(ByVal nome As String) As String
        Return Path.Combine(Application.StartupPath, nome)
    End Function

    ' A station with reader, display, piezo, relays and LED, set up as Form35 saves LCD.txt
    ' (reader, display and relays on, brickd on localhost) and with tags read as codes
    ' (luncod.txt: CodAltVariabile). ROSSI MARIO's tag is 4 171 32 9, kept as "4171329".
    Private Function AvviaConModuli() As Form1
        File.WriteAllText(Percorso("Tinkerforge-moduli.txt"), "LCD20x4 lcd" & vbLf & "NFC nfc" & vbLf & "PiezoSpeaker buz" & vbLf & "DualRelay rel" & vbLf & "RGBLED led" & vbLf)
        File.WriteAllText(Percorso("LCD.txt"), "Si" & vbCrLf & "Si" & vbCrLf & vbCrLf & "4223" & vbCrLf & "0" & vbCrLf & "Si" & vbCrLf)
        File.WriteAllText(Percorso("luncod.txt"), "16" & vbCrLf & "True" & vbCrLf)
        File.Delete(Percorso("Tinkerforge.log"))
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        GestioneDB.AggiornaP("UPDATE [Elenco] SET CodiceFiscale = @p0 WHERE Codice = @p1", Terminale.Cartella & "\DB.s3db", "4171329", "000001")
        Terminale.Attendi(500)
        Return rilevatore
    End Function

    Private Sub PresentaTag(ByVal tag As String)
        File.AppendAllText(Percorso("Tinkerforge-eventi.txt"), "tag nfc " & tag & vbLf)
    End Sub

    Private Function Registro() As String
        Return If(File.Exists(Percorso("Tinkerforge.log")), File.ReadAllText(Percorso("Tinkerforge.log")), "")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In {"Tinkerforge-moduli.txt", "Tinkerforge-eventi.txt", "LCD.txt", "luncod.txt", "Rem.txt"}
            File.Delete(Percorso(f))
        Next
    End Sub

    <Fact>
    Public Sub UnTagNotoTimbraLaSuaPersona()
        Dim rilevatore = AvviaConModuli()
        PresentaTag("4 171 32 9")
        Terminale.AttendiFinche(Function() Terminale.Timbrature().Rows.Count > 0)
        Assert.Matches("^000001;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())
        Assert.Equal("I", Terminale.Timbrature().Rows(0)("IO"))
        Assert.Contains("lcd WriteLine(2, 0, ""Entrata ROSSI MARIO  "")", Registro())
        Assert.Contains("buz Beep(1500, 585)", Registro())
    End Sub

    ' Form54 (Button14 "Timbratura automatica"): the tag laid while it is open stamps its person
    ' and frees the reader for ordinary stamps. The reader's thread hands the code to the form
    ' open on the UI thread.
    <Fact>
    Public Sub LaTimbraturaAutomaticaTimbraIlTagLetto()
        Dim rilevatore = AvviaConModuli()
        rilevatore.suPerson = True
        RilevatoreVirtuale.My.MyProject.Forms.Form54.Show()
        PresentaTag("4 171 32 9")
        Terminale.AttendiFinche(Function() Terminale.Timbrature().Rows.Count > 0)
        Assert.Equal("I", Terminale.Timbrature().Rows(0)("IO"))
        Assert.False(rilevatore.suPerson)
    End Sub

    ' Form56 (Button15 "Ferie/Permessi"): the request of the person whose tag is laid is kept.
    <Fact>
    Public Sub UnaRichiestaDiFerieERegistrataColTag()
        Dim rilevatore = AvviaConModuli()
        rilevatore.suPerson2 = True
        Dim finestra = RilevatoreVirtuale.My.MyProject.Forms.Form56
        finestra.Show()
        PresentaTag("4 171 32 9")
        Terminale.AttendiFinche(Function() finestra.TextBox1.Text <> "")
        Assert.Equal("000001", finestra.TextBox1.Text)
        finestra.ComboBox1.Text = "Ferie"
        finestra.MaskedTextBox1.Text = "10/08/2030"
        finestra.MaskedTextBox2.Text = "20/08/2030"
        finestra.Button1.PerformClick()
        Dim richiesta = GestioneDB.Seleziona("SELECT Codice, Nominativo, Tipo, Dal, Al FROM [FeriePermessi]", Terminale.Cartella & "\DB.s3db", "").Tables(0).Rows(0)
        Assert.Equal("000001;ROSSI MARIO;Ferie;10/08/2030;20/08/2030", String.Join(";", richiesta.ItemArray))
        Assert.False(rilevatore.suPerson2)
    End Sub

    ' The unknown tag goes to the code box marked ErroreNFC and is refused as an unknown code.
    ' A module reported as gone gets no new binding, and nothing is sent to it.
    <Fact>
    Public Sub UnModuloStaccatoNonRiceveComandi()
        Dim rilevatore = AvviaConModuli()
        Dim pulizie = Function() Registro().Split({vbLf}, StringSplitOptions.None).Count(Function(r) r.Contains("lcd ClearDisplay()"))
        Dim prima = pulizie()
        rilevatore.EnumerateCB(Nothing, "lcd", "0", "a"c, {1S, 0S, 0S}, {2S, 0S, 0S}, Tinkerforge.BrickletLCD20x4.DEVICE_IDENTIFIER, Tinkerforge.IPConnection.ENUMERATION_TYPE_DISCONNECTED)
        Assert.Equal(prima, pulizie())
    End Sub

    <Fact>
    Public Sub UnTagSconosciutoERifiutatoConIlSuoMessaggio()
        Dim rilevatore = AvviaConModuli()
        PresentaTag("9 9 9")
        Terminale.Attendi(5000)
        Assert.Equal(0, Terminale.Timbrature().Rows.Count)
        Assert.Equal(XmlDoc.SelectSingleNode("//root/Form1/Label3.3").InnerText.Trim, rilevatore.Label3.Text)
        Assert.Contains("lcd WriteLine(2, 0, ""Errore o extra free"")", Registro())
    End Sub

    ' Form33 (code 27) adds the rule; closing it reloads the rules (elettrito) and the next entry
    ' pulses relay 2 of the dual relay for the rule's seconds.
    <Fact>
    Public Sub UnaRegolaElettricoPulsaIlSuoRelePerIlSuoTempo()
        Dim rilevatore = AvviaConModuli()
        Dim regole = RilevatoreVirtuale.My.MyProject.Forms.Form33
        regole.Show()
        regole.ComboBox1.SelectedItem = "2"
        regole.TextBox1.Text = "3"
        regole.ComboBox2.SelectedItem = "Entrata"
        regole.Button1.PerformClick()
        regole.Button3.PerformClick()
        Terminale.Attendi(300)
        PresentaTag("4 171 32 9")
        Terminale.Attendi(2500)
        Assert.Equal("I", Terminale.Timbrature().Rows(0)("IO"))
        Assert.Contains("rel SetMonoflop(2, True, 3000)", Registro())
        Assert.DoesNotContain("rel SetMonoflop(1,", Registro())
    End Sub

    ' Form35 (code 28) saves LCD.txt, read at the next start, and the weekly timetable that Timer12
    ' applies in its minute.
    <Fact>
    Public Sub Form35ConfiguraIModuliEGliOrariDeiRele()
        Dim rilevatore = AvviaConModuli()
        File.Delete(Percorso("LCD.txt"))
        Dim impostazioni = RilevatoreVirtuale.My.MyProject.Forms.Form35
        impostazioni.Show()
        impostazioni.ComboBox1.SelectedItem = "Si"
        impostazioni.ComboBox2.SelectedItem = "Si"
        impostazioni.ComboBox3.SelectedItem = "Si"
        impostazioni.Button1.PerformClick()
        Assert.Equal({"Si", "Si", "localhost", "4223", "0", "Si"}, File.ReadAllLines(Percorso("LCD.txt")))

        If Now.Second > 55 Then Terminale.Attendi(6000)
        impostazioni = RilevatoreVirtuale.My.MyProject.Forms.Form35
        impostazioni.Show()
        impostazioni.ComboBox4.SelectedItem = {"Dom", "Lun", "Mar", "Mer", "Gio", "Ven", "Sab"}(Now.DayOfWeek)
        impostazioni.ComboBox5.SelectedItem = CStr(Now.Hour)
        impostazioni.ComboBox6.SelectedItem = CStr(Now.Minute)
        impostazioni.ComboBox7.SelectedItem = "tutti"
        impostazioni.TextBox3.Text = "2"
        impostazioni.Button2.PerformClick()
        rilevatore.Timer12.Interval = 200
        Terminale.Attendi(500)
        Assert.Contains("rel SetMonoflop(1, True, 2000)", Registro())
        Assert.Contains("rel SetMonoflop(2, True, 2000)", Registro())
    End Sub

    ' Form53 (code 53) saves Rem.txt, which the next start reads for Timer12's charger socket (the
    ' battery level itself cannot be read under Mono).
    <Fact>
    Public Sub Form53SalvaIlCaricatoreLettoAllAvvio()
        Terminale.Avvia("000001;ROSSI MARIO")
        Dim caricatore = RilevatoreVirtuale.My.MyProject.Forms.Form53
        caricatore.Show()
        caricatore.ComboBox1.Text = "Si"
        caricatore.TextBox1.Text = "1010"
        caricatore.TextBox2.Text = "0110"
        caricatore.TextBox3.Text = "20"
        caricatore.TextBox4.Text = "80"
        caricatore.Button1.PerformClick()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Assert.Equal({"Si", "1010", "0110", "20", "80"}, {rilevatore.remoto, rilevatore.remotohouse, rilevatore.remotoreceiver, CStr(rilevatore.remotomin), CStr(rilevatore.remotomax)})
    End Sub

    ' Form33 with a port: the serial relay board driven by Form32. A pseudo-terminal pair (socat)
    ' stands for the board; its other end gets hex 65 (relay 1 on) at the entry and 6F (off) the
    ' rule's seconds later.
    <Fact>
    Public Sub LaSchedaReleSerialeAccendeESpegneIlRele()
        Dim porta = Path.Combine(Path.GetTempPath(), "ttyRele" & Process.GetCurrentProcess().Id)
        Dim scheda = porta & "-scheda"
        Dim socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & porta & " pty,raw,echo=0,link=" & scheda) With {.UseShellExecute = False})
        Try
            Terminale.Attendi(1000)
            Dim ricevuti As New List(Of KeyValuePair(Of Integer, Date))
            Dim lettore As New Threading.Thread(
                Sub()
                    Try
                        Using s As New FileStream(scheda, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
                            Do
                                Dim dato = s.ReadByte()
                                SyncLock ricevuti
                                    ricevuti.Add(New KeyValuePair(Of Integer, Date)(dato, Now))
                                End SyncLock
                            Loop
                        End Using
                    Catch ex As Exception
                    End Try
                End Sub)
            lettore.IsBackground = True
            lettore.Start()

            Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
            Dim regole = RilevatoreVirtuale.My.MyProject.Forms.Form33
            regole.Show()
            regole.ComboBox1.SelectedItem = "1"
            regole.TextBox1.Text = "2"
            regole.ComboBox2.SelectedItem = "Entrata"
            regole.Button1.PerformClick()
            regole.ComboBox3.Text = porta
            regole.Button3.PerformClick()
            Terminale.Attendi(500)
            Terminale.Timbra(rilevatore, "000001")
            Terminale.Attendi(2000)
            SyncLock ricevuti
                Assert.Equal({&H65, &H6F}, ricevuti.Select(Function(r) r.Key).ToArray())
                Assert.InRange((ricevuti(1).Value - ricevuti(0).Value).TotalSeconds, 1.8, 2.5)
            End SyncLock
        Finally
            socat.Kill()
            File.Delete(porta)
            File.Delete(scheda)
        End Try
    End Sub
End Class
