Public Class RegistrazioniTest
    ' The stamps kept by esegui in the encrypted log Riepilogo.txt give back the day file once it is
    ' lost; the repeated stamp that esegui refused is logged too, and stays out.
    <Fact>
    Public Sub Form10RicreaIlFileDelGiornoDalRiepilogo()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        rilevatore.TolleranzaMinuti = 1
        Terminale.Timbra(rilevatore, "000001")
        Terminale.Timbra(rilevatore, "000001")
        Terminale.Timbra(rilevatore, "000002")
        Dim scritto = Terminale.FileDelGiorno()
        Assert.Equal(3, File.ReadAllLines(Path.Combine(Terminale.Cartella, "Riepilogo.txt")).Length)
        File.Delete(Path.Combine(Terminale.Cartella, Today.ToString("yyyy-MM"), Today.Day & ".csv"))

        Dim ricrea = RilevatoreVirtuale.My.MyProject.Forms.Form10
        ricrea.Show()
        ricrea.DateTimePicker1.Value = Today
        ricrea.DateTimePicker2.Value = Today
        ricrea.Button1.PerformClick()
        Assert.Equal(Text.RegularExpressions.Regex.Replace(scritto, "(\d\d:\d\d):\d\d", "$1:00"), Terminale.FileDelGiorno())
    End Sub

    ' A time added by hand goes in order into the person's line of the day file and into InOut
    ' Timbrature; an odd place is an entry, so the person is listed as present again.
    <Fact>
    Public Sub Form27InserisceLOrarioNellaRigaEsistente()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Terminale.Timbra(rilevatore, "000001")
        Terminale.Attendi(1000)
        Terminale.Timbra(rilevatore, "000001")
        Dim riga = Terminale.FileDelGiorno().Trim

        Dim aggiunta = RilevatoreVirtuale.My.MyProject.Forms.Form27
        aggiunta.Show()
        aggiunta.ComboBox1.SelectedValue = "000001"
        aggiunta.DateTimePicker1.Value = Today
        aggiunta.MaskedTextBox1.Text = "00:00"
        aggiunta.Button1.PerformClick()
        Assert.Equal(riga.Replace("000001;", "000001;00:00:00;") & vbCrLf, Terminale.FileDelGiorno())
        Dim timbrature = GestioneDB.Seleziona("SELECT CodDip, Nome, IO, locale FROM [Timbrature] ORDER BY ID", Terminale.Cartella & "\InOut.s3db", "").Tables(0)
        Assert.Equal({"000001", "ROSSI MARIO", "I", Today.ToString("dd\/MM\/yyyy") & " 00:00:00"}, timbrature.Rows(2).ItemArray.Select(Function(v) v.ToString))
        Assert.Contains("ROSSI MARIO", String.Join("|", rilevatore.ListBox1.Items.Cast(Of Object)))
    End Sub

    ' Only today's rows of InOut Timbrature are listed (a station with no InOut account).
    <Fact>
    Public Sub Form28ElencaLeTimbratureDiOggi()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        GestioneDB.AggiornaP("INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale]) VALUES ('000001', 'ROSSI MARIO', 'GMT1', 'I', '0', @p0)", Terminale.Cartella & "\InOut.s3db", Today.AddDays(-1).ToString("dd\/MM\/yyyy") & " 08:00:00")
        Terminale.Timbra(rilevatore, "000001")

        Dim odierne = RilevatoreVirtuale.My.MyProject.Forms.Form28
        odierne.Show()
        Dim righe = odierne.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Codice").Value & " " & r.Cells("Ora").Value).ToList
        odierne.Close()
        Assert.Single(righe)
        Assert.StartsWith("000001 " & Today.ToString("dd\/MM\/yyyy") & " ", righe(0))
    End Sub

    ' A day file garbled to no ";" is rebuilt from InOut Timbrature by rigenera when the next stamp
    ' reads it, and that stamp is then added.
    <Fact>
    Public Sub RigeneraRicostruisceIlFileDaTimbrature()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        Terminale.Timbra(rilevatore, "000001")
        Dim riga = Terminale.FileDelGiorno()
        File.WriteAllText(Path.Combine(Terminale.Cartella, Today.ToString("yyyy-MM"), Today.Day & ".csv"), "xx" & vbCrLf)

        Terminale.Timbra(rilevatore, "000002")
        Assert.Matches("^" & riga & "000002;\d\d:\d\d:\d\d\r\n$", Terminale.FileDelGiorno())
        Assert.Equal(2, Terminale.Timbrature().Rows.Count)
    End Sub
End Class
