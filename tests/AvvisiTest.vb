' The alert mails go to the local SMTP server that test.sh starts on 127.0.0.1:SMTP_PORTA; it
' keeps each mail as a file in the Maildir Posta beside the tests.
Public Class AvvisiTest
    Private ReadOnly Posta As String = Path.Combine(Application.StartupPath, "Posta", "new")

    ' The mail settings as a user saves them in Form38 (Alert/Messaggi di entrata in ritardo...).
    Private Sub ImpostaLaPosta(ByVal porta As Integer)
        Dim finestra = RilevatoreVirtuale.My.MyProject.Forms.Form38
        finestra.Show()
        finestra.TextBox2.Text = "127.0.0.1"
        finestra.NumericUpDown1.Value = porta
        finestra.TextBox5.Text = "rilevatore@prova.example"
        finestra.TextBox6.Text = "Rilevatore"
        finestra.TextBox7.Text = "ufficio@prova.example"
        finestra.Button3.PerformClick()
    End Sub

    Private Function PortaLocale() As Integer
        Return CInt(If(Environment.GetEnvironmentVariable("SMTP_PORTA"), "8025"))
    End Function

    ' The first mail received with this subject, "" when none comes within the time.
    Private Function MailRicevuta(ByVal oggetto As String, ByVal secondi As Integer) As String
        Dim fine = Now.AddSeconds(secondi)
        Do
            If Directory.Exists(Posta) Then
                For Each f In Directory.GetFiles(Posta)
                    Dim testo = File.ReadAllText(f)
                    If testo.Contains("Subject: " & oggetto) Then Return testo
                Next
            End If
            Terminale.Attendi(200)
        Loop While Now < fine
        Return ""
    End Function

    Private Sub SvuotaLaPosta()
        If Directory.Exists(Posta) Then
            For Each f In Directory.GetFiles(Posta)
                File.Delete(f)
            Next
        End If
    End Sub

    ' A new user sets the server and a late-entry alert in Form38, stamps in within the alert
    ' hours and the office gets the mail.
    <Fact>
    Public Sub UnIngressoInRitardoMandaLaMailAllUfficio()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        SvuotaLaPosta()
        ImpostaLaPosta(PortaLocale())
        Dim finestra = RilevatoreVirtuale.My.MyProject.Forms.Form38
        finestra.MaskedTextBox1.Text = "00:00"
        finestra.MaskedTextBox2.Text = "23:59"
        finestra.TextBox1.Text = "Ritardo"
        finestra.Button1.PerformClick()
        finestra.Close()

        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal("Ritardo ROSSI MARIO", rilevatore.Label3.Text)
        Dim mail = MailRicevuta("timbratura ingresso in ritardo", 15)
        Assert.Contains("ROSSI MARIO ha timbrato alle ore", mail)
        Assert.Contains("ufficio@prova.example", mail)
    End Sub

    ' InvioMail "No" keeps the alert on the screen and sends nothing; a server that does not
    ' answer leaves the stamp in place and the failure in Errori.
    <Fact>
    Public Sub SenzaInvioMailOSenzaServerLaTimbraturaResta()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        SvuotaLaPosta()
        ImpostaLaPosta(PortaLocale())
        Dim finestra = RilevatoreVirtuale.My.MyProject.Forms.Form38
        finestra.MaskedTextBox1.Text = "00:00"
        finestra.MaskedTextBox2.Text = "23:59"
        finestra.ComboBox2.SelectedItem = "No"
        finestra.Button1.PerformClick()
        finestra.Close()
        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal("Ritardo ROSSI MARIO", rilevatore.Label3.Text)
        Assert.Equal("", MailRicevuta("timbratura ingresso in ritardo", 3))

        GestioneDB.Aggiorna("UPDATE [Alert] SET InvioMail = 'Si'", Terminale.Cartella & "\DB.s3db", "")
        rilevatore.aggAlert()
        ImpostaLaPosta(PortaLocale() + 1000)
        RilevatoreVirtuale.My.MyProject.Forms.Form38.Close()
        Terminale.Timbra(rilevatore, "000002")
        Assert.Equal(2, Terminale.Timbrature().Rows.Count)
        Dim errori As DataTable = Nothing
        For i = 1 To 50
            errori = GestioneDB.Seleziona("SELECT * FROM [Errori] WHERE Categoris = 'Invio Email'", Terminale.Cartella & "\Errori.s3db", "").Tables(0)
            If errori.Rows.Count > 0 Then Exit For
            Terminale.Attendi(200)
        Next
        Assert.Equal(1, errori.Rows.Count)
    End Sub

    ' An Alert Presenti minute set in Form57 mails the people who are in, not the others.
    <Fact>
    Public Sub LAlertPresentiElencaChiEDentro()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        SvuotaLaPosta()
        ImpostaLaPosta(PortaLocale())
        RilevatoreVirtuale.My.MyProject.Forms.Form38.Close()
        Terminale.Timbra(rilevatore, "000001")

        If Now.Second > 50 Then Terminale.Attendi((61 - Now.Second) * 1000)
        Dim finestra = RilevatoreVirtuale.My.MyProject.Forms.Form57
        finestra.Show()
        finestra.MaskedTextBox1.Text = Now.ToString("HH:mm")
        finestra.TextBox1.Text = "Presenti adesso"
        finestra.Button1.PerformClick()
        finestra.Close()
        ' Timer29 looks every minute; here it looks at once.
        rilevatore.Timer29.Interval = 500
        Dim mail = MailRicevuta("Alert Presenti", 15)
        rilevatore.Timer29.Stop()
        Assert.Contains("Presenti adesso", mail)
        Assert.Contains("ROSSI MARIO", mail)
        Assert.DoesNotContain("BIANCHI ANNA", mail)
    End Sub
End Class
