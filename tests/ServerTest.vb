' The jobs that talk to other programs: the PC-Net import from the MariaDB server that test.sh starts
' on 127.0.0.1, the sync to a shared folder, and an upload to the InOut cloud, which cannot be had.
Public Class ServerTest
    Private ReadOnly Programma As String = Application.StartupPath

    ' conf_db.txt by position: database, the people (name, fiscal code), the check-ins (card, in,
    ' out), the cards (person, card) and the people again, who the card's person is (fiscal code, id).
    Private ReadOnly ConfDb() As String = {"DB_NAME = pcnet;", "DB_USER = root;", "DB_PASSWORD = ;", "DB_HOST = 127.0.0.1;",
        "TABELLA = persone;", "NOME = nominativo;", "COD_FISC = cf;",
        "TABELLA_IN = ingressi;", "CODICE_IN = tessera;", "DATAORA_IN = entrata;", "USCITA_IN = uscita;",
        "TABELLA_M_OUT = tessere;", "CODICE_M_OUT = persona_id;", "COGNOME_O_OUT = nominativo;",
        "TABELLA_O_OUT = persone;", "COGNOME_M_OUT = id;", "CODICE_O_OUT = cf;"}

    ' Two people; the first one's card has a check-in from an hour ago to an hour from now, in UTC
    ' as PC-Net keeps it.
    Private Sub RiempiPcNet(ByVal ora As Date)
        Using conn As New MySql.Data.MySqlClient.MySqlConnection("server=127.0.0.1;uid=root;pwd=;")
            conn.Open()
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("DROP DATABASE IF EXISTS pcnet; CREATE DATABASE pcnet; USE pcnet;" &
                "CREATE TABLE persone (id INT, nominativo VARCHAR(26), cf VARCHAR(16));" &
                "CREATE TABLE tessere (tessera VARCHAR(10), persona_id INT);" &
                "CREATE TABLE ingressi (tessera VARCHAR(10), entrata DATETIME, uscita DATETIME);" &
                "INSERT INTO persone VALUES (1, 'BIANCHI ANNA', 'BNCNNA80A41H501X'), (2, 'VERDI LUCA', 'VRDLCU75B12F205Y');" &
                "INSERT INTO tessere VALUES ('T1', 1);" &
                "INSERT INTO ingressi VALUES ('T1', @entrata, @uscita);", conn)
            cmd.Parameters.AddWithValue("@entrata", ora.ToUniversalTime.AddHours(-1))
            cmd.Parameters.AddWithValue("@uscita", ora.ToUniversalTime.AddHours(1))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub PcNetImportaDuePersoneEIlLoroOrarioDiOggi()
        Dim ora = Now
        RiempiPcNet(ora)
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        File.WriteAllLines(Path.Combine(Programma, "conf_db.txt"), ConfDb)
        Try
            rilevatore.AggiornamentoManualeToolStripMenuItem.PerformClick()
        Finally
            File.Delete(Path.Combine(Programma, "conf_db.txt"))
        End Try

        Dim elenco = GestioneDB.Seleziona("SELECT Codice, Nominativo, CodiceFiscale FROM [Elenco] ORDER BY Codice", Terminale.Cartella & "\DB.s3db", "").Tables(0)
        Assert.Equal({"000001;ROSSI MARIO;", "000002;BIANCHI ANNA;BNCNNA80A41H501X", "000003;VERDI LUCA;VRDLCU75B12F205Y"},
                     elenco.Rows.Cast(Of DataRow).Select(Function(r) r(0) & ";" & r(1) & ";" & r(2)))
        Dim consentiti = GestioneDB.Seleziona("SELECT Codice, Ingresso, Uscita FROM [Consentiti] ORDER BY ID", Terminale.Cartella & "\DB.s3db", "").Tables(0)
        Assert.Equal({"000002;00:00:01;00:00:02", "000003;00:00:01;00:00:02", "000002;" & ora.AddHours(-1).ToString("HH:mm") & ";" & ora.AddHours(1).ToString("HH:mm")},
                     consentiti.Rows.Cast(Of DataRow).Select(Function(r) r(0) & ";" & r(1) & ";" & r(2)))

        ' The person with today's check-in stamps; the other one is outside the windows of the day.
        Terminale.Timbra(rilevatore, "000002")
        Assert.Matches("^000002;", Terminale.FileDelGiorno())
        Terminale.Timbra(rilevatore, "000003")
        Assert.Equal(XmlDoc.SelectSingleNode("//root/Form1/Label3.6").InnerText.Trim, rilevatore.Label3.Text)
    End Sub

    ' sincronizza.txt: the station's id and the shared folder, here a local one.
    <Fact>
    Public Sub SincronizzaCopiaLeTimbratureDelGiorno()
        Dim condivisa = Path.Combine(Path.GetTempPath(), "RilevatoreCondivisa")
        File.WriteAllLines(Path.Combine(Programma, "sincronizza.txt"), {"Postazione1", condivisa})
        Try
            Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
            Terminale.Timbra(rilevatore, "000001")
            rilevatore.vaiDiSincro()
            Dim copia = Path.Combine(condivisa, "Postazione1", Today.ToString("yyyy-MM"), Today.Day & ".csv")
            For i = 1 To 50
                If File.Exists(copia) Then Exit For
                Terminale.Attendi(100)
            Next
            Assert.Equal(Terminale.FileDelGiorno(), File.ReadAllText(copia))
            Assert.True(File.Exists(Path.Combine(condivisa, "Postazione1", "InOut.s3db")))
        Finally
            File.Delete(Path.Combine(Programma, "sincronizza.txt"))
            If Directory.Exists(condivisa) Then Directory.Delete(condivisa, True)
        End Try
    End Sub

    ' InOut (inout.txt) with no server: the upload from the menu ends in the code's own error log
    ' beside the program, the program goes on and the stamp stays to be sent (Caricato empty).
    <Fact>
    Public Sub InvioInOutSenzaServerLasciaLaTimbraturaDaInviare()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        rilevatore.InOut = True
        Terminale.Timbra(rilevatore, "000001")
        rilevatore.InvioDatiInOutToolStripMenuItem.PerformClick()
        Dim errori As DataTable = Nothing
        For i = 1 To 100
            errori = GestioneDB.Seleziona("SELECT Categoris FROM [Errori] WHERE Categoris LIKE '%InOut%'", Programma & "\Errori.s3db", "").Tables(0)
            If errori.Rows.Count > 0 Then Exit For
            Terminale.Attendi(100)
        Next
        Assert.Equal("2 Aggiornamento InOut", errori.Rows(0)(0))
        Assert.Equal("", GestioneDB.Seleziona("SELECT IFNULL(Caricato, '') FROM [Timbrature]", Terminale.Cartella & "\InOut.s3db", "").Tables(0).Rows(0)(0))
        Terminale.Attendi(1000)
        Terminale.Timbra(rilevatore, "000001")
        Assert.Equal(2, Terminale.Timbrature().Rows.Count)
    End Sub
End Class
