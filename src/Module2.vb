''' <summary>
''' Uploads attendance punches (Timbrature) and job punches (CommesseInOut) from the local .s3db
''' databases under cartella to a remote SQL Server, with a web page POST as a fallback, then marks
''' the uploaded local rows as Caricato = 'S'. Maino loads the settings and starts Timer122, whose
''' ticks run aggInOut on a pool thread, one run at a time, guarded by inCorso. aggInOut builds a
''' batch, tries NuovoCaricamento, falls back to the web page, and reconciles against cloud rows; it
''' then calls aggInout2 for photos and aggInOutCommesse, which repeats the pattern with
''' NuovoCaricamentoCommesse. MaiSi starts a one-shot Timer123 that refreshes PresentiOnline through
''' aggInOutEl2. The methods share cartella, InOutID, GiàControllati and oggi, so Maino (or MaiSi
''' for InOutID) must run before any timer fires.
''' </summary>
Module Module2
    ''' <summary>
    ''' Signature matching aggInOut, so that avviaAggInOut can start it with BeginInvoke and
    ''' fineAggInOut can finish it with EndInvoke.
    ''' </summary>
    Delegate Function MyDelegate(ByVal text As String) As String
    ''' <summary>
    ''' Periodic upload timer, created in Maino. Each tick starts aggInOut. It is stopped when no
    ''' pending punches or commesse rows remain, and only a new Maino call creates and starts it
    ''' again.
    ''' </summary>
    Friend WithEvents Timer122 As Timer
    ''' <summary>
    ''' cartella is the data folder, copied from Form1.destinazione in Maino. It holds InOut.s3db,
    ''' Salvati.s3db, db.s3db and the foto subfolder, and every local query here builds its path
    ''' from it.
    ''' </summary>
    Dim destiniamo, cartella As String
    ''' <summary>
    ''' Day of the month of the last check. When Today.Day differs, aggInOut and aggInout2 reset
    ''' GiàControllati, so the skip list lasts for about one day.
    ''' </summary>
    Dim oggi As Short
    ''' <summary>
    ''' Signature matching aggInOutEl2, used by the Timer123 tick to run it on a pool thread.
    ''' </summary>
    Delegate Function MyDelegate2(ByVal text As String) As String
    ''' <summary>
    ''' Timer for the presence refresh. Its tick handler stops it after starting one aggInOutEl2, so
    ''' each MaiSi call gives a single refresh.
    ''' </summary>
    Friend WithEvents Timer123 As Timer
    ''' <summary>
    ''' List of who is online, as replied by the presence page: "" when the reply is "***",
    ''' otherwise the reply with every "***;" removed. "*" until the first successful refresh.
    ''' </summary>
    Friend PresentiOnline As String = "*"
    ''' <summary>
    ''' Company identifier copied from Form1. It is sent as IDAzienda and compared with the Cookie
    ''' column of the cloud tables.
    ''' </summary>
    Dim InOutID As String = ""
    ''' <summary>
    ''' Set to True by aggInOutEl2 when PresentiOnline changes; nothing in this module sets it back.
    ''' </summary>
    Dim okag As Boolean
    ''' <summary>
    ''' Star-delimited list of local Timbrature IDs already posted today, e.g. "*12*15*". Rows whose
    ''' ID appears as "*ID*" are left out of the batch. IDs are appended only after the web page
    ''' answered.
    ''' </summary>
    Dim GiàControllati As String = "*"
    ''' <summary>
    ''' Copied from Form1.UploadFoto in Maino; when True, aggInOut ends by calling aggInout2 to send
    ''' photos.
    ''' </summary>
    Dim uplodiamo As Boolean = False
    ''' <summary>
    ''' Seconds between Timer122 ticks: 120 gives an Interval of 120000 ms.
    ''' </summary>
    Dim intervallo As Short = 120
    ''' <summary>
    ''' Decrypted first line of stringacon.txt, reset to "" and refilled at each Maino call.
    ''' </summary>
    Dim stringaco As String
    ''' <summary>
    ''' When True, Form2 is shown while an upload runs and closed at the end label of each upload
    ''' method.
    ''' </summary>
    Friend mostra As Boolean = False
    ''' <summary>
    ''' First line of op.txt, read in Maino; stays "" when the file is absent.
    ''' </summary>
    Dim opzioney As String = ""
    ''' <summary>
    ''' 0 when no aggInOut is running, 1 while one is. It is changed only through Interlocked, by
    ''' avviaAggInOut (0 to 1) and fineAggInOut (back to 0).
    ''' </summary>
    Dim inCorso As Integer = 0
    ''' <summary>
    ''' Copies the folder, company ID and photo flag from Form1, starts Timer122, and reads op.txt
    ''' and the encrypted connection line. With veloce True, one upload starts at once instead of
    ''' after the first 120 s tick.
    ''' </summary>
    Public Sub Maino(ByVal veloce As Boolean)
        'adesso prende il codice dall'se Form1
        'quando è stato scelto adesso va avanti così
        cartella = Form1.destinazione

        Dim riprovastring As String = ""

        Dim riprova As String
        InOutID = Form1.InOutID
        uplodiamo = Form1.UploadFoto

        ' Seeds the day used for the daily reset of GiàControllati.
        oggi = Today.Day

        ' Interval is in milliseconds, hence the factor 1000.
        Timer122 = New Timer
        Timer122.Interval = intervallo * 1000
        Timer122.Start()

        stringaco = ""
        ' Only the first line of op.txt is read; a missing file leaves opzioney unchanged.
        If (IO.File.Exists(Application.StartupPath & "\op.txt")) Then
            Dim streamreadero As New IO.StreamReader(Application.StartupPath & "\op.txt")
            opzioney = streamreadero.ReadLine
            streamreadero.Close()
        End If
        ' stringaco was just set to "", so this block runs whenever stringacon.txt exists.
        If stringaco = "" Then
            If (IO.File.Exists(Application.StartupPath & "\stringacon.txt")) Then
                Dim streamreader3 As New IO.StreamReader(Application.StartupPath & "\stringacon.txt")
                riprovastring = (streamreader3.ReadLine)
                ' The same six parameter values are passed to RijndaelSimple.Decrypt in every
                ' place this module reads stringacon.txt. A change to one must be made in all of
                ' them.
                Dim pas As String = "<passphrase>"
                Dim subkey As String = "<salt>"
                Dim hashAlgorithm As String = "SHA1"    'possibilit SHA1, MD5
                Dim passwordIterations As Integer = 2  'possibile qualsiasi
                Dim initVector As String = "<initvector-16c>"  '16 chars
                Dim keySize As Integer = 256    'Pu essere 192 o 128
                Dim dec As String = RijndaelSimple.Decrypt(riprovastring, pas, subkey, hashAlgorithm, passwordIterations, initVector, keySize)
                stringaco = dec
                streamreader3.Close()
            End If
        End If

        ' The else branch is empty, so without veloce the first upload waits for the first tick.
        If veloce Then
            avviaAggInOut()

        Else

        End If

    End Sub
    ''' <summary>
    ''' Starts Timer123 for one presence refresh after intervallo seconds, e.g. 5 gives 5000 ms. The
    ''' parameter hides the module field of the same name, which stays 120.
    ''' </summary>
    Public Sub MaiSi(ByVal intervallo As Short)
        'adesso prende il codice dall'se Form1

        InOutID = Form1.InOutID

        Timer123 = New Timer
        Timer123.Interval = intervallo * 1000
        Timer123.Start()


    End Sub
    ''' <summary>
    ''' Sends pending punches and marks the uploaded ones. It selects rows with empty Caricato,
    ''' stops the timer and leaves when there are none, stamps DataOra '0' rows with the current
    ''' time, and builds a batch without today's already-posted IDs. It writes the batch directly
    ''' with NuovoCaricamento; only when that reply's first line contains ",Errore:" does it POST
    ''' the batch to the web page. At risultati it marks rows found once in the cloud, or, if the
    ''' cloud query failed, the rows the reply flags with 1. Every path ends at ESCI, which runs the
    ''' photo and commesse uploads and returns "".
    ''' </summary>
    Function aggInOut(ByVal parametro As String) As String
        'Invidiamo al web i nuovi arrivi e l'ultima presenza online

        Dim entrata As String = ""
        Dim testo As String = ""

        '''comandiamo il web con due scevre di operazioni: aggiornamento online
        'caricamento di timbrature precedenti
        Dim idAz As Integer = 0

        ' Company cookie from the first column of the first Sede row. It stays "" when the table
        ' is empty or missing, since the exception is swallowed.
        Dim cookie As String = ""
        Dim rispo() As String

        ' idAz gets the first column of the last Salvati row ordered by ID. An empty table makes
        ' Rows(-1) throw, and idAz stays 0.
        Try
            Dim datasetidproduz As DataSet = Seleziona("SELECT * FROM [Salvati] Order by ID", cartella & "\Salvati.s3db", "")
            idAz = datasetidproduz.Tables(0).Rows(datasetidproduz.Tables(0).Rows.Count - 1).Item(0)
        Catch ex As Exception

        End Try

        Dim provadata As String
        Try
            Dim datats = Seleziona("SELECT * FROM [Sede]", cartella & "\InOut.s3db", "")
            cookie = datats.Tables(0).Rows(0).Item(0)

        Catch ex As Exception

        End Try

        ' A row is pending while its Caricato is NULL or ''.
        Dim datasetti As DataSet = Seleziona("SELECT * FROM [Timbrature] WHERE Caricato IS NULL OR Caricato = ''", cartella & "\InOut.s3db", "")

        ' With nothing pending the timer stops, but the jump to ESCI still runs the photo and
        ' commesse uploads.
        If datasetti.Tables.Count = 0 Then
            Timer122.Stop()
            GoTo ESCI
        End If

        If datasetti.Tables(0).Rows.Count = 0 Then
            Timer122.Stop()
            GoTo ESCI
        End If

        ' On a new day the skip list is emptied, so every pending row is sent again at least once
        ' that day.
        If oggi <> Today.Day Then
            oggi = Today.Day
            GiàControllati = "*"
        End If

        If mostra Then
            Form2.Show()
        End If

        'aggiorniamo le operazioni

        provadata = Now.ToString
        provadata = provadata.Replace(".", ":") : provadata = provadata.Replace("-", "/")
        Dim qrstring As String
        ' Rows saved with DataOra '0' get the current time. Aggiorna22's result is treated as
        ' error text: anything but "" is logged to ErroreIO.txt and ends the run at ESCI, before
        ' anything is uploaded.
        qrstring = Aggiorna22("UPDATE [Timbrature] SET DataOra = '" & provadata & "' WHERE DataOra = '0'", cartella & "\InOut.s3db", "")

        If qrstring <> "" Then
            Dim erStreamWriter As New IO.StreamWriter(Application.StartupPath &
                                                 System.IO.Path.DirectorySeparatorChar &
                                                 "ErroreIO.txt", True)
            Dim testerror As String = "0 aggInOut Module2"
            testerror = Now & " - Errore WEB - " & qrstring & vbCrLf
            erStreamWriter.WriteLine(testerror)
            erStreamWriter.Close()
            GoTo ESCI
        End If

        ' Read again after the update, so the batch and the later reconciliation see the new
        ' DataOra values.
        datasetti = Seleziona("SELECT * FROM [Timbrature] WHERE Caricato IS NULL OR Caricato = ''", cartella & "\InOut.s3db", "")
        Dim i As Short
        ' Counts pending rows skipped because their ID is already in GiàControllati.
        Dim k As Short = 0 'contatore di elementi aggiornati
        Dim xml As String = ""
        Dim app As String
        Dim contro As Boolean = False
1:
        ' Page that receives the batch when the direct database write reports an error.
        Dim piediamo As String = "https://www.rilevazioni.example/it/RilVirTest2.aspx"

        Dim stringagiàcontr As String = ""
        ' Becomes True when every pending row was already posted today, which stops the timer and
        ' skips the upload.
        Dim tokencont As Boolean = False

        Try
            provadata = datasetti.Tables(0).Rows(i)(5).ToString.Replace(".", ":") : provadata = provadata.Replace("-", "/")
            ' Any exception in this loop (e.g. a column-6 value without a space) ends it and logs
            ' to Errori, and the batch keeps only the records built so far.
            For i = 0 To datasetti.Tables(0).Rows.Count - 1
                ' Column 6 is split at spaces after '.' becomes ':', e.g. "dd/MM/yyyy HH.mm.ss"
                ' gives ["dd/MM/yyyy", "HH:mm:ss"]. Piece 1 must exist or the loop fails.
                Dim dataEntraSp = datasetti.Tables(0).Rows(i)(6).ToString.Replace(".", ":").Split(" ")
                Dim oraEntrataSp As String() = dataEntraSp(1).Split(":")
                ' Only date and time are rejoined; any text after a second space is dropped.
                Dim dataEntrata1 As String = dataEntraSp(0) & " " & dataEntraSp(1)
25:
                ' Each record is eight fields joined by ';' and closed by ',': columns 1 to 4, the
                ' date, the Sede cookie, columns 7 and 8. Commas in column 2 become dots so that
                ' they cannot split a record. With GiàControllati "*12*", the row with ID 12 is
                ' skipped and counted in k.
                If GiàControllati.IndexOf("*" & datasetti.Tables(0).Rows(i)(0) & "*") = -1 Then
                    app = app & datasetti.Tables(0).Rows(i)(1) & ";" & datasetti.Tables(0).Rows(i)(2).Replace(",", ".") & ";" & datasetti.Tables(0).Rows(i)(3) & ";" & datasetti.Tables(0).Rows(i)(4) & ";" & dataEntrata1 & ";" & cookie & ";" & datasetti.Tables(0).Rows(i)(7).ToString & ";" & datasetti.Tables(0).Rows(i)(8).ToString & ","
                    ' IDs put into this batch, e.g. "12*15*". They join GiàControllati only after
                    ' the web page answers. On the direct NuovoCaricamento path that step is
                    ' skipped and GiàControllati is not extended.
                    stringagiàcontr = stringagiàcontr & datasetti.Tables(0).Rows(i)(0) & "*"
                Else
                    k = k + 1
                End If
            Next
            ' Equal counts mean the batch is empty: all pending rows were posted earlier today.
            If datasetti.Tables(0).Rows.Count = k Then
                tokencont = True
                Timer122.Stop()
                GoTo ESCI
            End If
        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            ' Errors go into the Errori table of two Errori.s3db files, one in the program folder
            ' and one in Form1.destinazione. Single quotes are doubled so the text stays inside
            ' the SQL literals.
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "1 aggInOut Module2".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
        End Try
        'se lo facciamo cos dovremmo azzerare anche lo stringagiàcontr alla mezzanotte
        app = app & "*"
        xml = ""
        ' The "*" closes the batch; NuovoCaricamento's loop stops one element short of it. With
        ' tokencont True, xml stays "" and the code falls through to the POST.
        If Not tokencont Then xml = NuovoCaricamento(InOutID, app)
        Try
            rispo = xml.Split(vbCrLf)
            ' Only the first line of the reply is checked. A reply such as ",E7;...;1" goes
            ' straight to reconciliation. One that contains ",Errore:" anywhere, even after good
            ' records, sends the whole batch to the web page as well.
            If rispo(0).IndexOf(",Errore:") = -1 Then
                GoTo risultati
            End If
        Catch ex As Exception

        End Try

7:
        ' Form body IDAzienda=...&timbrature=...; CampoDelModulo keeps '&', '%' and '+' in the
        ' batch from breaking the fields.
        app = "IDAzienda=" & InOutID & "&timbrature=" & CampoDelModulo(app)
        ' Sends the body at once instead of waiting for a 100-Continue answer. The setting is
        ' process-wide, so it also affects aggInOutEl2 and aggInOutCommesse.
        Net.ServicePointManager.Expect100Continue = False

        Dim request As Net.WebRequest
        ' Create is Shared, so calling it through the still-Nothing variable is the same as
        ' WebRequest.Create.
        request = request.Create(piediamo)
        request.Method = "POST"
        Dim postData As Byte()
        ' ContentLength must be the byte count, not the character count: an 'è' is one character
        ' but two UTF-8 bytes.
        postData = Text.Encoding.UTF8.GetBytes(app)

        ' Set the ContentType property of the WebRequest.

        request.ContentType = "application/x-www-form-urlencoded"
        ' Set the ContentLength property of the WebRequest.
        request.ContentLength = postData.Length
        ' Get the request stream.
        Try
            ' If writing the body fails, the request is aborted and the run ends at ESCI; the rows
            ' stay pending for the next tick.
            Dim dataStream As IO.Stream = request.GetRequestStream
            ' Write the data to the request stream.
            dataStream.Write(postData, 0, postData.Length)
            dataStream.Close()
        Catch ex As Exception
            request.Abort()
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "2 Aggiornamento InOut".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
            ''ESCI LA SUB in questo caso
            GoTo ESCI
        End Try

        Dim errorcode As String
        Dim response As Net.WebResponse
        ' Get the response.
        Try
            ' GetResponse throws a WebException for failure status codes. Reaching the next line
            ' means the page answered, so the batch IDs are recorded as posted.
            response = request.GetResponse()
            GiàControllati = GiàControllati & stringagiàcontr
        Catch ex As Net.WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            errorcode = "Errore di rete"
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "3 Aggiornamento InOut".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
            ''ESCI LA SUB in questo caso
            GoTo ESCI
        End Try
        ' Get the response stream.
        Try
            Dim dataStream As IO.Stream = response.GetResponseStream()
            ' Open the stream using a StreamReader for easy access.
            Dim reader As New IO.StreamReader(dataStream)
            ' Read the content.
            Dim responseFromServer As String = reader.ReadToEnd()
            ' Clean up.
            reader.Close()
            dataStream.Close()
            response.Close()
            ' The page's reply replaces xml, so the fallback at risultati parses it just like a
            ' NuovoCaricamento reply.
            errorcode = responseFromServer
            xml = errorcode
        Catch ex As Exception
            response.Close()
            errorcode = "Errore di rete"
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "4 Aggiornamento InOut".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
        End Try


risultati:
        'From here on the code will check to see what ID's needed to be updated.

        'slicing up the data returned from the Web
43:
        Try
            ' When xml is "" the split gives one empty line, which the fallback below turns into
            ' no updates.
            rispo = xml.Split(vbCrLf)
        Catch ex As Exception
            errorcode = "Errore di rete"
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "6 agginout module2".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
        End Try

59:
        ' Uses Form1's connection string if set, otherwise the decrypted first line of
        ' stringacon.txt.
        Dim stringadiconnessione As String = Form1.stringadiconnessione
        If stringadiconnessione = "" Then
            If (IO.File.Exists(Application.StartupPath & "\stringacon.txt")) Then
                Dim stringaapp As String = ""
                Dim streamreader3 As New IO.StreamReader(Application.StartupPath & "\stringacon.txt")
                stringaapp = (streamreader3.ReadLine)
                Dim pas As String = "<passphrase>"
                Dim subkey As String = "<salt>"
                Dim hashAlgorithm As String = "SHA1"    'possibilit SHA1, MD5
                Dim passwordIterations As Integer = 2  'possibile qualsiasi
                Dim initVector As String = "<initvector-16c>"  '16 chars
                Dim keySize As Integer = 256    'Pu essere 192 o 128
                Dim dec As String = RijndaelSimple.Decrypt(stringaapp, pas, subkey, hashAlgorithm, passwordIterations, initVector, keySize)
                stringadiconnessione = dec
                streamreader3.Close()
            End If
        End If
        Dim Connessione As New SqlClient.SqlConnection
        Connessione.ConnectionString = stringadiconnessione
        ' Set to True only after the cloud rows have been read. If that read fails, the fallback
        ' below marks rows from the server reply instead.
        Dim aggiornato As Boolean = False
        Dim querydati As String = ""
        Dim qrstring2 As String = ""
        Dim querycontr As String = ""
        Try
            Connessione.Open()
            ' The range runs from the 1st of yesterday's month to 23:59:59.997 today, both as
            ' yyyyMMdd. On the 1st of a month, yesterday belongs to the previous month, so the
            ' range covers that whole month plus today. .997 is the last value a SQL Server
            ' datetime can hold before midnight.
            Dim dataOggi As Date = Today.Date
            Dim ieri As Date = dataOggi.AddDays(-1)
            Dim anno1, anno2, mese1, mese2, giorno1, giorno2 As String
            anno1 = ieri.Year : anno2 = dataOggi.Year : mese1 = ieri.Month : mese2 = dataOggi.Month
            giorno1 = ieri.Day : giorno2 = dataOggi.Day
            If giorno1.Length = 1 Then giorno1 = "0" & giorno1
            If giorno2.Length = 1 Then giorno2 = "0" & giorno2
            If mese1.Length = 1 Then mese1 = "0" & mese1
            If mese2.Length = 1 Then mese2 = "0" & mese2
            Dim dataDa As String = anno1 & mese1 & "01"
            Dim dataA As String = anno2 & mese2 & giorno2 & " 23:59:59.997"
            ' Fetches this company's cloud punches in the range once; the per-row checks below run
            ' in memory on datasetWeb.
            querydati = "SELECT * FROM dbo.Timbrature WHERE Cookie = '" & Replace(InOutID, "'", "''") & "' And Date BETWEEN '" & dataDa & "' AND '" & dataA & "'"
            Dim adapt As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(querydati, Connessione)
            Dim datasetWeb As DataSet = New DataSet
            adapt.Fill(datasetWeb)
            ' The connection is closed as soon as the data is read; the loop works only on the
            ' DataSet.
            Connessione.Close()
            Dim do1 As String = ""
            aggiornato = True
            ' Checks each row that was pending before the upload. It needs exactly one cloud row
            ' with the same Code_ID, Date (column 6 read with CDate, to the second) and Cookie.
            ' Zero or several matches leave the row pending for the next tick.
            For i = 0 To datasetti.Tables(0).Rows.Count - 1
                querycontr = "Code_ID = '" & datasetti.Tables(0).Rows(i)(1).ToString & "' And Date = '" & convertiDataSQL(CDate(datasetti.Tables(0).Rows(i)(6).ToString)) & "' And Cookie ='" & InOutID & "'"
                Dim vistaDati As DataView = New DataView
                vistaDati.Table = datasetWeb.Tables(0)
                vistaDati.RowFilter = querycontr
                If vistaDati.Count = 1 Then
                    'la timbratura risulta già in cloud
                    qrstring2 = "UPDATE [Timbrature] SET Caricato = 'S' WHERE ID = " & datasetti.Tables(0).Rows(i)(0).ToString
                    Aggiorna(qrstring2, cartella & "\InOut.s3db", "")
                End If
            Next
        Catch ex As Exception
            ' Query texts are written to ErroreIO.txt together with the exception. If the failure
            ' came before aggiornato was set, the reply-based marking below runs.
            Dim bidone As String = ex.ToString
            Dim erStreamWriter As New IO.StreamWriter(Application.StartupPath &
                                                 System.IO.Path.DirectorySeparatorChar &
                                                 "ErroreIO.txt", True)
            bidone = Now & " - Errore nuovoaggiornamento 15 - " & vbCrLf & "qrstring=" & querydati & vbCrLf & "querycontr=" & querycontr & vbCrLf & "qrstring2=" & qrstring2 & vbCrLf & ex.ToString
            erStreamWriter.WriteLine(bidone)
            erStreamWriter.Close()
            Connessione.Close()
        End Try
        Connessione.Dispose()
78:
        ' The first reply line looks like ",code;date;rows,code;date;rows". Element 0, before the
        ' leading comma, is empty, so the loop starts at 1. With ",E7;<date>;1" the pieces are
        ' "E7", "<date>", "1", and local rows with CODdip E7 and Locale <date> are marked.
        If Not aggiornato Then
            Try
                Dim dividiamo As String() = rispo(0).Split(",")
                Dim do2 As String = ""
                For i = 1 To UBound(dividiamo)
                    Dim pezzi As String() = dividiamo(i).Split(";")
                    If pezzi(2) = "1" Then
                        do2 = "UPDATE [Timbrature] SET Caricato = 'S' WHERE Locale = '" & pezzi(1).Replace("'", "''") & "' AND CODdip = '" & pezzi(0).Replace("'", "''") & "'"
                        Aggiorna(do2, cartella & "\InOut.s3db", "")
                    End If
                Next
            Catch ex As Exception
                Dim bidone As String = ex.ToString
                Dim erStreamWriter As New IO.StreamWriter(Application.StartupPath &
                                                     System.IO.Path.DirectorySeparatorChar &
                                                     "ErroreIO.txt", True)
                bidone = Now & " - Errore nuovoaggiornamento 16 - " & vbCrLf & ex.ToString
                erStreamWriter.WriteLine(bidone)
                erStreamWriter.Close()
            End Try
        End If

' Every exit of aggInOut passes here, so photos and commesse are handled even when there were no
' punches.
ESCI:
13:
        ' Form2.Close is wrapped because the form may not have been shown or may already be
        ' closed.
        Try
            'chiudiamo la form che indicava il caricamento

            If mostra Then Form2.Close()

        Catch ex As Exception
            ''In in caso veniam via prima
        End Try

        If uplodiamo Then aggInout2()

        ' parametro comes from avviaAggInOut as "hello world" and is passed on unchanged.
        aggInOutCommesse(parametro)
        If opzioney = "corsiInOut" Then
        End If

        Return ""
    End Function
    ''' <summary>
    ''' Copies every guest in the local ElencoOspiti table (db.s3db) into the cloud ElencoPersone
    ''' under the company Username found in DatiAzienda by Cookie = parametro. Each guest gets a
    ''' delete and an insert inside its own transaction. A guest is removed locally only when the
    ''' insert changed one row. The first failure rolls back the current guest, logs to Errori and
    ''' ends the loop; guests already done stay done.
    ''' </summary>
    Function CaricaNomi(ByVal parametro As String) As String
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''dobbiamo caricare i nomi dei collegati alla propria ditta
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim testo As String = ""
        Dim strato As String
        Dim stringadiconnessione As String
        Dim contastringa As Integer
        ' Unlike the upload methods, this one reads the connection string only from stringacon.txt
        ' and ignores Form1's value.
        If (IO.File.Exists(Application.StartupPath & "\stringacon.txt")) Then
            Dim stringaapp As String = ""
            Dim streamreader3 As New IO.StreamReader(Application.StartupPath & "\stringacon.txt")
            stringaapp = (streamreader3.ReadLine)
            Dim pas As String = "<passphrase>"
            Dim subkey As String = "<salt>"
            Dim hashAlgorithm As String = "SHA1"    'possibilit SHA1, MD5
            Dim passwordIterations As Integer = 2  'possibile qualsiasi
            Dim initVector As String = "<initvector-16c>"  '16 chars
            Dim keySize As Integer = 256    'Pu essere 192 o 128
            Dim dec As String = RijndaelSimple.Decrypt(stringaapp, pas, subkey, hashAlgorithm, passwordIterations, initVector, keySize)
            stringadiconnessione = dec
            streamreader3.Close()
        End If
        Dim Connessione As New SqlClient.SqlConnection

        Connessione.ConnectionString = stringadiconnessione


        Dim JobIDs As String = ""
        Dim JobIDa As Integer
        Dim sqlstr As String
        Dim query As String
        Dim sql As String
        Dim reader As SqlClient.SqlDataReader
        Dim adapt As SqlClient.SqlDataAdapter
        Dim codicedel As String
        Dim uno As String = ""
        Dim ui As String = ""
        Dim tava As String = ""
        Dim dato As String = ""
        Dim tr As SqlClient.SqlTransaction = Nothing

        sql = "SELECT * FROM dbo.DatiAzienda WHERE Cookie = '" & Replace(parametro, "'", "''") & "'"

        Connessione.ConnectionString = stringadiconnessione
        adapt = New SqlClient.SqlDataAdapter(sql, Connessione)
        ' Open sits outside the Try, so a connection failure reaches the caller instead of the
        ' Errori log.
        Connessione.Open()
        Try
            Dim datasetti As DataSet = New DataSet
            Dim jdf As String = ""
            Dim i As Integer
            adapt.Fill(datasetti)
            ' Username is the first column of the first matching DatiAzienda row. With no match,
            ' Rows(0) throws and no guest is copied.
            uno = datasetti.Tables(0).Rows(0).Item(0).ToString
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim ilmio As DataSet = New DataSet
            ilmio = Seleziona("SELECT * FROM [ElencoOspiti]", cartella & "\db.s3db", "")
            Dim ddi1 As Integer
            For i = 0 To ilmio.Tables(0).Rows.Count - 1
                ''''condizioniamo ripercorrendo tutti i visitatori
                'per ora mettiamo un update anzich un controllo
                tr = Connessione.BeginTransaction()
                ' Deleting the same Username and Code_ID first means a guest sent twice still
                ' leaves one cloud row. Local column 0 is Code_ID, column 1 Full_Name, column 3
                ' Other_Code.
                sql = "DELETE FROM dbo.ElencoPersone WHERE Username = '" & uno.Replace("'", "''") & "' AND Code_ID = '" & ilmio.Tables(0).Rows(i).Item(0).ToString.Replace("'", "''") & "'"
                cmd = New SqlClient.SqlCommand(sql, Connessione, tr)

                ddi1 = cmd.ExecuteNonQuery()
                sql = "INSERT INTO dbo.ElencoPersone (Username, Code_ID, Full_Name, Personal_Password, Other_Code, Categoria, Opzionale) VALUES ('" &
                    uno.Replace("'", "''") & "', '" &
                    ilmio.Tables(0).Rows(i).Item(0).ToString.Replace("'", "''") & "', '" &
                    ilmio.Tables(0).Rows(i).Item(1).ToString.Replace("'", "''") & "', '', '" &
                    ilmio.Tables(0).Rows(i).Item(3).ToString.Replace("'", "''") & "', '', '')"
                cmd = New SqlClient.SqlCommand(sql, Connessione, tr)
                ddi1 = cmd.ExecuteNonQuery()
                ' Committing per guest keeps earlier guests in the cloud if a later one fails.
                tr.Commit()
                ' Cleared so the Catch does not roll back a transaction that is already committed.
                tr = Nothing

                ' ddi1 now holds the insert's count, not the delete's, so the local guest is
                ' removed only after a confirmed insert.
                If ddi1 = 1 Then
                    ''Dovremmo cancellare l'elemento
                    sql = "DELETE FROM ElencoOspiti WHERE Codice = '" & ilmio.Tables(0).Rows(i).Item(0).ToString.Replace("'", "''") & "'"
                    Aggiorna(sql, cartella & "\db.s3db", "")
                End If
13:
            Next
        Catch ex As Exception
            Try
                ' Rollback has its own Try because it can also throw, e.g. when the connection has
                ' broken.
                If tr IsNot Nothing Then tr.Rollback()
            Catch exr As Exception
            End Try
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "1 CaricaNomi Module2".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
        End Try
        Connessione.Close()
        Return strato
    End Function
    ''' <summary>
    ''' A tick that comes while a run is still going does nothing; the next tick tries again.
    ''' </summary>
    Private Sub Timer122_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer122.Tick
        avviaAggInOut()



    End Sub
    ''' <summary>
    ''' Starts aggInOut on a pool thread, unless a run is still going.
    ''' </summary>
    Private Sub avviaAggInOut()
        ' CompareExchange sets inCorso to 1 only if it was 0 and returns the old value. 1 means a
        ' run is in progress, so this call returns without starting another.
        If Threading.Interlocked.CompareExchange(inCorso, 1, 0) <> 0 Then Exit Sub
        Dim chiamo1 As New MyDelegate(AddressOf aggInOut)
        ' The delegate is passed as the async state, so fineAggInOut can call EndInvoke on that
        ' same delegate.
        chiamo1.BeginInvoke("hello world", AddressOf fineAggInOut, chiamo1)
    End Sub
    ''' <summary>
    ''' Completion callback for aggInOut.
    ''' </summary>
    Private Sub fineAggInOut(ByVal ar As IAsyncResult)
        Try
            ' EndInvoke rethrows any exception aggInOut left unhandled. It is swallowed here so
            ' that the flag below is still cleared.
            CType(ar.AsyncState, MyDelegate).EndInvoke(ar)
        Catch ex As Exception
        End Try
        ' Reset after EndInvoke, whatever the outcome, so the next tick can start a new run.
        Threading.Interlocked.Exchange(inCorso, 0)
    End Sub
    ''' <summary>
    ''' A value for a field of a form-encoded body: %, &amp; and + are escaped, so that the value
    ''' stays one field and reads back as it was; the rest is sent as it is.
    ''' </summary>
    Friend Function CampoDelModulo(ByVal valore As String) As String
        ' '%' is replaced first so the '%' signs added for '&' and '+' are not escaped again:
        ' "a&b%" becomes "a%26b%25".
        Return valore.Replace("%", "%25").Replace("&", "%26").Replace("+", "%2B")
    End Function
    ''' <summary>
    ''' True when any Timbrature row still has an empty Caricato. aggInOutCommesse uses it so the
    ''' timer stops only when both queues are empty.
    ''' </summary>
    Private Function timbratureInSospeso() As Boolean
        Dim ds As DataSet = Seleziona("SELECT * FROM [Timbrature] WHERE Caricato IS NULL OR Caricato = ''", cartella & "\InOut.s3db", "")
        Return ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0
    End Function
    ''' <summary>
    ''' No completion callback is given, so aggInOutEl2's result and exceptions are dropped. The
    ''' timer stops right after, giving one refresh per MaiSi.
    ''' </summary>
    Private Sub Timer123_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer123.Tick
        Dim chiamo1 As New MyDelegate2(AddressOf aggInOutEl2)
        chiamo1.BeginInvoke("hello world", Nothing, Nothing)

        Timer123.Stop()


    End Sub
    ''' <summary>
    ''' Posts IDAzienda to the presence page and stores the first reply line in PresentiOnline,
    ''' setting okag when the list changed. A line starting with ",Errore:" is written to
    ''' ErroreIO.txt, and PresentiOnline keeps its old value. Network failures are logged to Errori
    ''' and jump to tenteniamo, which closes Form2 if needed and returns "".
    ''' </summary>
    Function aggInOutEl2(parametro As String) As String
        ' Snapshot taken before the request so that a change can be detected below.
        Dim precedentiOnline As String = PresentiOnline
        Dim testo As String = ""
        Dim request2, request As Net.WebRequest
        Dim responsa, response As Net.WebResponse
        Dim errorcode As String = ""
        Dim contatorestring As Integer = 0
        Dim responsa2 As String
        Dim piediamo2 As String = "https://www.rilevazioni.example/it/RilVirPres2.aspx"
        Dim tusticazzo As String = ""
        ' Only the company ID is sent; it goes into the body without escaping.
        Dim parametro2 As String = "IDAzienda=" & InOutID
        Net.ServicePointManager.Expect100Continue = False
        Dim postData2 As Byte()
        postData2 = Text.Encoding.UTF8.GetBytes(parametro2)
        ' Shared Create called through the Nothing variable, the same as WebRequest.Create.
        request2 = request2.Create(piediamo2)
        request2.Method = "POST"
        request2.ContentType = "application/x-www-form-urlencoded"
        request2.ContentLength = postData2.Length

        Try
            ' If the body cannot be written, the request is aborted and PresentiOnline keeps its
            ' old value.
            Dim dataStream As IO.Stream = request2.GetRequestStream
            ' Write the data to the request stream.
            dataStream.Write(postData2, 0, postData2.Length)
            dataStream.Close()
        Catch ex As Exception
            request2.Abort()
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "1 aggInOutEl2 Module2".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
            GoTo tenteniamo
        End Try
        Try
            ' A failure status arrives as WebException; its response is closed to release the
            ' connection.
            responsa = request2.GetResponse()
        Catch ex As Net.WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            responsa2 = "Errore di rete"
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "2 aggInOutEl2 Module2".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
            ''intanto facciamo finta che non sia successo nulla
            GoTo tenteniamo
        End Try
        ' Get the response stream.
        Dim rispo As String()
        Try
            Dim dataStream As IO.Stream = responsa.GetResponseStream
            Dim reader As New IO.StreamReader(dataStream)
            Dim rispondo As String = reader.ReadToEnd()
            reader.Close()
            dataStream.Close()
            responsa.Close()
            responsa2 = rispondo
            ' Only rispo(0) is used below.
            rispo = responsa2.Split(vbCrLf)
        Catch ex As Exception
            responsa2 = "Errore di rete"
            responsa.Close()
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "3 aggInOutEl2 Module2".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
            GoTo tenteniamo
        End Try
        Try
            ' Three cases: no ",Errore:" means a valid list; ",Errore:" at position 0 means a
            ' server error, which is logged; the marker later in the line changes nothing.
            If rispo(0).IndexOf(",Errore:") = -1 Then
                ' "***" alone means nobody is online.
                If rispo(0) = "***" Then
                    PresentiOnline = ""
                Else
                    ' Every "***;" is removed, e.g. "***;A;B" becomes "A;B".
                    PresentiOnline = rispo(0).Replace("***;", "")
                End If
                ' The string comparison decides okag, so a reply listing the same people in
                ' another order also counts as a change.
                If Not (precedentiOnline = PresentiOnline) Then
                    okag = True
                End If
11:
            ElseIf rispo(0).IndexOf(",Errore:") = 0 Then
                ' The server's error line is appended to ErroreIO.txt next to the program.
                Dim erStreamWriter As New IO.StreamWriter(Application.StartupPath &
                                                 System.IO.Path.DirectorySeparatorChar &
                                                 "ErroreIO.txt", True)

                Dim testerror As String = "4 aggInOutEl2 Module2"
                testerror = Now & " - Errore WEB2 - " & rispo(0) & vbCrLf
                erStreamWriter.WriteLine(testerror)
                erStreamWriter.Close()

            End If

        Catch ex As Exception
            ' An empty reply or a failed index lands here and is logged to Errori.
            responsa2 = "Errore di rete"
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "4 aggInOutEl2 Module2".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")

        End Try

' Reached on success and after every logged failure.
tenteniamo:
13:
        Try
            'chiudiamo la form che indicava il caricamento
            If mostra Then Form2.Close()

        Catch ex As Exception
            ''In in caso veniam via prima
        End Try

        Return ""
    End Function
    ''' <summary>
    ''' Writes a batch of punches straight into dbo.Timbrature and returns one ",code;date;rows"
    ''' entry per record. Records that match exactly one cloud row are skipped with rows 1. Other
    ''' records first delete any row with the same Cookie, Code_ID and time, then call a stored
    ''' procedure picked by the field count. Any exception stops the loop and appends ",Errore:"
    ''' with the exception text; records already written stay in the cloud.
    ''' </summary>
    Function NuovoCaricamento(ByVal IDAzienda As String, ByVal Timbratur As String) As String
        Dim blip As String = ""
        Dim flash As String = ""
        ' Same connection-string rule as aggInOut: Form1's value, else the decrypted line from
        ' stringacon.txt.
        Dim stringadiconnessione As String = Form1.stringadiconnessione
        Dim contastringa As Integer
        If stringadiconnessione = "" Then
            If (IO.File.Exists(Application.StartupPath & "\stringacon.txt")) Then
                Dim stringaapp As String = ""
                Dim streamreader3 As New IO.StreamReader(Application.StartupPath & "\stringacon.txt")
                stringaapp = (streamreader3.ReadLine)
                Dim pas As String = "<passphrase>"
                Dim subkey As String = "<salt>"
                Dim hashAlgorithm As String = "SHA1"    'possibilit SHA1, MD5
                Dim passwordIterations As Integer = 2  'possibile qualsiasi
                Dim initVector As String = "<initvector-16c>"  '16 chars
                Dim keySize As Integer = 256    'Pu essere 192 o 128
                Dim dec As String = RijndaelSimple.Decrypt(stringaapp, pas, subkey, hashAlgorithm, passwordIterations, initVector, keySize)
                stringadiconnessione = dec
                streamreader3.Close()
            End If
        End If
        Dim Connessione As New SqlClient.SqlConnection

        Connessione.ConnectionString = stringadiconnessione

        Try
            Connessione.Open()
            Dim data As String = ""
            Dim info As String = ""
            Dim formatoSQL As String
            Dim formatoSQL2 As Boolean


            data = IDAzienda
            info = Timbratur
            formatoSQL = data
            blip = formatoSQL
            ' "r1,r2,*" splits into ["r1", "r2", "*"], UBound 2, so the loop visits indexes 0 and
            ' 1 and never parses the "*" terminator.
            Dim timbriArray() = info.Split(",")

            Dim comand As SqlClient.SqlCommand = New SqlClient.SqlCommand

            Dim datOggi As Date = Today
            ' The range starts on the 1st of the month one month back and ends at 23:59:59.997
            ' today, e.g. on the 15th it covers the whole previous month and the current month so
            ' far.
            Dim datOggi30 As Date = datOggi.Date.AddMonths(-1)
            Dim ragazzo1, ragazzo2, mese1, mese2 As String
            ragazzo1 = datOggi30.Year : ragazzo2 = datOggi.Year : mese1 = datOggi30.Month : mese2 = datOggi.Month
            Dim dato1, dato2, stringaora As String
            dato1 = datOggi30.Day : dato2 = datOggi.Day
            If dato1.Length = 1 Then dato1 = "0" & dato1
            If dato2.Length = 1 Then dato2 = "0" & dato2
            If mese1.Length = 1 Then mese1 = "0" & mese1
            If mese2.Length = 1 Then mese2 = "0" & mese2
            stringaora = ragazzo1 & mese1 & "01"
            Dim bidone As String = ragazzo2 & mese2 & dato2 & " 23:59:59.997"
            Dim Query As String

            Query = "SELECT * FROM dbo.Timbrature WHERE Cookie = '" & Replace(IDAzienda, "'", "''") & "' And Date BETWEEN '" & stringaora & "' AND '" & bidone & "'"
            Dim adapt As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(Query, Connessione)
            Dim datase As DataSet = New DataSet
            adapt.Fill(datase)
            Dim aggungoi As String = ""
            ''''''''ADESSO DOBBIAMO CERCARE SE ESISTANO GI IN CLOUD I DATA SET DA INSERIRE
            For io As Integer = 0 To UBound(timbriArray) - 1
                Dim timbraturaArray() As String = timbriArray(io).Split(";")
                ' Base value used only when the record's date field is "0".
                Dim dataOra As Date = Date.UtcNow
                Dim datoControlla As String
                ' A date field of "0" means now in UTC plus the hours in field 2, e.g. field 2 =
                ' "2" gives UTC + 2 h. Otherwise field 4 is converted to a Date with the current
                ' culture, and a bad value throws, which ends the batch.
                If timbraturaArray(4) = "0" Then
                    dataOra = dataOra.AddHours(CInt(timbraturaArray(2)))
                Else
                    dataOra = timbraturaArray(4)
                End If
                ' Full_Name has its quotes doubled for the RowFilter; the other values are
                ' inserted as they are.
                datoControlla = "Code_ID = '" & timbraturaArray(0) & "' And Full_Name = '" & timbraturaArray(1).Replace("'", "''") & "' And Date = '" & convertiDataSQL(dataOra) & "' And Cookie ='" & blip & "'"

                Dim vistadato As DataView = New DataView
                Dim mimmo As String
                vistadato.Table = datase.Tables(0)
                vistadato.RowFilter = datoControlla
                Dim righe As Integer
                ' A seven-field record with a non-empty note is not skipped even when it matches,
                ' so it is written again. Every other record that matches once is skipped. An
                ' error in the filter is swallowed and leads to a rewrite.
                Try
                    If vistadato.Count = 1 Then
                        If timbraturaArray.Length = 7 Then
                            ''''''''''Abbiamo lo stesso Data-Ora e Code_ID
                            If timbraturaArray(6) = "" Then
                                righe = 1
                                GoTo Affuso
                            End If
                        Else
                            righe = 1
                            GoTo Affuso
                        End If
                    End If
                Catch ex As Exception

                End Try

                ' The time is not zero-padded, e.g. 9 h 7 min 3 s gives "9:7:3"; ".000" is added
                ' for the DELETE match.
                Dim testDat As String = dataOra.Year & "-" & dataOra.Month & "-" & dataOra.Day & " " & dataOra.Hour & ":" & dataOra.Minute & ":" & dataOra.Second
                Dim qrstring As String = "DELETE FROM dbo.Timbrature WHERE Cookie = '" & Replace(blip, "'", "''") & "' AND Code_ID = '" & timbraturaArray(0).Replace("'", "''") & "' AND [Date] = '" & testDat & ".000'"
                comand = New SqlClient.SqlCommand(qrstring, Connessione)

                ' The delete runs before the insert, so sending the same punch again replaces it
                ' instead of adding a second copy.
                righe = comand.ExecuteNonQuery()
                ' Five fields use Timbratura, six add Location (Timbratura2), seven add Note
                ' (Timbratura4). Any other count uses Timbratura5 and also sends field 7 as Foto;
                ' aggInOut's eight-field records take this branch.
                If timbraturaArray.Length = 5 Then
                    comand = New SqlClient.SqlCommand("Timbratura", Connessione)
                    comand.CommandType = CommandType.StoredProcedure

                    comand.Parameters.Add("@Cookie", SqlDbType.VarChar).Value = blip
                    comand.Parameters.Add("@Code_ID", SqlDbType.VarChar).Value = timbraturaArray(0)
                    comand.Parameters.Add("@Full_Name", SqlDbType.VarChar).Value = timbraturaArray(1)
                    comand.Parameters.Add("@Date", SqlDbType.DateTime).Value = dataOra
                    comand.Parameters.Add("@IO", SqlDbType.VarChar).Value = timbraturaArray(3)

                ElseIf timbraturaArray.Length = 6 Then
                    comand = New SqlClient.SqlCommand("Timbratura2", Connessione)
                    comand.CommandType = CommandType.StoredProcedure

                    comand.Parameters.Add("@Cookie", SqlDbType.VarChar).Value = blip
                    comand.Parameters.Add("@Code_ID", SqlDbType.VarChar).Value = timbraturaArray(0)
                    comand.Parameters.Add("@Full_Name", SqlDbType.VarChar).Value = timbraturaArray(1)
                    comand.Parameters.Add("@Date", SqlDbType.DateTime).Value = dataOra
                    comand.Parameters.Add("@IO", SqlDbType.VarChar).Value = timbraturaArray(3)
                    comand.Parameters.Add("@Location", SqlDbType.VarChar).Value = timbraturaArray(5)

                ElseIf timbraturaArray.Length = 7 Then
                    comand = New SqlClient.SqlCommand("Timbratura4", Connessione)
                    comand.CommandType = CommandType.StoredProcedure

                    comand.Parameters.Add("@Cookie", SqlDbType.VarChar).Value = blip
                    comand.Parameters.Add("@Code_ID", SqlDbType.VarChar).Value = timbraturaArray(0)
                    comand.Parameters.Add("@Full_Name", SqlDbType.VarChar).Value = timbraturaArray(1)
                    comand.Parameters.Add("@Date", SqlDbType.DateTime).Value = dataOra
                    comand.Parameters.Add("@IO", SqlDbType.VarChar).Value = timbraturaArray(3)
                    ' A note of one space is sent as an empty note.
                    If timbraturaArray(6) = " " Then timbraturaArray(6) = ""
                    comand.Parameters.Add("@Note", SqlDbType.VarChar).Value = timbraturaArray(6)
                    comand.Parameters.Add("@Location", SqlDbType.VarChar).Value = timbraturaArray(5)
                Else
                    comand = New SqlClient.SqlCommand("Timbratura5", Connessione)
                    comand.CommandType = CommandType.StoredProcedure

                    comand.Parameters.Add("@Cookie", SqlDbType.VarChar).Value = blip
                    comand.Parameters.Add("@Code_ID", SqlDbType.VarChar).Value = timbraturaArray(0)
                    comand.Parameters.Add("@Full_Name", SqlDbType.VarChar).Value = timbraturaArray(1)
                    comand.Parameters.Add("@Date", SqlDbType.DateTime).Value = dataOra
                    comand.Parameters.Add("@IO", SqlDbType.VarChar).Value = timbraturaArray(3)
                    If timbraturaArray(6) = " " Then timbraturaArray(6) = ""
                    comand.Parameters.Add("@Note", SqlDbType.VarChar).Value = timbraturaArray(6)
                    comand.Parameters.Add("@Location", SqlDbType.VarChar).Value = timbraturaArray(5)
                    comand.Parameters.Add("@Foto", SqlDbType.VarChar).Value = timbraturaArray(7)

                End If
                ' righe is what the procedure reports as changed and becomes the third field of
                ' the reply entry; aggInOut marks a row only when it is "1".
                righe = comand.ExecuteNonQuery()
' Both the skip path (righe = 1) and the write path reach this point, so every record gets exactly
' one reply entry.
Affuso:
12:
                ' dataOra is turned into text with the current culture.
                flash = flash & "," & timbraturaArray(0) & ";" & dataOra & ";" & righe
            Next
            comand.Dispose()
        Catch ex As Exception
            flash = flash & ",Errore:" & ex.ToString
        End Try
        Try
            ' Close is wrapped so that a failure while closing cannot replace the reply already
            ' built.
            Connessione.Close()
        Catch ex As Exception

        End Try
        Connessione = Nothing
        Return flash
    End Function
    ''' <summary>
    ''' Formats a Date as yyyy-MM-dd HH:mm:ss, 24-hour, with month, day and time parts padded to two
    ''' digits: month 3, day 5, 9:07:03 gives "-03-05 09:07:03" after the year. The year is written
    ''' as it is. The RowFilter date checks use this text.
    ''' </summary>
    Function convertiDataSQL(ByVal data As Date) As String
        Dim formato1 As String
        Dim formatoa, formatob, formatoc, formatod, formatoe As String
        formatoa = data.Month
        formatob = data.Day
        formatoc = data.Hour
        formatod = data.Minute
        formatoe = data.Second
        If formatoa.Length = 1 Then formatoa = "0" & formatoa
        If formatob.Length = 1 Then formatob = "0" & formatob
        If formatoc.Length = 1 Then formatoc = "0" & formatoc
        If formatod.Length = 1 Then formatod = "0" & formatod
        If formatoe.Length = 1 Then formatoe = "0" & formatoe
        formato1 = data.Year & "-" & formatoa & "-" & formatob & " " & formatoc & ":" & formatod & ":" & formatoe
        Return formato1
    End Function
    Function GetArray(ByVal cocco As String, ByVal un As String) As Text.StringBuilder
        Dim contadaffaire As New Text.StringBuilder

        Dim stringadiconnessione As String = Form1.stringadiconnessione
        If stringadiconnessione = "" Then
            If (IO.File.Exists(Application.StartupPath & "\stringacon.txt")) Then
                Dim stringaapp As String
                Dim streamreader3 As New IO.StreamReader(Application.StartupPath & "\stringacon.txt")
                stringaapp = (streamreader3.ReadLine)
                Dim pas As String = "<passphrase>"
                Dim subkey As String = "<salt>"
                Dim hashAlgorithm As String = "SHA1"    'possibilit SHA1, MD5
                Dim passwordIterations As Integer = 2  'possibile qualsiasi
                Dim initVector As String = "<initvector-16c>"  '16 chars
                Dim keySize As Integer = 256    'Pu essere 192 o 128
                Dim dec As String = RijndaelSimple.Decrypt(stringaapp, pas, subkey, hashAlgorithm, passwordIterations, initVector, keySize)
                stringadiconnessione = dec
                streamreader3.Close()
            End If
        End If
        Dim Connessione As New SqlClient.SqlConnection

        Connessione.ConnectionString = stringadiconnessione

        Try

            Dim readers As SqlClient.SqlDataReader
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("ElencoNomi", Connessione)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.Add("@Username", SqlDbType.VarChar).Value = un


            ' Opened inside the Try, so a connection failure is logged and an empty builder is
            ' returned.
            Connessione.Open()
            readers = cmd.ExecuteReader

            While (readers.Read)
                contadaffaire.Append(";")
                contadaffaire.Append(readers(0) & ";")
                contadaffaire.Append(readers(1) & ";")
                contadaffaire.Append(readers(2) & ";")
                contadaffaire.Append(readers(3) & ";")
                contadaffaire.Append("*?*")

            End While
            readers.Close()
            Connessione.Close()
            cmd.Dispose()

        Catch ex As Exception
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "1 GetArray Module2".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
            ' Closing here also releases the connection after a failure in the reader loop.
            Connessione.Close()
        End Try

        Connessione = Nothing

        Return contadaffaire


    End Function
    ''' <summary>
    ''' Sends photo files for punches not yet sent. The highest ID in Salvati's Foto table is the
    ''' mark: each Timbrature row above it with a non-empty Foto has cartella\foto\&lt;Foto&gt;.jpg
    ''' inserted into FotoTable. After a one-row insert, the punch ID is added to Foto, which moves
    ''' the mark. A photo that fails is logged and passed over; it is found again only while no
    ''' higher ID has been recorded.
    ''' </summary>
    Sub aggInout2()    'Invidiamo al web le foto dei lavoratori contenuti in salvati
        Dim stringaaggiornamento As String = ""
        Dim aggungoi As String
        Dim liste As String
        Dim adappo As String
        Dim Connessione As SqlClient.SqlConnection
        Dim concalist As Integer = 0
        Dim cmd As SqlClient.SqlCommand
        Dim sqlstr As String
        Dim oggi30 As String
        aggungoi = ""
        liste = ""

        Try
            Dim datasetti As DataSet = Seleziona("SELECT * FROM [Foto] Order by ID", cartella & "\Salvati.s3db", "")
            ' Last ID recorded in Foto; an empty table throws, leaving 0 so that every row with a
            ' photo is considered.
            concalist = datasetti.Tables(0).Rows(datasetti.Tables(0).Rows.Count - 1).Item(0)
        Catch ex As Exception

        End Try

        Dim dataset1 As DataSet = Seleziona("SELECT Foto, ID FROM [Timbrature] WHERE ID > " & concalist & " AND Foto <> ''", cartella & "\InOut.s3db", "")

        If dataset1.Tables.Count = 0 Then
            GoTo ESCI
        End If

        If dataset1.Tables(0).Rows.Count = 0 Then
            GoTo ESCI
        End If

        ' Same daily reset as in aggInOut, since this method can run on a new day before aggInOut
        ' reaches its own check.
        If oggi <> Today.Day Then
            oggi = Today.Day
            GiàControllati = "*"
        End If

        ' This upload uses its own connection string, not Form1's or the one in stringacon.txt.
        Dim stringaCONN As String = "Data Source=tcp:sql.rilevazioni.example;Initial Catalog=<database>;User ID=<user>;Password=<password>;Integrated Security=False;"

        Connessione = New SqlClient.SqlConnection
        Connessione.ConnectionString = stringaCONN

        cmd = New SqlClient.SqlCommand

        Dim sql As String

        ' Open is outside the Try, so a connection failure leaves the method and then aggInOut,
        ' skipping the commesse upload of that run.
        Connessione.Open()
        Dim cont As Short

        For cont = 0 To dataset1.Tables(0).Rows.Count - 1
            Try

                sql = "INSERT INTO FotoTable(Cookie, NomeFile, Foto) VALUES(@Cookie, @NomeFile, @Foto)"
                Dim NomeFile As String

                ' The Foto column holds the file name without extension; the file must be in the
                ' foto subfolder.
                NomeFile = cartella & "\foto\" & dataset1.Tables(0).Rows(cont).Item(0) & ".jpg"

                ' Create a FileStream 
                Using Fotorafa As IO.FileStream = IO.File.OpenRead(NomeFile)

                    ' Create a MemoryStream to read the bytes from the FileStream as a stream  
                    Dim Box As New IO.MemoryStream
                    ' Resize the capacity of the MemoryStream to 
                    ' the length of the FileStream (the entire file) 
                    Box.SetLength(Fotorafa.Length)

                    ' Read bytes from the FileStream 
                    Fotorafa.Read(Box.GetBuffer(), 0, CType(Fotorafa.Length, Integer))

                    ' Create a byte array the size of the MemoryStream 
                    Dim ByteBox As Byte() = Box.GetBuffer()

                    ' A new command per photo, so parameters from the previous photo are not
                    ' carried over.
                    cmd = New SqlClient.SqlCommand(sql, Connessione)
                    cmd.Parameters.Add("@Cookie", SqlDbType.VarChar).Value = InOutID
                    cmd.Parameters.Add("@NomeFile", SqlDbType.VarChar).Value = dataset1.Tables(0).Rows(cont).Item(0)
                    cmd.Parameters.Add("@Foto", SqlDbType.Image).Value = ByteBox
                    Dim iteritems As Short = cmd.ExecuteNonQuery
                    ' Only a confirmed single-row insert records the ID; otherwise the photo is
                    ' tried again next time.
                    If iteritems = 1 Then
                        ''tutt OK
                        Aggiorna("INSERT INTO [Foto] (ID) VALUES (" & dataset1.Tables(0).Rows(cont).Item(1) & ")", cartella & "\Salvati.s3db", "")

                    End If

                End Using	'Closes FileStream

            Catch ex As Exception

                ' Per-photo errors, such as a missing file, are logged and the loop moves on to
                ' the next photo.
                Dim testo As String = "Errore Caricamento foto"

                Dim eestring As String
                eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & testo.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
                Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")

            End Try

        Next

        cmd.Dispose()
        Connessione.Dispose()
        Connessione.Close()
ESCI:
13:
    End Sub
#Region "Commesse"
    ''' <summary>
    ''' Same flow as aggInOut for CommesseInOut rows not marked 'S'. It builds a batch, writes it
    ''' with NuovoCaricamentoCommesse and POSTs it to the commesse page only when that reply's first
    ''' line contains ",Errore:". It then marks local rows that match exactly one cloud Commesse
    ''' row. There is no fallback from the server reply, so rows are marked only through the cloud
    ''' comparison.
    ''' </summary>
    Function aggInOutCommesse(ByVal parametro As String) As String
        'Invidiamo al web i nuovi arrivi e l'ultima presenza online

        Dim appStr As String = ""
        Dim entrata As String = ""
        Dim testo As String = ""

        '''comandiamo il web con due scevre di operazioni: aggiornamento online
        'caricamento di timbrature precedenti
        Dim idAz As Integer = 0

        ' First column of the first Sede row, or "" when unreadable; it becomes field 6 of every
        ' record.
        Dim cookie As String = ""

        Try
            Dim datasetidproduz As DataSet = Seleziona("SELECT * FROM [Sede]", cartella & "\InOut.s3db", "")
            cookie = datasetidproduz.Tables(0).Rows(0).Item(0)

        Catch ex As Exception

        End Try

        ' Rows with NULL Caricato are not selected, since NULL <> 'S' is not true in SQL.
        Dim datasetti As DataSet = Seleziona("SELECT * FROM [CommesseInOut] WHERE Caricato <> 'S'", cartella & "\InOut.s3db", "")

        ' The timer stops only when no punches are pending either, so pending punches keep it
        ' running.
        If datasetti.Tables.Count = 0 Then
            If Not timbratureInSospeso() Then Timer122.Stop()
            GoTo ESCI
        End If

        If datasetti.Tables(0).Rows.Count = 0 Then
            If Not timbratureInSospeso() Then Timer122.Stop()
            GoTo ESCI
        End If

        If mostra Then
            Form2.Show()
        End If

        Dim rispostaNuova As String
        'aggiorniamo le operazioni
        Dim provadata As String = Now.ToString
        provadata = provadata.Replace(".", ":") : provadata = provadata.Replace("-", "/")
1:
        Dim xml As String
        ' Page that receives the commesse batch when the direct write reports an error.
        Dim piediamo As String = "https://www.rilevazioni.example/it/RilVirTest3.aspx"
        xml = ""
        ' contro is never set to True, so the direct write runs every time.
        Dim contro As Boolean = False

        Dim stringagiàcontr As String = ""
        Try
            provadata = datasetti.Tables(0).Rows(idAz)(5).ToString.Replace(".", ":") : provadata = provadata.Replace("-", "/")
            For i As Integer = 0 To datasetti.Tables(0).Rows.Count - 1
                ' Same date split as in aggInOut: column 6 must contain a space, or the loop fails
                ' and is logged.
                Dim dataEntraSp = datasetti.Tables(0).Rows(i)(6).ToString.Replace(".", ":").Split(" ")
                Dim oraEntrataSp() As String = dataEntraSp(1).Split(":")
                Dim dataEntrata1 As String = dataEntraSp(0) & " " & dataEntraSp(1)

                ' Seven fields per record: columns 1 to 5, the date, and the cookie.
                ' NuovoCaricamentoCommesse reads them as Codice, Descrizione, Code_ID, Full_Name,
                ' IO, date and Location, so the cookie is stored as Location.
                appStr = appStr & datasetti.Tables(0).Rows(i)(1) & ";" & datasetti.Tables(0).Rows(i)(2) & ";" & datasetti.Tables(0).Rows(i)(3) & ";" & datasetti.Tables(0).Rows(i)(4) & ";" & datasetti.Tables(0).Rows(i)(5) & ";" & dataEntrata1 & ";" & cookie & ","
            Next
        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "1 aggInOutCommesse Module2".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
        End Try


        ' Terminator skipped by NuovoCaricamentoCommesse's loop.
        appStr = appStr & "*"
        rispostaNuova = ""
        If Not contro Then rispostaNuova = NuovoCaricamentoCommesse(InOutID, appStr)
        Try
            Dim rispo = rispostaNuova.Split(vbCrLf)
            ' Any ",Errore:" in the first line, even after good entries, sends the whole batch to
            ' the page as well.
            If rispo(0).IndexOf(",Errore:") = -1 Then
                'the choosen Timbro was registered
                GoTo risultati
            End If
        Catch ex As Exception

        End Try

7:
        ' Same form body as in aggInOut, with the batch escaped by CampoDelModulo.
        Dim parametro2 As String = "IDAzienda=" & InOutID & "&timbrature=" & CampoDelModulo(appStr)
        Dim parametro3 As String = appStr
        Dim postData As Byte()
        Net.ServicePointManager.Expect100Continue = False

        ' Create a request using a URL that can receive a post.

        Dim request As Net.WebRequest
        request = request.Create(piediamo)
        ' Set the Method Of the Request to POST.

        request.Method = "POST"
        ' Create POST data and convert it to a byte array.
        postData = Text.Encoding.UTF8.GetBytes(parametro2)
        ' Set the ContentType property of the WebRequest.
        request.ContentType = "application/x-www-form-urlencoded"
        ' Set the ContentLength property of the WebRequest.
        request.ContentLength = postData.Length
        ' Get the request stream.
        Try
            Dim dataStream As IO.Stream = request.GetRequestStream
            ' Write the data to the request stream.
            dataStream.Write(postData, 0, postData.Length)
            dataStream.Close()
        Catch ex As Exception
            request.Abort()
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "2 Aggiornamento InOutCommesse".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
            ''ESCI LA SUB in questo caso
            GoTo ESCI
        End Try
        Dim errorcode As String
        Dim response As Net.WebResponse
        ' Get the response.
        Try
            response = request.GetResponse()
            ' stringagiàcontr stays "" in this method, so GiàControllati does not change here.
            GiàControllati = GiàControllati & stringagiàcontr
        Catch ex As Net.WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            errorcode = "Errore di rete"
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "3 Aggiornamento InOutCommesse".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
            ''ESCI LA SUB in questo caso
            GoTo ESCI
        End Try
        ' Get the response stream.
        Try
            Dim dataStream As IO.Stream = response.GetResponseStream()
            ' Open the stream using a StreamReader for easy access.
            Dim reader As New IO.StreamReader(dataStream)
            ' Read the content.
            Dim responseFromServer As String = reader.ReadToEnd()
            ' Clean up.
            reader.Close()
            dataStream.Close()
            response.Close()
            errorcode = responseFromServer

            ' Stored but not parsed; marking below relies only on the cloud comparison.
            rispostaNuova = errorcode

        Catch ex As Exception
            errorcode = "Errore di rete"
            response.Close()
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "4 Aggiornamento InOut".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")

        End Try

' Both the direct path and the web path reach the cloud comparison here.
risultati:
        'From here on the code will check to see what ID's needed to be updated.

        'Now slice it up to see what ID's have been updated
43:
        Try
            Dim choppy = rispostaNuova.Split(vbCrLf)
            'slicing up the data returned from the Web

            Dim stringadiconnessione As String = Form1.stringadiconnessione
            Dim contastringa As Integer
            If stringadiconnessione = "" Then
                If (IO.File.Exists(Application.StartupPath & "\stringacon.txt")) Then
                    Dim stringaapp As String = ""
                    Dim streamreader3 As New IO.StreamReader(Application.StartupPath & "\stringacon.txt")
                    stringaapp = (streamreader3.ReadLine)
                    Dim pas As String = "<passphrase>"
                    Dim subkey As String = "<salt>"
                    Dim hashAlgorithm As String = "SHA1"    'possibilit SHA1, MD5
                    Dim passwordIterations As Integer = 2  'possibile qualsiasi
                    Dim initVector As String = "<initvector-16c>"  '16 chars
                    Dim keySize As Integer = 256    'Pu essere 192 o 128
                    Dim dec As String = RijndaelSimple.Decrypt(stringaapp, pas, subkey, hashAlgorithm, passwordIterations, initVector, keySize)
                    stringadiconnessione = dec
                    streamreader3.Close()
                End If
            End If
            Dim Connessione As New SqlClient.SqlConnection
            Connessione.ConnectionString = stringadiconnessione
            Try
                Connessione.Open()
                Dim strato As String = ""
                Dim Username As String = ""
                Dim PersonalPassword As String = ""
                Username = parametro
                Dim si() As String = rispostaNuova.Split(",")
                Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
                Dim dataOggi As Date = Today
                ' Same range as NuovoCaricamento: from the 1st of the previous month to
                ' 23:59:59.997 today, as yyyyMMdd.
                Dim d1 As Date = dataOggi.Date.AddMonths(-1)
                Dim str1, str2, str3, str4 As String
                str1 = d1.Year : str2 = dataOggi.Year : str4 = d1.Month : str3 = dataOggi.Month
                Dim mese1, mese2, oggi21, oggi22 As String
                mese1 = d1.Day : mese2 = dataOggi.Day
                If mese1.Length = 1 Then mese1 = "0" & mese1
                If mese2.Length = 1 Then mese2 = "0" & mese2
                If str4.Length = 1 Then str4 = "0" & str4
                If str3.Length = 1 Then str3 = "0" & str3
                oggi21 = str1 & str4 & "01"
                oggi22 = str2 & str3 & mese2 & " 23:59:59.997"

                Dim Query As String
                Query = "SELECT * FROM dbo.Commesse WHERE Cookie = '" & Replace(InOutID, "'", "''") & "' And Date BETWEEN '" & oggi21 & "' AND '" & oggi22 & "'"
                Dim adapt As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(Query, Connessione)
                Dim dataset As DataSet = New DataSet

                adapt.Fill(dataset)
                Dim do1 As String = ""
                ' A local row is marked when exactly one cloud row has the same Code_ID (column
                ' 3), Full_Name (column 4), Date (column 6, to the second), Cookie and Codice
                ' (column 1). Other rows stay pending for the next tick.
                For i = 0 To datasetti.Tables(0).Rows.Count - 1
                    ' Column 6 is passed as text and converted to Date for convertiDataSQL with
                    ' the current culture.
                    Dim dataControlla As String = "Code_ID = '" & datasetti.Tables(0).Rows(i)(3).ToString & "' And Full_Name = '" & datasetti.Tables(0).Rows(i)(4).ToString.Replace("'", "''") & "' And Date = '" & convertiDataSQL(datasetti.Tables(0).Rows(i)(6).ToString) & "' And Cookie ='" & InOutID & "' AND Codice = '" & datasetti.Tables(0).Rows(i)(1).ToString & "'"
                    Dim vistaDati As DataView = New DataView
                    vistaDati.Table = dataset.Tables(0)
                    vistaDati.RowFilter = dataControlla
                    If vistaDati.Count = 1 Then
                        'In quest caso la timbratura era gi stata fatta e segnata, perci non c' aggiornamento
                        do1 = "UPDATE [CommesseInOut] SET Caricato = 'S' WHERE ID = " & datasetti.Tables(0).Rows(i)(0).ToString
                        Aggiorna(do1, cartella & "\InOut.s3db", "")
                    End If
                Next
                cmd.Dispose()
            Catch ex As Exception
                ' Failures in the query or the loop go to ErroreIO.txt, and rows not yet marked
                ' stay pending.
                Dim bidone As String = ex.ToString
                Dim erStreamWriter As New IO.StreamWriter(Application.StartupPath &
                                                     System.IO.Path.DirectorySeparatorChar &
                                                     "ErroreIO.txt", True)
                bidone = Now & " - Errore aggInOutCommesse - " & vbCrLf & ex.ToString
                erStreamWriter.WriteLine(bidone)
                erStreamWriter.Close()
            End Try
            Try
                Connessione.Close()
            Catch ex As Exception

            End Try
            Connessione = Nothing
        Catch ex As Exception
            ' Catches what escapes the inner blocks, e.g. a failure reading stringacon.txt, and
            ' logs it to Errori.
            errorcode = "Errore di rete"
            Dim st As New StackTrace(ex, True)
            Dim eestring As String
            eestring = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString & "', '" & "risultati agginoutCommesse module2".Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(eestring, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(eestring, Form1.destinazione & "\Errori.s3db", "")
        End Try

' Every exit passes here so that Form2 is closed when it was shown.
ESCI:
13:
        Try
            'chiudiamo la form che indicava il caricamento
            If mostra Then Form2.Close()

        Catch ex As Exception
            ''In in caso veniam via prima
        End Try

        Return ""
    End Function
    ''' <summary>
    ''' Writes a commesse batch straight into dbo.Commesse and returns one ",Codice;date;rows" entry
    ''' per record. Each record has its own Try, so a bad record adds a ",Errore:" entry and the
    ''' loop goes on. A record matching exactly one cloud row in the range is skipped with rows 1.
    ''' Otherwise the row with the same Cookie, Code_ID, time and Codice is deleted and the record
    ''' is inserted with plain SQL.
    ''' </summary>
    Function NuovoCaricamentoCommesse(ByVal IDAzienda As String, ByVal Timbratur As String) As String
        Dim blip As String = ""
        Dim flash As String = ""
        Dim stringadiconnessione As String = Form1.stringadiconnessione
        Dim contastringa As Integer
        If stringadiconnessione = "" Then
            If (IO.File.Exists(Application.StartupPath & "\stringacon.txt")) Then
                Dim stringaapp As String = ""
                Dim streamreader3 As New IO.StreamReader(Application.StartupPath & "\stringacon.txt")
                stringaapp = (streamreader3.ReadLine)
                Dim pas As String = "<passphrase>"
                Dim subkey As String = "<salt>"
                Dim hashAlgorithm As String = "SHA1"    'possibilit SHA1, MD5
                Dim passwordIterations As Integer = 2  'possibile qualsiasi
                Dim initVector As String = "<initvector-16c>"  '16 chars
                Dim keySize As Integer = 256    'Pu essere 192 o 128
                Dim dec As String = RijndaelSimple.Decrypt(stringaapp, pas, subkey, hashAlgorithm, passwordIterations, initVector, keySize)
                stringadiconnessione = dec
                streamreader3.Close()
            End If
        End If
        Dim Connessione As New SqlClient.SqlConnection

        Connessione.ConnectionString = stringadiconnessione

        Try


            Connessione.Open()
            Dim data As String = ""
            Dim info As String = ""
            Dim formatoSQL As String
            Dim formatoSQL2 As Boolean


            data = IDAzienda
            info = Timbratur
            formatoSQL = data
            blip = formatoSQL
            ' As in NuovoCaricamento, the loop bound leaves out the final "*" element.
            Dim timbriArray() = info.Split(",")

            Dim comand As SqlClient.SqlCommand = New SqlClient.SqlCommand

            Dim datOggi As Date = Today
            ' Range from the 1st of the month one month back to the end of today, the same as the
            ' reconciliation in aggInOutCommesse.
            Dim datOggi30 As Date = datOggi.Date.AddMonths(-1)
            Dim ragazzo1, ragazzo2, mese1, mese2 As String
            ragazzo1 = datOggi30.Year : ragazzo2 = datOggi.Year : mese1 = datOggi30.Month : mese2 = datOggi.Month
            Dim dato1, dato2, stringaora As String
            dato1 = datOggi30.Day : dato2 = datOggi.Day
            If dato1.Length = 1 Then dato1 = "0" & dato1
            If dato2.Length = 1 Then dato2 = "0" & dato2
            If mese1.Length = 1 Then mese1 = "0" & mese1
            If mese2.Length = 1 Then mese2 = "0" & mese2
            stringaora = ragazzo1 & mese1 & "01"
            Dim bidone As String = ragazzo2 & mese2 & dato2 & " 23:59:59.997"
            Dim Query As String

            Query = "SELECT * FROM dbo.Commesse WHERE Cookie = '" & Replace(IDAzienda, "'", "''") & "' And Date BETWEEN '" & stringaora & "' AND '" & bidone & "'"
            Dim adapt As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(Query, Connessione)
            Dim datase As DataSet = New DataSet
            adapt.Fill(datase)

            Dim aggungoi As String = ""
            ''''''''ADESSO DOBBIAMO CERCARE SE ESISTANO GI IN CLOUD I DATA SET DA INSERIRE
            For io As Integer = 0 To UBound(timbriArray) - 1
                Try
                    Dim primo As String = timbriArray(io)
                    Dim timbraturaArray() As String = primo.Split(";")
                    ' Field 5 is converted with the current culture; a value that is not a date
                    ' fails only this record.
                    Dim dataOra As Date = timbraturaArray(5)

                    ' The match uses Code_ID, Full_Name, date to the second, Cookie and Codice,
                    ' the same keys aggInOutCommesse uses when marking rows.
                    Dim datoControlla As String = "Code_ID = '" & timbraturaArray(2) & "' And Full_Name = '" & timbraturaArray(3).Replace("'", "''") & "' And Date = '" & convertiDataSQL(dataOra) & "' And Cookie ='" & blip & "' AND Codice = '" & timbraturaArray(0) & "'"

                    Dim vistadato As DataView = New DataView

                    vistadato.Table = datase.Tables(0)
                    vistadato.RowFilter = datoControlla
                    Dim righe As Integer
                    Try
                        If vistadato.Count = 1 Then
                            righe = 1
                            GoTo Affuso
                        End If
                    Catch ex As Exception

                    End Try
                    Dim entrato As String = timbraturaArray(2)
                    ' Code_ID is cut for the insert when longer than 150 characters, e.g. 151 or
                    ' 200 characters keep the first 149.
                    If entrato.Length > 150 Then
                        entrato = entrato.Substring(0, 149)
                    End If
                    ' Unpadded time parts, e.g. 9 h 7 min 3 s gives "9:7:3". The same text is used
                    ' in the DELETE (with ".000") and in the INSERT, so a replaced row gets the
                    ' same time.
                    Dim testDat As String = dataOra.Year & "-" & dataOra.Month & "-" & dataOra.Day & " " & dataOra.Hour & ":" & dataOra.Minute & ":" & dataOra.Second

                    Dim qrstring As String = "DELETE FROM dbo.Commesse WHERE Cookie = '" & Replace(blip, "'", "''") & "' AND Code_ID = '" & timbraturaArray(2).Replace("'", "''") & "' AND [Date] = '" & testDat & ".000' AND Codice = '" & timbraturaArray(0).Replace("'", "''") & "'"
                    comand = New SqlClient.SqlCommand(qrstring, Connessione)
                    ' The delete comes first, so sending a record again replaces the cloud row
                    ' instead of duplicating it.
                    righe = comand.ExecuteNonQuery()
                    Dim qrstring2 As String = "INSERT INTO [dbo].[Commesse] ([Cookie] ,[Codice] ,[Descrizione] ,[Code_ID] ,[Full_Name] ,[IO], [Date] ,[Location]) VALUES('" & Replace(blip, "'", "''") & "', '" & timbraturaArray(0).Replace("'", "''") & "', '" & timbraturaArray(1).Replace("'", "''") & "', '" & entrato.Replace("'", "''") & "', '" & timbraturaArray(3).Replace("'", "''") & "', '" & timbraturaArray(4).Replace("'", "''") & "', '" & testDat & "', '" & timbraturaArray(6).Replace("'", "''") & "')"
                    comand = New SqlClient.SqlCommand(qrstring2, Connessione)
                    righe = comand.ExecuteNonQuery()
' Reached from the skip branch with righe = 1 or after the insert with its count.
Affuso:
12:
                    flash = flash & "," & timbraturaArray(0) & ";" & dataOra & ";" & righe
                Catch ex As Exception
                    ' Only this record fails; its error text joins the reply, so the caller also
                    ' POSTs the batch to the web page.
                    flash = flash & ",Errore:" & ex.ToString
                End Try
            Next
            comand.Dispose()
        Catch ex As Exception
            ' Reached when the connection or the range query fails, so no record is written.
            flash = flash & ",Errore:" & ex.ToString
        End Try
        Try
            Connessione.Close()
        Catch ex As Exception

        End Try
        Connessione = Nothing
        Return flash
    End Function
#End Region
End Module
