Imports System.IO
Imports RilevatoreVirtuale.Module2
Imports RilevatoreVirtuale.Module1
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every step runs in order on the UI thread before the form is first shown, so slow file,
    ''' process or database work here delays the window. Many blocks swallow exceptions with empty
    ''' Catch clauses, so a failing optional feature leaves its fields at their previous values
    ''' instead of stopping start-up, while blocks without a Try can still end the rest of Load.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Called first because later steps read message and label texts from XmlDoc by the path
        ' //root/<form name>/<node>, and those lookups depend on XmlDoc being loaded by the time
        ' they run.
        GetLanguage()

        'qui vado a decifrare la stringa di connessione
        If (System.IO.File.Exists(Application.StartupPath & "\stringacon.txt")) Then
            ' Only the first line of stringacon.txt is read and treated as ciphertext; the fields
            ' set below are the parameters RijndaelSimple.Decrypt needs, and the plain result
            ' becomes stringadiconnessione. Without the file, stringadiconnessione keeps whatever
            ' value it already had.
            Dim colcia As System.IO.StreamReader
            colcia = New System.IO.StreamReader(Application.StartupPath & "\stringacon.txt")
            testone = colcia.ReadLine
            ' These values are module-level fields shared with the later decryption calls; in this
            ' method passPhrase is assigned only inside this branch, while the block before
            ' decripta assigns the other five again.
            passPhrase = "PASS_PHRASE_PLACEHOLDER"        ' can be any string
            saltValue = "SALT_PLACEHOLDER"        ' can be any string
            hashAlgorithm = "SHA1"             ' can be "MD5"
            passwordIterations = 2                  ' can be any number
            initVector = "IV_PLACEHOLDER16"    ' must be 16 bytes
            keySize = 256                ' can be 192 or 128
            ' Arguments go in the order ciphertext, pass phrase, salt, hash algorithm name,
            ' iteration count, initialization vector and key size in bits; decryption gives the
            ' right text only when every one of them matches what was used to encrypt the file.
            controlla = RijndaelSimple.Decrypt(testone, _
                                                                        passPhrase, _
                                                                        saltValue, _
                                                                        hashAlgorithm, _
                                                                        passwordIterations, _
                                                                        initVector, _
                                                                        keySize)
            stringadiconnessione = controlla
            colcia.Close()
        End If

        Dim cours As String = stringadiconnessione

        'promemoria pagamento localhost
        Dim cg As Date = CDate("16/01/2022")

        If (Today >= cg) Then
        End If


        Dim s As String
        ' The update check runs at most once per calendar day as judged by aggiornamento.txt: a
        ' file last written yesterday at 23:50 triggers ControllaVersione2, while one written
        ' earlier today skips it. Without the file no check is made here.
        If (System.IO.File.Exists(Application.StartupPath & "\aggiornamento.txt")) Then
            Dim dd As Date
            Dim modifiche As IO.FileInfo = _
My.Computer.FileSystem.GetFileInfo((Application.StartupPath & "\aggiornamento.txt"))

            ' Taking .Date drops the time of day, so any write during today counts as today.
            dd = modifiche.LastWriteTime.Date
            If (dd <> Today.Date) Then
                s = ControllaVersione2("")
            End If
        End If

        ' Only the file's presence matters; nothing here sets ledsempreacceso back to False, so
        ' without the file it keeps its earlier value.
        If (System.IO.File.Exists(Application.StartupPath & "\ledacceso.txt")) Then
            ledsempreacceso = True
        End If

        ' qui usato il file Badge.txt per togliere il badge come unica opzione
        Try
            ' The first line decides timbrasoloconbadge: "no" in any letter case gives False and
            ' any other text gives True. An empty file makes ReadLine return Nothing, ToLower then
            ' throws and the Catch sets True; without the file the field is left unchanged.
            If (System.IO.File.Exists(Application.StartupPath & "\Badge.txt")) Then

                Dim colciusi As System.IO.StreamReader
                colciusi = New System.IO.StreamReader(Application.StartupPath & "\Badge.txt")
                Dim badg As String
                badg = colciusi.ReadLine
                colciusi.Close()

                If badg.ToLower = "no" Then
                    timbrasoloconbadge = False
                Else
                    timbrasoloconbadge = True
                End If

            End If
        Catch ex As Exception
            timbrasoloconbadge = True
        End Try

        ' AgEl starts at "No" on every load; only the AgEl table read further down can raise it to
        ' "Si", which the live list-refresh setup near the end requires.
        AgEl = "No"

        ' SystemEvents.SessionEnding is a static event raised when the user logs off or Windows
        ' shuts down, so Handler_SessionEnding gets a chance to react; the subscription lasts for
        ' the life of the process unless it is removed.
        AddHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf Handler_SessionEnding
        usernome = Environment.UserName
        chiusura = False

        monitor2()
        pwAmm()

        ' avvialtri.txt holds up to two program paths, one per line. Before they are launched, one
        ' running process each named RilevatoreVirtuale2 or RilevatoreVirtuale3 is ended first.
        If System.IO.File.Exists(Application.StartupPath & "\avvialtri.txt") Then
            Dim avei As System.IO.StreamReader
            avei = New System.IO.StreamReader(Application.StartupPath & "\avvialtri.txt")
            Dim avviamento As String
            Dim listaprocessi() As Process
            Dim valueu As Short
            avviamento = avei.ReadLine
            ' GetProcessesByName compares against process names without the .exe extension, so the
            ' later lookups whose names include ".exe" match only a process whose name itself ends
            ' that way.
            listaprocessi = Process.GetProcessesByName("RilevatoreVirtuale2")
            ' UBound of an empty array is -1, so valueu >= 0 means at least one match; only the
            ' first match, index 0, is ended, and any further instances with that name keep
            ' running.
            valueu = UBound(listaprocessi)
            Try
                If valueu >= 0 Then
                    ' Kill requests termination and WaitForExit blocks until the process has gone,
                    ' then the thread sleeps one more second before the next lookup. Any failure,
                    ' such as access being denied or the process having already exited, is shown
                    ' in a message box and start-up goes on.
                    listaprocessi(0).Kill()
                    listaprocessi(0).WaitForExit()
                    Threading.Thread.Sleep(1000)
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            listaprocessi = Nothing

            listaprocessi = Process.GetProcessesByName("RilevatoreVirtuale3")
            valueu = UBound(listaprocessi)

            Try
                If valueu >= 0 Then
                    listaprocessi(0).Kill()
                    listaprocessi(0).WaitForExit()
                    Threading.Thread.Sleep(1000)
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            listaprocessi = Nothing

            listaprocessi = Process.GetProcessesByName("RilevatoreVirtuale3.exe")
            valueu = UBound(listaprocessi)

            Try
                If valueu >= 0 Then
                    listaprocessi(0).Kill()
                    listaprocessi(0).WaitForExit()
                    Threading.Thread.Sleep(1000)
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            listaprocessi = Nothing



            listaprocessi = Process.GetProcessesByName("RilevatoreVirtuale2.exe")
            valueu = UBound(listaprocessi)

            Try
                If valueu >= 0 Then
                    listaprocessi(0).Kill()
                    listaprocessi(0).WaitForExit()
                    Threading.Thread.Sleep(1000)
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

            Dim processo As New Process
            Dim nomefile As String
            ' The first line is used as the executable path exactly as written, with no existence
            ' check; an empty or missing line makes Start throw, and the error is only shown in a
            ' message box.
            nomefile = avviamento
            Try
                processo.StartInfo.FileName = nomefile
                ' Minimized asks the started program to open its first window minimized; the
                ' program itself may ignore the request.
                processo.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
                processo.StartInfo.CreateNoWindow = True
                processo.Start()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            ' The second line comes from the same still-open reader; a file with only one line
            ' yields Nothing here, and the second launch fails into its message box.
            avviamento = avei.ReadLine
            Dim processo2 As New Process
            nomefile = avviamento
            Try
                processo2.StartInfo.FileName = nomefile
                processo2.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
                processo2.StartInfo.CreateNoWindow = True
                processo2.Start()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

            avei.Close()
        End If

        ' The same derivation parameters as at the top are assigned again before decripta,
        ' whichever branch ran above. passPhrase is not among them, so that field holds the value
        ' from the stringacon.txt branch only when that branch ran in this load.
        saltValue = "SALT_PLACEHOLDER"        ' can be any string
        hashAlgorithm = "SHA1"             ' can be "MD5"
        passwordIterations = 2                  ' can be any number
        initVector = "IV_PLACEHOLDER16"    ' must be 16 bytes
        keySize = 256                ' can be 192 or 128
        'decifra la password per accedere alle impostazioni del programma
        decripta()

        Dim percorsoExe As String
        percorsoExe = Application.StartupPath

        ' destinazione is the data folder used by every database and data file below; when nothing
        ' has set it, it defaults to the GiorniPresenze folder beside the executable, for example
        ' X\GiorniPresenze when the program runs from folder X.
        If (destinazione = "") Then
            destinazione = percorsoExe & System.IO.Path.DirectorySeparatorChar & "GiorniPresenze"
        End If

        ' A configured folder that cannot be reached, for instance a network share that is
        ' offline, triggers a warning and a fall-back to the local GiorniPresenze folder; this
        ' method does not create that folder if it is missing.
        If (IO.Directory.Exists(destinazione)) Then
            'prosegui 
        Else
            MsgBox("ATTENZIONE La cartella predefinita non è accessibile, se si trova in un percorso di rete verificare accedervi e riaprire il programma")
            destinazione = percorsoExe & System.IO.Path.DirectorySeparatorChar & "GiorniPresenze"
        End If

        ' Runs after destinazione is resolved; the empty-string checks that follow give PrimoPiano
        ' and PassUscita the value "Si" when they are still empty afterwards.
        decriptaImpostazioni()  'decifra le impostazioni del programma

        If PrimoPiano = "" Then
            PrimoPiano = "Si"
        End If
        If PassUscita = "" Then
            PassUscita = "Si"
        End If

        ' PrimoPiano "Si", which is also the default, turns the window into a borderless maximized
        ' screen with no minimize or maximize box; any other value only enables the minimize box.
        If PrimoPiano <> "Si" Then
            Me.MinimizeBox = True
        Else
            'schermo intero
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.WindowState = FormWindowState.Maximized

        End If

        ' GroupBox2 is hidden on short primary screens: a height of 768 pixels keeps it, 600 hides
        ' it. The primary screen is measured even when the form opens on another monitor.
        Dim ss As Rectangle = Screen.PrimaryScreen.Bounds
        Dim hscreen As Integer
        hscreen = ss.Height
        If hscreen <= 660 Then
            GroupBox2.Visible = False
        End If

        trovaUscita()

        ' Tablet.txt shows Button2, sets opztablet and starts Timer25; without the file Button2 is
        ' hidden explicitly, whatever its designer visibility.
        If IO.File.Exists(Application.StartupPath & "\Tablet.txt") Then
            Me.Button2.Visible = True
            opztablet = True
            Timer25.Start()
        Else
            Me.Button2.Visible = False
        End If

        If (IO.File.Exists(Application.StartupPath & "\NonchiudereCom.txt")) Then
            NonchiudereCom = True
        End If

        ' AggFre.txt, and MailAddress.txt below, only start Timer37 and Timer43; their intervals
        ' are not set in this method.
        If (IO.File.Exists(Application.StartupPath & "\AggFre.txt")) Then
            Timer37.Start()
        End If

        ' ogni10 is reset to False first, so only ogni10.txt can turn it on during this load; the
        ' file also starts Timer38.
        ogni10 = False
        If (IO.File.Exists(Application.StartupPath & "\ogni10.txt")) Then
            ogni10 = True
            Timer38.Start()
        End If

        If (IO.File.Exists(Application.StartupPath & "\MailAddress.txt")) Then
            Timer43.Start()
        End If

        ' These steps set TimerGiorno to fire just after the next midnight: minutes since midnight
        ' are hour × 60 + minute, the rest of the 1440-minute day is turned into seconds plus one,
        ' then into milliseconds.
        Dim mikew As Integer
        Dim mikew2 As Integer
        Dim mikew3 As Integer
        mikew = Now.Minute
        mikew2 = Now.Hour
        ' Worked example: at 22:15 the count is 1335 minutes, 1440 − 1335 = 105 minutes remain,
        ' 105 × 60 + 1 = 6301 seconds, so the interval is 6,301,000 ms. The current seconds are
        ' ignored, so the tick lands between 00:00:01 and 00:01:00; at 00:00 the full 86,401
        ' seconds are used, which still fits in an Integer once in milliseconds.
        mikew3 = mikew2 * 60 + mikew
        mikew3 = (1440 - (mikew3))
        mikew3 = mikew3 * 60 + 1
        TimerGiorno.Interval = mikew3 * 1000
        TimerGiorno.Start()


        'faccio leggere il computer
        Try
            ' Looks for the first installed voice whose name-culture text contains "it-IT",
            ' selects it, fills the phrase table and sets parla to True. With no such voice parla
            ' is not set here and the phrases stay Nothing; any exception, such as speech not
            ' being available, is swallowed and start-up continues.
            Dim synthFemale As New Speech.Synthesis.SpeechSynthesizer()
            ' The synthesizer that parlapure speaks with, and its phrases 1 to 15.
            speaker = synthFemale
            ' ReDim to 15 gives indices 0 to 15; index 0 is never filled, so each phrase's index
            ' is its message number from 1 to 15.
            ReDim frasidadire(15)

            Dim voci As ObjectModel.ReadOnlyCollection(Of Speech.Synthesis.InstalledVoice) = synthFemale.GetInstalledVoices()
            Dim stringa As String = ""
            Dim intt As Integer

            For intt = 0 To voci.Count - 1
                ' The text is rebuilt for each voice rather than accumulated, so the "it-IT" test
                ' sees only the current voice's name and culture.
                stringa = voci(intt).VoiceInfo.Name & "-" & voci(intt).VoiceInfo.Culture.ToString & vbCrLf
                If stringa.IndexOf("it-IT") <> -1 Then
                    parla = True

                    frasidadire(1) = "Timbratura in orario bloccato" '"Unauthorized time attendance"
                    frasidadire(2) = "Utente non registrato" '"Unknow enrollment"
                    frasidadire(3) = "Superamento limite versione Free" '"Free version member"
                    frasidadire(4) = "Accesso in orario non consentito" '"Unauthorized access time"
                    frasidadire(5) = "Superato il limite di entrate" '"Entrance limit exceeded"

                    frasidadire(6) = "Impronta non riconosciuta" '"Fingerprint not recognized"
                    frasidadire(7) = "due timbrature stessa persona troppo vicine" '"due timbrature stessa persona troppo vicine"
                    frasidadire(8) = "Uscita non consentita" '"Unauthorized exit"
                    frasidadire(9) = "Errore salvataggio timbratura" '"Attendance persistence error"
                    frasidadire(10) = "Entrata non consentita" '"Unauthorized entrance"

                    frasidadire(11) = "Si avvicina una scadenza" '"Payment program will expire soon"
                    frasidadire(12) = "Abbonamento scaduto" '"Payment program expired"
                    frasidadire(13) = "Entrata " '"Entrance"
                    frasidadire(14) = "Uscita " '"Exit"
                    frasidadire(15) = "Errore lettura badge" '"Reader error"

                    ' SpeechSynthesizer takes Rate from −10 to 10 and Volume from 0 to 100, so
                    ' these give a slightly faster than normal pace at full volume; Exit For then
                    ' keeps the first matching voice.
                    speaker.Rate = Convert.ToInt32(1)
                    speaker.Volume = Convert.ToInt32(100)
                    speaker.SelectVoice(voci(intt).VoiceInfo.Name)
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

        If (System.IO.File.Exists(Application.StartupPath & "\tastiera.txt")) Then
            'tastiera!!!
            Button20.Visible = True
        End If

        ' Button202 is moved to Y 430 before centra runs, so centra acts on the button at that
        ' height.
        If (System.IO.File.Exists(Application.StartupPath & "\tastiera2.txt")) Then
            'tastiera!!!
            Button202.Visible = True
            Button202.Location = New Drawing.Point(Button202.Location.X, 430)
            centra(Button202)
        End If

        ' sincronizza.txt gives SincroID on its first line and SincroPercorso on its second; a
        ' missing second line leaves SincroPercorso as Nothing. vaiDiSincro runs once now and
        ' Timer35 is started for later runs.
        If (IO.File.Exists(Application.StartupPath & "\sincronizza.txt")) Then
            Dim leggisincro As System.IO.StreamReader
            leggisincro = New System.IO.StreamReader(Application.StartupPath & "\sincronizza.txt")
            Dim Sincro As String
            Sincro = leggisincro.ReadLine()
            SincroID = Sincro
            SincroPercorso = leggisincro.ReadLine()
            leggisincro.Close()
            vaiDiSincro()
            Timer35.Start()
        End If


        ' The pc-net layout swaps the prompt for a card message, shows today's date in a 45-point
        ' Label5 and rearranges panel and picture; each new location is computed from another
        ' control's location at that moment, so the statement order decides the result.
        If (System.IO.File.Exists(Application.StartupPath & "\pc-net.txt")) Then
            Label4.Text = "MOSTRARE LA TESSERA PER ACCEDERE"
            Label1.Text = ""
            Dim commessadig As String

            ' The date text keeps the day unpadded and pads the month to two digits: day 5 of
            ' month 3 gives "5/03/" followed by the year, day 12 of month 11 gives "12/11/" and
            ' the year.
            commessadig = Today.Day & "/"
            If Today.Month < 10 Then
                commessadig = commessadig & "0" & Today.Month & "/" & Today.Year
            Else
                commessadig = commessadig & Today.Month & "/" & Today.Year
            End If

            ' Panel1 is widened to 500 and then set to 238 before its position is used, so only
            ' the final 238 lasts.
            Panel1.Width = 500

            Label5.Visible = True
            Label5.Font = New System.Drawing.Font(Label5.Font.FontFamily, 45)
            Label5.Text = commessadig
            coloresfondo = Drawing.Color.White
            Button1.Visible = False
            Panel1.Width = 238
            ' Order matters here: PictureBox1 takes Label4's old position before Label4 moves,
            ' Label5 goes 20 pixels above Panel1's old position before Panel1 moves to (320, 199),
            ' and Label4 then lands 70 left of and 30 above the new Panel1 position, at (250,
            ' 169).
            PictureBox1.Location = New Drawing.Point(Label4.Location.X, Label4.Location.Y)
            Label5.Location = New Drawing.Point(Panel1.Location.X, Panel1.Location.Y - 20)
            Panel1.Location = New Drawing.Point(320, 199)
            Label4.Location = New Drawing.Point(Panel1.Location.X - 70, (Panel1.Location.Y - 30))
            Timer17.Start()
        End If

        'operazioni dimensionali grafiche all'avvio
        centra(Label4)
        ' These centering calls come after every flag-driven layout change above, so they act on
        ' the positions and sizes those branches left.
        centra(Label5)
        centra(Label2)
        centra(Label11)
        centra(Label3)
        centra(PictureBox1)
        centra(Panel1)
        centra(Panel2)
        dimensioniLista()
        centra(GroupBox2)

        ' The side box is sized from the form height at this moment: GroupBox1 is 70 pixels
        ' shorter and ListBox1 106 shorter, so a 768-pixel form gives 698 and 662.
        Dim vaxc As Integer = Me.Height 'dimesione della box laterale con lista, rubrica e impostazioni
        GroupBox1.Height = vaxc - 70
        ListBox1.Height = vaxc - 106
        ' OwnerDrawFixed means the list items are painted by the form's DrawItem handling rather
        ' than by the control, all at the same ItemHeight.
        ListBox1.DrawMode = DrawMode.OwnerDrawFixed
        label3.Text = ""
        ' maxComm starts at 5; the Versione check later raises it to 20000 and one Op.txt branch
        ' to 30000, so this value stays only when neither applies.
        maxComm = 5 ' da impostazione commessa futura

        controllaPassword2()
        ' Errori tables live in two files, one beside the executable and one in destinazione. When
        ' the local table exists, the data-folder table is trimmed to its newest 2000 rows or
        ' created, then the local one is trimmed to its newest 1000; when the local table is
        ' missing, the CREATE statement is sent to both files.
        If GestioneDB.controlla("SELECT * FROM [Errori]", (Application.StartupPath & "\Errori.s3db")) = True Then
            'prosegui
            If GestioneDB.controlla("SELECT * FROM [Errori]", (destinazione & "\Errori.s3db")) = True Then
                Try
                    Dim ds As DataSet = New DataSet
                    ds = GestioneDB.Seleziona("SELECT * FROM [Errori] order by ID DESC", (destinazione & "\Errori.s3db"), "")
                    Dim num As Integer = ds.Tables(0).Rows.Count()
                    ' Rows come newest first, so row 1999 is the 2000th newest ID. Deleting every
                    ' smaller ID keeps exactly the newest 2000 rows. X is Long, so IDs of any
                    ' size fit.
                    If num > 2000 Then
                        Dim X As Long
                        X = ds.Tables(0).Rows(1999)(0)
                        ' X is a number, so concatenating it into the DELETE needs no quoting.
                        GestioneDB.Aggiorna("DELETE FROM [Errori] WHERE ID < " & X, (destinazione & "\Errori.s3db"), "")
                    End If
                Catch ex As Exception

                End Try
            Else
                Dim comando As String
                comando = "CREATE TABLE [Errori] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Data] VARCHAR(20) NULL, [Categoris] VARCHAR(50) NULL, [Descrizione] TEXT NULL);"
                ' A data-folder file without the table gets it created but not trimmed on this
                ' load; trimming starts on a later load once rows exist.
                GestioneDB.Aggiorna(comando, (destinazione & "\Errori.s3db"), "")
            End If
            Try
                Dim ds As DataSet = New DataSet
                ds = GestioneDB.Seleziona("SELECT * FROM [Errori] order by ID DESC", (Application.StartupPath & "\Errori.s3db"), "")
                Dim num As Integer = ds.Tables(0).Rows.Count()
                If num > 1000 Then
                    Dim x As Long
                    ' Same trim with a 1000-row limit. Example: 1500 rows with IDs 1 to 1500 put
                    ' ID 501 at row 999, and deleting IDs below 501 leaves the 1000 rows 501 to
                    ' 1500; gaps in the IDs do not matter because the cut-off comes from an actual
                    ' row.
                    x = ds.Tables(0).Rows(999)(0)
                    GestioneDB.Aggiorna("DELETE FROM [Errori] WHERE ID < " & x, (Application.StartupPath & "\Errori.s3db"), "")
                End If
            Catch ex As Exception
                Dim esitoPulizia As Boolean
                esitoPulizia = False
            End Try
        Else
            Dim comando As String
            comando = "CREATE TABLE [Errori] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Data] VARCHAR(20) NULL, [Categoris] VARCHAR(50) NULL, [Descrizione] TEXT NULL);"
            GestioneDB.Aggiorna(comando, (Application.StartupPath & "\Errori.s3db"), "")
            GestioneDB.Aggiorna(comando, (destinazione & "\Errori.s3db"), "")
        End If


        'qui scadenze
        If GestioneDB.controlla("SELECT * FROM [Scadenze]", (destinazione & "\DB.s3db")) = True Then
            ' vaidiscadenze runs only when the Scadenze table already exists; on the load that
            ' creates the table it is skipped.
            vaidiscadenze()
        Else
            Dim commando As String
            commando = "CREATE TABLE [Scadenze] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Nominativo] vARCHAR(100)  NULL, [Descrizione] vARCHAR(100)  NULL, [Anno] INTEGER  NULL, [mese] INTEGER  NULL, [giorno] INTEGER  NULL, [Preavviso] INTEGER  NULL, [Avviso] vARCHAR(25)  NULL);"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If

        'Creo elenco orari relè
        If GestioneDB.controlla("SELECT * FROM [OrariRele]", (destinazione & "\DB.s3db")) = True Then

        Else
            Dim commando As String
            commando = "CREATE TABLE [OrariRele] ([ID] INTEGER  PRIMARY KEY NOT NULL, [Giorno] vARCHAR(3)  NULL, [Ora] INTEGER NULL, [Minuto] INTEGER  NULL, [Rele] vARCHAR(10)  NULL, [Secondi] intEGER  NULL );"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If


        ' CommesseInOut is created without QTA, Causale and Riapertura, so on a new file the three
        ' column checks below add them straight away, and new and older files end with the same
        ' columns.
        If GestioneDB.controlla("SELECT * FROM [CommesseInOut]", (destinazione & "\InOut.s3db")) = True Then

        Else
            Dim commando As String
            commando = "CREATE TABLE [CommesseInOut] ([ID] INTEGER  PRIMARY KEY NOT NULL, [Codice] vARCHAR(6)  NULL, [Descrizione] vARCHAR(26)  NULL, [CodDip] vARCHAR(6)  NULL, [Nome] vARCHAR(26)  NULL, [IO] vARCHAR(1)  NULL , [Data] vARCHAR(26)  NULL, [Caricato] vARCHAR(1)  NULL);"
            GestioneDB.Aggiorna(commando, (destinazione & "\InOut.s3db"), "")
        End If

        If GestioneDB.controlla("SELECT [QTA] FROM [CommesseInOut]", (destinazione & "\InOut.s3db")) = True Then

        Else
            Dim commando As String
            commando = "ALTER TABLE [CommesseInOut] ADD [QTA] numeric NULL"
            GestioneDB.Aggiorna(commando, (destinazione & "\InOut.s3db"), "")
        End If

        If GestioneDB.controlla("SELECT [Causale] FROM [CommesseInOut]", (destinazione & "\InOut.s3db")) = True Then

        Else
            Dim commando As String
            commando = "ALTER TABLE [CommesseInOut] ADD [Causale] varchar(10) null"
            GestioneDB.Aggiorna(commando, (destinazione & "\InOut.s3db"), "")
        End If

        If GestioneDB.controlla("SELECT [Riapertura] FROM [CommesseInOut]", (destinazione & "\InOut.s3db")) = True Then

        Else
            Dim commando As String
            commando = "ALTER TABLE [CommesseInOut] ADD [Riapertura] varchar(10) null"
            GestioneDB.Aggiorna(commando, (destinazione & "\InOut.s3db"), "")
        End If


        'creo elenco aggregati
        If GestioneDB.controlla("SELECT * FROM [abbinamenti]", (destinazione & "\DB.s3db")) = True Then
            ' aggaggregati is called only when the abbinamenti table already existed before this
            ' load.
            aggaggregati()
        Else
            Dim commando As String
            commando = "CREATE TABLE [abbinamenti] ([ID] INTEGER  PRIMARY KEY NOT NULL, [Abbinamento] vARCHAR(15)  NULL);"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If


        'qui sistemare il Db elenco ospiti
        If GestioneDB.controlla("SELECT * FROM [ElencoOspiti]", (destinazione & "\DB.s3db")) = True Then

        Else
            Dim commando As String
            commando = "CREATE TABLE [ElencoOspiti] ([Codice] vARCHAR(6)  NULL, [Nominativo] vARCHAR(26) NULL, [Password] vARCHAR(6)  NULL, [CodiceFiscale] vARCHAR(16)  NULL);"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If


        If GestioneDB.controlla("SELECT [relesingolo] FROM [comelettrico]", (destinazione & "\db.s3db")) = True Then

        Else
            Dim commando As String
            commando = "ALTER TABLE [comelettrico] ADD [relesingolo] varchar(2)  null"
            GestioneDB.Aggiorna(commando, (destinazione & "\db.s3db"), "")
        End If

        ' The Ospite row with the highest ID is read and its second column compared with "Si"; a
        ' match reveals Button8 at Y 220 and sets ospite. A newly created table gets one row with
        ' empty values, so the button stays hidden until that column holds "Si".
        If GestioneDB.controlla("SELECT * FROM [Ospite]", (destinazione & "\DB.s3db")) = True Then
            Dim ds As DataSet = New DataSet
            ds = GestioneDB.Seleziona("SELECT * FROM [Ospite] order by ID DESC", (destinazione & "\DB.s3db"), "")
            If (ds.Tables(0).Rows(0)(1).ToString()) = "Si" Then 'è entrato almeno un ospite

                Button8.Visible = True
                ospite = True
                Button8.Location = New Drawing.Point(Button8.Location.X, 220)
                centra(Button8)

            End If
        Else
            Dim commando As String
            commando = "CREATE TABLE [Ospite] ([ID] INTEGER  PRIMARY KEY NOT NULL, [op1] vARCHAR(9)  NULL, [op2] vARCHAR(9)  NULL, [op3] vARCHAR(9)  NULL);"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "INSERT INTO [Ospite] ([ID], op1, op2, op3) VALUES (1, '', '', '');"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If

        Try

            'errrori
            Dim infsuxmod2 As New IO.FileInfo(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt")

            ' Errore.txt in the data folder is deleted once it passes 2,000,000 bytes; when the
            ' file does not exist, FileInfo.Length throws FileNotFoundException and the empty
            ' Catch leaves things as they are.
            Dim lengthsuxmod2 As Long = infsuxmod2.Length
            If lengthsuxmod2 > 2000000 Then
                IO.File.Delete(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt")
            End If
        Catch ex As Exception

        End Try


        'controllo separator
        separatoree = ":"

        Dim pc As Boolean = passwordProva("")

        ' separatoree is set to ":" just before, so that is the starting value controllaSeparator
        ' sees; oravilla near the end is built from whatever separator the field holds afterwards.
        controllaSeparator()


        ' Versione "1" lifts maxDip and maxComm to 20000; any other value shows Panel3 and caps
        ' maxDip at 3, leaving maxComm at 5 unless an Op.txt branch changes it.
        If Versione = "1" Then
            maxDip = 20000
            maxComm = 20000
        Else
            Panel3.Visible = True
            maxDip = 3
        End If

        'qui per capire quale esclusione deve eseguire il backup automatico
        If IO.File.Exists(Application.StartupPath & "\escludi.txt") Then
            ' The first line of escludi.txt goes into both backupAuto and escludi. AutoBackup.txt,
            ' read later, overwrites backupAuto, and one Op.txt branch overwrites escludi, so when
            ' those apply only the other field keeps this line.
            Dim legg As System.IO.StreamReader
            legg = New System.IO.StreamReader(Application.StartupPath & "\escludi.txt")
            Dim ok As String
            ok = legg.ReadLine
            backupAuto = ok
            legg.Close()
            escludi = ok
        End If


        If (IO.File.Exists(Application.StartupPath & "\colata.txt")) Then
            TextBox1.PasswordChar = ""
        End If
        ' conf_db.txt runs PcNetScarico2 immediately and reveals its menu item.
        If (IO.File.Exists(Application.StartupPath & "\conf_db.txt")) Then
            PcNetScarico2()
            PCNetToolStripMenuItem.Visible = True
        End If

        ' Villa.txt and bari.txt both write opzioneX; bari.txt is checked second so it wins when
        ' both exist, and an Op.txt branch that sets opzioneX overrides either. oggiX stores
        ' today's date as text.
        If (IO.File.Exists(Application.StartupPath & "\Villa.txt")) Then
            opzioneX = "Villa"
            oggiX = Today.ToString
        End If

        If (IO.File.Exists(Application.StartupPath & "\bari.txt")) Then
            opzioneX = "bari"
        End If

        ' SelezioneNominativi.txt is read from the data folder, not the program folder. If
        ' ReadLine fails, oksel stays Nothing, which VB compares as an empty string, so Button26
        ' stays hidden.
        If (IO.File.Exists(destinazione & "\SelezioneNominativi.txt")) Then
            Dim leggi2s As System.IO.StreamReader
            leggi2s = New System.IO.StreamReader(destinazione & "\SelezioneNominativi.txt")
            Dim oksel As String
            Try
                oksel = leggi2s.ReadLine
            Catch ex As Exception


            End Try
            leggi2s.Close()
            If (oksel = "Si") Then
                Button26.Visible = True
                Button26.Location = New Drawing.Point(Button26.Location.X, 255)
                centra(Button26)
            End If
        End If


        ' The è64.txt marker makes this block run once per program folder: without it a message is
        ' shown, è64bit.exe is started and given up to two seconds before being killed, and the
        ' Finally writes the marker whether or not the launch worked.
        If (System.IO.File.Exists(Application.StartupPath & "\è64.txt")) Then

        Else
            Try
                MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg2").InnerText.Trim)
                Dim processo As New Process
                Dim nomefile As String
                nomefile = Application.StartupPath & "\è64bit.exe"
                processo.StartInfo.FileName = nomefile
                processo.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
                processo.StartInfo.CreateNoWindow = True
                processo.Start()
                Me.Focus()
                ' WaitForExit(2000) returns after at most two seconds; HasExited then tells
                ' whether the helper finished or has to be killed.
                processo.WaitForExit(2000)
                If processo.HasExited = False Then
                    processo.Kill()
                End If

                processo.Close()

            Catch ex As Exception

            Finally
                If (File.Exists(Application.StartupPath & "\è64.txt")) Then

                Else
                    Dim ecrivain2 As New StreamWriter(Application.StartupPath & "\è64.txt")
                    ecrivain2.WriteLine("falso")
                    ecrivain2.Close()
                End If
            End Try
            ' This yes-or-no prompt also appears only on the load that creates the marker; Yes
            ' hands a web address to Process.Start, which opens it with the system's default
            ' handler.
            If (MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg3").InnerText.Trim, MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                Dim processo2 As New Process
                System.Diagnostics.Process.Start("https://www.youtube.com/watch?v=bbblUGSWXSo")
            End If
        End If

        If (System.IO.File.Exists(Application.StartupPath & "\AutoBackup.txt")) Then

            ' AutoBackup.txt's first line replaces backupAuto, including any value taken from
            ' escludi.txt.
            Dim leggiAuto As System.IO.StreamReader
            leggiAuto = New System.IO.StreamReader(Application.StartupPath & "\AutoBackup.txt")
            Dim okAuto As String
            okAuto = leggiAuto.ReadLine
            backupAuto = okAuto
            leggiAuto.Close()

        End If


        ' Op.txt's first line is stored in OpzioneCliente and compared, exactly and
        ' case-sensitively, with a fixed list of values; each matching branch restyles the screen,
        ' sets opzioneX or other flags, starts timers or creates tables. A value with no branch
        ' only sets OpzioneCliente. Later checks in this method read opzioneX and OpzioneCliente
        ' as left here.
        If (System.IO.File.Exists(Application.StartupPath & "\Op.txt")) Then

            Dim legg As System.IO.StreamReader
            legg = New System.IO.StreamReader(Application.StartupPath & "\Op.txt")
            Dim ok As String
            ok = legg.ReadLine
            OpzioneCliente = ok
            legg.Close()

            If ok = "Valrirex" Then
                PictureBox1.Visible = False
                Label4.Text = "VALRIREX"
                ' This branch hides the logo and turns Label4 into a fixed 48-point bold red
                ' banner, built on Label3's font family.
                Dim FontPicForm1 As New Font(Label3.Font.FontFamily, 48, FontStyle.Bold)
                Label4.Font = FontPicForm1
                Label4.ForeColor = Color.Red
                centra(Label4)
            ElseIf ok = "norsaria" Then
                Dim FontPicForm1 As New Font(Label3.Font.FontFamily, 28, Label3.Font.Style)
                Label3.Font = FontPicForm1
                opzioneX = "norsaria"
            ElseIf ok = "calnero" Then
                opzioneX = "calnero"
            ElseIf ok = "bluetooth" Then
                bluetooth = True
            ElseIf ok = "renrevan" Then
                opzioneX = "renrevan"
            ElseIf ok = "Prinonia" Then
                ' New Bitmap reads the image from the program folder and, by GDI+ rules, keeps the
                ' file open for as long as the bitmap lives; a missing file makes the constructor
                ' throw.
                PictureBox1.Image = New Bitmap(Application.StartupPath & IO.Path.DirectorySeparatorChar & "TECNO.jpg")
                centra(PictureBox1)
                MenuStrip1.Visible = False
                ' maxComm is raised to 30000 after the Versione check has run, so this branch's
                ' value wins.
                maxComm = 30000
                Rompi = "Prinonia"
                Button3.Visible = True
            ElseIf ok = "CasermaServer" Then
                ' The server and client options start different timers; the client branch also
                ' reads the first line of dbserver.txt into dbserver, opening the file without an
                ' existence check.
                TimerCaserma.Start()
                opzioneX = "CasermaServer"
            ElseIf ok = "CasermaClient" Then

                Dim dbserverclient As System.IO.StreamReader
                dbserverclient = New System.IO.StreamReader(Application.StartupPath & "\dbserver.txt")

                dbserver = dbserverclient.ReadLine
                dbserverclient.Close()

                TimerCasermaClient.Start()
                opzioneX = "CasermaClient"

            ElseIf ok = "Tino" Then

                PictureBox1.Image = New Bitmap(Application.StartupPath & IO.Path.DirectorySeparatorChar & "Logo_tino.jpg")
                centra(PictureBox1)
                Label4.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label4.1").InnerText.Trim
                centra(Label4)
            ElseIf ok = "MT" Then
                MT = True
            ElseIf ok = "weltaria" Then
                solocodice = True
            ElseIf ok = "quarorix" Then
                opzioneX = "quarorix"
            ElseIf ok = "shadow" Then
                PictureBox1.Image = New Bitmap(Application.StartupPath & IO.Path.DirectorySeparatorChar & "sha.jpg")
                centra(PictureBox1)
                opzioneX = "shadow"
                Label4.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label4.2").InnerText.Trim
                centra(Label4)
                Panel3.Visible = False
                Me.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Me.1").InnerText.Trim
            ElseIf ok = "aru" Then
                Label4.Visible = True
                Label1.Text = "Passare il badge"
                opzioneX = "aru"
                GroupBox2.Visible = False
                PictureBox1.Visible = False
                Label4.Text = Today
                Label4.ForeColor = Color.Red
                Dim FontPicForm1 As New Font(Label3.Font.FontFamily, 58, Label3.Font.Style)
                Label4.Font = FontPicForm1
                Label2.Font = FontPicForm1
                centra(Label4)
                centra(Label2)

            ElseIf ok = "fenrito" Then
                Label4.Visible = False
                Label1.Text = ""
                GroupBox2.Visible = False
                PictureBox1.Visible = False

                Dim widthPnl As Integer = Panel1.Width
                ' Panel1 is placed left of the horizontal middle: eqls is half the free width,
                ' clamped to at least 232, and the panel goes 150 to its left. A 1366-pixel form
                ' with a 238-pixel panel gives 564 and X 414; a 600-pixel form gives 181, clamped
                ' to 232, so X 82.
                Dim eqls As Integer = (Me.Width - widthPnl) / 2
                If eqls < 232 Then
                    eqls = 232
                End If
                Panel1.Location = New Drawing.Point(eqls - 150, Panel1.Location.Y)
                Dim FontPicForm1 As New Font(Label3.Font.FontFamily, 28, Label3.Font.Style)
                Label3.Font = FontPicForm1
            ElseIf ok = "CP" Then
                PictureBox1.Image = New Bitmap(Application.StartupPath & IO.Path.DirectorySeparatorChar & "LogoCP.jpg")
                centra(PictureBox1)
                Label4.Visible = False
                opzioneX = "CP"
                ' escludi is replaced with a fixed text here, overriding what escludi.txt gave it.
                escludi = "https://portale.example/anagrafica/publicview/"
                Button8.Text = "Ospite"
                If (File.Exists(Application.StartupPath & "\messaggiopers.txt")) Then
                    Dim FontPicForm1 As New Font(Label3.Font.FontFamily, 28, Label3.Font.Style)
                    Label3.Font = FontPicForm1
                End If
                If (File.Exists(Application.StartupPath & "\green.txt")) Then
                    Button37.Visible = True
                    centra(Button37)
                End If

                ' Button28 goes to the lower right corner, and Timer42 and Timer45 are started in
                ' this method only for this option.
                inbassoadestra(Button28)
                Button28.Visible = True
                Timer42.Start()
                Timer45.Start()
            ElseIf ok = "CPTalnetec" Then
                PictureBox1.Image = New Bitmap(Application.StartupPath & IO.Path.DirectorySeparatorChar & "LogoCP.jpg")
                centra(PictureBox1)
                Label4.Visible = False
                ' This branch sets opzioneX to "CP" rather than to its own name, so every later
                ' opzioneX = "CP" check treats both options alike.
                opzioneX = "CP"
                Button18.Visible = True
                centra(Button18)
                Button8.Text = "Ospite"
            ElseIf ok = "Wellero" Then
                opzioneX = "Wellero"


            ElseIf ok = "WelleroMarsiglia" Then
                opzioneX = "WelleroMarsiglia"

                Timer44.Start()

            ElseIf ok = "Bridetor&Solrevan" Then
                PictureBox1.Image = New Bitmap(Application.StartupPath & IO.Path.DirectorySeparatorChar & "Bridetor&Solrevan.jpg")
                Label4.Text = "Bridetor&Solrevan"
                centra(PictureBox1)
                centra(Label4)
                EsportazioneDatiToolStripMenuItem.Visible = True
            ElseIf ok = "Zentalix" Then
                OpzioneCliente = "Zentalix"
                opzioneX = "Zentalix"
                Dim lettoreElenco As System.IO.StreamReader
                ' The first line of elenco.csv in the data folder is split on ";" and
                ' aggiornaelencodacsv runs only when it has exactly four fields: "a;b;c;d" gives
                ' UBound 3 and imports, "a;b;c" gives 2 and does not. An empty first line gives
                ' one field; a missing file makes the StreamReader throw.
                lettoreElenco = New System.IO.StreamReader(destinazione & "\elenco.csv")
                Dim primaRiga As String
                primaRiga = lettoreElenco.ReadLine()

                Dim campiPrimaRiga() As String = primaRiga.Split(";")
                lettoreElenco.Close()
                If UBound(campiPrimaRiga) = 3 Then
                    aggiornaelencodacsv()
                End If

            ElseIf ok = "milavo" Then

                PictureBox1.Visible = False

                Label4.Visible = False

                opzioneX = "milavo"
                ' Both buttons are 250 by 100; Button14 is centred and Button15 is placed 260
                ' pixels further right, a 10-pixel gap after Button14, keeping Button15's own Y.
                Button14.Visible = True
                Button14.Width = 250
                Button14.Height = 100
                centra(Button14)
                Button15.Visible = True
                Button15.Width = 250
                Button15.Height = 100
                Button15.Location = New Drawing.Point(Button14.Location.X + 260, Button15.Location.Y)

            ElseIf ok = "gardenia" Then
                opzioneX = "gardenia"
                If (IO.File.Exists(Application.StartupPath & "\eventi.txt")) Then
                    Button19.Visible = True
                    centra(Button19)
                End If

                ' Two options need the idbadge table in the InOut file and create it when absent;
                ' this one then starts TimerGardenia and also runs its method once right away.
                If GestioneDB.controlla("SELECT * FROM [idbadge]", (destinazione & "\InOut.s3db")) = True Then
                Else
                    Dim sql As String
                    sql = "CREATE TABLE [idbadge] ([ID] INTEGER  PRIMARY KEY NOT NULL, [badge] vARCHAR(30)  NULL, [DataOra] vARCHAR(30) NULL);"
                    GestioneDB.Aggiorna(sql, (destinazione & "\InOut.s3db"), "")
                End If

                TimerGardenia.Start()
                gardenia()
            ElseIf ok = "karonn" Then
                If (GestioneDB.controlla("SELECT * FROM [idbadge]", (destinazione & "\InOut.s3db")) = True) Then
                Else
                    Dim sql As String
                    sql = "CREATE TABLE [idbadge] ([ID] INTEGER  PRIMARY KEY NOT NULL, [badge] vARCHAR(30)  NULL, [DataOra] vARCHAR(30) NULL);"
                    GestioneDB.Aggiorna(sql, (destinazione & "\InOut.s3db"), "")
                End If

                opzioneX = "karonn"
                avviaKaron()
            ElseIf ok = "corsiInOut" Then
                opzioneX = "corsiInOut"
                Button21.Visible = True

                centra(Button21)
            ElseIf ok = "selneviosrl" Then
                opzioneX = "selneviosrl"
                DataGridView1.Visible = True
                DataGridView1.Location = New Drawing.Point(2, 27)
                Dim vaxz As Integer = Me.Height 'dimesione della box laterale con lista, rubrica e impostazioni
                DataGridView1.Height = vaxz - 70

                ' dimensioni.txt sets the grid width from line one, converted implicitly to
                ' Integer so non-numeric text throws, then reads caratterelista and
                ' caratterecommesse. The list size maps to ListBox1.ItemHeight as size plus 6 for
                ' 10, 12, 14 and 16; any other size leaves ItemHeight unchanged.
                If (IO.File.Exists(Application.StartupPath & "\dimensioni.txt")) Then
                    Dim dimficha As System.IO.StreamReader
                    dimficha = New System.IO.StreamReader(Application.StartupPath & "\dimensioni.txt")
                    Dim dimi As String
                    Dim dimi2 As Integer
                    dimi = dimficha.ReadLine
                    dimi2 = dimi
                    caratterelista = dimficha.ReadLine
                    caratterecommesse = dimficha.ReadLine
                    dimficha.Close()
                    DataGridView1.Width = dimi2
                    If caratterelista = 10 Then
                        ListBox1.ItemHeight = 16
                    ElseIf caratterelista = 12 Then
                        ListBox1.ItemHeight = 18
                    ElseIf caratterelista = 14 Then
                        ListBox1.ItemHeight = 20
                    ElseIf caratterelista = 16 Then
                        ListBox1.ItemHeight = 22
                    End If
                End If
            ElseIf ok = "selvivik" Then
                opzioneX = "selvivik"

                ' Setting VisuPers to "No" here makes the VisuPers check further down hide
                ' GroupBox1, since "No" matches none of its list modes.
                VisuPers = "No"
                DataGridView1.Visible = True
                DataGridView1.Location = New Drawing.Point(2, 27)
                Dim vaxz As Integer = Me.Height 'dimesione della box laterale con lista, rubrica e impostazioni
                DataGridView1.Height = vaxz - 70
                Button16.Visible = True
                Button17.Visible = True
            ElseIf ok = "spaziozenrator" Then
                opzioneX = "spaziozenrator"
                CorsiToolStripMenuItem.Visible = True
                If GestioneDB.controlla("SELECT * FROM [Corsi]", (destinazione & "\DB.s3db")) = True Then
                Else
                    Dim sql As String
                    sql = "CREATE TABLE [Corsi] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [CodiceCorso] VARCHAR(8) NOT NULL, [Titolo] varchar(25) NOT NULL, [Data] varchar(10) NOT NULL);"
                    GestioneDB.Aggiorna(sql, (destinazione & "\DB.s3db"), "")
                End If
            ElseIf ok = "telvivik" Then
                opzioneX = "telvivik"
            ElseIf ok = "meltalio" Then
                PictureBox1.Image = New Bitmap(Application.StartupPath & IO.Path.DirectorySeparatorChar & "daltavio.png")
                centra(PictureBox1)
                opzioneX = "meltalio"
            ElseIf ok = "zalnorel" Then
                opzioneX = "zalnorel"
            ElseIf ok = "verdi" Then
                opzioneX = "verdi"
            ElseIf ok = "rendalor" Then
                opzioneX = "rendalor"
            ElseIf ok = "lorrano" Then
                opzioneX = "lorrano"

                Dim okok As String
                okok = "Select * from elenco"
                Dim ds As DataSet = New DataSet
                Dim i As Integer
                ds = GestioneDB.Seleziona(okok, (destinazione & "\DB.s3db"), "")
                numerorighetelica = ds.Tables(0).Rows.Count
                ' The matrix gets one row per elenco row and four columns, indices 0 to 3, of
                ' which only the first two are filled here from the first two columns of the
                ' query.
                ReDim matricetelica(numerorighetelica - 1, 3)
                primocontrollotelica = True
                For i = 0 To numerorighetelica - 1
                    matricetelica(i, 0) = ds.Tables(0).Rows(i)(0).ToString
                    matricetelica(i, 1) = ds.Tables(0).Rows(i)(1).ToString
                Next
                ' The address and subject files are each optional: a missing or unreadable file
                ' sets mailtelica or testotelica to an empty string.
                Try
                    legg = New System.IO.StreamReader(Application.StartupPath & "\IndirizzoLorrano.txt")
                    mailtelica = legg.ReadLine
                    legg.Close()
                Catch ex As Exception
                    mailtelica = ""

                End Try
                Try
                    legg = New System.IO.StreamReader(Application.StartupPath & "\OggettoLorrano.txt")
                    testotelica = legg.ReadLine
                    legg.Close()
                Catch ex As Exception
                    testotelica = ""
                End Try
                RichTextBox1.Font = New Drawing.Font("Tahoma", 16, FontStyle.Bold)

                AlertCommesseToolStripMenuItem.Visible = True
                Timer49.Start()
            ElseIf ok = "valnora" Then
                opzioneX = "valnora"

                Label1.Text = "Inserire Codice Operatore" & vbCrLf & "o codice articolo"
                ' The string "65" is converted implicitly to the Integer height 65.
                Panel1.Height() = "65"
                Try
                    ' mostrapulsante.txt's first line "si", exactly in lower case, shows Button40
                    ' and any other text hides it; a missing file is caught and leaves the button
                    ' as it was.
                    Dim leggibutton As New IO.StreamReader(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "mostrapulsante.txt")
                    Dim cv As String
                    cv = leggibutton.ReadLine
                    leggibutton.Close()
                    If cv = "si" Then
                        Button40.Visible = True
                        centra(Button40)
                    Else
                        Button40.Visible = False
                        centra(Button40)
                    End If
                Catch ex As Exception

                End Try

            ElseIf ok = "cabinebiemme" Then
                opzioneX = "cabinebiemme"

                Button4.Visible = True
            ElseIf ok = "castaldo" Then
                opzioneX = "castaldo"
                Label8.Visible = False
                ComboBox1.Font = New Font("Microsoft Sans Serif", 30, FontStyle.Regular)
                Label1.Font = New Font("Microsoft Sans Serif", 22, FontStyle.Regular)
                TextBox1.Font = New Font("Microsoft Sans Serif", 22, FontStyle.Regular)
                Label1.Text = "BADGE"
                GroupBox2.Visible = False
                ' Anchoring to top, left and right makes the text and combo boxes stretch with the
                ' form width.
                TextBox1.Anchor = AnchorStyles.Top + AnchorStyles.Left + AnchorStyles.Right
                ComboBox1.Anchor = AnchorStyles.Top + AnchorStyles.Left + AnchorStyles.Right
                Label11.Text = Now.Date
                Label11.Visible = True

            ElseIf ok = "drarelin" Then
                opzioneX = "drarelin"
                Panel1.Visible = False
                GroupBox2.Visible = False
                Panel4.Visible = True
                centra(Panel4)
            ElseIf ok = "velvotor" Then
                opzioneX = "velvotor"

                ImportaTurniToolStripMenuItem.Visible = True
                If GestioneDB.controlla("SELECT * FROM [TurnazioneImportata]", (destinazione & "\DB.s3db")) = True Then
                Else
                    Dim comandino As String
                    comandino = "CREATE TABLE [TurnazioneImportata] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Azienda] VARCHAR(30) NOT NULL, [Data] DateTime NOT NULL, [Turno1] varchar(100) null, [Turno2] varchar (100) null, [Turno3] varchar (100) null);"

                    GestioneDB.Aggiorna(comandino, (destinazione & "\DB.s3db"), "")
                End If
            ElseIf ok = "Caserma" Then
                opzioneX = "Caserma"
                GroupBox2.Visible = False
                Panel6.Visible = True
                centra(Panel6)
            End If
        End If

        'qui controllo se è un caso di timbratura personalizzata e salvo in due variabili
        If IO.File.Exists(Application.StartupPath & "\TimbraturaPers.txt") And Versione = "1" Then
            TimbraturaPers = True
            Dim leg As New System.IO.StreamReader(Application.StartupPath & "\TimbraturaPers.txt")
            Dim lin As String = leg.ReadLine
            FormatoPers = lin
            FormatoIO = leg.ReadLine
            leg.Close()
            Menu2.Visible = True


            If (IO.File.Exists(Application.StartupPath & "\TimbraturaPercorso.txt")) Then
                Dim leg3 As New System.IO.StreamReader(Application.StartupPath & "\TimbraturaPercorso.txt")
                FormatoFile = leg3.ReadLine
                leg3.Close()
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg4").InnerText.Trim)
                Form21.ShowDialog()
            End If
        Else
            ' Without the custom format, Menu2 is hidden explicitly.
            Menu2.Visible = False
        End If


        ' Logo.jpg and then Logo.png replace any image set by an Op.txt branch; when both exist
        ' the PNG, loaded last, is the one shown.
        If IO.File.Exists(Application.StartupPath & "\Logo.jpg") Then
            PictureBox1.Image = New Bitmap(Application.StartupPath & IO.Path.DirectorySeparatorChar & "Logo.jpg")
            centra(PictureBox1)
        End If

        If IO.File.Exists(Application.StartupPath & "\Logo.png") Then
            PictureBox1.Image = New Bitmap(Application.StartupPath & IO.Path.DirectorySeparatorChar & "Logo.png")
            centra(PictureBox1)
        End If

        ' NomePersonalizzato.txt overrides the Label4 text set by the option branches, and the
        ' InUso table read below can override it again.
        If (IO.File.Exists(Application.StartupPath & "\NomePersonalizzato.txt")) Then
            Dim w3 As StreamReader = New StreamReader(Application.StartupPath & "\NomePersonalizzato.txt")
            Label4.Text = w3.ReadLine
            w3.Close()
            centra(Label4)
        End If
        ' Defaults to 1 minute. A Tolleranza.txt line that is not a number keeps the default.
        TolleranzaMinuti = 1
        If (IO.File.Exists(Application.StartupPath & "\Tolleranza.txt")) Then
            Dim leggg As System.IO.StreamReader
            leggg = New System.IO.StreamReader(Application.StartupPath & "\Tolleranza.txt")
            Dim qui As String
            qui = leggg.ReadLine
            leggg.Close()
            Try
                TolleranzaMinuti = CInt(qui)
            Catch ex As Exception

            End Try
        End If

        ' When InUso has a row with ID 1, its second column becomes Label4's text in 18-point
        ' type; with no such row, Rows(0) throws and the Catch leaves Label4 as it was. A newly
        ' created table starts empty.
        If GestioneDB.controlla("SELECT * FROM [InUso]", (destinazione & "\DB.s3db")) = True Then
            Try
                Dim ds As DataSet = New DataSet
                ds = GestioneDB.Seleziona("SELECT * FROM [InUso] WHERE ID = 1", (destinazione & "\DB.s3db"), "")
                Label4.Text = ds.Tables(0).Rows(0)(1)
                Dim FontPicForm1 As New Font(Label4.Font.FontFamily, 18, Label4.Font.Style)
                Label4.Font = FontPicForm1
                centra(Label4)
            Catch ex As Exception

            End Try

        Else
            Dim commando As String
            commando = "CREATE TABLE [InUso] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Descrizione] VARCHAR(50) NOT NULL);"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If

        ' AssegnaTurni is created together with OrariMensili and only when OrariMensili is
        ' missing.
        If GestioneDB.controlla("SELECT * FROM [OrariMensili]", (destinazione & "\DB.s3db")) = True Then

        Else
            'qui costruiamo la tabella Orari
            Dim commando As String
            commando = "CREATE TABLE [OrariMensili] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Descrizione] VARCHAR(30) NOT NULL, [Anno] Integer NOT NULL, [Mese] INTEGER NOT NULL, [Giorno] INTEGER NOT NULL, [G_Set] VARCHAR(2) NOT NULL, [inizio1] TIME  NULL, [fine1] TIME  NULL, [inizio2] TIME  NULL, [fine2] TIME  NULL, [car] varchar(1) NULL);"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "CREATE TABLE [AssegnaTurni] ([Codice] VARCHAR(6) NOT NULL, [Nominativo] VARCHAR(30) NOT NULL, [DescrizioneTurno] VARCHAR(30) NULL, [car] varchar(1) NULL);"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If

        If (GestioneDB.controlla("SELECT * FROM [ElencoUA]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim commando As String
            commando = "CREATE TABLE [ElencoUA] ([Codice] VARCHAR(6) NOT NULL, [Nominativo] VARCHAR(36) NOT NULL);"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If

        ' The Uscita1 probe both detects the ElencoUA columns and gates the list build. Positions
        ' assume the column order made by the CREATE and the six ALTERs here: 4 is Se_Presente1, 5
        ' Uscita2 and 7 Se_Presente2. Every value is followed by ";", so two rows with
        ' Se_Presente1 "A" and "B" give "A;B;".
        If (GestioneDB.controlla("SELECT Uscita1 FROM [ElencoUA]", (destinazione & "\DB.s3db")) = True) Then
            Dim ds As DataSet = New DataSet
            ds = GestioneDB.Seleziona("SELECT * FROM [ElencoUA] WHERE Uscita1 IS NOT NULL;", (destinazione & "\DB.s3db"), "")
            Dim iikjj As Integer
            Uscitepersonalizzate = ""
            Uscitepersonalizzate2 = ""
            For iikjj = 0 To ds.Tables(0).Rows.Count - 1

                Uscitepersonalizzate = Uscitepersonalizzate & (ds.Tables(0).Rows(iikjj)(4).ToString() & ";")
                ' A row adds to Uscitepersonalizzate2 only when its Uscita2 column is not empty.
                If (ds.Tables(0).Rows(iikjj)(5).ToString() <> "") Then
                    Uscitepersonalizzate2 = Uscitepersonalizzate2 & (ds.Tables(0).Rows(iikjj)(7).ToString() & ";")
                End If

            Next
        Else
            ' When the columns are missing they are added, and the two lists are not reset,
            ' keeping any earlier values for this load.
            Dim commando As String
            commando = "ALTER TABLE [ElencoUA] ADD [Uscita1] VARCHAR(5) NULL"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "ALTER TABLE [ElencoUA] ADD [Entrata1] VARCHAR(5) NULL"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "ALTER TABLE [ElencoUA] ADD [Se_Presente1] VARCHAR(5) NULL"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")

            commando = "ALTER TABLE [ElencoUA] ADD [Uscita2] VARCHAR(5) NULL"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "ALTER TABLE [ElencoUA] ADD [Entrata2] VARCHAR(5) NULL"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "ALTER TABLE [ElencoUA] ADD [Se_Presente2] VARCHAR(5) NULL"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If

        ' diresion comes from the second column of the row with ID 1; a new table is seeded with
        ' one row, but diresion is not assigned on that load.
        If (GestioneDB.controlla("SELECT * FROM [Direzione]", (destinazione & "\DB.s3db")) = True) Then
            Dim ikjj As DataSet = New DataSet
            ikjj = GestioneDB.Seleziona("SELECT * FROM [Direzione] WHERE ID = 1", (destinazione & "\DB.s3db"), "")
            diresion = ikjj.Tables(0).Rows(0)(1)
        Else
            Dim commando As String
            commando = "CREATE TABLE [Direzione] ([ID] INTEGER  PRIMARY KEY NOT NULL, [Descrizione] VARCHAR(20) NOT NULL);"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "INSERT INTO [Direzione] ([ID], [Descrizione]) VALUES (1, 'Tutte');"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If

        If (GestioneDB.controlla("SELECT Categoria FROM [Elenco]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim commando As String
            commando = "ALTER TABLE Elenco ADD Categoria vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If

        If (GestioneDB.controlla("SELECT Opzionale FROM [Elenco]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim commando As String
            commando = "ALTER TABLE Elenco ADD Opzionale vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If

        ' The Opzionale2 probe decides for the whole group: when it is missing, Opzionale2 to
        ' Opzionale6 are added together.
        If (GestioneDB.controlla("SELECT Opzionale2 FROM [Elenco]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim commando As String
            commando = "ALTER TABLE Elenco ADD Opzionale2 vARCHAR(50) NULL;"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "ALTER TABLE Elenco ADD Opzionale3 vARCHAR(50) NULL;"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "ALTER TABLE Elenco ADD Opzionale4 vARCHAR(50) NULL;"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "ALTER TABLE Elenco ADD Opzionale5 vARCHAR(50) NULL;"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "ALTER TABLE Elenco ADD Opzionale6 vARCHAR(50) NULL;"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
        End If


        ' RFID.txt's first line becomes PortaRFID; PenRFID.txt sets idtronics and, if PortaIDT.txt
        ' exists, its first line becomes PortaIDT. Without RFID.txt neither nested file is looked
        ' at.
        If System.IO.File.Exists(Application.StartupPath & "\RFID.txt") Then
            Dim legg As System.IO.StreamReader
            legg = New System.IO.StreamReader(Application.StartupPath & "\RFID.txt")
            Dim ko As String
            ko = legg.ReadLine
            PortaRFID = ko
            legg.Close()

            If System.IO.File.Exists(Application.StartupPath & "\PenRFID.txt") Then
                idtronics = True
                If System.IO.File.Exists(Application.StartupPath & "\PortaIDT.txt") Then
                    Dim lega As System.IO.StreamReader
                    lega = New System.IO.StreamReader(Application.StartupPath & "\PortaIDT.txt")
                    Dim koz As String
                    koz = lega.ReadLine
                    PortaIDT = koz
                    lega.Close()
                End If
            End If
        End If

        If System.IO.File.Exists(destinazione & "\turni.txt") Then


            Dim legg As System.IO.StreamReader
            legg = New System.IO.StreamReader(destinazione & "\turni.txt")
            Dim ko As String
            ko = legg.ReadLine
            legg.Close()

            ' turni.txt recognises "Si", "No" and "Multiday"; "Multiday" sets its own flag and
            ' calls multigiorni but leaves Turni as it was, and any other text changes nothing.
            ' Without the file Turni is False.
            If ko = "Si" Then
                Turni = True
            ElseIf ko = "No" Then
                Turni = False
            ElseIf ko = "Multiday" Then
                Multiday = True
                multigiorni()
            End If


        Else
            Turni = False
        End If

        If (System.IO.File.Exists(Application.StartupPath & "\luncod.txt")) Then
            'li devo prendere da file di testo per ogni postazione...

            Try
                ' The first line must be a whole number for LunCodAlt; lines two and three are
                ' read only while EndOfStream is False, so a one-line file leaves CodAltVariabile
                ' and timbraconOpzionale unchanged. A non-numeric first line jumps to the Catch
                ' and skips both optional lines.
                Dim luncodfa As System.IO.StreamReader
                luncodfa = New System.IO.StreamReader(Application.StartupPath & "\luncod.txt")
                Dim luncodva As String
                luncodva = luncodfa.ReadLine
                LunCodAlt = CInt(luncodva)
                If luncodfa.EndOfStream = False Then
                    CodAltVariabile = luncodfa.ReadLine
                End If
                If luncodfa.EndOfStream = False Then
                    timbraconOpzionale = luncodfa.ReadLine()
                End If

                luncodfa.Close()
            Catch ex As Exception
                Dim ok2 As String
                ok2 = ex.ToString
            End Try

        End If



        If (System.IO.File.Exists(Application.StartupPath & "\OpCommessa.txt")) Then
            'li devo prendere da file di testo per ogni postazione...
            Dim OpCo As System.IO.StreamReader
            OpCo = New System.IO.StreamReader(Application.StartupPath & "\OpCommessa.txt")
            Try
                Dim od As String
                ' OpCommessa.txt is read by position: CommessaLunga, CommessaTendina,
                ' CommessaInOut, UnoAUno, CommessaCodAlt, ContaCommesse, CommessealUscita, then
                ' mostrariepilogocommesse. The comparisons with True need text that converts to
                ' Boolean; a conversion error jumps to the Catch, so the fields after that point
                ' keep their previous values.
                od = OpCo.ReadLine

                CommessaLunga = od
                CommessaTendina = OpCo.ReadLine
                CommessaInOut = OpCo.ReadLine
                UnoAUno = OpCo.ReadLine
                CommessaCodAlt = OpCo.ReadLine
                If CommessaTendina = True Then
                    comTend()
                End If
                ' With both the drop-down and the long-job modes on, the code entry panel and the
                ' date label are hidden.
                If CommessaTendina = True And CommessaLunga = True Then
                    Panel1.Visible = False
                    Label5.Visible = False

                End If
                ContaCommesse = OpCo.ReadLine
                If ContaCommesse = True Then
                    TextBox6.Visible = True
                Else
                    TextBox6.Visible = False
                End If
                CommessealUscita = OpCo.ReadLine
                mostrariepilogocommesse = OpCo.ReadLine
            Catch ex As Exception

            End Try

            OpCo.Close()

        End If

        ' avvisi.rtf from the program folder is loaded first and the data-folder copy second, so
        ' the data-folder file wins when both exist. Assigning Text to append the deadlines list
        ' replaces the RTF content with plain text, which drops its formatting.
        If (System.IO.File.Exists(Application.StartupPath & "\avvisi.rtf")) Then
            Try
                RichTextBox1.LoadFile(Application.StartupPath & "\avvisi.rtf")
                If elencoscadenze <> "" Then
                    RichTextBox1.Text = RichTextBox1.Text & vbCrLf & vbCrLf & "SCADENZE" & vbCrLf & elencoscadenze
                End If

            Catch ex As Exception

            End Try
        End If


        If (System.IO.File.Exists((destinazione & "\avvisi.rtf"))) Then
            Try
                RichTextBox1.LoadFile((destinazione & "\avvisi.rtf"))
                If elencoscadenze <> "" Then
                    RichTextBox1.Text = RichTextBox1.Text & vbCrLf & vbCrLf & "SCADENZE" & vbCrLf & elencoscadenze
                End If

            Catch ex As Exception

            End Try
        End If

        avvisizenrator()

        'controllo Immagine Camma 
        If (System.IO.File.Exists(destinazione & "\immag.txt")) Then
            ' immag.txt's first line chooses the camera mode, and an optional second line gives
            ' the device index; a non-numeric index is ignored and indicecboVideo keeps its value.
            Dim imcr As System.IO.StreamReader
            imcr = New System.IO.StreamReader(destinazione & "\immag.txt")
            Dim imve As String
            imve = imcr.ReadLine
            If imcr.EndOfStream = True Then
            Else
                Try
                    indicecboVideo = CInt(imcr.ReadLine)
                Catch ex As Exception

                End Try
            End If
            imcr.Close()
            ' "Si" shows the camera preview and its selector, "Ni" starts capture with both
            ' hidden, and any other value turns the feature off; both active modes hide Panel3.
            ' LoadDevicesToCombobox then runs whether or not immag.txt exists.
            If imve = "Si" Then 'qua attivo e visibile
                lafacciamo = True
                NascondiCam = False
                VideoSourcePlayer1.Visible = True
                cboVideoSource.Visible = True
                Panel3.Visible = False
                iniziaAforge()
            ElseIf imve = "Ni" Then 'qua è attivo ma invisibile
                lafacciamo = True
                NascondiCam = True
                VideoSourcePlayer1.Visible = False
                cboVideoSource.Visible = False
                Panel3.Visible = False
                iniziaAforge()
            Else ' qua disattivo
                NascondiCam = False
                lafacciamo = False
            End If

        End If
        LoadDevicesToCombobox()

        ' Line one "Si" enables QR reading and shows PictureBox3, line two goes to QRescludi.
        ' PictureBox3 is centred only when an earlier Op.txt branch left opzioneX as "CP".
        ' Camma.txt names the camera, and IdentificaCam runs only for a non-empty name.
        If System.IO.File.Exists(destinazione & "\qrcode.txt") Then

            Dim lecro8 As System.IO.StreamReader
            lecro8 = New System.IO.StreamReader(destinazione & "\qrcode.txt")
            Dim ve6 As String
            ve6 = lecro8.ReadLine
            Try
                QRescludi = lecro8.ReadLine
            Catch ex As Exception

            End Try
            lecro8.Close()
            If ve6 = "Si" Then
                QRcode = True
                PictureBox3.Visible = True
                Panel3.Visible = False

                'qui visuale per centrare il PictureBox3 per CP.
                If opzioneX = "CP" Then
                    centra(PictureBox3)
                End If

                If (System.IO.File.Exists(Application.StartupPath & "\Camma.txt")) Then
                    Dim le7rgi As System.IO.StreamReader
                    le7rgi = New System.IO.StreamReader(Application.StartupPath & "\Camma.txt")
                    Dim oke5 As String
                    oke5 = le7rgi.ReadLine
                    CamScelta = oke5
                    le7rgi.Close()
                    If oke5 <> "" Then
                        IdentificaCam()
                    End If
                End If
            Else
                QRcode = False
                PictureBox3.Visible = False
            End If


        End If
        ' Only the option that started Timer44 gets these steps: GiornoElenco is created with one
        ' seeded row with ID 1, and an existing copiaElenco is emptied on every load.
        If (opzioneX = "WelleroMarsiglia") Then
            If (GestioneDB.controlla("SELECT * FROM [GiornoElenco]", (destinazione & "\DB.s3db")) = True) Then

            Else
                'crea il db giorno elenco
                Dim sqlgiorno As String
                sqlgiorno = "CREATE TABLE GiornoElenco ([ID] INTEGER  PRIMARY KEY NOT NULL, giorno vARCHAR(20) NULL);"
                GestioneDB.Aggiorna(sqlgiorno, (destinazione & "\DB.s3db"), "")
                sqlgiorno = "Insert INTO GiornoElenco (ID, giorno) VALUES (1, '01/01/2017')"
                GestioneDB.Aggiorna(sqlgiorno, (destinazione & "\DB.s3db"), "")
            End If

            If (GestioneDB.controlla("SELECT * FROM [copiaElenco]", (destinazione & "\DB.s3db")) = True) Then
                Dim sqlgiorno As String
                sqlgiorno = "delete from CopiaElenco"
                GestioneDB.Aggiorna(sqlgiorno, (destinazione & "\DB.s3db"), "")
            Else

            End If


        End If


        ' Older InOut files gain the locale and Note columns on their first load with this code.
        If GestioneDB.controlla("SELECT locale FROM [Timbrature]", (destinazione & "\InOut.s3db")) = True Then

        Else
            Dim comando As String
            comando = "ALTER TABLE Timbrature ADD locale vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(comando, (destinazione & "\InOut.s3db"), "")
        End If

        If GestioneDB.controlla("SELECT Note FROM [Timbrature]", (destinazione & "\InOut.s3db")) = True Then

        Else
            Dim comando As String
            comando = "ALTER TABLE Timbrature ADD Note vARCHAR(50) NULL;"
            GestioneDB.Aggiorna(comando, (destinazione & "\InOut.s3db"), "")
        End If

        ' When this branch runs, the Foto column is added and a Foto table in Salvati.s3db records
        ' the newest Timbrature ID at that moment; an empty Timbrature table makes Rows(0) throw,
        ' and nothing is recorded.
        If GestioneDB.controlla("SELECT Foto FROM [Timbrature] where foto <> ''", (destinazione & "\InOut.s3db")) = True Then

        Else
            Dim comando As String
            comando = "ALTER TABLE Timbrature ADD Foto vARCHAR(30) NULL;"
            GestioneDB.Aggiorna(comando, (destinazione & "\InOut.s3db"), "")
            comando = "CREATE TABLE [Foto] ([ID] INTEGER  NULL);"

            GestioneDB.Aggiorna(comando, (destinazione & "\Salvati.s3db"), "")
            Dim ultimaP As Integer

            ultimaP = 0
            Dim joij As String
            joij = ""
            Try
                Dim ds As DataSet
                ' This read and the insert below use the InOut and Salvati files under
                ' destinazione.
                ds = GestioneDB.Seleziona("SELECT * FROM [Timbrature] Order by ID DESC", (destinazione & "\InOut.s3db"), "")
                ultimaP = ds.Tables(0).Rows(0)(0)
                If ultimaP <> 0 Then
                    GestioneDB.Aggiorna("INSERT INTO [Foto] (ID) VALUES (" & ultimaP & ")", (destinazione & "\Salvati.s3db"), "")
                End If
            Catch ex As Exception

            End Try

        End If


        ' On the load that adds Caricato, every Timbrature row up to the highest ID listed in
        ' Salvati is marked 'S'. Salvati is sorted by ID, so its last row carries the highest:
        ' with 340 there, IDs 1 to 340 become 'S' and later rows stay NULL.
        If GestioneDB.controlla("SELECT Caricato FROM [Timbrature]", (destinazione & "\InOut.s3db")) = True Then

        Else
            Dim comando As String
            comando = "ALTER TABLE Timbrature ADD Caricato vARCHAR(1) NULL;"
            GestioneDB.Aggiorna(comando, (destinazione & "\InOut.s3db"), "")
            Dim ultimaP As Long
            ultimaP = 0

            Dim ds2 As DataSet

            ds2 = GestioneDB.Seleziona("SELECT * FROM [Salvati] Order by ID", (destinazione & "\Salvati.s3db"), "")
            If ds2.Tables(0).Rows.Count <> 0 Then
                Try
                    ultimaP = ds2.Tables(0).Rows(ds2.Tables(0).Rows.Count - 1)(0)
                    GestioneDB.Aggiorna("UPDATE Timbrature SET Caricato = 'S' WHERE ID <= " & ultimaP, (destinazione & "\InOut.s3db"), "")
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try

            End If


        End If


        'qui controllo se ci sono presente timbrate in attesa di upload!
        If (System.IO.File.Exists((destinazione & "\immag2.txt"))) Then
            ' immag2.txt's first line "Si" sets UploadFoto and any other text clears it; without
            ' the file UploadFoto is unchanged.
            Dim imc As System.IO.StreamReader
            imc = New System.IO.StreamReader(destinazione & "\immag2.txt")
            Dim ve As String
            ve = imc.ReadLine
            imc.Close()
            If ve = "Si" Then
                UploadFoto = True
            Else
                UploadFoto = False
            End If


        End If

        'qui controllo se esiste il percorso di inout
        Try
            ' A non-empty first line of inout.txt turns on InOut mode: InOutAgg.exe in the data
            ' folder is started unless a process named InOutAgg already runs, in which case "NO"
            ' is written over CH.txt. The lists are then refreshed and the InOut menus shown; an
            ' empty line turns the mode off and hides them, and a missing file changes nothing.
            If (System.IO.File.Exists((destinazione & "\inout.txt"))) Then
                Dim legg As System.IO.StreamReader
                legg = New System.IO.StreamReader(destinazione & "\inout.txt")
                Dim cn As String
                cn = legg.ReadLine
                legg.Close()
                If cn <> "" Then
                    Dim mn() As Process = System.Diagnostics.Process.GetProcessesByName("InOutAgg")
                    If mn.Length = 0 Then
                        Dim processo As New Process
                        Dim nomefile As String
                        nomefile = destinazione & "\InOutAgg.exe"
                        processo.StartInfo.FileName = nomefile
                        Try
                            ' A failed start of the helper is logged through annotaErrore and does
                            ' not stop the refresh steps that follow.
                            processo.Start()
                        Catch exAgg As Exception
                            annotaErrore("InOutAgg", exAgg)
                        End Try
                    Else
                        Dim legg2 As New System.IO.StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "CH.txt", False)
                        legg2.WriteLine("NO")
                        legg2.Close()
                    End If

                    ' InOut is set before the refresh calls; if one of them throws, the outer
                    ' Catch skips the rest, so InOut stays True while the menu items keep their
                    ' earlier visibility.
                    InOut = True
                    AggiornaElencoInOut()
                    controllamensili()
                    Try
                        If CommessaInOut = True Then
                            AggiornaCommesseInOut()
                        End If
                    Catch ex As Exception

                    End Try
                    Maino(True)


                    InvioDatiInOutToolStripMenuItem.Visible = True
                    InserimentoAssenzeToolStripMenuItem.Visible = True
                Else
                    InvioDatiInOutToolStripMenuItem.Visible = False
                    InserimentoAssenzeToolStripMenuItem.Visible = False
                    InOut = False
                End If
            End If
        Catch ex As Exception

        End Try

        ' VisuPers picks the list mode; each non-default mode sets its own flag before popolalista
        ' is called, and any unrecognised value, including "No", hides GroupBox1 without calling
        ' popolalista.
        If VisuPers = "Si" Then
            'richiamo la lista e alimento la proprietà
            GroupBox1.Visible = True
            popolalista("")
        ElseIf VisuPers = "Con timbratura" Then
            'solo chi ha timbrato oggi 
            GroupBox1.Visible = True
            contimbratura = True
            popolalista("")
        ElseIf VisuPers = "Elenco Completo" Then
            GroupBox1.Visible = True
            elencocompleto = True
            popolalista("")
        ElseIf VisuPers = "Categoria anteposta" Then
            GroupBox1.Visible = True
            CategoriaAnteposta = True
            popolalista("")
        Else
            GroupBox1.Visible = False
        End If

        ' consede.txt sets contimbratura only after the list above has been filled, so that fill
        ' was built before this flag changed.
        If (IO.File.Exists(Application.StartupPath & "\consede.txt")) Then
            contimbratura = True
        End If

        NumCaratteri = controllaCaratteri()
        ' Timer1's interval is set to one second but it is not started in this method; Timer2 and
        ' Timer5 are.
        Timer1.Interval = 1000
        Timer2.Start()
        Timer5.Start()
        riparti()
        TextBox1.Focus()
        prova = ""

        Try
            ' oravilla is built with the separator now in separatoree: "06:37:00" with ":" or
            ' "06.37.00" with ".".
            oravilla = "06" & separatoree & "37" & separatoree & "00"
        Catch ex As Exception

        End Try

        Try
            'qui controllo se deve essere tolta la nuova impostazione delle finestre primo piano
            If GestioneDB.controlla("SELECT * FROM [FinPri]", (destinazione & "\DB.s3db")) = True Then
                Dim comando As String = "SELECT * FROM [FinPri]"
                Dim ds As DataSet
                ds = GestioneDB.Seleziona(comando, (destinazione & "\DB.s3db"), "")
                FinPri = ds.Tables(0).Rows(0)(0)
            Else
                Dim comando As String

                comando = "CREATE TABLE [FinPri] ([Codice] vARCHAR(20)  NULL PRIMARY KEY);"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
                comando = "INSERT INTO [FinPri] (Codice) VALUES ('No')"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
                FinPri = "No"
            End If
        Catch ex As Exception

        End Try

        Try
            ' Unlike FinPri, ConsentitiSempre is not assigned on the load that creates its table.
            If GestioneDB.controlla("SELECT * FROM [ConsentitiSempre]", (destinazione & "\DB.s3db")) = True Then
                Dim comando As String = "SELECT * FROM [ConsentitiSempre]"
                Dim ds As DataSet
                ds = GestioneDB.Seleziona(comando, (destinazione & "\DB.s3db"), "")
                ConsentitiSempre = ds.Tables(0).Rows(0)(0)
            Else
                Dim comando As String

                comando = "CREATE TABLE [ConsentitiSempre] ([Codice] vARCHAR(20)  NULL PRIMARY KEY);"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
                comando = "INSERT INTO [ConsentitiSempre] (Codice) VALUES ('No')"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
            End If
        Catch ex As Exception

        End Try


        Try
            ' elettrito runs only when Elettrico already exists; the create branch makes
            ' ComElettrico as well.
            If GestioneDB.controlla("SELECT * FROM [Elettrico]", (destinazione & "\DB.s3db")) = True Then
                'vediamo se sono state memorizzate impostazioni relè

                elettrito()
            Else
                Dim comando As String

                comando = "CREATE TABLE [Elettrico] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Relè] vARCHAR(2) NOT NULL , [TermineInSecondi] INTEGER NOT NULL, [AzioneScatenante] vARCHAR(8) NOT NULL);"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
                comando = "CREATE TABLE [ComElettrico] ([Codice] vARCHAR(20)  NULL PRIMARY KEY);"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        aggiustaMonitor()
        Try
            ' sedeinoutsalvata comes from the single Sede row; a new table gets one row with an
            ' empty code.
            If GestioneDB.controlla("SELECT * FROM [Sede]", (destinazione & "\InOut.s3db")) = True Then
                Dim ds As New DataSet
                ds = GestioneDB.Seleziona("SELECT * FROM [Sede]", (destinazione & "\InOut.s3db"), "")
                sedeinoutsalvata = ds.Tables(0).Rows(0)(0).ToString
            Else
                Dim comando As String

                comando = "CREATE TABLE [Sede] ([Codice] vARCHAR(10)  NULL PRIMARY KEY);"
                GestioneDB.Aggiorna(comando, (destinazione & "\InOut.s3db"), "")
                comando = "INSERT INTO [Sede] (Codice) VALUES ('')"
                GestioneDB.Aggiorna(comando, (destinazione & "\InOut.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        Try
            ' Blocchi, Consentiti, Alert and AlertPresenti follow the same rule: the matching agg
            ' method runs only when the table already exists, not on the load that creates it.
            ' aggMailAlert runs unconditionally in between.
            If GestioneDB.controlla("SELECT * FROM [Blocchi]", (destinazione & "\DB.s3db")) = True Then
                aggBlocchi()
            Else
                Dim comando As String

                comando = "CREATE TABLE [Blocchi] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Ingresso] vARCHAR(5)  NULL, [Uscita] vARCHAR(5)  NULL);"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        Try
            If GestioneDB.controlla("SELECT * FROM [Consentiti]", (destinazione & "\DB.s3db")) = True Then
                aggConsentiti()
            Else
                Dim comando As String

                comando = "CREATE TABLE [Consentiti] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Data] vARCHAR(10)  NULL, [Ingresso] vARCHAR(5)  NULL, [Uscita] vARCHAR(5)  NULL, [Codice] vARCHAR(16)  NULL, [UscitaBloccata] vARCHAR(2)  NULL);"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        aggMailAlert()
        Try
            If GestioneDB.controlla("SELECT * FROM [Alert]", (destinazione & "\DB.s3db")) = True Then
                aggAlert()
            Else
                Dim comando As String

                comando = "CREATE TABLE [Alert] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Inizio] vARCHAR(5)  NULL, [Fine] vARCHAR(5)  NULL, [Messaggio] varchar(10) NULL);"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        Try
            If GestioneDB.controlla("SELECT * FROM [AlertPresenti]", (destinazione & "\DB.s3db")) = True Then
                aggAlertPresenti()
            Else
                Dim comando As String

                comando = "CREATE TABLE [AlertPresenti] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Giorno] vARCHAR(5)  NULL, [Ora] vARCHAR(5)  NULL, [Messaggio] varchar(50) NULL);"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        Try
            ' Alert is created without TipoTimbratura and InvioMail, so these two checks add them
            ' on the same load that creates the table.
            If GestioneDB.controlla("SELECT TipoTimbratura FROM [Alert]", (destinazione & "\DB.s3db")) = True Then

            Else
                Dim comando As String
                comando = "ALTER TABLE Alert ADD TipoTimbratura vARCHAR(16) NULL;"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        Try
            If GestioneDB.controlla("SELECT InvioMail FROM [Alert]", (destinazione & "\DB.s3db")) = True Then

            Else
                Dim comando As String

                comando = "ALTER TABLE Alert ADD InvioMail vARCHAR(2) NULL;"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        Try
            If GestioneDB.controlla("SELECT * FROM [TipoAgg]", (destinazione & "\InOut.s3db")) = True Then
                Dim comando As String = "SELECT * FROM [TipoAgg]"
                Dim ds As DataSet
                ds = GestioneDB.Seleziona(comando, (destinazione & "\InOut.s3db"), "")
                ' Only the exact text "ogni 2 minuti" gives tipoAgg 2; anything else gives 1. A
                ' new table is seeded with that text, but tipoAgg is not set on the creating load.
                If ds.Tables(0).Rows(0)(0) = "ogni 2 minuti" Then
                    tipoAgg = 2
                Else
                    tipoAgg = 1
                End If
            Else
                Dim comando As String

                comando = "CREATE TABLE [TipoAgg] ([Codice] vARCHAR(20)  NULL PRIMARY KEY);"
                GestioneDB.Aggiorna(comando, (destinazione & "\InOut.s3db"), "")
                comando = "INSERT INTO [TipoAgg] (Codice) VALUES ('ogni 2 minuti')"
                GestioneDB.Aggiorna(comando, (destinazione & "\InOut.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        Try
            'qui controllo se esiste una tabella memorizzata in DB.s3db dove salvare gli orari delle uscite automatiche a breve
            If GestioneDB.controlla("SELECT * FROM [UsciteAuto]", (destinazione & "\DB.s3db")) = True Then
                'vediamo quali sono gli orari. controllando prima di tutto che tipo di separatore di orario siano state inserite
                Dim comando As String = "SELECT * FROM [UsciteAuto]"
                Dim ds As DataSet
                ' Columns 1 to 9 of the first row map, in order, to UA1 to UA4, UaPausa1,
                ' UaPausa2, UA5, UA6 and UaPausa3.
                ds = GestioneDB.Seleziona(comando, (destinazione & "\DB.s3db"), "")
                ' Stored times are rewritten to the installed UI culture's time separator: with
                ' "." a stored "12:30" becomes "12.30", otherwise "12.30" becomes "12:30".
                ' InstalledUICulture is the language the operating system was installed with, not
                ' the user's current culture.
                If Globalization.CultureInfo.InstalledUICulture.DateTimeFormat.TimeSeparator.ToString() = "." Then
                    UA1 = ds.Tables(0).Rows(0)(1).ToString().Replace(":", ".")
                    UA2 = ds.Tables(0).Rows(0)(2).ToString().Replace(":", ".")
                    UA3 = ds.Tables(0).Rows(0)(3).ToString().Replace(":", ".")
                    UA4 = ds.Tables(0).Rows(0)(4).ToString().Replace(":", ".")
                    UaPausa1 = ds.Tables(0).Rows(0)(5).ToString().Replace(":", ".")
                    UaPausa2 = ds.Tables(0).Rows(0)(6).ToString().Replace(":", ".")
                    UA5 = ds.Tables(0).Rows(0)(7).ToString().Replace(":", ".")
                    UA6 = ds.Tables(0).Rows(0)(8).ToString().Replace(":", ".")
                    UaPausa3 = ds.Tables(0).Rows(0)(9).ToString().Replace(":", ".")
                Else
                    UA1 = ds.Tables(0).Rows(0)(1).ToString().Replace(".", ":")
                    UA2 = ds.Tables(0).Rows(0)(2).ToString().Replace(".", ":")
                    UA3 = ds.Tables(0).Rows(0)(3).ToString().Replace(".", ":")
                    UA4 = ds.Tables(0).Rows(0)(4).ToString().Replace(".", ":")
                    UaPausa1 = ds.Tables(0).Rows(0)(5).ToString().Replace(".", ":")
                    UaPausa2 = ds.Tables(0).Rows(0)(6).ToString().Replace(".", ":")
                    UA5 = ds.Tables(0).Rows(0)(7).ToString().Replace(".", ":")
                    UA6 = ds.Tables(0).Rows(0)(8).ToString().Replace(".", ":")
                    UaPausa3 = ds.Tables(0).Rows(0)(9).ToString().Replace(".", ":")
                End If

            Else
                Dim comando As String
                comando = "CREATE TABLE [UsciteAuto] ([Codice] vARCHAR(20)  NULL PRIMARY KEY, [Ora1] vARCHAR(40)  NULL, [Uscita1] vARCHAR(40)  NULL, [Ora2] vARCHAR(40)  NULL, [Uscita2] vARCHAR(40)  NULL);"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
                comando = "INSERT INTO [UsciteAuto] (Codice, Ora1, Uscita1, Ora2, Uscita2) VALUES ('1', '', '', '', '')"
                GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        If GestioneDB.controlla("SELECT * FROM [Commesse]", (destinazione & "\DB.s3db")) = True Then

        Else
            Dim comando As String
            ' Commesse is created with CodiceAlternativo already present, so the later
            ' CodiceAlternativo check alters only older files.
            comando = "CREATE TABLE [Commesse] ([Codice] vARCHAR(6)  NULL PRIMARY KEY, [Descrizione] vARCHAR(40)  NULL, [CodiceAlternativo] vARCHAR(16) NULL);"
            GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
        End If


        If (GestioneDB.controlla("SELECT * FROM [MN]", (destinazione & "\DB.s3db")) = True) Then
            Try
                Dim q As String = "SELECT * FROM [MN]"
                Dim dataset As DataSet
                dataset = GestioneDB.Seleziona(q, destinazione & "\DB.s3db", "")
                ' Val "Si" in the MN row hides the main menu and sets menuNascosto; a new table is
                ' seeded with "No".
                If dataset.Tables(0).Rows(0)(1) = "Si" Then
                    menuNascosto = "Si"
                    MenuStrip1.Visible = False
                End If
            Catch ex As Exception

            End Try


        Else
            Dim q As String
            q = "CREATE TABLE [MN] ([Codice] vARCHAR(2)  NULL, [Val] vARCHAR(2)  NULL);"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
            q = "INSERT INTO [MN] ([Codice], [Val]) VALUES ('01', 'No')"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
        End If

        If (GestioneDB.controlla("SELECT * FROM [AgOr]", (destinazione & "\DB.s3db")) = True) Then
            Try
                Dim q As String = "SELECT * FROM [AgOr]"
                Dim dataset As DataSet
                dataset = GestioneDB.Seleziona(q, destinazione & "\DB.s3db", "")
                ' AgOr also becomes "Si" for one Op.txt value whatever the table holds, but only
                ' when the table already exists and its row can be read, because the check sits
                ' inside this branch and its Try.
                If (dataset.Tables(0).Rows(0)(1) = "Si" Or OpzioneCliente = "Bridetor&Solrevan") Then
                    AgOr = "Si"
                End If

            Catch ex As Exception

            End Try


        Else
            Dim q As String
            q = "CREATE TABLE [AgOr] ([Codice] vARCHAR(2)  NULL, [Val] vARCHAR(2)  NULL);"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
            q = "INSERT INTO [AgOr] ([Codice], [Val]) VALUES ('01', 'No')"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
        End If



        If (GestioneDB.controlla("SELECT CodiceAlternativo FROM [Commesse]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim comando As String
            comando = "ALTER TABLE Commesse ADD CodiceAlternativo vARCHAR(16) NULL;"
            GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
        End If

        If (GestioneDB.controlla("SELECT QuantitativoPredefinito FROM [Commesse]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim comando7 As String
            comando7 = "ALTER TABLE Commesse ADD QuantitativoPredefinito double null;"
            GestioneDB.Aggiorna(comando7, (destinazione & "\DB.s3db"), "")
        End If


        If (GestioneDB.controlla("SELECT Ore FROM [Commesse]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim comando7 As String
            comando7 = "ALTER TABLE Commesse ADD Ore double null;"
            GestioneDB.Aggiorna(comando7, (destinazione & "\DB.s3db"), "")
        End If

        If (GestioneDB.controlla("SELECT Terminata FROM [Commesse]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim comando7 As String
            comando7 = "ALTER TABLE Commesse ADD Terminata varchar(1) null;"
            GestioneDB.Aggiorna(comando7, (destinazione & "\DB.s3db"), "")
        End If


        If (GestioneDB.controlla("SELECT * FROM [FingerOP]", (destinazione & "\DB.s3db")) = True) Then
            Try
                Dim ds3 As DataSet
                ds3 = GestioneDB.Seleziona("SELECT * FROM [FingerOP]", (destinazione & "\DB.s3db"), "")
                ' FingerOP's first row supplies four settings from columns 1 to 4; FingerOp4 must
                ' be "AND" or "OR" and anything else becomes "AND". FingerOp1 "Si" hides this form
                ' and shows Form25, while the longer "Si, ..." text shows Form25 and keeps this
                ' form visible.
                FingerOp1 = ds3.Tables(0).Rows(0)(1)
                FingerOp2 = ds3.Tables(0).Rows(0)(2)
                FingerOp3 = ds3.Tables(0).Rows(0)(3)
                FingerOp4 = ds3.Tables(0).Rows(0)(4)
                If (FingerOp4 <> "AND") And (FingerOp4 <> "OR") Then
                    FingerOp4 = "AND"
                End If
                If FingerOp1 = "Si" Then
                    Me.Visible = False
                    Form25.Show()
                ElseIf FingerOp1 = "Si, mantieni finestra principale sempre aperta" Then
                    Form25.Show()
                End If

            Catch ex As Exception

            End Try

            'qui faccio partire la form
        End If

        If (GestioneDB.controlla("SELECT * FROM [ElencoGT]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim comando As String
            comando = "CREATE TABLE [ElencoGT] ([Codice] vARCHAR(6)  NULL PRIMARY KEY, [Nominativo] vARCHAR(40)  NULL, DataLimite vARCHAR(10) NULL, EntrateLimite INTEGER NULL);"
            GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
        End If

        ' The Opzionale probe gates three new ElencoGT columns; once added they are filled from
        ' Elenco by matching Codice, so codes present only in Elenco update no rows. Single quotes
        ' are doubled so the values stay inside the SQL string literals.
        If (GestioneDB.controlla("SELECT Opzionale FROM [ElencoGT]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim commando As String
            commando = "ALTER TABLE ElencoGT ADD Categoria vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "ALTER TABLE ElencoGT ADD Opzionale vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            commando = "ALTER TABLE ElencoGT ADD CodiceFiscale vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")

            commando = "SELECT Codice, Categoria, Opzionale, codiceFiscale FROM [Elenco]"
            Dim ds As DataSet
            Dim i2 As Integer
            ds = GestioneDB.Seleziona(commando, (destinazione & "\DB.s3db"), "")
            For i2 = 0 To ds.Tables(0).Rows.Count - 1
                commando = "UPDATE ElencoGT Set Categoria = '" & ds.Tables(0).Rows(i2)(1).ToString.Replace("'", "''") & "', Opzionale = '" & ds.Tables(0).Rows(i2)(2).ToString.Replace("'", "''") & "', CodiceFiscale = '" & ds.Tables(0).Rows(i2)(3).ToString.Replace("'", "''") & "' WHERE Codice = '" & ds.Tables(0).Rows(i2)(0).ToString.Replace("'", "''") & "';"
                GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "")
            Next
        End If


        ' GestioneLimite holds row '01' for the entry limit and row '02' for blocking. One row,
        ' the older layout, reads row 01 and appends '02' as 'Si'; no rows seeds both; two or more
        ' rows are read by their position in the result, first and second. On the load that
        ' creates the table neither flag is assigned.
        If (GestioneDB.controlla("SELECT * FROM [GestioneLimite]", (destinazione & "\DB.s3db")) = True) Then
            Try
                Dim commando As String
                commando = "SELECT * FROM [GestioneLimite]"
                Dim ds As DataSet
                ds = GestioneDB.Seleziona(commando, (destinazione & "\DB.s3db"), "")
                If ds.Tables(0).Rows.Count = 1 Then 'è la versione vecchia
                    If ds.Tables(0).Rows(0)(1) = "Si" Then 'gestione limite attivo
                        GestioneLimiteIngressi = True
                    End If
                    commando = "INSERT INTO [GestioneLimite] ([Codice], [Val]) VALUES ('02', 'Si')"
                    GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "") 'blocco attivo
                    GestioneLimiteIngressiBlocco = True
                ElseIf ds.Tables(0).Rows.Count = 0 Then
                    commando = "INSERT INTO [GestioneLimite] ([Codice], [Val]) VALUES ('01', 'No')"
                    GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "") 'gestione limite disattivato
                    commando = "INSERT INTO [GestioneLimite] ([Codice], [Val]) VALUES ('02', 'Si')"
                    GestioneDB.Aggiorna(commando, (destinazione & "\DB.s3db"), "") 'blocco attivo
                    GestioneLimiteIngressiBlocco = True
                Else
                    If ds.Tables(0).Rows(0)(1) = "Si" Then
                        GestioneLimiteIngressi = True
                    End If
                    If ds.Tables(0).Rows(1)(1) = "Si" Then
                        GestioneLimiteIngressiBlocco = True
                    Else
                        GestioneLimiteIngressiBlocco = False
                    End If

                End If

            Catch ex As Exception

            End Try


        Else
            Dim q As String
            q = "CREATE TABLE [GestioneLimite] ([Codice] vARCHAR(2)  NULL, [Val] vARCHAR(2)  NULL);"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
            q = "INSERT INTO [GestioneLimite] ([Codice], [Val]) VALUES ('01', 'No')"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
            q = "INSERT INTO [GestioneLimite] ([Codice], [Val]) VALUES ('02', 'Si')"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
        End If

        If (GestioneDB.controlla("SELECT * FROM [AgEl]", (destinazione & "\DB.s3db")) = True) Then
            Try
                Dim commando As String
                commando = "SELECT * FROM [AgEl]"
                Dim ds As DataSet
                ds = GestioneDB.Seleziona(commando, (destinazione & "\DB.s3db"), "")
                If ds.Tables(0).Rows(0)(1) = "Si" Then
                    AgEl = "Si"
                End If
            Catch ex As Exception
            End Try
        Else
            Dim q As String
            q = "CREATE TABLE [AgEl] ([Codice] vARCHAR(2)  NULL, [Val] vARCHAR(2)  NULL);"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
            q = "INSERT INTO [AgEl] ([Codice], [Val]) VALUES ('01', 'No')"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
        End If

        If (GestioneDB.controlla("SELECT * FROM [SincroEl]", (destinazione & "\DB.s3db")) = True) Then
            Try
                Dim commando As String
                commando = "SELECT * FROM [SincroEl]"
                Dim ds As DataSet
                ds = GestioneDB.Seleziona(commando, (destinazione & "\DB.s3db"), "")
                If ds.Tables(0).Rows(0)(1) = "Si" Then
                    SincroEl = "Si"
                End If
            Catch ex As Exception
            End Try
        Else
            Dim q As String
            q = "CREATE TABLE [SincroEl] ([Codice] vARCHAR(2)  NULL, [Val] vARCHAR(2)  NULL);"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
            q = "INSERT INTO [SincroEl] ([Codice], [Val]) VALUES ('01', 'No')"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
        End If

        If (GestioneDB.controlla("SELECT * FROM [ConfermaVocale]", (destinazione & "\DB.s3db")) = True) Then
            Try
                Dim commando As String
                commando = "SELECT * FROM [ConfermaVocale]"
                Dim ds As DataSet
                ds = GestioneDB.Seleziona(commando, (destinazione & "\DB.s3db"), "")
                ' ConfermaVocale is the one flag among these whose field is also set on the
                ' creating load, to "Si".
                If ds.Tables(0).Rows(0)(1) = "Si" Then
                    confermavocale = "Si"
                Else
                    confermavocale = "No"
                End If
            Catch ex As Exception

            End Try
        Else
            Dim q As String
            q = "CREATE TABLE [ConfermaVocale] ([Codice] vARCHAR(2)  NULL, [Val] vARCHAR(2)  NULL);"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
            q = "INSERT INTO [ConfermaVocale] ([Codice], [Val]) VALUES ('01', 'Si')"
            GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
            confermavocale = "Si"
        End If

        Try
            If (GestioneDB.controlla("SELECT * FROM [CommesseCausali]", (destinazione & "\DB.s3db")) = True) Then

            Else
                Dim q As String
                q = "CREATE TABLE [CommesseCausali] ([Codice] vARCHAR(10) NOT NULL , [Descrizione] varchar(50) not null);"
                GestioneDB.Aggiorna(q, (destinazione & "\DB.s3db"), "")
            End If
        Catch ex As Exception

        End Try

        ' The live refresh needs all four conditions: InOut, VisuPers "Si", AgEl "Si" from its
        ' table and a non-empty InOutID. It hides ComboBox1, starts three timers and fills the
        ' list a second time after the fill above; ultimoPresenti is set to a single space.
        If InOut = True And VisuPers = "Si" And AgEl = "Si" And InOutID <> "" Then

            Button4.Visible = True
            Timer8.Start()
            Timer52.Start()
            Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3").InnerText.Trim
            ultimoPresenti = " "
            Label3.Visible = True
            ComboBox1.Visible = False
            vaiDiAggiornamento()
            popolalista("")
            Timer15.Start()
        ElseIf InOut = True Then
        End If


        If InOut = True And SincroEl = "Si" Then

            Timer36.Start()

        End If

        ' BeginInvoke runs ControllaVersione on a thread-pool thread, so Load does not wait for
        ' the version check and its result is never collected; code inside it runs off the UI
        ' thread.
        Dim del As New MyDelegate(AddressOf ControllaVersione)


        del.BeginInvoke("hello world", Nothing, Nothing)
        Timer7.Start()

        'qua rfid
        If (IO.File.Exists(Application.StartupPath & "\smartcard.txt")) Then
            ' The second line overwrites FinPri, which was read from the FinPri table earlier.
            ' ReadLine returns Nothing past the end rather than throwing, so a two-line file sets
            ' AggiuntaSmart to Nothing; AggiuntaSmart.txt below replaces it when present.
            Dim leggis As New IO.StreamReader(Application.StartupPath & "\smartcard.txt")
            Smartcard = leggis.ReadLine
            FinPri = leggis.ReadLine
            'controllo se c'è la parte dove è presente la smartcart
            Try
                AggiuntaSmart = leggis.ReadLine
            Catch ex As Exception

            End Try
            leggis.Close()
        End If


        'qui vado a prendere l'eventuale aggiunta della stringa da mandare alla smartcard se presente!
        If (IO.File.Exists(Application.StartupPath & "\AggiuntaSmart.txt")) Then
            Dim leggia As New IO.StreamReader(Application.StartupPath & "\AggiuntaSmart.txt")
            Try
                AggiuntaSmart = leggia.ReadLine
            Catch ex As Exception

            End Try
            leggia.Close()
        End If


        ' utilizzo di base Tinkerforge
        If (IO.File.Exists(Application.StartupPath & "\LCD.txt")) Or (IO.File.Exists(Application.StartupPath & "\Rem.txt")) Then

            ' LCD.txt lines in order: LCDNFC, LCD, HOST, PORT, refrescia, reletink. Rem.txt lines:
            ' remoto, remotohouse, remotoreceiver, remotomin, remotomax. Missing lines read as
            ' Nothing rather than throwing.
            If (IO.File.Exists(Application.StartupPath & "\LCD.txt")) Then
                Dim leggiltink As New IO.StreamReader(Application.StartupPath & "\LCD.txt")
                LCDNFC = leggiltink.ReadLine
                LCD = leggiltink.ReadLine
                Try
                    HOST = leggiltink.ReadLine
                    PORT = leggiltink.ReadLine
                    refrescia = leggiltink.ReadLine
                Catch ex As Exception

                End Try

                reletink = leggiltink.ReadLine
                leggiltink.Close()

            End If

            If (IO.File.Exists(Application.StartupPath & "\Rem.txt")) Then
                'qua apro file
                Dim leggiltink As New IO.StreamReader(Application.StartupPath & "\Rem.txt")
                remoto = leggiltink.ReadLine
                remotohouse = leggiltink.ReadLine
                remotoreceiver = leggiltink.ReadLine
                Try
                    remotomin = leggiltink.ReadLine
                    remotomax = leggiltink.ReadLine
                Catch ex As Exception

                End Try

                leggiltink.Close()
            End If


            ' Any of the four options set to "Si" starts the device setup; an empty or missing
            ' host defaults to localhost on port 4223. The relay and remote options also start
            ' Timer12.
            If LCD = "Si" Or LCDNFC = "Si" Or reletink = "Si" Or remoto = "Si" Then

                If HOST = "" Then
                    HOST = "localhost"
                    PORT = 4223
                End If
                tinkerforge()
                If reletink = "Si" Or remoto = "Si" Then
                    Timer12.Start()
                End If
                If refrescia <> 0 Then
                End If


            End If

        End If
        If (IO.File.Exists((destinazione & "\commesse.csv"))) Then

            ' The commesse.csv import runs again on every load while the file exists: rows with a
            ' non-empty Codice are deleted and the file's lines inserted anew. Rows whose Codice
            ' is NULL survive, because NULL <> '' is not true in SQL. The file is read as
            ' ISO-8859-1.
            GestioneDB.Aggiorna("DELETE FROM [COMMESSE] WHERE Codice <> ''", (destinazione & "\DB.s3db"), "")
            Dim campi3() As String
            campi3 = System.IO.File.ReadAllLines((destinazione & "\commesse.csv"), System.Text.Encoding.GetEncoding("iso-8859-1"))
            Dim i As Integer
            ' Lines whose upper-case text contains "CODICE;" are taken as headers, and lines
            ' without ";" are skipped. A line with only two fields gets an empty
            ' CodiceAlternativo. Quotes are doubled so the values stay inside the SQL string literals.
            For i = 0 To UBound(campi3)
                If campi3(i).ToUpper.IndexOf("CODICE;") = -1 And campi3(i).IndexOf(";") <> -1 Then
                    Dim kp() As String

                    kp = campi3(i).Split(";")
                    ' Example: "C01;Cutting;X9" inserts ('C01', 'Cutting', 'X9'); "C02;Welding"
                    ' inserts an empty CodiceAlternativo; fields after the third are ignored.
                    GestioneDB.Aggiorna("INSERT INTO [COMMESSE] (Codice, Descrizione, CodiceAlternativo) VALUES('" & kp(0).Replace("'", "''") & "', '" & kp(1).Replace("'", "''") & "', '" & If(UBound(kp) >= 2, kp(2), "").Replace("'", "''") & "');", (destinazione & "\DB.s3db"), "")
                End If
            Next

        End If

        ultimoRefrNFC = oraint()
        Timer9.Start()

        rigeneraerrati()
        ' Draderex.txt turns on the entry limit in GestioneLimite unless it is already on or
        ' poweraccessi.txt exists, then runs ControllaDraderex and starts Timer23. Monti.txt sets
        ' Timer23 to 21,600,000 ms, that is 6 × 3,600 × 1,000; without it the designer interval
        ' stays.
        If (System.IO.File.Exists(Application.StartupPath & "\Draderex.txt")) Then
            If GestioneLimiteIngressi = True Then

            ElseIf (System.IO.File.Exists(Application.StartupPath & "\poweraccessi.txt")) Then
                'non faccio nulla
            Else

                GestioneDB.Aggiorna("UPDATE [GestioneLimite] SET [Val] = 'Si' WHERE [Codice] = '01'", (destinazione & "\DB.s3db"), "")
                GestioneLimiteIngressi = True

            End If
            ControllaDraderex()
            If (System.IO.File.Exists(Application.StartupPath & "\Monti.txt")) Then
                Timer23.Interval = 21600000 'ogni 6 ore
            End If
            Timer23.Start()
        End If

        ' The two grid options refresh their grids only now, after all settings, tables and flags
        ' above are in place.
        If opzioneX = "selvivik" Then
            AggiornaGridview()
        End If
        If opzioneX = "selneviosrl" Then
            AggiornaGridview2()
        End If

        If (System.IO.File.Exists(Application.StartupPath & "\nascosto.txt")) Then
            Me.Visible = False
        End If


        If (System.IO.File.Exists(Application.StartupPath & "\UFR.txt")) Then

            Dim legg As IO.StreamReader
            legg = New IO.StreamReader(Application.StartupPath & "\UFR.txt", False)
            Dim kl As String
            kl = legg.ReadLine
            legg.Close()
            ' UFR.txt's first line is compared with "si" in any letter case before lettoreNFC3 is
            ' called; the False passed to StreamReader turns off byte-order-mark detection.
            If kl.ToString.ToLower = "si" Then
                lettoreNFC3()
            End If
        End If


        If System.IO.File.Exists(Application.StartupPath & "\nascondimenu.txt") Then

            MenuStrip1.Visible = False
        End If


        If (GestioneDB.controlla("SELECT * FROM [GestioneCrediti]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim comando As String
            comando = "CREATE TABLE [GestioneCrediti] ([Codice] vARCHAR(6)  NULL, [Nominativo] vARCHAR(26) NULL, [Crediti] time  NULL, [Crediti_Disponibili] time NULL);"
            GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
        End If

        If (GestioneDB.controlla("SELECT * FROM [PresentiInTempoReale]", (destinazione & "\DB.s3db")) = True) Then

        Else
            Dim comando As String
            comando = "CREATE TABLE [PresentiInTempoReale] ([Nominativo] vARCHAR(100)  NULL PRIMARY KEY, [DataOra] vARCHAR(40)  NULL, [Sede] vARCHAR(100) NULL);"
            GestioneDB.Aggiorna(comando, (destinazione & "\DB.s3db"), "")
        End If

        ' For this Op.txt value the screen is stripped to the code entry: menu, logo, Label4 and
        ' both group boxes hidden, border removed, white background. confermavocale is set to
        ' lower-case "no", overriding the table value. localIp comes from mioip.txt when present;
        ' otherwise IPv4 addresses are counted, anything but exactly one triggers a warning, and
        ' localIp is left unset here.
        If (OpzioneCliente = "telvivik") Then

            MenuStrip1.Visible = False
            Label4.Visible = False
            PictureBox1.Visible = False
            GroupBox1.Visible = False
            GroupBox2.Visible = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Me.BackColor = Drawing.Color.White
            Label1.Text = "Codice Operatore"
            confermavocale = "no" ' qua se blocco quelli errati chiude l'intermedio
            If System.IO.File.Exists(Application.StartupPath & "\Mioip.txt") Then
                Dim lin As IO.StreamReader
                lin = New IO.StreamReader(Application.StartupPath & "\mioip.txt")
                localIp = lin.ReadLine

                lin.Close()

            Else
                Dim nip As Integer = 0
                For Each ip As System.Net.IPAddress In System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList
                    If ip.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                        nip += 1
                    End If
                Next

                If nip <> 1 Then

                    MsgBox("Il computer ha più indirizzi ip, impostare uno manualmente in mioip.txt")
                End If
            End If
        End If

        Try
            ' Only the file's presence matters: gestionecrediti becomes "Attiva" with it and
            ' "Disattiva" without.
            If (System.IO.File.Exists(Application.StartupPath & "\GestioneCrediti.txt")) Then
                gestionecrediti = "Attiva"

            Else
                gestionecrediti = "Disattiva"

            End If
        Catch ex As Exception

        End Try

        ' Presentiintemporeale.txt calls inseriscitemporeale once now, starts
        ' TimerPresentiInTempoReale and shows Button32 at Y 430 before centra.
        If (System.IO.File.Exists(Application.StartupPath & "\Presentiintemporeale.txt")) Then
            inseriscitemporeale("")
            TimerPresentiInTempoReale.Start()
            Button32.Visible = True
            Button32.Location = New Drawing.Point(Button32.Location.X, 430)
            centra(Button32)
        End If


        Try
            Dim lin As IO.StreamReader
            ' The file is opened without an existence check; when it is missing, the exception is
            ' caught and controllocommesseapertura keeps its value.
            lin = New IO.StreamReader(Application.StartupPath & "\gestione_chiusura_commessa.txt")
            controllocommesseapertura = lin.ReadLine

            lin.Close()
        Catch ex As Exception

        End Try

        ' mostrariepilogocommesse comes from the last line of OpCommessa.txt; when it is on, the
        ' job summary box is shown, filled once and Timer51 is started.
        If mostrariepilogocommesse = True Then

            GroupBox4.Visible = True
            popolalistacommesse()
            Timer51.Start()
        End If


    End Sub
End Class
