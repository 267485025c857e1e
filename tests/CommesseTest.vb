' Job orders: the manager (Form13), the start/stop terminal (Form14) that a job code typed in the
' code box opens, the jobs declared at an exit (Form52) and the summary built from CommesseInOut.
Public Class CommesseTest
    ''' <summary>
    ''' Db holds Commesse, CommesseCausali and commessereport, while InOutDb holds the CommesseInOut
    ''' rows that the tests read back; both sit in the terminal's folder.
    ''' </summary>
    Private ReadOnly Db As String = Terminale.Cartella & "\DB.s3db"
    Private ReadOnly InOutDb As String = Terminale.Cartella & "\InOut.s3db"
    ''' <summary>
    ''' The job options live in the program folder as eight True/False lines; each test that writes
    ''' them deletes the file in Finally, so the options never reach the next test.
    ''' </summary>
    Private ReadOnly Opzioni As String = Path.Combine(Application.StartupPath, "OpCommessa.txt")

    ''' <summary>
    ''' The rows are ordered by ID, which is the order in which the assertions expect the start "I"
    ''' and stop "O" to have been recorded.
    ''' </summary>
    Private Function CommesseInOut() As DataTable
        Return GestioneDB.Seleziona("SELECT Codice, CodDip, IO, Data, QTA, Causale FROM [CommesseInOut] ORDER BY ID", InOutDb, "").Tables(0)
    End Function

    ''' <summary>
    ''' Each cell is turned to text with ToString, so a DBNull cell gives "" (as Terminata does for
    ''' an open job below).
    ''' </summary>
    Private Function Valori(ByVal tabella As DataTable, ByVal colonna As String) As String()
        Return tabella.Rows.Cast(Of DataRow).Select(Function(r) r(colonna).ToString).ToArray
    End Function

    ' A job code typed in the code box opens the job terminal.
    Private Function ApriCommessa(ByVal rilevatore As Form1, ByVal codice As String) As Form14
        ' A job code takes the same path as a badge code, and the Form14 that it opened is
        ' returned as the default instance.
        Terminale.Timbra(rilevatore, codice)
        Return RilevatoreVirtuale.My.MyProject.Forms.Form14
    End Function

    <Fact>
    Public Sub InizioEFineSullaCommessaDannoUnaCoppiaELeOreNelRiepilogo()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        GestioneDB.AggiornaP("INSERT INTO [Commesse] (Codice, Descrizione, Ore) VALUES ('C00001', 'POSA', 10)", Db)
        Dim lavoro = ApriCommessa(rilevatore, "C00001")
        Assert.True(lavoro.Visible)
        ' While the job terminal is open, Form1's code box is read-only; closing Form14 clears
        ' commessiamo and unlocks the box.
        Assert.True(rilevatore.TextBox1.ReadOnly)
        lavoro.TextBox1.Text = "000001"
        ' The pause of more than a second puts the stop at a later second than the start, so the
        ' second reading of the same code closes the pair.
        Terminale.Attendi(1100)
        lavoro.TextBox1.Text = "000001"
        lavoro.Close()
        Assert.False(rilevatore.commessiamo)
        Assert.False(rilevatore.TextBox1.ReadOnly)

        Dim righe = CommesseInOut()
        Assert.Equal({"I", "O"}, Valori(righe, "IO"))
        Assert.Equal({"C00001", "C00001"}, Valori(righe, "Codice"))
        Assert.Equal({"000001", "000001"}, Valori(righe, "CodDip"))
        ' The job's CSV gets a single line for the pair: person;date;start;stop.
        Assert.Matches("^000001;[^;]+;\d\d:\d\d:\d\d;\d\d:\d\d:\d\d\s*$", File.ReadAllText(Path.Combine(Terminale.Cartella, "Commesse", "C00001.csv")))

        ' The same pair from 08:00 to 10:30, against a budget of 10 hours.
        Dim oggi = Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        ' Data is stored as "dd/MM/yyyy HH:mm:ss" text; the invariant culture keeps the "/" from
        ' becoming the machine's date separator.
        GestioneDB.AggiornaP("UPDATE [CommesseInOut] SET Data = @p0 WHERE IO = 'I'", InOutDb, oggi & " 08:00:00")
        GestioneDB.AggiornaP("UPDATE [CommesseInOut] SET Data = @p0 WHERE IO = 'O'", InOutDb, oggi & " 10:30:00")
        rilevatore.popolalistacommesse()
        ' Column 9 of commessereport holds the time worked, and 08:00 to 10:30 gives "02:30".
        Assert.Equal("02:30", GestioneDB.Seleziona("SELECT * FROM [commessereport]", Db, "").Tables(0).Rows(0)(9))
        Dim riepilogo = CType(rilevatore.DataGridView2.DataSource, DataTable).Rows(0)
        ' The summary row reads code, description, budget, worked and remaining, where 10:00:00 −
        ' 02:30:00 = 07:30:00.
        Assert.Equal({"C00001", "POSA", "10:00:00", "02:30:00", "07:30:00"}, riepilogo.ItemArray.Select(Function(v) v.ToString))
    End Sub

    ' nuove_comm.csv (read with agg_comm.txt) updates the job whose code it gives in lower case.
    <Fact>
    Public Sub UnaCommessaDelCsvInMinuscoloAggiornaQuellaCheCE()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        GestioneDB.AggiornaP("INSERT INTO [Commesse] (Codice, Descrizione) VALUES ('C00001', 'POSA')", Db)
        ' The lower-case "c00001;scavo" leaves a single upper-case row "C00001;SCAVO", so the
        ' existing job is updated and no new one is added.
        File.WriteAllText(Path.Combine(Terminale.Cartella, "nuove_comm.csv"), "c00001;scavo" & vbCrLf)
        ' agg_comm.txt is created empty and deleted in Finally even if caricacommesse throws.
        File.WriteAllText(Path.Combine(Application.StartupPath, "agg_comm.txt"), "")
        Try
            rilevatore.caricacommesse()
        Finally
            File.Delete(Path.Combine(Application.StartupPath, "agg_comm.txt"))
        End Try
        Dim commesse = GestioneDB.Seleziona("SELECT Codice, Descrizione FROM [Commesse]", Db, "").Tables(0)
        Assert.Equal({"C00001;SCAVO"}, commesse.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & ";" & r(1).ToString))
    End Sub

    ' Only a known person on an open job is recorded.
    <Fact>
    Public Sub CommessaTerminataOCodiceSconosciutoNonRegistrano()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        ' A Terminata value of 'x' marks C00002 as closed.
        GestioneDB.AggiornaP("INSERT INTO [Commesse] (Codice, Descrizione, Terminata) VALUES ('C00002', 'SCAVO', 'x')", Db)
        GestioneDB.AggiornaP("INSERT INTO [Commesse] (Codice, Descrizione) VALUES ('C00001', 'POSA')", Db)
        Dim lavoro = ApriCommessa(rilevatore, "C00002")
        lavoro.TextBox1.Text = "000001"
        Assert.Contains("terminata", lavoro.Label2.Text)
        lavoro.Close()

        lavoro = ApriCommessa(rilevatore, "C00001")
        ' 000009 is not in the staff list that Avvia loaded.
        lavoro.TextBox1.Text = "000009"
        Assert.Contains("non riconosciuto", lavoro.Label2.Text)
        lavoro.Close()

        ' Neither refused attempt wrote a row.
        Assert.Equal(0, CommesseInOut().Rows.Count)
    End Sub

    <Fact>
    Public Sub IlGestoreSalvaCommesseCausaliEOpzioniETogliLeChiuseDalMenu()
        Try
            Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
            rilevatore.GestioneCommesseToolStripMenuItem.PerformClick()
            Dim gestore = RilevatoreVirtuale.My.MyProject.Forms.Form13
            Dim commesse = CType(gestore.DataGridView1.DataSource, DataTable)
            ' The lower-case "c00001" is saved as "C00001", and C00002, closed with "x", stays in
            ' the table but is left out of ComboBox1.
            commesse.Rows.Add("c00001", "POSA", "", DBNull.Value, 10, "")
            commesse.Rows.Add("C00002", "SCAVO", "", DBNull.Value, DBNull.Value, "x")
            CType(gestore.DataGridView2.DataSource, DataTable).Rows.Add("RIP", "RIPARAZIONE")
            ' This check box is the second of the eight option lines, the only True one in the
            ' assertion below.
            gestore.CheckBox2.Checked = True
            gestore.Button1.PerformClick()

            Assert.Equal({"False", "True", "False", "False", "False", "False", "False", "False"}, File.ReadAllLines(Opzioni))
            Dim salvate = GestioneDB.Seleziona("SELECT Codice, Terminata FROM [Commesse] ORDER BY Codice", Db, "").Tables(0)
            Assert.Equal({"C00001", "C00002"}, Valori(salvate, "Codice"))
            Assert.Equal({"", "x"}, Valori(salvate, "Terminata"))
            Assert.Equal(1, GestioneDB.Seleziona("SELECT * FROM [CommesseCausali]", Db, "").Tables(0).Rows.Count)
            ' The menu starts with an empty item and lists open jobs as code-description.
            Assert.Equal({"", "C00001-POSA"}, rilevatore.ComboBox1.Items.Cast(Of Object).Select(Function(v) v.ToString))
        Finally
            File.Delete(Opzioni)
        End Try
    End Sub

    ' The job's file keeps the rows of earlier days and of other people: the start and the stop
    ' still come out as "I" and "O".
    <Fact>
    Public Sub LaCommessaDichiarataAllUscitaDaInizioEFine()
        Try
            ' With the seventh option line True, the second badge reading (an exit) opens Form52
            ' to declare the job worked.
            File.WriteAllLines(Opzioni, {"False", "False", "False", "False", "False", "False", "True", "False"})
            Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
            GestioneDB.AggiornaP("INSERT INTO [Commesse] (Codice, Descrizione) VALUES ('C00001', 'POSA')", Db)
            Directory.CreateDirectory(Path.Combine(Terminale.Cartella, "Commesse"))
            ' A row of another person from an earlier day is already in the file; the new pair
            ' must still come out as "I" then "O".
            File.WriteAllText(Path.Combine(Terminale.Cartella, "Commesse", "C00001.csv"), "000002;02/03/2020;08:00:00;12:00:00" & vbCrLf)
            Terminale.Timbra(rilevatore, "000001")
            Terminale.Attendi(1000)
            Terminale.Timbra(rilevatore, "000001")

            Dim dichiara = RilevatoreVirtuale.My.MyProject.Forms.Form52
            Assert.True(dichiara.Visible)
            ' The single period just closed is listed.
            Assert.Equal(1, dichiara.DataGridView1.Rows.Count)
            dichiara.DataGridView1.CurrentCell = dichiara.DataGridView1.Rows(0).Cells(0)
            dichiara.ComboBox1.SelectedIndex = 0
            dichiara.Button1.PerformClick()
            Assert.False(dichiara.Visible)

            Dim righe = CommesseInOut()
            Assert.Equal({"I", "O"}, Valori(righe, "IO"))
            ' The day file line is code;entry;exit, so orari(1) and orari(2) must match the time
            ' part of the two Data values.
            Dim orari = Terminale.FileDelGiorno().Trim.Split(";"c)
            Assert.Equal({orari(1), orari(2)}, Valori(righe, "Data").Select(Function(d) d.Split(" "c)(1)))

            ' At the second exit only the new period is asked for, and each period is kept once.
            Terminale.Attendi(1000)
            Terminale.Timbra(rilevatore, "000001")
            Terminale.Attendi(1000)
            Terminale.Timbra(rilevatore, "000001")
            dichiara = RilevatoreVirtuale.My.MyProject.Forms.Form52
            ' Only the new period is offered; its start is orari(3), the second entry of the day.
            Assert.Equal(1, dichiara.DataGridView1.Rows.Count)
            orari = Terminale.FileDelGiorno().Trim.Split(";"c)
            Assert.Equal(orari(3), dichiara.DataGridView1.Rows(0).Cells(0).Value)
            dichiara.DataGridView1.CurrentCell = dichiara.DataGridView1.Rows(0).Cells(0)
            dichiara.ComboBox1.SelectedIndex = 0
            dichiara.Button1.PerformClick()
            Assert.Equal({"I", "O", "I", "O"}, Valori(CommesseInOut(), "IO"))
            ' The last CSV line ends with all four times of the day, entry;exit;entry;exit.
            Assert.EndsWith(String.Join(";", orari.Skip(1)), File.ReadAllLines(Path.Combine(Terminale.Cartella, "Commesse", "C00001.csv")).Last)
        Finally
            File.Delete(Opzioni)
        End Try
    End Sub

    ' With CommessaLunga an entry needs a job: the job terminal passes the code on to the stamp
    ' with the job, the reason and the quantity.
    <Fact>
    Public Sub ConCommessaObbligatoriaLaTimbraturaPortaCommessaCausaleEQuantita()
        Try
            ' With the first option line True, an entry is accepted only through a job.
            File.WriteAllLines(Opzioni, {"True", "False", "False", "False", "False", "False", "False", "False"})
            Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
            GestioneDB.AggiornaP("INSERT INTO [Commesse] (Codice, Descrizione, QuantitativoPredefinito) VALUES ('C00001', 'POSA', 5)", Db)
            GestioneDB.AggiornaP("INSERT INTO [CommesseCausali] (Codice, Descrizione) VALUES ('RIP', 'RIPARAZIONE')", Db)
            Terminale.Timbra(rilevatore, "000001")
            ' The badge on its own records no stamp.
            Assert.Equal(0, Terminale.Timbrature().Rows.Count)

            Dim lavoro = ApriCommessa(rilevatore, "C00001")
            ' Index 1 is the reason saved as "RIP" in the row checked below.
            lavoro.ComboBox1.SelectedIndex = 1
            ' The quantity typed, 3, is what is stored rather than the job's default of 5.
            lavoro.TextBox2.Text = "3"
            lavoro.TextBox1.Text = "000001"
            ' The wait leaves time for the stamp and the job row to be written before they are
            ' read.
            Terminale.Attendi(1500)

            Assert.Equal("I", Terminale.Timbrature().Rows(0)("IO"))
            Dim riga = CommesseInOut().Rows(0)
            ' The single CommesseInOut row carries the job, the person, the direction, the
            ' quantity and the reason code together.
            Assert.Equal({"C00001", "000001", "I", "3", "RIP"}, {riga("Codice"), riga("CodDip"), riga("IO"), riga("QTA"), riga("Causale")}.Select(Function(v) v.ToString))
        Finally
            File.Delete(Opzioni)
        End Try
    End Sub
End Class
