' The admin forms: each is opened as its menu (or Form6, the password gate) opens it, saved with
' its button, and the part of the program that reads the value is checked.
Public Class AmministrazioneTest
    Implements IDisposable

    ' Files of the program folder that these forms write: removed after each test, so that the
    ' other tests start from a new install.
    Private ReadOnly scritti() As String = {"Ammin.txt", "Impostazioni.txt", "Percorso.txt", "Display.txt", "AutoBackup.txt"}

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In scritti
            File.Delete(Path.Combine(Application.StartupPath, f))
        Next
    End Sub

    ' Runs azione while a timer closes the message boxes that it shows (a modal dialog would
    ' block the test) and gives their texts, "|"-separated. Mono keeps the text in msgbox_text.
    Private Function Messaggi(ByVal azione As Action) As String
        Dim testi As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList
                                       testi.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                       f.Close()
                                   Next
                               End Sub
        timer.Start()
        azione()
        timer.Stop()
        Return String.Join("|", testi)
    End Function

    ' The admin password set with Form7, as the menu "Modifica Password Amministratore" opens it.
    Private Function ImpostaAmministratore(ByVal attuale As String, ByVal nuova As String) As String
        Schede.Form7.Show()
        Schede.Form7.TextBox1.Text = attuale
        Schede.Form7.TextBox2.Text = nuova
        Schede.Form7.TextBox3.Text = nuova
        Return Messaggi(Sub() Schede.Form7.Button1.PerformClick())
    End Function

    ' Form6 as the admin menus open it: TextBox2 is the code of the form to open.
    Private Function Cancello(ByVal codice As String, ByVal password As String) As String
        Schede.Form6.Show()
        Schede.Form6.TextBox2.Text = codice
        Schede.Form6.TextBox1.Text = password
        Return Messaggi(Sub() Schede.Form6.Button1.PerformClick())
    End Function

    ' The program's default form instances (FormN in its own code).
    Private ReadOnly Schede As RilevatoreVirtuale.My.MyProject.MyForms = RilevatoreVirtuale.My.MyProject.Forms

    ' A new start on the same data, as after closing the program.
    Private Function Riavvia() As Form1
        Schede.Form1 = Nothing
        Dim nuovo = Schede.Form1
        nuovo.Show()
        Terminale.Attendi(500)
        Return nuovo
    End Function

    <Fact>
    Public Sub LaNuovaPasswordDiUscitaChiudeIlProgramma()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Schede.Form2.Show()
        Schede.Form2.TextBox1.Text = "abc12"
        Schede.Form2.TextBox2.Text = "abc12"
        Assert.Equal("La password deve essere di 6 caratteri", Messaggi(Sub() Schede.Form2.Button1.PerformClick()))
        Assert.Equal("USCITA", File.ReadAllText(Path.Combine(Terminale.Cartella, "PW.txt")))

        Schede.Form2.TextBox1.Text = "abc123"
        Schede.Form2.TextBox2.Text = "ABC123"
        Schede.Form2.Button1.PerformClick()
        Assert.Equal("ABC123", File.ReadAllLines(Path.Combine(Terminale.Cartella, "PW.txt"))(0))
        Assert.Equal("ABC123", rilevatore.Puscita)

        Terminale.Timbra(rilevatore, "ABC123")
        ' prova "1" lets Form1_Closing close the program.
        Assert.Equal("1", rilevatore.prova)
        Assert.Equal(0, Terminale.Timbrature().Rows.Count)
    End Sub

    ' On a new install (no Ammin.txt) Form7 sets the first admin password; Form6 then opens the
    ' admin forms with it, here the automatic backup (code 47), which backuppiamo follows.
    <Fact>
    Public Sub LaPrimaPasswordAmministratoreApreIlBackupAutomatico()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Assert.Equal("", ImpostaAmministratore("", "ADMIN1"))
        Assert.Equal(File.ReadAllLines(Path.Combine(Application.StartupPath, "Ammin.txt"))(0), rilevatore.PWAmmin)
        Assert.True(rilevatore.pwAmm2("ADMIN1"))

        Assert.Equal("Password corretta", Cancello("47", "ADMIN1"))
        Assert.True(Schede.Form47.Visible)
        Dim copia = Path.Combine(Terminale.Cartella, "Copia")
        Directory.CreateDirectory(copia)
        Schede.Form47.TextBox1.Text = copia
        Schede.Form47.Button2.PerformClick()
        Assert.Equal(copia, File.ReadAllLines(Path.Combine(Application.StartupPath, "AutoBackup.txt"))(0))
        Assert.Equal(copia, rilevatore.backupAuto)
        Terminale.Timbra(rilevatore, "000001")
        rilevatore.backuppiamo("")
        Assert.True(File.Exists(Path.Combine(copia, "BackupRilevatoreVirtuale", "GiorniPresenze", Today.ToString("yyyy-MM"), Today.Day & ".csv")))
    End Sub

    ' Form7 is not behind the gate, so it wants the current password; the gate then takes only
    ' the new one.
    <Fact>
    Public Sub LaPasswordAmministratoreCambiaSoloConQuellaAttuale()
        Terminale.Avvia("000001;ROSSI MARIO")
        ImpostaAmministratore("", "ADMIN1")
        Assert.Equal("Password corretta", Cancello("47", "ADMIN1"))
        Schede.Form47.Close()

        Assert.Equal("Password attuale errata", ImpostaAmministratore("SBAGLIO", "ADMIN2"))
        Schede.Form7.Close()
        Assert.Equal("", ImpostaAmministratore("ADMIN1", "ADMIN2"))

        Assert.Equal("Password errata", Cancello("47", "ADMIN1"))
        Assert.False(Schede.Form47.Visible)
        Assert.Equal("Password corretta", Cancello("47", "ADMIN2"))
        Assert.True(Schede.Form47.Visible)
        Schede.Form47.Close()
    End Sub

    ' No key is valid here: a wrong one is refused by every registration, nothing is written and
    ' the mode stays unlicensed.
    <Fact>
    Public Sub UnCodiceDiLicenzaErratoERifiutato()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim sb = File.ReadAllText(Path.Combine(Application.StartupPath, "sb.txt"))

        Schede.Form4.Show()
        Schede.Form4.TextBox2.Text = "12345678901234"
        Assert.Equal("Codice di attivazione non valido", Messaggi(Sub() Schede.Form4.Button1.PerformClick()))
        Schede.Form4.TextBox6.Text = "1"
        Assert.Equal("Codice di attivazione non valido", Messaggi(Sub() Schede.Form4.Button1.PerformClick()))
        Assert.True(Schede.Form4.Visible)
        Schede.Form4.Close()

        Schede.Form65.Show()
        Schede.Form65.TextBox2.Text = "12345678901234"
        Assert.Equal("Codice di attivazione non valido", Messaggi(Sub() Schede.Form65.Button1.PerformClick()))
        Schede.Form65.Close()

        Assert.Equal(sb, File.ReadAllText(Path.Combine(Application.StartupPath, "sb.txt")))
        Assert.False(File.Exists(Path.Combine(Terminale.Cartella, "sb.txt")))
        Assert.NotEqual("1", rilevatore.Versione)
        Assert.Equal(3, rilevatore.maxDip)
    End Sub

    <Fact>
    Public Sub IlNuovoPercorsoELettoDaDecripta()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim altra = Path.Combine(Terminale.Cartella, "Altra")

        Schede.Form5.Show()
        Assert.Equal(Terminale.Cartella, Schede.Form5.TextBox1.Text)
        Schede.Form5.TextBox1.Text = altra
        Assert.Equal("La cartella indicata non esiste", Messaggi(Sub() Schede.Form5.Button2.PerformClick()))
        Assert.False(File.Exists(Path.Combine(Application.StartupPath, "Percorso.txt")))

        Directory.CreateDirectory(altra)
        Messaggi(Sub() Schede.Form5.Button2.PerformClick())
        rilevatore.decripta()
        Assert.Equal(altra, rilevatore.destinazione)
    End Sub

    ' Saved settings are read at the next start: here the station takes exits only, shows its own
    ' title and closes without the exit password.
    <Fact>
    Public Sub LeImpostazioniValgonoAlRiavvio()
        Terminale.Avvia("000001;ROSSI MARIO")
        Schede.Form8.Show()
        Assert.Equal("Tutte", Schede.Form8.ComboBox5.Text)
        Schede.Form8.ComboBox2.SelectedItem = "No"
        Schede.Form8.ComboBox5.SelectedItem = "Uscite"
        Schede.Form8.TextBox1.Text = "INGRESSO NORD"
        Messaggi(Sub() Schede.Form8.Button1.PerformClick())

        Dim rilevatore = Riavvia()
        Assert.Equal("No", rilevatore.PassUscita)
        Assert.Equal("INGRESSO NORD", rilevatore.Label4.Text)
        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal(XmlDoc.SelectSingleNode("//root/Form1/Label3.12").InnerText.Trim, rilevatore.Label3.Text)
        Assert.Equal(0, Terminale.Timbrature().Rows.Count)

        Schede.Form8.Show()
        Assert.Equal("No", Schede.Form8.ComboBox2.Text)
        Assert.Equal("Uscite", Schede.Form8.ComboBox5.Text)
        Schede.Form8.Close()
    End Sub

    <Fact>
    Public Sub IlMonitor800x600CambiaSubitoLaDisposizione()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        ' The menu opens it with ShowDialog, which would block the test.
        Schede.Form18.Show()
        Schede.Form18.ComboBox1.SelectedIndex = 1
        Schede.Form18.Button1.PerformClick()
        Assert.Equal("800x600", File.ReadAllLines(Path.Combine(Application.StartupPath, "Display.txt"))(0))
        Assert.Equal("800x600", rilevatore.monitoor)
        Assert.Equal(130, rilevatore.GroupBox1.Width)
    End Sub

    ' The keypad of Button2 (shown with Tablet.txt) stamps by its digits; when Form6 closes it,
    ' Button2 opens it again with one click.
    <Fact>
    Public Sub IlTastierinoTimbraEDopoIlCancelloSiRiapre()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        ImpostaAmministratore("", "ADMIN1")
        rilevatore.Button2.Visible = True
        rilevatore.Button2.PerformClick()
        For Each cifra In {Schede.Form20.Button10, Schede.Form20.Button10, Schede.Form20.Button10, Schede.Form20.Button10, Schede.Form20.Button10, Schede.Form20.Button1}
            cifra.PerformClick()
        Next
        Terminale.Attendi(1500)
        Assert.Matches("^000001;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())

        Schede.Form6.Show()
        Assert.False(Schede.Form20.Visible)
        Schede.Form6.Close()
        rilevatore.Button2.PerformClick()
        Assert.True(Schede.Form20.Visible)
        rilevatore.Button2.PerformClick()
    End Sub
End Class
