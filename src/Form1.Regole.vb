Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Polls the uFR reader opened by lettoreNFC3. It exists only once the reader has opened.
    ''' </summary>
    Private WithEvents TimerUfr As System.Windows.Forms.Timer
    ''' <summary>
    ''' The card now on the uFR reader, so a card left there is read once. It is emptied as soon
    ''' as a poll finds no card.
    ''' </summary>
    Private ultimoUidUfr As String = ""
    ''' <summary>
    ''' a and b run on pool threads; this keeps two pulses of the single COM relay from using the
    ''' port at the same time.
    ''' </summary>
    Private ReadOnly bloccoReleSingolo As New Object

#Region "Shared helpers"

    ''' <summary>
    ''' The day file of a date, destinazione\yyyy-MM\d.csv: the month is padded and the day is
    ''' not, as esegui builds it.
    ''' </summary>
    Private Function fileDelGiorno(ByVal giorno As Date) As String
        Dim mese As String = giorno.Month
        If mese.Length = 1 Then mese = "0" & mese
        Return destinazione & System.IO.Path.DirectorySeparatorChar & giorno.Year & "-" & mese & System.IO.Path.DirectorySeparatorChar & giorno.Day & ".csv"
    End Function

    ''' <summary>
    ''' The non-empty lines of a file, or none when it does not exist.
    ''' </summary>
    Private Function righeDelFile(ByVal percorso As String) As List(Of String)
        Dim righe As New List(Of String)
        If System.IO.File.Exists(percorso) Then
            For Each riga As String In System.IO.File.ReadAllLines(percorso)
                If riga.Trim <> "" Then righe.Add(riga)
            Next
        End If
        Return righe
    End Function

    ''' <summary>
    ''' Number of times in a day-file row "CODE;t1;t2;...". An odd number means the person is in.
    ''' </summary>
    Private Function orariDellaRiga(ByVal campi() As String) As Integer
        Dim conta As Integer = 0
        For i As Integer = 1 To campi.Length - 1
            If campi(i).Trim <> "" Then conta += 1
        Next
        Return conta
    End Function

    ''' <summary>
    ''' Seconds from midnight of "HH:mm" or "HH:mm:ss", with ":" or "."; a date before a space is
    ''' skipped, so "05/03/2024 08:30:00" gives 30600. -1 when the text is not a time.
    ''' </summary>
    Private Function secondiDiOrario(ByVal testoOra As String) As Integer
        Try
            Dim testo As String = testoOra.Trim
            If testo.IndexOf(" ") <> -1 Then testo = testo.Substring(testo.LastIndexOf(" ") + 1)
            Dim parti() As String = testo.Replace(".", ":").Split(":"c)
            If parti.Length < 2 Then Return -1
            Dim totale As Integer = CInt(parti(0)) * 3600 + CInt(parti(1)) * 60
            If parti.Length > 2 Then totale += CInt(parti(2))
            Return totale
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Seconds as "HH:MM:SS" with the given separator; hours keep all their digits.
    ''' </summary>
    Private Function orarioDaSecondi(ByVal secondi As Integer, ByVal separatore As String) As String
        Return (secondi \ 3600).ToString("00") & separatore & ((secondi Mod 3600) \ 60).ToString("00") & separatore & (secondi Mod 60).ToString("00")
    End Function

    ''' <summary>
    ''' True when the time (seconds) is inside the window from inizio to fine. An end given as
    ''' "HH:mm" covers its whole minute. A window whose end comes before its start runs over
    ''' midnight.
    ''' </summary>
    Private Function dentroFascia(ByVal adesso As Integer, ByVal inizio As String, ByVal fine As String) As Boolean
        Dim secInizio As Integer = secondiDiOrario(inizio)
        Dim secFine As Integer = secondiDiOrario(fine)
        If secInizio < 0 Or secFine < 0 Then Return False
        If fine.Trim.Replace(".", ":").Split(":"c).Length = 2 Then secFine += 59
        If secInizio <= secFine Then Return adesso >= secInizio And adesso <= secFine
        Return adesso >= secInizio Or adesso <= secFine
    End Function

    ''' <summary>
    ''' Reads a "dd/MM/yyyy HH:mm:ss" stamp text (InOut locale, CommesseInOut Data), also with "."
    ''' in the time.
    ''' </summary>
    Private Function leggiDataOra(ByVal testo As String, ByRef risultato As Date) As Boolean
        Dim formati() As String = {"dd/MM/yyyy HH:mm:ss", "dd/MM/yyyy HH.mm.ss", "dd/MM/yyyy H:mm:ss", "dd/MM/yyyy H.mm.ss", "dd/MM/yyyy HH:mm", "dd/MM/yyyy HH.mm"}
        Return Date.TryParseExact(testo.Trim, formati, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, risultato)
    End Function

    ''' <summary>
    ''' Nominativo of an [Elenco] code, "" when it is not there.
    ''' </summary>
    Private Function nomeDelCodice(ByVal codice As String) As String
        Dim ds As DataSet = GestioneDB.SelezionaP("SELECT Nominativo FROM [Elenco] WHERE Codice = @p0", destinazione & "\DB.s3db", codice.ToUpper)
        If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return ""
        Return ds.Tables(0).Rows(0)(0).ToString
    End Function

    ''' <summary>
    ''' The name part of a ListBox1 entry: "name", "name|time" or "name | job".
    ''' </summary>
    Private Function nomeDellaVoce(ByVal voce As String) As String
        Return voce.Split("|"c)(0).Trim
    End Function

    ''' <summary>
    ''' Logs an error in [Errori] beside the program and in destinazione, as the rest of the code
    ''' does. A failure of the log itself is ignored.
    ''' </summary>
    Private Sub annotaErrore(ByVal categoria As String, ByVal ex As Exception)
        For Each percorso As String In {Application.StartupPath & "\Errori.s3db", destinazione & "\Errori.s3db"}
            Try
                GestioneDB.AggiornaP("INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES (@p0, @p1, @p2)", percorso, Date.Now.ToString, categoria, ex.ToString)
            Catch ex2 As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The table loaded at start-up (aggBlocchi, aggAlert), or the same query now when it was not
    ''' loaded.
    ''' </summary>
    Private Function tabellaCaricata(ByVal caricato As DataSet, ByVal sql As String) As DataTable
        If caricato Is Nothing OrElse caricato.Tables.Count = 0 Then caricato = GestioneDB.Seleziona(sql, destinazione & "\DB.s3db", "")
        If caricato.Tables.Count = 0 Then Return New DataTable
        Return caricato.Tables(0)
    End Function

    ''' <summary>
    ''' True when today's day file has an odd number of times for the code, so its next stamp is
    ''' an exit.
    ''' </summary>
    Private Function presenteOggi(ByVal codice As String) As Boolean
        For Each riga As String In righeDelFile(fileDelGiorno(Today))
            Dim campi() As String = riga.Split(";"c)
            If campi(0) = codice Then Return orariDellaRiga(campi) Mod 2 = 1
        Next
        Return False
    End Function

#End Region

#Region "Checks made while stamping (esegui)"

    ''' <summary>
    ''' True refuses the stamp ("Orario bloccato", Label3.2): now is inside one of the [Blocchi]
    ''' windows Ingresso–Uscita ("HH:mm") loaded by aggBlocchi. The time is the one orario() gives
    ''' the day file, so it follows the NTP clock when AgOr is on.
    ''' </summary>
    Function controllablocchi() As Boolean
        Try
            Dim adesso As Integer = secondiDiOrario(orario())
            For Each riga As DataRow In tabellaCaricata(blocchiSet, "SELECT * FROM [Blocchi]").Rows
                If dentroFascia(adesso, riga("Ingresso").ToString, riga("Uscita").ToString) Then Return True
            Next
        Catch ex As Exception
            annotaErrore("controllablocchi", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' False refuses the stamp (Label3.6, "Accesso in orario non consentito"). [Consentiti] holds
    ''' the booked windows Ingresso–Uscita of a code for a day (Data "dd/MM/yyyy"). The code in
    ''' TextBox1 may stamp inside one of today's windows. Outside them an exit is still allowed,
    ''' so a person who came in can leave, unless the window has UscitaBloccata "Si". A code with no
    ''' window today may stamp only when [ConsentitiSempre] is "Si". The table is read at every
    ''' stamp, not from ConsentitiSet, because PcNetScarico adds windows while the program runs.
    ''' A failed read does not lock anybody out.
    ''' </summary>
    Function controllaconsentiti() As Boolean
        Try
            Dim codice As String = TextBox1.Text
            Dim ds As DataSet = GestioneDB.SelezionaP("SELECT * FROM [Consentiti] WHERE Codice = @p0 AND Data LIKE @p1", destinazione & "\DB.s3db", codice, datacompleta(Today) & "%")
            If ds.Tables.Count = 0 Then Return True
            If ds.Tables(0).Rows.Count = 0 Then Return ConsentitiSempre = "Si"
            Dim adesso As Integer = secondiDiOrario(orario())
            uscitabloccataa = False
            For Each riga As DataRow In ds.Tables(0).Rows
                If dentroFascia(adesso, riga("Ingresso").ToString, riga("Uscita").ToString) Then Return True
                If riga("UscitaBloccata").ToString.Trim.ToLower = "si" Then uscitabloccataa = True
            Next
            If uscitabloccataa = False AndAlso presenteOggi(codice) Then Return True
            Return False
        Catch ex As Exception
            annotaErrore("controllaconsentiti", ex)
            Return True
        End Try
    End Function

    ''' <summary>
    ''' The alert text for a late entry (tipo "Entrata") or an early exit ("Uscita"), "" for none.
    ''' An [Alert] row applies when now is inside Inizio–Fine and its TipoTimbratura is this
    ''' direction ("Entrambe" is both; rows from before the column existed are entries). The row's
    ''' InvioMail goes to mailalertritardo, which esegui reads to send the mail or not. An empty
    ''' Messaggio gives "Ritardo" or "Anticipo".
    ''' </summary>
    Function controllaAlert(ByVal codice As String, ByVal tipo As String) As String
        Try
            Dim tabella As DataTable = tabellaCaricata(alertSet, "SELECT * FROM [Alert]")
            Dim adesso As Integer = secondiDiOrario(orario())
            For Each riga As DataRow In tabella.Rows
                Dim tipoRiga As String = ""
                If tabella.Columns.Contains("TipoTimbratura") Then tipoRiga = riga("TipoTimbratura").ToString.Trim.ToLower
                Dim vale As Boolean
                If tipoRiga = "" Or tipoRiga.StartsWith("entrambe") Then
                    vale = tipoRiga <> "" Or tipo = "Entrata"
                ElseIf tipo = "Entrata" Then
                    vale = tipoRiga.StartsWith("entr") Or tipoRiga.StartsWith("ingr")
                Else
                    vale = tipoRiga.StartsWith("usc")
                End If
                If vale AndAlso dentroFascia(adesso, riga("Inizio").ToString, riga("Fine").ToString) Then
                    mailalertritardo = ""
                    If tabella.Columns.Contains("InvioMail") Then mailalertritardo = riga("InvioMail").ToString
                    Dim messaggio As String = riga("Messaggio").ToString.Trim
                    If messaggio = "" Then
                        If tipo = "Entrata" Then messaggio = "Ritardo" Else messaggio = "Anticipo"
                    End If
                    Return messaggio
                End If
            Next
        Catch ex As Exception
            annotaErrore("controllaAlert", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' At an exit with credits on (GestioneCrediti.txt): takes the time of this stay off the
    ''' code's Crediti_Disponibili in [GestioneCrediti] (Crediti when it was never set), stores it
    ''' and returns it as "HH:MM:SS", never below zero. The stay starts at the code's last InOut
    ''' record when that is an entry: esegui calls this before it stores the exit. "" when the code
    ''' has no credits row. The times are read as text, since System.Data.SQLite would turn a
    ''' "time" column into a date and cannot hold more than 24 hours there. Errors reach esegui,
    ''' which logs them.
    ''' </summary>
    Function calcolacredito(ByVal codice As String) As String
        Dim ds As DataSet = GestioneDB.SelezionaP("SELECT CAST(Crediti AS TEXT), CAST(Crediti_Disponibili AS TEXT) FROM [GestioneCrediti] WHERE Codice = @p0", destinazione & "\DB.s3db", codice)
        If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return ""
        Dim disponibili As Integer = secondiDiOrario(ds.Tables(0).Rows(0)(1).ToString)
        If disponibili < 0 Then disponibili = secondiDiOrario(ds.Tables(0).Rows(0)(0).ToString)
        If disponibili < 0 Then disponibili = 0

        Dim usati As Integer = 0
        Dim ultima As DataSet = GestioneDB.SelezionaP("SELECT IO, locale FROM [Timbrature] WHERE CodDip = @p0 ORDER BY ID DESC LIMIT 1", destinazione & "\InOut.s3db", codice)
        If ultima.Tables.Count > 0 AndAlso ultima.Tables(0).Rows.Count > 0 AndAlso ultima.Tables(0).Rows(0)(0).ToString = "I" Then
            Dim entrata As Date
            If leggiDataOra(ultima.Tables(0).Rows(0)(1).ToString, entrata) AndAlso Now > entrata Then
                usati = CInt(Math.Floor((Now - entrata).TotalSeconds))
            End If
        End If

        Dim rimasti As String = orarioDaSecondi(Math.Max(disponibili - usati, 0), ":")
        GestioneDB.AggiornaP("UPDATE [GestioneCrediti] SET [Crediti_Disponibili] = @p0 WHERE Codice = @p1", destinazione & "\DB.s3db", rimasti, codice)
        Return rimasti
    End Function

    ''' <summary>
    ''' Entry pulse of the single COM relay (relecomsingolo), run by esegui on a pool thread.
    ''' </summary>
    Function a(ByVal testo As String) As String
        pulsaReleSingolo()
        Return ""
    End Function

    ''' <summary>
    ''' Exit pulse of the single COM relay: the same relay opens for exits too.
    ''' </summary>
    Function b(ByVal testo As String) As String
        pulsaReleSingolo()
        Return ""
    End Function

    ''' <summary>
    ''' Closes relay 1 of the COM relay board on portarelesingolo and opens it again after
    ''' temporelesingolo seconds (at least one). The board and its commands are the ones Form32
    ''' drives: 19200 baud, 8 data bits, no parity, two stop bits, hex "65" on and "6F" off. No UI
    ''' is touched, and a port that cannot be opened skips the pulse.
    ''' </summary>
    Private Sub pulsaReleSingolo()
        SyncLock bloccoReleSingolo
            Dim porta As New CommManager
            Try
                porta.PortName = portarelesingolo
                porta.BaudRate = "19200"
                porta.Parity = "None"
                porta.StopBits = "Two"
                porta.DataBits = "8"
                porta.CurrentTransmissionType = CommManager.TransmissionType.Hex
                porta.Type = CommManager.MessageType.Normal
                If porta.OpenPort() Then
                    porta.WriteData("65")
                    Threading.Thread.Sleep(Math.Max(temporelesingolo, 1) * 1000)
                    porta.WriteData("6F")
                End If
            Catch ex As Exception
            Finally
                Try
                    porta.ClosePort()
                Catch ex As Exception
                End Try
            End Try
        End SyncLock
    End Sub

#End Region

#Region "Day files and job files"

    ''' <summary>
    ''' Multi-day shifts (turni.txt "Multiday"): people can stay in across midnight. When today's
    ''' day file does not exist yet, the people still in on the last day file (searched back a
    ''' month) get that day closed at 23:59:59, every day in between as 00:00:00–23:59:59, and
    ''' today opened at 00:00:00, so their next stamp is taken as the exit and every day file
    ''' counts its own hours. Nothing is written when nobody is in, so esegui still creates today's
    ''' file with the first stamp. It does nothing once today's file exists.
    ''' </summary>
    Public Sub multigiorni()
        Try
            If System.IO.File.Exists(fileDelGiorno(Today)) Then Exit Sub

            Dim ultimoGiorno As Date = Today
            Dim righe As List(Of String) = Nothing
            For indietro As Integer = 1 To 31
                ultimoGiorno = Today.AddDays(-indietro)
                If System.IO.File.Exists(fileDelGiorno(ultimoGiorno)) Then
                    righe = righeDelFile(fileDelGiorno(ultimoGiorno))
                    Exit For
                End If
            Next
            If righe Is Nothing Then Exit Sub

            Dim dentro As New List(Of String)
            For i As Integer = 0 To righe.Count - 1
                Dim campi() As String = righe(i).Split(";"c)
                If campi(0) <> "" AndAlso orariDellaRiga(campi) Mod 2 = 1 Then
                    dentro.Add(campi(0))
                    righe(i) = righe(i) & ";" & orarioDaSecondi(86399, separatoree)
                End If
            Next
            If dentro.Count = 0 Then Exit Sub

            Dim mezzanotte As String = orarioDaSecondi(0, separatoree)
            Dim fineGiorno As String = orarioDaSecondi(86399, separatoree)
            scriviGiorno(ultimoGiorno, verificaRiga(String.Join(vbCrLf, righe) & vbCrLf))
            Dim giorno As Date = ultimoGiorno.AddDays(1)
            Do While giorno < Today
                scriviGiorno(giorno, String.Join("", dentro.Select(Function(c) c & ";" & mezzanotte & ";" & fineGiorno & vbCrLf)))
                giorno = giorno.AddDays(1)
            Loop
            scriviGiorno(Today, String.Join("", dentro.Select(Function(c) c & ";" & mezzanotte & vbCrLf)))
        Catch ex As Exception
            annotaErrore("multigiorni", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a day file, creating its month folder when needed.
    ''' </summary>
    Private Sub scriviGiorno(ByVal giorno As Date, ByVal contenuto As String)
        Dim percorso As String = fileDelGiorno(giorno)
        Dim cartella As String = System.IO.Path.GetDirectoryName(percorso)
        If Not System.IO.Directory.Exists(cartella) Then System.IO.Directory.CreateDirectory(cartella)
        System.IO.File.WriteAllText(percorso, contenuto)
    End Sub

    ''' <summary>
    ''' Rebuilds the day file destinazione\yyyy-MM\d.csv of a day (arguments in the order day,
    ''' month, year, as text or numbers, padded or not) from the InOut [Timbrature] rows whose
    ''' locale is that day, and returns its new content. Each code gets one line
    ''' "CODE;t1;t2;..." with its times in order and the separatoree of orario(). A day row starts
    ''' with an entry: a first stamp that is an exit closed a shift begun the day before and is left
    ''' out, or with Multiday it follows the 00:00:00 of multigiorni. Lines of codes with no record
    ''' that day are kept as they are, so stamps that exist only in the file are not lost. When
    ''' nothing can be rebuilt a file holding no ";" is removed, since it has no stamp and esegui
    ''' cannot add to it.
    ''' </summary>
    Function rigenera(ByVal giorno As String, ByVal mese As String, ByVal anno As String) As String
        Dim contenuto As String = ""
        Try
            Dim data As New Date(CInt(anno), CInt(mese), CInt(giorno))
            Dim percorso As String = fileDelGiorno(data)
            Dim ds As DataSet = GestioneDB.SelezionaP("SELECT CodDip, IO, locale FROM [Timbrature] WHERE locale LIKE @p0 ORDER BY ID", destinazione & "\InOut.s3db", datacompleta(data) & " %")
            If ds.Tables.Count = 0 Then Return ""

            Dim timbri = ds.Tables(0).Rows.Cast(Of DataRow)() _
                .Select(Function(r) New With {.Codice = r(0).ToString, .IO = r(1).ToString, .Secondi = secondiDiOrario(r(2).ToString)}) _
                .Where(Function(t) t.Codice <> "" And t.Secondi >= 0) _
                .OrderBy(Function(t) t.Secondi).ToList()

            Dim codici As New List(Of String)
            Dim orari As New Dictionary(Of String, List(Of String))
            For Each t In timbri
                If Not orari.ContainsKey(t.Codice) Then
                    If t.IO = "O" And Not Multiday Then Continue For
                    codici.Add(t.Codice)
                    orari(t.Codice) = New List(Of String)
                    If t.IO = "O" Then orari(t.Codice).Add(orarioDaSecondi(0, separatoree))
                End If
                orari(t.Codice).Add(orarioDaSecondi(t.Secondi, separatoree))
            Next

            Dim scritti As New List(Of String)
            For Each riga As String In righeDelFile(percorso)
                If riga.IndexOf(";") = -1 Then Continue For
                Dim codice As String = riga.Split(";"c)(0)
                If orari.ContainsKey(codice) Then
                    If scritti.Contains(codice) Then Continue For
                    contenuto &= codice & ";" & String.Join(";", orari(codice)) & vbCrLf
                    scritti.Add(codice)
                Else
                    contenuto &= riga & vbCrLf
                End If
            Next
            For Each codice As String In codici
                If Not scritti.Contains(codice) Then contenuto &= codice & ";" & String.Join(";", orari(codice)) & vbCrLf
            Next

            If contenuto <> "" Then
                scriviGiorno(data, contenuto)
            ElseIf System.IO.File.Exists(percorso) Then
                System.IO.File.Delete(percorso)
            End If
        Catch ex As Exception
            annotaErrore("rigenera", ex)
        End Try
        Return contenuto
    End Function

    ''' <summary>
    ''' Rebuilds, for one day (day, month, year), the job files destinazione\Commesse\JOB.csv from
    ''' the InOut [CommesseInOut] rows of that day, after RiPresenti3 has brought in the job stamps
    ''' of the other stations. Each employee gets the line "CODE;date;t1;t2;..." that aggcommessa
    ''' writes, with the same date text; lines of other days and other employees stay.
    ''' </summary>
    Sub rigeneraC(ByVal giorno As String, ByVal mese As String, ByVal anno As String)
        Try
            Dim data As New Date(CInt(anno), CInt(mese), CInt(giorno))
            Dim dataTesto As String = CStr(data.Date)
            Dim ds As DataSet = GestioneDB.SelezionaP("SELECT Codice, CodDip, Data FROM [CommesseInOut] WHERE Data LIKE @p0 ORDER BY ID", destinazione & "\InOut.s3db", datacompleta(data) & " %")
            If ds.Tables.Count = 0 Then Exit Sub

            Dim timbri = ds.Tables(0).Rows.Cast(Of DataRow)() _
                .Select(Function(r) New With {.Commessa = r(0).ToString, .Dip = r(1).ToString, .Ora = r(2).ToString.Substring(r(2).ToString.IndexOf(" ") + 1), .Secondi = secondiDiOrario(r(2).ToString)}) _
                .Where(Function(t) t.Commessa <> "" And t.Dip <> "" And t.Secondi >= 0).ToList()
            If timbri.Count = 0 Then Exit Sub
            If Not System.IO.Directory.Exists(destinazione & "\Commesse") Then System.IO.Directory.CreateDirectory(destinazione & "\Commesse")

            For Each commessa In timbri.GroupBy(Function(t) t.Commessa)
                Try
                    Dim percorso As String = destinazione & "\Commesse\" & commessa.Key & ".csv"
                    Dim nuove As New List(Of String)
                    Dim chiavi As New List(Of String)
                    For Each dip In commessa.GroupBy(Function(t) t.Dip)
                        chiavi.Add(dip.Key & ";" & dataTesto)
                        nuove.Add(dip.Key & ";" & dataTesto & ";" & String.Join(";", dip.OrderBy(Function(t) t.Secondi).Select(Function(t) t.Ora)))
                    Next
                    Dim contenuto As String = ""
                    For Each riga As String In righeDelFile(percorso)
                        Dim rigaC As String = riga
                        If Not chiavi.Any(Function(k) rigaC = k Or rigaC.StartsWith(k & ";")) Then contenuto &= riga & vbCrLf
                    Next
                    For Each riga As String In nuove
                        contenuto &= riga & vbCrLf
                    Next
                    System.IO.File.WriteAllText(percorso, contenuto)
                Catch ex As Exception
                    annotaErrore("rigeneraC " & commessa.Key, ex)
                End Try
            Next
        Catch ex As Exception
            annotaErrore("rigeneraC", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds [commessereport] in DB.s3db, read by popolalistacommesse: one row for each job
    ''' session of the InOut [CommesseInOut] stamps, an "I" paired with the next "O" of the same
    ''' employee and job. The columns read by position are 6 (job description), 9 (time worked
    ''' "HH:MM") and 11 (job code); the table is dropped and created again so they stay there.
    ''' A session still open has no row yet.
    ''' </summary>
    Sub inseriscicommessereport()
        Try
            Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [CommesseInOut] ORDER BY CodDip, Codice, ID", destinazione & "\InOut.s3db", "")
            If ds.Tables.Count = 0 Then Exit Sub
            Dim tabella As DataTable = ds.Tables(0)
            Dim conCausale As Boolean = tabella.Columns.Contains("Causale")
            Dim conQta As Boolean = tabella.Columns.Contains("QTA")

            GestioneDB.AggiornaP("DROP TABLE IF EXISTS [commessereport]", destinazione & "\DB.s3db")
            GestioneDB.AggiornaP("CREATE TABLE [commessereport] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [coddip] vARCHAR(6)  NULL, [Nominativo] vARCHAR(26)  NULL, [Data] vARCHAR(10)  NULL, [Inizio] vARCHAR(8)  NULL, [Fine] vARCHAR(8)  NULL, [Descrizione] vARCHAR(40)  NULL, [Causale] vARCHAR(50)  NULL, [QTA] NUMERIC  NULL, [Ore] vARCHAR(10)  NULL, [Minuti] INTEGER  NULL, [codicecommessa] vARCHAR(10)  NULL);", destinazione & "\DB.s3db")

            Dim aperta As DataRow = Nothing
            Dim inizio As Date
            For Each riga As DataRow In tabella.Rows
                If aperta IsNot Nothing AndAlso (aperta("CodDip").ToString <> riga("CodDip").ToString Or aperta("Codice").ToString <> riga("Codice").ToString) Then aperta = Nothing
                Dim quando As Date
                If Not leggiDataOra(riga("Data").ToString, quando) Then Continue For
                If riga("IO").ToString = "I" Then
                    aperta = riga
                    inizio = quando
                ElseIf riga("IO").ToString = "O" And aperta IsNot Nothing Then
                    If quando >= inizio Then
                        Dim minuti As Integer = CInt(Math.Floor((quando - inizio).TotalMinutes))
                        Dim causale As String = ""
                        If conCausale Then causale = aperta("Causale").ToString
                        Dim qta As Object = DBNull.Value
                        If conQta Then qta = aperta("QTA")
                        GestioneDB.AggiornaP("INSERT INTO [commessereport] (coddip, Nominativo, Data, Inizio, Fine, Descrizione, Causale, QTA, Ore, Minuti, codicecommessa) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)", destinazione & "\DB.s3db",
                            aperta("CodDip").ToString, aperta("Nome").ToString, inizio.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), inizio.ToString("HH:mm:ss", Globalization.CultureInfo.InvariantCulture), quando.ToString("HH:mm:ss", Globalization.CultureInfo.InvariantCulture),
                            aperta("Descrizione").ToString, causale, qta, (minuti \ 60).ToString("00") & ":" & (minuti Mod 60).ToString("00"), minuti, aperta("Codice").ToString)
                    End If
                    aperta = Nothing
                End If
            Next
        Catch ex As Exception
            annotaErrore("inseriscicommessereport", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Third automatic exit (UsciteAuto Ora3/Uscita3/finepausa3 = UA5/UA6/UaPausa3), called by
    ''' Timer5 every 30 seconds. In the minute UA5, once a day (Ua3g), everyone still in on today's
    ''' day file gets the exit UA6 and, with UaPausa3, the entry back at that time, as timbraUscita
    ''' does for the first two: in the file, in InOut [Timbrature], and on the open job
    ''' (aggcommessa2). Then the upload, the list and, with pc-net.txt, the "Uscita forzata" mail.
    ''' The per-person rules of [ElencoUA] cover only the first two exits.
    ''' </summary>
    Sub timbraUscita2()
        Try
            If UA5 = "" Or UA6 = "" Or Ua3g = Today.Day Then Exit Sub
            Dim scatto As Integer = secondiDiOrario(UA5)
            Dim uscita As Integer = secondiDiOrario(UA6)
            If scatto < 0 Or uscita < 0 Then Exit Sub
            If Now.Hour <> scatto \ 3600 Or Now.Minute <> (scatto Mod 3600) \ 60 Then Exit Sub
            If ListBox1.Items.Count = 0 Then Exit Sub
            Ua3g = Today.Day

            Dim percorso As String = fileDelGiorno(Today)
            If Not System.IO.File.Exists(percorso) Then Exit Sub
            Dim rientro As Integer = -1
            If UaPausa3 <> "" Then rientro = secondiDiOrario(UaPausa3)
            Dim testoUscita As String = orarioDaSecondi(uscita - uscita Mod 60, separatoree)
            Dim testoRientro As String = ""
            If rientro >= 0 Then testoRientro = orarioDaSecondi(rientro - rientro Mod 60, separatoree)
            Dim oggi As String = datacompleta(Today)

            Dim righe As List(Of String) = righeDelFile(percorso)
            Dim nomi As String = ""
            For i As Integer = 0 To righe.Count - 1
                Dim campi() As String = righe(i).Split(";"c)
                If campi(0) = "" Or orariDellaRiga(campi) Mod 2 = 0 Then Continue For
                If righe(i).IndexOf(";" & testoUscita) <> -1 Then Continue For
                Dim codice As String = campi(0).ToUpper
                righe(i) &= ";" & testoUscita
                If testoRientro <> "" Then righe(i) &= ";" & testoRientro

                Dim nome As String = nomeDelCodice(codice)
                nomi &= nome & ", "
                Dim oraUscita As String = testoUscita.Replace(".", ":")
                ' A failed write for one person is logged, and the others and the day file still get theirs.
                Try
                    GestioneDB.AggiornaP("INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale]) VALUES (@p0, @p1, 'GMT1', 'O', @p2, @p2)", destinazione & "\InOut.s3db", codice, nome, oggi & " " & oraUscita)
                    If testoRientro <> "" Then
                        GestioneDB.AggiornaP("INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale]) VALUES (@p0, @p1, 'GMT1', 'I', @p2, @p2)", destinazione & "\InOut.s3db", codice, nome, oggi & " " & testoRientro.Replace(".", ":"))
                    End If

                    Dim lavoro As DataSet = GestioneDB.SelezionaP("SELECT * FROM [CommesseInOut] WHERE CodDip = @p0 AND Data LIKE @p1 ORDER BY ID DESC LIMIT 1", destinazione & "\InOut.s3db", codice, oggi & "%")
                    If lavoro.Tables.Count > 0 AndAlso lavoro.Tables(0).Rows.Count > 0 AndAlso lavoro.Tables(0).Rows(0)(5).ToString = "I" Then
                        Dim r As DataRow = lavoro.Tables(0).Rows(0)
                        aggcommessa2(r(1).ToString, r(3).ToString, r(2).ToString, r(4).ToString, oraUscita)
                        If testoRientro <> "" Then aggcommessa2(r(1).ToString, r(3).ToString, r(2).ToString, r(4).ToString, testoRientro.Replace(".", ":"))
                    End If
                Catch ex As Exception
                    annotaErrore("timbraUscita2 " & codice, ex)
                End Try
            Next

            If nomi <> "" Then
                scriviGiorno(Today, verificaRiga(String.Join(vbCrLf, righe) & vbCrLf))
                If InOut Then Maino(True)
                If InOutID <> "" Then
                    Timer8.Stop()
                    Timer8.Start()
                End If
                popolalista("")
                If System.IO.File.Exists(Application.StartupPath & "\pc-net.txt") AndAlso AlertEmailOk Then
                    OggettoAlert = "Uscita forzata"
                    Mailsi("Uscitimolti-" & nomi, "Uscita forzata")
                End If
            End If
        Catch ex As Exception
            annotaErrore("timbraUscita2", ex)
        End Try
    End Sub

#End Region

#Region "List of the people present"

    ''' <summary>
    ''' Fills ListBox1 with the people present, in the display mode chosen in the settings.
    ''' Normally the list comes from the day files and the open jobs (rifaipopola: "name",
    ''' "name|last time" with contimbratura, "name | job" on an open job, the job code only with
    ''' solocodice). With the live InOut view (InOut, AgEl "Si", an InOutID) it is listatotinout,
    ''' which aggLista2 builds from the InOut stamps of all the stations. With elencocompleto the
    ''' list holds every name of [Elenco] and the people present keep their entry with " *", drawn
    ''' green. With CategoriaAnteposta each entry starts with the person's Categoria. TextBox2
    ''' counts the people present and TextBox6 those on a job. The list is filled even when it is
    ''' hidden, because the automatic exits only run while it has entries. The argument is not used.
    ''' </summary>
    Public Sub popolalista(ByVal parametro As String)
        Try
            If InOut AndAlso AgEl = "Si" AndAlso InOutID <> "" AndAlso listatotinout IsNot Nothing Then
                ListBox1.Items.Clear()
                ListBox1.Sorted = True
                For Each voce As String In listatotinout.Split(";"c)
                    If voce.Trim <> "" Then ListBox1.Items.Add(voce)
                Next
            Else
                rifaipopola()
            End If

            Dim presenti As New List(Of String)
            For Each voce As Object In ListBox1.Items
                presenti.Add(voce.ToString)
            Next

            If elencocompleto Then
                elencocompleto2 = "*"
                For Each voce As String In presenti
                    elencocompleto2 &= nomeDellaVoce(voce) & "*"
                Next
                Dim ds As DataSet = GestioneDB.Seleziona("SELECT Nominativo FROM [Elenco] ORDER BY Nominativo", destinazione & "\DB.s3db", "")
                If ds.Tables.Count > 0 Then
                    ListBox1.Items.Clear()
                    For Each riga As DataRow In ds.Tables(0).Rows
                        Dim nome As String = riga(0).ToString
                        Dim voce As String = presenti.FirstOrDefault(Function(p) nomeDellaVoce(p) = nome)
                        If voce Is Nothing Then
                            ListBox1.Items.Add(nome)
                        Else
                            ListBox1.Items.Add(voce & " *")
                        End If
                    Next
                End If
            ElseIf CategoriaAnteposta Then
                Dim categorie As New Dictionary(Of String, String)
                Dim ds As DataSet = GestioneDB.Seleziona("SELECT Nominativo, Categoria FROM [Elenco]", destinazione & "\DB.s3db", "")
                If ds.Tables.Count > 0 Then
                    For Each riga As DataRow In ds.Tables(0).Rows
                        If Not categorie.ContainsKey(riga(0).ToString) Then categorie.Add(riga(0).ToString, riga(1).ToString.Trim)
                    Next
                End If
                ListBox1.Items.Clear()
                For Each voce As String In presenti
                    Dim categoria As String = ""
                    categorie.TryGetValue(nomeDellaVoce(voce), categoria)
                    If categoria <> "" Then
                        ListBox1.Items.Add(categoria & " - " & voce)
                    Else
                        ListBox1.Items.Add(voce)
                    End If
                Next
            End If

            TextBox2.Text = presenti.Count
            TextBox6.Text = presenti.Where(Function(p) p.IndexOf(" | ") <> -1 Or p.IndexOf("_AUTO") <> -1).Count
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the people present in [PresentiInTempoReale] of DB.s3db (Nominativo, DataOra of the
    ''' entry, Sede) for the "Presenti In Tempo Reale" view, at start and every 3 minutes. With
    ''' InOut the list covers every site: it is read from the InOut account's stamps of today
    ''' (dbo.Timbrature, latest stamp of each person an entry, Location as the site) and replaces
    ''' the whole table. Otherwise it is this station's day file, stored under its site
    ''' (sedeinoutsalvata) in place of that site's rows. When the account cannot be reached the error
    ''' is logged and the table keeps its rows. The argument is not used.
    ''' </summary>
    Sub inseriscitemporeale(ByVal parametro As String)
        Try
            Dim presenti As New List(Of String())
            Dim tutte As Boolean = InOut AndAlso InOutID <> ""
            If tutte Then
                Dim dt As New DataTable
                Using con As New System.Data.SqlClient.SqlConnection(stringadiconnessione)
                    con.Open()
                    Using cmd As New System.Data.SqlClient.SqlCommand("SELECT * FROM dbo.Timbrature WHERE Cookie = @cocco AND Date BETWEEN @da AND @a ORDER BY Date", con)
                        cmd.Parameters.AddWithValue("@cocco", InOutID)
                        cmd.Parameters.AddWithValue("@da", Today.AddDays(-1).ToString("yyyyMMdd") & " 23:59:59.997")
                        cmd.Parameters.AddWithValue("@a", Today.ToString("yyyyMMdd") & " 23:59:59.997")
                        Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                            da.Fill(dt)
                        End Using
                    End Using
                End Using
                Dim ultime As New Dictionary(Of String, DataRow)
                For Each riga As DataRow In dt.Rows
                    ultime(riga(1).ToString) = riga
                Next
                For Each riga As DataRow In ultime.Values
                    If riga(4).ToString <> "I" Then Continue For
                    Dim sede As String = ""
                    If dt.Columns.Contains("Location") Then sede = riga("Location").ToString
                    presenti.Add({riga(2).ToString, CDate(riga(3)).ToString("dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture), sede})
                Next
            Else
                For Each riga As String In righeDelFile(fileDelGiorno(Today))
                    Dim campi() As String = riga.Split(";"c)
                    If campi(0) = "" Or orariDellaRiga(campi) Mod 2 = 0 Then Continue For
                    Dim nome As String = nomeDelCodice(campi(0))
                    If nome = "" Then nome = campi(0)
                    presenti.Add({nome, datacompleta(Today) & " " & campi.Last(Function(c) c.Trim <> "").Replace(".", ":"), sedeinoutsalvata & ""})
                Next
            End If

            If tutte Then
                GestioneDB.AggiornaP("DELETE FROM [PresentiInTempoReale]", destinazione & "\DB.s3db")
            Else
                GestioneDB.AggiornaP("DELETE FROM [PresentiInTempoReale] WHERE IFNULL(Sede, '') = @p0", destinazione & "\DB.s3db", sedeinoutsalvata & "")
            End If
            For Each persona As String() In presenti
                GestioneDB.AggiornaP("INSERT OR REPLACE INTO [PresentiInTempoReale] (Nominativo, DataOra, Sede) VALUES (@p0, @p1, @p2)", destinazione & "\DB.s3db", persona(0), persona(1), persona(2))
            Next
        Catch ex As Exception
            annotaErrore("PresentiInTempoReale", ex)
        End Try
    End Sub

#End Region

#Region "InOut account"

    ''' <summary>
    ''' Refreshes the staff from the InOut account (at start, every night, hourly with SincroEl).
    ''' nuovoagg gives the people as "*code;name;password;other code;category;optional+...*" (and
    ''' fills dsInOutCommesse, the notice and the photos). That list is kept in ellencooriginale,
    ''' where Form9 compares its edits before uploading them, and each person is written into
    ''' [Elenco] (updated when the code is there, added when not). Elenco.csv, which esegui reads,
    ''' is then written again from [Elenco]. People only in the local list are kept. When the
    ''' account cannot be reached nuovoagg gives no list and nothing changes.
    ''' </summary>
    Sub AggiornaElencoInOut()
        Try
            Dim risposta As String = nuovoagg()
            If risposta Is Nothing OrElse risposta.Length <= 2 OrElse Not risposta.StartsWith("*") Then Exit Sub
            Dim persone As List(Of String) = risposta.Trim("*"c).Split("+"c).Where(Function(p) p.IndexOf(";") <> -1).ToList()
            If persone.Count = 0 Then Exit Sub
            ellencooriginale = persone.ToArray()

            For Each persona As String In persone
                Dim campi() As String = (persona & ";;;;;").Split(";"c)
                If campi(0).Trim = "" Then Continue For
                If GestioneDB.AggiornaP("UPDATE [Elenco] SET Nominativo = @p1, Password = @p2, CodiceFiscale = @p3, Categoria = @p4, Opzionale = @p5 WHERE Codice = @p0", destinazione & "\DB.s3db", campi(0), campi(1), campi(2), campi(3), campi(4), campi(5)) = 0 Then
                    GestioneDB.AggiornaP("INSERT INTO [Elenco] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", destinazione & "\DB.s3db", campi(0), campi(1), campi(2), campi(3), campi(4), campi(5))
                End If
            Next

            Dim elencoDb As DataSet = GestioneDB.Seleziona("SELECT Codice, Nominativo FROM [Elenco]", destinazione & "\DB.s3db", "")
            If elencoDb.Tables.Count > 0 Then
                Dim testo As String = ""
                For Each riga As DataRow In elencoDb.Tables(0).Rows
                    testo &= riga(0).ToString & ";" & riga(1).ToString & vbCrLf
                Next
                System.IO.File.WriteAllText(destinazione & "\Elenco.csv", testo)
            End If
        Catch ex As Exception
            annotaErrore("AggiornaElencoInOut", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the local jobs [Commesse] (Codice, Descrizione) from the InOut account, with the
    ''' rows nuovoagg left in dsInOutCommesse (TimeTrack, or the Causali when the account has no
    ''' TimeTrack). Codes already there get the account's description, new ones are added, local
    ''' ones stay. The columns are taken by name, or as the second and third after the Cookie.
    ''' </summary>
    Sub AggiornaCommesseInOut()
        Try
            If dsInOutCommesse Is Nothing OrElse dsInOutCommesse.Tables.Count = 0 Then Exit Sub
            Dim tabella As DataTable = dsInOutCommesse.Tables(0)
            If tabella.Columns.Count < 3 Then Exit Sub
            Dim colCodice As Integer = 1
            Dim colDescrizione As Integer = 2
            If tabella.Columns.Contains("Codice") Then colCodice = tabella.Columns("Codice").Ordinal
            If tabella.Columns.Contains("Descrizione") Then colDescrizione = tabella.Columns("Descrizione").Ordinal

            For Each riga As DataRow In tabella.Rows
                Dim codice As String = riga(colCodice).ToString.Trim
                Dim descrizione As String = riga(colDescrizione).ToString.Trim
                If codice = "" Then Continue For
                If GestioneDB.AggiornaP("UPDATE [Commesse] SET Descrizione = @p1 WHERE Codice = @p0", destinazione & "\DB.s3db", codice, descrizione) = 0 Then
                    GestioneDB.AggiornaP("INSERT INTO [Commesse] (Codice, Descrizione) VALUES (@p0, @p1)", destinazione & "\DB.s3db", codice, descrizione)
                End If
            Next
        Catch ex As Exception
            annotaErrore("AggiornaCommesseInOut", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the monthly shift plan of today: TurniSet gets, for every person of [AssegnaTurni],
    ''' the [OrariMensili] row of the assigned shift (DescrizioneTurno) for today's year, month and
    ''' day (G_Set, inizio1, fine1, inizio2, fine2, car; the TIME columns as text, which
    ''' System.Data.SQLite would otherwise try to turn into dates). It runs with the InOut refresh,
    ''' at start and every night.
    ''' </summary>
    Sub controllamensili()
        Try
            TurniSet = GestioneDB.SelezionaP("SELECT AssegnaTurni.Codice, AssegnaTurni.Nominativo, OrariMensili.Descrizione, OrariMensili.G_Set, CAST(OrariMensili.inizio1 AS TEXT) AS inizio1, CAST(OrariMensili.fine1 AS TEXT) AS fine1, CAST(OrariMensili.inizio2 AS TEXT) AS inizio2, CAST(OrariMensili.fine2 AS TEXT) AS fine2, OrariMensili.car FROM [AssegnaTurni] INNER JOIN [OrariMensili] ON AssegnaTurni.DescrizioneTurno = OrariMensili.Descrizione WHERE OrariMensili.Anno = @p0 AND OrariMensili.Mese = @p1 AND OrariMensili.Giorno = @p2", destinazione & "\DB.s3db", Today.Year, Today.Month, Today.Day)
        Catch ex As Exception
            annotaErrore("controllamensili", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The job counterpart of RiPresenti2, on the same pool thread: today's job stamps of the
    ''' account (dbo.Commesse: Codice, Descrizione, Code_ID, Full_Name, IO, Date, Location) that
    ''' local [CommesseInOut] lacks are added with Caricato 'S', so they are not uploaded again;
    ''' Timer6 then rebuilds the job files with rigeneraC. The site filter is the one of RiPresenti2
    ''' (consede.txt). "#" when something was added, "***" when nothing was new, "*" when the
    ''' account could not be read.
    ''' </summary>
    Public Function RiPresenti3(ByVal cocco As String) As String
        Dim r As String = "*"
        Try
            Dim dt As New DataTable
            Dim consede As Boolean = sedeinoutsalvata <> "" AndAlso System.IO.File.Exists(Application.StartupPath & "\consede.txt")
            Using con As New System.Data.SqlClient.SqlConnection(stringadiconnessione)
                con.Open()
                Dim query As String = "SELECT * FROM dbo.Commesse WHERE Cookie = @cocco AND Date BETWEEN @da AND @a"
                If consede Then query &= " AND Location = @sede"
                Using cmd As New System.Data.SqlClient.SqlCommand(query & " ORDER BY Date", con)
                    cmd.Parameters.AddWithValue("@cocco", If(cocco, ""))
                    cmd.Parameters.AddWithValue("@da", Today.AddDays(-1).ToString("yyyyMMdd") & " 23:59:59.997")
                    cmd.Parameters.AddWithValue("@a", Today.ToString("yyyyMMdd") & " 23:59:59.997")
                    If consede Then cmd.Parameters.AddWithValue("@sede", sedeinoutsalvata)
                    Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                End Using
            End Using
            r = "***"

            Dim oggi As String = datacompleta(Today)
            Dim locali As DataSet = GestioneDB.SelezionaP("SELECT Codice, CodDip, IO, Data FROM [CommesseInOut] WHERE Data LIKE @p0", destinazione & "\InOut.s3db", oggi & "%")
            Dim presenti As New List(Of String)
            If locali.Tables.Count > 0 Then
                For Each riga As DataRow In locali.Tables(0).Rows
                    presenti.Add(riga(0).ToString & ";" & riga(1).ToString & ";" & riga(2).ToString & ";" & secondiDiOrario(riga(3).ToString))
                Next
            End If
            For Each riga As DataRow In dt.Rows
                Dim quando As Date = CDate(riga("Date"))
                Dim chiave As String = riga("Codice").ToString & ";" & riga("Code_ID").ToString & ";" & riga("IO").ToString & ";" & CInt(Math.Floor(quando.TimeOfDay.TotalSeconds))
                If presenti.Contains(chiave) Then Continue For
                GestioneDB.AggiornaP("INSERT INTO [CommesseInOut] (Codice, Descrizione, CodDip, Nome, IO, Data, Caricato) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 'S')", destinazione & "\InOut.s3db",
                    riga("Codice").ToString, riga("Descrizione").ToString, riga("Code_ID").ToString, riga("Full_Name").ToString, riga("IO").ToString,
                    oggi & " " & orarioDaSecondi(CInt(Math.Floor(quando.TimeOfDay.TotalSeconds)), separatoree))
                presenti.Add(chiave)
                r = "#"
            Next
        Catch ex As Exception
        End Try
        Return r
    End Function

#End Region

#Region "Other start-up jobs"

    ''' <summary>
    ''' Synchronisation of this station with the folder of sincronizza.txt (SincroPercorso,
    ''' subfolder SincroID), at start and five minutes after the last stamp (Timer35). The current
    ''' and previous month's day files, the job files and InOut.s3db are copied there when they are
    ''' newer, on a pool thread so the stamps are not held up.
    ''' </summary>
    Sub vaiDiSincro()
        If SincroPercorso = "" Then Exit Sub
        Dim copia As New MyDelegate(AddressOf sincronizzaCartella)
        copia.BeginInvoke("hello world", Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The copy made by vaiDiSincro. No UI is touched; errors are logged.
    ''' </summary>
    Function sincronizzaCartella(ByVal testo As String) As String
        Try
            Dim meta As String = SincroPercorso
            If SincroID <> "" Then meta = meta & "\" & SincroID
            Dim relativi As New List(Of String)
            For Each mese As Date In {Today, Today.AddMonths(-1)}
                Dim cartella As String = mese.Year & "-" & mese.Month.ToString("00")
                If System.IO.Directory.Exists(destinazione & "\" & cartella) Then
                    For Each file As String In System.IO.Directory.GetFiles(destinazione & "\" & cartella, "*.csv")
                        relativi.Add(cartella & "\" & System.IO.Path.GetFileName(file))
                    Next
                End If
            Next
            If System.IO.Directory.Exists(destinazione & "\Commesse") Then
                For Each file As String In System.IO.Directory.GetFiles(destinazione & "\Commesse", "*.csv")
                    relativi.Add("Commesse\" & System.IO.Path.GetFileName(file))
                Next
            End If
            If System.IO.File.Exists(destinazione & "\InOut.s3db") Then relativi.Add("InOut.s3db")

            For Each relativo As String In relativi
                Dim origine As String = destinazione & "\" & relativo
                Dim arrivo As String = meta & "\" & relativo
                If System.IO.File.Exists(arrivo) AndAlso System.IO.File.GetLastWriteTime(arrivo) >= System.IO.File.GetLastWriteTime(origine) Then Continue For
                Dim cartellaArrivo As String = System.IO.Path.GetDirectoryName(arrivo)
                If Not System.IO.Directory.Exists(cartellaArrivo) Then System.IO.Directory.CreateDirectory(cartellaArrivo)
                System.IO.File.Copy(origine, arrivo, True)
            Next
        Catch ex As Exception
            annotaErrore("vaiDiSincro", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Draderex (Draderex.txt, with the entry limit on): imports members and end dates from the
    ''' Artemide Access database named in Artemide.txt (ControllaArtemide), at start and on Timer23.
    ''' The Access file is read through the ACE OLE DB provider, which only Windows has: elsewhere
    ''' the import is skipped with a line in Errore.txt, because opening OLE DB there fails and can
    ''' end the program. Without Artemide.txt there is nothing to import.
    ''' </summary>
    Sub ControllaDraderex()
        Try
            If Not System.IO.File.Exists(Application.StartupPath & "\Artemide.txt") Then Exit Sub
            If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
                Dim sw As New System.IO.StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)
                sw.WriteLine("Errore in sub ControllaDraderex - " & Now.ToString & "-" & "Importazione Artemide (OLE DB) non disponibile su questo sistema")
                sw.Close()
                Exit Sub
            End If
            ControllaArtemide()
        Catch ex As Exception
            annotaErrore("ControllaDraderex", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the D-Logic uFR NFC reader (UFR.txt "si"). When it opens, TimerUfr polls it; when it
    ''' does not (no reader), the error is noted with the other reader errors and nothing else
    ''' happens.
    ''' </summary>
    Sub lettoreNFC3()
        Try
            Dim stato As UInteger = uFCoder.ReaderOpen()
            If stato <> DL_OK Then
                elencoErrori &= "Lettore uFR non aperto - " & Now.ToString & " - " & stato & vbCrLf
                Exit Sub
            End If
            TimerUfr = New System.Windows.Forms.Timer()
            TimerUfr.Interval = 300
            TimerUfr.Start()
        Catch ex As Exception
            annotaErrore("lettoreNFC3", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the card on the uFR reader. Its UID is written as its bytes in decimal one after the
    ''' other, as the Tinkerforge NFC readers do, so the same badges (Elenco.CodiceFiscale) work on
    ''' both. A card is read once until it leaves the reader.
    ''' </summary>
    Private Sub TimerUfr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerUfr.Tick
        Try
            Dim tipoScheda As Byte
            Dim uid(9) As Byte
            Dim lunghezza As Byte
            If uFCoder.GetDlogicCardType(bDLCardType) <> DL_OK OrElse uFCoder.GetCardIdEx(tipoScheda, uid, lunghezza) <> DL_OK Then
                ultimoUidUfr = ""
                Exit Sub
            End If
            Dim tag As String = ""
            For i As Integer = 0 To Math.Min(CInt(lunghezza), uid.Length) - 1
                tag &= uid(i)
            Next
            If tag = "" Or tag = ultimoUidUfr Then Exit Sub
            ultimoUidUfr = tag
            badgeUfr(tag)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stamps the person of the one [Elenco] row whose CodiceFiscale is the card's UID, as a badge
    ''' stamp. An unknown card gets the reader's error signal, as esegui gives one to an unknown code.
    ''' </summary>
    Private Sub badgeUfr(ByVal tag As String)
        Dim ds As DataSet = GestioneDB.SelezionaP("SELECT Codice FROM [Elenco] WHERE CodiceFiscale = @p0", destinazione & "\DB.s3db", tag)
        If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count <> 1 Then
            Try
                uFCoder.ReaderUISignal(2, 2)
            Catch ex As Exception
            End Try
            Exit Sub
        End If
        timbraturaautorizzatadabadge = True
        TextBox1.Text = ds.Tables(0).Rows(0)(0).ToString
    End Sub

#End Region

End Class
