' Form1's menu items, buttons and timers as the program joins them: each is clicked or left to
' tick on a terminal brought up as Module1.Main does, and the stamp or the screen that follows is
' checked.
Public Class Form1EventiTest
    Implements IDisposable

    ' Option files of the program folder written by a test, removed after it.
    Private ReadOnly opzioni() As String = {"Op.txt", "Presentiintemporeale.txt", "Ammin.txt", "Tinkerforge-moduli.txt", "Tinkerforge-eventi.txt", "LCD.txt", "luncod.txt", "Tablet.txt", "nircmd.log"}

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In opzioni
            File.Delete(Path.Combine(Application.StartupPath, f))
        Next
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) Not TypeOf x Is Form1).ToList
            f.Close()
        Next
    End Sub

    Private Function AvviaCon(ByVal op As String, ParamArray persone() As String) As Form1
        File.WriteAllText(Path.Combine(Application.StartupPath, "Op.txt"), op & vbCrLf)
        Return Terminale.Avvia(persone)
    End Function

    ' The window that Button26 or Button32 opens in front of the terminal.
    Private Function Finestra(ByVal titolo As String) As Form
        Return Application.OpenForms.Cast(Of Form).Single(Function(f) f.Text = titolo)
    End Function

    ' Each admin menu opens Form6, the password gate, with the code of its form.
    <Fact>
    Public Sub LeVociAmministratoreApronoIlCancelloConIlLoroCodice()
        File.WriteAllText(Path.Combine(Application.StartupPath, "Ammin.txt"), "x" & vbCrLf)
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim cancello = RilevatoreVirtuale.My.MyProject.Forms.Form6
        Dim voci As New Dictionary(Of ToolStripMenuItem, String) From {
            {rilevatore.BloccoOrariDiIngressoToolStripMenuItem, "33"}, {rilevatore.OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem, "39"},
            {rilevatore.InserimentoAssenzeToolStripMenuItem, "43"}, {rilevatore.LetturaQRCodeTramiteWebcamToolStripMenuItem, "45"},
            {rilevatore.BackupAutomaticoToolStripMenuItem, "47"}, {rilevatore.MailRiepilogoToolStripMenuItem, "61"},
            {rilevatore.TimbraturaConSelezioneNominativoToolStripMenuItem, "62"}, {rilevatore.LettoreNFCUFRToolStripMenuItem, "70"},
            {rilevatore.AlertCommesseToolStripMenuItem, "71"}, {rilevatore.GestioneCreditiToolStripMenuItem, "72"}}
        For Each voce In voci
            voce.Key.Available = True
            voce.Key.PerformClick()
            Assert.True(cancello.Visible, voce.Key.Text)
            Assert.Equal(voce.Value, cancello.TextBox2.Text)
            Assert.False(rilevatore.Timer1.Enabled)
            cancello.Close()
            cancello = RilevatoreVirtuale.My.MyProject.Forms.Form6
        Next
    End Sub

    ' The identity photo shown at a stamp goes after five seconds (Timer20) and the notices come
    ' back.
    <Fact>
    Public Sub LaFotoIdentificativaSparisceDopoCinqueSecondi()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Directory.CreateDirectory(Path.Combine(Terminale.Cartella, "FotoIdentificativa"))
        Using foto As New Drawing.Bitmap(20, 20)
            foto.Save(Path.Combine(Terminale.Cartella, "FotoIdentificativa", "000001.jpg"), Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Terminale.Timbra(rilevatore, "000001")
        Assert.True(rilevatore.PictureBox2.Visible)
        Assert.False(rilevatore.GroupBox2.Visible)
        Terminale.Attendi(5000)
        Assert.False(rilevatore.PictureBox2.Visible)
        Assert.Null(rilevatore.PictureBox2.Image)
        Assert.True(rilevatore.GroupBox2.Visible)
    End Sub

    ' With a bluetooth scanner the code is stamped 2.2 seconds after its last key (Timer32), not
    ' at its sixth character.
    <Fact>
    Public Sub ConIlBluetoothIlCodiceSiTimbraDopoLUltimoTasto()
        Dim rilevatore = AvviaCon("bluetooth", "000001;ROSSI MARIO")
        rilevatore.TextBox1.Text = "000001"
        Terminale.Attendi(1500)
        Assert.Equal(0, Terminale.Timbrature().Rows.Count)
        Terminale.Attendi(2500)
        Assert.Equal("I", Terminale.Timbrature().Rows(0)("IO"))
        Assert.Equal("", rilevatore.TextBox1.Text)
    End Sub

    ' drarelin: the direction is the button pressed before the code, whatever the day file says.
    <Fact>
    Public Sub ConDrarelinIlPulsanteDecideEntrataOUscita()
        Dim rilevatore = AvviaCon("drarelin", "000001;ROSSI MARIO")
        Assert.False(rilevatore.Panel1.Visible)
        rilevatore.Button34.PerformClick()
        Assert.True(rilevatore.Panel1.Visible)
        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal("O", Terminale.Timbrature().Rows(0)("IO"))
        Assert.False(rilevatore.Panel1.Visible)
        Terminale.Attendi(1000)
        rilevatore.Button33.PerformClick()
        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal("I", Terminale.Timbrature().Rows(1)("IO"))
    End Sub

    ' Seleziona Nominativo: the name picked in the list is stamped once, with its code.
    <Fact>
    Public Sub IlNominativoSceltoVieneTimbrato()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        rilevatore.Button26.Visible = True
        rilevatore.Button26.PerformClick()
        Dim lista = Finestra(rilevatore.Button26.Text).Controls.OfType(Of ListBox).Single
        Assert.Equal({"BIANCHI ANNA", "ROSSI MARIO"}, lista.Items.Cast(Of String))
        lista.SelectedItem = "ROSSI MARIO"
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lista, {EventArgs.Empty})
        Terminale.Attendi(1500)
        Assert.Contains("ROSSI MARIO", rilevatore.Label3.Text)
        Assert.Matches("^000001;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())
        Assert.Equal(1, Terminale.Timbrature().Rows.Count)
        Assert.True(rilevatore.Timer1.Enabled)
    End Sub

    ' corsiInOut: the privacy notice of a person without consent goes after ten seconds (Timer46).
    <Fact>
    Public Sub LAvvisoPrivacySparisceDopoDieciSecondi()
        Dim rilevatore = AvviaCon("corsiInOut", "000001;ROSSI MARIO")
        Terminale.Timbra(rilevatore, "000001")
        Assert.Contains("privacy", rilevatore.RichTextBox1.Text)
        Terminale.Attendi(9500)
        Assert.Equal("", rilevatore.RichTextBox1.Text)
    End Sub

    ' The third Tinkerforge LED, lit at a stamp on the reader paired with it, goes off after 2.5
    ' seconds (Timer40), as the first two do.
    <Fact>
    Public Sub IlTerzoLedSiSpegneDopoIlSegnale()
        Dim cartella = Application.StartupPath
        File.WriteAllText(Path.Combine(cartella, "Tinkerforge-moduli.txt"), "NFC nfc" & vbLf & "RGBLED led1" & vbLf & "RGBLED led2" & vbLf & "RGBLED led3" & vbLf)
        File.WriteAllText(Path.Combine(cartella, "LCD.txt"), "Si" & vbCrLf & "Si" & vbCrLf & vbCrLf & "4223" & vbCrLf & "0" & vbCrLf & "Si" & vbCrLf)
        File.WriteAllText(Path.Combine(cartella, "luncod.txt"), "16" & vbCrLf & "True" & vbCrLf)
        File.Delete(Path.Combine(cartella, "Tinkerforge.log"))
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        GestioneDB.AggiornaP("UPDATE [Elenco] SET CodiceFiscale = @p0 WHERE Codice = @p1", Terminale.Cartella & "\DB.s3db", "4171329", "000001")
        GestioneDB.AggiornaP("INSERT INTO [abbinamenti] (Abbinamento) VALUES (@p0)", Terminale.Cartella & "\DB.s3db", "nfc;led3;")
        rilevatore.aggaggregati()
        File.AppendAllText(Path.Combine(cartella, "Tinkerforge-eventi.txt"), "tag nfc 4 171 32 9" & vbLf)
        Terminale.Attendi(1500)
        Dim registro = Function() File.ReadAllText(Path.Combine(cartella, "Tinkerforge.log"))
        Assert.Contains("led3 SetRGBValue(0, 255, 0)", registro())
        Assert.DoesNotContain("led3 SetRGBValue(0, 0, 0)", registro())
        Terminale.Attendi(2500)
        Assert.Contains("led3 SetRGBValue(0, 0, 0)", registro())
    End Sub

    ' A customer's option starts with its logo (a blank placeholder beside the program) and the
    ' rest of Form1_Load: Bridetor&Solrevan's "Esportazione dati" and the running clock.
    <Fact>
    Public Sub LOpzioneDelClienteSiAvviaColSuoLogo()
        Dim rilevatore = AvviaCon("Bridetor&Solrevan", "000001;ROSSI MARIO")
        Assert.NotNull(rilevatore.PictureBox1.Image)
        Assert.True(rilevatore.EsportazioneDatiToolStripMenuItem.Available)
        Dim ora = rilevatore.Label2.Text
        Terminale.Attendi(1500)
        Assert.NotEqual(ora, rilevatore.Label2.Text)
    End Sub

    ' Tablet mode: every ten seconds Timer25 moves the mouse and clicks through nircmd.exe in the
    ' program folder (the stand-in logs the commands in nircmd.log).
    <Fact>
    Public Sub InModalitaTabletNircmdCliccaOgniDieciSecondi()
        File.WriteAllText(Path.Combine(Application.StartupPath, "Tablet.txt"), "")
        File.Delete(Path.Combine(Application.StartupPath, "nircmd.log"))
        Terminale.Avvia("000001;ROSSI MARIO")
        Dim registro = Path.Combine(Application.StartupPath, "nircmd.log")
        ' The wake-up click (setcursor 250 250, from mm.txt) may come first, so the wait is for Timer25's.
        Dim diTimer25 As Predicate(Of String) = Function(r) Text.RegularExpressions.Regex.IsMatch(r, "^setcursor \d+ 33$")
        Terminale.AttendiFinche(Function() File.Exists(registro) AndAlso File.ReadAllLines(registro).Any(Function(r) diTimer25(r)) AndAlso File.ReadAllLines(registro).Contains("sendmouse left click"), 15000)
        Dim righe = File.ReadAllLines(registro)
        Assert.Contains("sendmouse left click", righe)
        Assert.Contains(righe, diTimer25)
    End Sub

    ' gardenia: a card's fiscal code, letters and all, stamps its person.
    <Fact>
    Public Sub ConGardeniaIlCodiceFiscaleTimbraLaSuaPersona()
        Dim rilevatore = AvviaCon("gardenia", "000001;ROSSI MARIO")
        GestioneDB.AggiornaP("UPDATE [Elenco] SET CodiceFiscale = @p0 WHERE Codice = @p1", Terminale.Cartella & "\DB.s3db", "RSSMRA80A01H501X", "000001")
        Terminale.Timbra(rilevatore, "RSSMRA80A01H501X")
        Assert.Equal("000001", Terminale.Timbrature().Rows(0)("CodDip"))
    End Sub

    ' CP: a guest registered on the terminal's own panel (Button8, then Button10) is kept under the
    ' name typed, apostrophe and all, in the staff list and in Elenco.csv.
    <Fact>
    Public Sub ConCPLOspiteRegistratoTieneIlSuoNome()
        Dim rilevatore = AvviaCon("CP", "000001;ROSSI MARIO")
        Dim ospite = RilevatoreVirtuale.My.MyProject.Forms.Form49
        ospite.Show()
        ospite.ComboBox1.SelectedItem = "Si"
        ospite.Button1.PerformClick()
        rilevatore.Button8.PerformClick()
        rilevatore.TextBox7.Text = "DNGLCU80A01H501X"
        rilevatore.TextBox8.Text = "D'Angelo Luca"
        rilevatore.Button10.PerformClick()
        Terminale.Attendi(1500)
        Assert.Equal("D'ANGELO LUCA", GestioneDB.Seleziona("SELECT Nominativo FROM [Elenco] WHERE Codice LIKE 'OS%'", Terminale.Cartella & "\DB.s3db", "").Tables(0).Rows(0)(0))
        Assert.EndsWith(";D'ANGELO LUCA", File.ReadAllText(Path.Combine(Terminale.Cartella, "Elenco.csv")).TrimEnd())
    End Sub

    ' zalnorel: the exit dialog (Form67) shows the name as the staff list has it.
    <Fact>
    Public Sub ConZalnorelLUscitaMostraIlNomeComeNellElenco()
        Dim rilevatore = AvviaCon("zalnorel", "000001;D'ANGELO LUCA")
        Terminale.Timbra(rilevatore, "000001")
        Terminale.Attendi(1000)
        Dim mostrato As String = Nothing
        Dim chiudi As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler chiudi.Tick, Sub()
                                    Dim uscita = RilevatoreVirtuale.My.MyProject.Forms.Form67
                                    If uscita.Visible Then
                                        mostrato = uscita.Label1.Text
                                        uscita.Close()
                                    End If
                                End Sub
        chiudi.Start()
        Terminale.Timbra(rilevatore, "000001")
        chiudi.Stop()
        Assert.Equal("D'ANGELO LUCA", mostrato)
        Assert.Equal("O", Terminale.Timbrature().Rows(1)("IO"))
    End Sub

    ' Presenti In Tempo Reale shows who is in now.
    <Fact>
    Public Sub PresentiInTempoRealeMostraChiEDentro()
        File.WriteAllText(Path.Combine(Application.StartupPath, "Presentiintemporeale.txt"), "")
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        Terminale.Timbra(rilevatore, "000001")
        rilevatore.Button32.PerformClick()
        Dim griglia = Finestra(rilevatore.Button32.Text).Controls.OfType(Of DataGridView).Single
        Assert.Equal({"ROSSI MARIO"}, griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString))
    End Sub
End Class
