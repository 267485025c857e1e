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
        ' The stamps reach InOut Timbrature from a pool thread.
        Terminale.AttendiFinche(Function() Terminale.Timbrature().Rows.Count >= 2)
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
        Terminale.AttendiFinche(Function() Terminale.Timbrature().Rows.Count >= 2)
        Assert.Equal(2, Terminale.Timbrature().Rows.Count)
    End Sub
    ' Form16, opened by a personal password: the arrows leave it open to move through the rows, any
    ' other key closes it through Timer1. A night shift is counted across midnight, a day with only
    ' an entry totals "0".
    <Fact>
    Public Sub LoStoricoPersonaleRestaApertoConLeFrecceEDaITotali()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        GestioneDB.AggiornaP("UPDATE [Elenco] SET Password = @p0 WHERE Codice = @p1", Terminale.Cartella & "\DB.s3db", "112233", "000001")
        For Each giorno In {Today.AddDays(-1), Today}
            Directory.CreateDirectory(Path.Combine(Terminale.Cartella, giorno.ToString("yyyy-MM")))
            File.WriteAllText(Path.Combine(Terminale.Cartella, giorno.ToString("yyyy-MM"), giorno.Day & ".csv"), If(giorno = Today, "000001;06:50:46", "000001;22:00:00;06:00:00") & vbCrLf)
        Next
        Dim tasto = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim totali As String() = Nothing
        Dim apertoDopoLaFreccia As Boolean
        Dim storico As Form16 = Nothing
        Dim prova As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler prova.Tick, Sub()
                                   storico = RilevatoreVirtuale.My.MyProject.Forms.Form16
                                   If Not storico.Visible OrElse totali IsNot Nothing Then Exit Sub
                                   totali = storico.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(13).Value.ToString).ToArray
                                   tasto.Invoke(storico.DataGridView1, {New KeyEventArgs(Keys.Down)})
                                   apertoDopoLaFreccia = Not storico.Timer1.Enabled
                                   tasto.Invoke(storico.DataGridView1, {New KeyEventArgs(Keys.A)})
                               End Sub
        prova.Start()
        Terminale.Timbra(rilevatore, "112233")
        Terminale.Attendi(2000)
        prova.Stop()
        Assert.Equal({"08:00:00", "0"}, totali)
        Assert.True(apertoDopoLaFreccia)
        Assert.False(storico.Visible)
    End Sub
End Class
