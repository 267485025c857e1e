' The rules a new user sets in the admin windows (opened as Form6 opens them once the password is
' right), checked by stamping at the terminal.
Public Class RegoleTest

    ' A time of day a few minutes from now, as typed in the "hh:mm" boxes.
    Private Function Ora(ByVal minuti As Integer) As String
        Return Now.AddMinutes(minuti).ToString("HH:mm")
    End Function

    Private Function Testo(ByVal nodo As String) As String
        Return XmlDoc.SelectSingleNode("//root/Form1/" & nodo).InnerText.Trim
    End Function

    ' Form36: a stamp inside a blocked window is refused; with the window deleted and another one
    ' set an hour later, the same stamp goes through.
    <Fact>
    Public Sub UnaTimbraturaNellOrarioBloccatoERifiutataFuoriPassa()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim finestra = RilevatoreVirtuale.My.MyProject.Forms.Form36
        finestra.Show()
        finestra.MaskedTextBox1.Text = Ora(-5)
        finestra.MaskedTextBox2.Text = Ora(5)
        finestra.Button1.PerformClick()
        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal(Testo("Label3.2"), rilevatore.Label3.Text)
        Assert.Equal(0, Terminale.Timbrature().Rows.Count)

        finestra.Button2.PerformClick()
        finestra.MaskedTextBox1.Text = Ora(60)
        finestra.MaskedTextBox2.Text = Ora(120)
        finestra.Button1.PerformClick()
        finestra.Close()
        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal(1, Terminale.Timbrature().Rows.Count)
    End Sub

    ' Form39: with a booking for today only its person may stamp; "always allowed" lets the
    ' others in too.
    <Fact>
    Public Sub UnaPrenotazioneConsenteLaTimbraturaSoloASuoNome()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        Dim finestra = RilevatoreVirtuale.My.MyProject.Forms.Form39
        finestra.Show()
        finestra.ComboBox1.SelectedItem = "ROSSI MARIO"
        finestra.DateTimePicker1.Value = Today
        finestra.MaskedTextBox1.Text = Ora(-5)
        finestra.MaskedTextBox2.Text = Ora(5)
        finestra.Button1.PerformClick()

        Terminale.Timbra(rilevatore, "000002")
        Assert.Equal(Testo("Label3.6"), rilevatore.Label3.Text)
        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal("000001", Terminale.Timbrature().Rows(0)("CodDip"))

        finestra.ComboBox3.SelectedItem = "Si"
        finestra.Button3.PerformClick()
        finestra.Close()
        Terminale.Timbra(rilevatore, "000002")
        Assert.Equal("000002", Terminale.Timbrature().Rows(1)("CodDip"))
    End Sub

    ' Form72: with credits on, the exit shows the credit left, the time of the stay less.
    <Fact>
    Public Sub IlCreditoCalaAllUscita()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim finestra = RilevatoreVirtuale.My.MyProject.Forms.Form72
        Try
            finestra.Show()
            finestra.ComboBox1.Text = "Si"
            finestra.Button1.PerformClick()
            finestra.ComboBox2.Text = "ROSSI MARIO"
            finestra.MaskedTextBox1.Text = "10:00"
            finestra.Button2.PerformClick()
            finestra.Close()

            Terminale.Timbra(rilevatore, "000001")
            Terminale.Attendi(1000)
            Terminale.Timbra(rilevatore, "000001")
            Assert.Matches("^Totale Crediti Rimasti 09:59:[0-5]\d$", rilevatore.RichTextBox1.Text)
            Dim resto = GestioneDB.Seleziona("SELECT CAST(Crediti_Disponibili AS TEXT) FROM [GestioneCrediti]", Terminale.Cartella & "\DB.s3db", "").Tables(0).Rows(0)(0)
            Assert.EndsWith(resto.ToString, rilevatore.RichTextBox1.Text)
        Finally
            File.Delete(Path.Combine(Application.StartupPath, "GestioneCrediti.txt"))
        End Try
    End Sub

    ' Form51: a deadline within its notice days is shown at the person's stamp.
    <Fact>
    Public Sub UnaScadenzaVicinaEAvvisataAllaTimbratura()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim finestra = RilevatoreVirtuale.My.MyProject.Forms.Form51
        finestra.Show()
        finestra.ComboBox1.Text = "ROSSI MARIO"
        finestra.TextBox1.Text = "Visita medica annuale"
        finestra.MaskedTextBox1.Text = Today.AddDays(3).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        finestra.TextBox2.Text = "5"
        finestra.TextBox3.Text = "Visita medica"
        finestra.Button1.PerformClick()
        finestra.Close()

        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal("ROSSI MARIO Visita medica", rilevatore.Label3.Text)
    End Sub

    ' Form43: an absence is one row a day that the InOut upload of the reasons has still to send.
    <Fact>
    Public Sub UnAssenzaEProntaPerLInvioAInOut()
        Terminale.Avvia("000001;ROSSI MARIO")
        GestioneDB.Aggiorna("INSERT INTO [Commesse] (Codice, Descrizione) VALUES ('FER', 'Ferie')", Terminale.Cartella & "\DB.s3db", "")
        Dim finestra = RilevatoreVirtuale.My.MyProject.Forms.Form43
        finestra.Show()
        finestra.ComboBox1.SelectedItem = "ROSSI MARIO"
        finestra.ComboBox2.SelectedItem = "FER-Ferie"
        finestra.DateTimePicker1.Value = New Date(2030, 8, 10)
        finestra.DateTimePicker2.Value = New Date(2030, 8, 11)
        finestra.Button1.PerformClick()
        Dim righe = GestioneDB.Seleziona("SELECT Codice, CodDip, IO, Data FROM [CommesseInOut] WHERE Caricato <> 'S' ORDER BY ID", Terminale.Cartella & "\InOut.s3db", "").Tables(0).Rows
        Assert.Equal({"FER;000001;A;10/08/2030 00:00:00", "FER;000001;A;11/08/2030 00:00:00"}, righe.Cast(Of DataRow).Select(Function(r) String.Join(";", r.ItemArray)).ToArray())
    End Sub

    ' Form49 and Form62: the guest button and the name-picking button appear as soon as they are
    ' switched on.
    <Fact>
    Public Sub IPulsantiOspiteESelezioneNominativoCompaionoSubito()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim ospite = RilevatoreVirtuale.My.MyProject.Forms.Form49
        ospite.Show()
        ospite.ComboBox1.SelectedItem = "Si"
        ospite.Button1.PerformClick()
        Dim selezione = RilevatoreVirtuale.My.MyProject.Forms.Form62
        selezione.Show()
        selezione.ComboBox1.Text = "Si"
        selezione.Button1.PerformClick()
        Assert.True(rilevatore.Button8.Visible)
        Assert.True(rilevatore.Button26.Visible)
        Assert.Equal("Si", File.ReadAllLines(Path.Combine(Terminale.Cartella, "SelezioneNominativi.txt"))(0))
    End Sub
End Class
