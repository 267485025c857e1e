' The jobs that talk to other programs: the PC-Net import from the MariaDB server that test.sh starts
' on 127.0.0.1, the sync to a shared folder, the backup, Caserma's client and server, the green-pass
' reader, and an upload to the InOut cloud, which cannot be had.
Public Class ServerTest
    Private ReadOnly Programma As String = Application.StartupPath

    ' conf_db.txt by position: database, the people (name, fiscal code), the check-ins (card, in,
    ' out), the cards (person, card) and the people again, who the card's person is (fiscal code, id).
    Private ReadOnly ConfDb() As String = {"DB_NAME = pcnet;", "DB_USER = root;", "DB_PASSWORD = ;", "DB_HOST = 127.0.0.1;",
        "TABELLA = persone;", "NOME = nominativo;", "COD_FISC = cf;",
        "TABELLA_IN = ingressi;", "CODICE_IN = tessera;", "DATAORA_IN = entrata;", "USCITA_IN = uscita;",
        "TABELLA_M_OUT = tessere;", "CODICE_M_OUT = persona_id;", "COGNOME_O_OUT = nominativo;",
        "TABELLA_O_OUT = persone;", "COGNOME_M_OUT = id;", "CODICE_O_OUT = cf;"}

    ' Two people; the first one's card has a check-in today from entrata to uscita, in UTC as PC-Net
    ' keeps it. Before it comes a card still in, with no exit yet.
    Private Sub RiempiPcNet(ByVal entrata As Date, ByVal uscita As Date)
        Using conn As New MySql.Data.MySqlClient.MySqlConnection("server=127.0.0.1;uid=root;pwd=;")
            conn.Open()
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("DROP DATABASE IF EXISTS pcnet; CREATE DATABASE pcnet; USE pcnet;" &
                "CREATE TABLE persone (id INT, nominativo VARCHAR(26), cf VARCHAR(16));" &
                "CREATE TABLE tessere (tessera VARCHAR(10), persona_id INT);" &
                "CREATE TABLE ingressi (tessera VARCHAR(10), entrata DATETIME, uscita DATETIME);" &
                "INSERT INTO persone VALUES (1, 'BIANCHI ANNA', 'BNCNNA80A41H501X'), (2, 'VERDI LUCA', 'VRDLCU75B12F205Y');" &
                "INSERT INTO tessere VALUES ('T1', 1);" &
                "INSERT INTO ingressi VALUES ('T9', @entrata, NULL), ('T1', @entrata, @uscita);", conn)
            cmd.Parameters.AddWithValue("@entrata", entrata.ToUniversalTime)
            cmd.Parameters.AddWithValue("@uscita", uscita.ToUniversalTime)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub PcNetImportaDuePersoneEIlLoroOrarioDiOggi()
        Dim ora = Now
        Dim entrata = If(ora.Hour = 0, ora.Date.AddMinutes(1), ora.AddHours(-1))
        Dim uscita = If(ora.Hour = 23, ora.Date.AddMinutes(23 * 60 + 59), ora.AddHours(1))
        RiempiPcNet(entrata, uscita)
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
        Assert.Equal({"000002;00:00:01;00:00:02", "000003;00:00:01;00:00:02", "000002;" & entrata.ToString("HH:mm") & ";" & uscita.ToString("HH:mm")},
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
        Dim condivisa = Path.Combine(Programma, "Condivisa")
        File.WriteAllLines(Path.Combine(Programma, "sincronizza.txt"), {"Postazione1", condivisa})
        Dim rilevatore As Form1 = Nothing
        Try
            rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
            Terminale.Timbra(rilevatore, "000001")
            rilevatore.vaiDiSincro()
            Dim copia = Path.Combine(condivisa, "Postazione1", Today.ToString("yyyy-MM"), Today.Day & ".csv")
            ' The copy runs on a pool thread, and InOut.s3db is the last file it copies.
            Dim db = Path.Combine(condivisa, "Postazione1", "InOut.s3db")
            Terminale.AttendiFinche(Function() File.Exists(db) AndAlso New FileInfo(db).Length = New FileInfo(Path.Combine(Terminale.Cartella, "InOut.s3db")).Length, 5000)
            Assert.Equal(Terminale.FileDelGiorno(), File.ReadAllText(copia))
            Assert.True(File.Exists(db))
        Finally
            rilevatore?.Timer35.Stop()
            File.Delete(Path.Combine(Programma, "sincronizza.txt"))
            If Directory.Exists(condivisa) Then Directory.Delete(condivisa, True)
        End Try
    End Sub

    ' AutoBackup.txt: Timer5 copies the data into <folder>\BackupRilevatoreVirtuale; it ticks at once
    ' instead of every 30 seconds.
    <Fact>
    Public Sub BackupAutomaticoCopiaIlGiorno()
        Dim cartella = Path.Combine(Programma, "Backup")
        File.WriteAllText(Path.Combine(Programma, "AutoBackup.txt"), cartella & vbCrLf)
        Dim rilevatore As Form1 = Nothing
        Try
            rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
            Terminale.Timbra(rilevatore, "000001")
            rilevatore.Timer5.Interval = 200
            Dim copia = Path.Combine(cartella, "BackupRilevatoreVirtuale", "GiorniPresenze", Today.ToString("yyyy-MM"), Today.Day & ".csv")
            For i = 1 To 50
                If File.Exists(copia) Then Exit For
                Terminale.Attendi(100)
            Next
            Assert.Equal(Terminale.FileDelGiorno(), File.ReadAllText(copia))
        Finally
            rilevatore?.Timer5.Stop()
            File.Delete(Path.Combine(Programma, "AutoBackup.txt"))
            ' Runs that Timer5 started on pool threads may still be copying into the folder.
            For i = 1 To 20
                Try
                    If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
                    Exit For
                Catch ex As IOException
                    Terminale.Attendi(500)
                End Try
            Next
        End Try
    End Sub

    ' Caserma on one machine with two folders: the client (Op.txt CasermaClient) writes its stamp
    ' into the server's InOut.s3db named in dbserver.txt, and the server (CasermaServer) puts it in
    ' its day file. The timers tick at once instead of every five minutes.
    <Fact>
    Public Sub CasermaLaTimbraturaDelClientArrivaNelGiornoDelServer()
        Dim server = Path.Combine(Programma, "Server")
        Directory.CreateDirectory(server)
        File.WriteAllText(Path.Combine(Programma, "dbserver.txt"), server & "\InOut.s3db")
        Dim rilevatore As Form1 = Nothing
        Try
            File.WriteAllLines(Path.Combine(Programma, "Op.txt"), {"CasermaClient"})
            Dim client = Terminale.Avvia("000001;ROSSI MARIO")
            File.Copy(Path.Combine(Terminale.Cartella, "InOut.s3db"), Path.Combine(server, "InOut.s3db"), True)
            Terminale.Timbra(client, "000001")
            Dim giorno = Terminale.FileDelGiorno()
            client.TimerCasermaClient.Interval = 100
            Terminale.Attendi(500)
            client.TimerCasermaClient.Stop()

            File.WriteAllLines(Path.Combine(Programma, "Op.txt"), {"CasermaServer"})
            rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
            File.Copy(Path.Combine(server, "InOut.s3db"), Path.Combine(Terminale.Cartella, "InOut.s3db"), True)
            rilevatore.TimerCaserma.Interval = 100
            Terminale.Attendi(500)
            Assert.Equal(giorno, Terminale.FileDelGiorno())
            Assert.Contains("ROSSI MARIO", String.Join("|", rilevatore.ListBox1.Items.Cast(Of Object)))
        Finally
            rilevatore?.TimerCaserma.Stop()
            File.Delete(Path.Combine(Programma, "Op.txt"))
            File.Delete(Path.Combine(Programma, "dbserver.txt"))
            Directory.Delete(server, True)
        End Try
    End Sub

    ' Button37 (CP with green.txt) opens Form78, which asks the green-pass reader's program on
    ' localhost:8082, here the stand-in with the reply of this pass.
    <Fact>
    Public Sub GreenPassValidoDalLettore()
        File.WriteAllText(Path.Combine(Programma, "GreenPass.txt"), "HC1:ROSSI;ROSSI,MARIO,1980-01-01,2022-12-31,si" & vbCrLf)
        Dim lettore = Process.Start(New ProcessStartInfo("mono", "LettoreGreenPass.exe GreenPass.txt") With {.WorkingDirectory = Programma, .UseShellExecute = False})
        Try
            For i = 1 To 50
                Try
                    Using prova As New Net.Sockets.TcpClient("localhost", 8082)
                    End Using
                    Exit For
                Catch ex As Exception
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
            rilevatore.Button37.Visible = True
            rilevatore.Button37.PerformClick()
            Dim verifica = RilevatoreVirtuale.My.MyProject.Forms.Form78
            Assert.True(verifica.Visible)
            verifica.TextBox1.Text = "HC1:ROSSI"
            verifica.Button1.PerformClick()
            Terminale.Attendi(1500)
            Assert.Equal("Green pass corretto", verifica.Label1.Text)
            Assert.True(verifica.Button2.Visible)
            verifica.Close()
        Finally
            lettore.Kill()
            File.Delete(Path.Combine(Programma, "GreenPass.txt"))
        End Try
    End Sub

    ' InOut (inout.txt) with no server: the upload from the menu ends in the code's own error log
    ' beside the program, the program goes on and the stamp stays to be sent (Caricato empty).
    <Fact>
    Public Sub InvioInOutSenzaServerLasciaLaTimbraturaDaInviare()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        rilevatore.InOut = True
        Terminale.Timbra(rilevatore, "000001")
        Try
            rilevatore.InvioDatiInOutToolStripMenuItem.PerformClick()
            Dim errori As DataTable = Nothing
            For i = 1 To 100
                errori = GestioneDB.Seleziona("SELECT Categoris FROM [Errori] WHERE Categoris LIKE '%InOut%'", Programma & "\Errori.s3db", "").Tables(0)
                If errori.Rows.Count > 0 Then Exit For
                Terminale.Attendi(100)
            Next
            Assert.Equal("2 Aggiornamento InOut", errori.Rows(0)(0))
            Assert.Equal("", GestioneDB.Seleziona("SELECT IFNULL(Caricato, '') FROM [Timbrature]", Terminale.Cartella & "\InOut.s3db", "").Tables(0).Rows(0)(0))
            ' The stamp still to send keeps the retry timer going.
            Terminale.Attendi(1000)
            Assert.True(Module2.Timer122.Enabled)
            Terminale.Timbra(rilevatore, "000001")
            Assert.Equal(2, Terminale.Timbrature().Rows.Count)
        Finally
            Module2.Timer122.Stop()
        End Try
    End Sub
End Class
