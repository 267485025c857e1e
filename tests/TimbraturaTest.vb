Public Class TimbraturaTest
    <Fact>
    Public Sub UnCodiceEntraEPoiEsce()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        Terminale.Timbra(rilevatore, "000001")
        Assert.Matches("^000001;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())
        Assert.Equal("I", Terminale.Timbrature().Rows(0)("IO"))
        Assert.Contains("ROSSI MARIO", String.Join("|", rilevatore.ListBox1.Items.Cast(Of Object)))

        Terminale.Attendi(1000)
        Terminale.Timbra(rilevatore, "000001")
        Assert.Matches("^000001;\d\d:\d\d:\d\d;\d\d:\d\d:\d\d\s*$", Terminale.FileDelGiorno())
        Assert.Equal("O", Terminale.Timbrature().Rows(1)("IO"))
        Assert.DoesNotContain("ROSSI MARIO", String.Join("|", rilevatore.ListBox1.Items.Cast(Of Object)))
    End Sub

    <Fact>
    Public Sub UnCodiceSconosciutoERifiutato()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Terminale.Timbra(rilevatore, "000009")
        Assert.Equal(XmlDoc.SelectSingleNode("//root/Form1/Label3.3").InnerText.Trim, rilevatore.Label3.Text)
        Assert.Equal("", Terminale.FileDelGiorno())
        Assert.Equal(0, Terminale.Timbrature().Rows.Count)
    End Sub

    ' A new station has no exit password (no PW.txt) until Form2 sets one: a code still stamps.
    <Fact>
    Public Sub SenzaPasswordDiUscitaUnCodiceTimbra()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        File.Delete(Path.Combine(Terminale.Cartella, "PW.txt"))
        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal("I", Terminale.Timbrature().Rows(0)("IO"))
        Assert.True(rilevatore.Visible)
    End Sub

    ' Without a licence (no key in sb.txt) only the first three people of the list can stamp.
    <Fact>
    Public Sub SenzaLicenzaIlQuartoNominativoERifiutato()
        Dim rilevatore = Terminale.Avvia("000001;A", "000002;B", "000003;C", "000004;D")
        Assert.NotEqual("1", rilevatore.Versione)
        Terminale.Timbra(rilevatore, "000004")
        Assert.Equal(XmlDoc.SelectSingleNode("//root/Form1/Label3.4").InnerText.Trim, rilevatore.Label3.Text)
        Assert.Equal(0, Terminale.Timbrature().Rows.Count)
        Terminale.Timbra(rilevatore, "000003")
        Assert.Equal(1, Terminale.Timbrature().Rows.Count)
    End Sub

    ' The automatic exit (Form26's times, run by timbraUscita at UA1) closes the open entries of the
    ' day file at UA2. A code no longer in the staff list keeps its line, and so do the lines after it.
    <Fact>
    Public Sub LUscitaAutomaticaChiudeAncheDopoUnCodiceTolto()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        Terminale.Timbra(rilevatore, "000001")
        Terminale.Timbra(rilevatore, "000002")
        GestioneDB.AggiornaP("DELETE FROM [Elenco] WHERE Codice = @p0", Terminale.Cartella & "\DB.s3db", "000001")
        rilevatore.UA2 = "18:00"
        rilevatore.UA4 = ""
        rilevatore.UaPausa1 = ""
        rilevatore.UaPausa2 = ""
        rilevatore.timbraUscita(True, "")
        Assert.Matches("^000001;\d\d:\d\d:\d\d;18:00:00\s+000002;\d\d:\d\d:\d\d;18:00:00\s*$", Terminale.FileDelGiorno())
    End Sub
End Class
