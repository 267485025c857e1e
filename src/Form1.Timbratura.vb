' Handles one stamp for the code in TextBox1, from the first checks through to recording and
' feedback. It first restarts the sync timers. It then runs a chain of refusals: badge-only mode,
' the exit code, blocked times, unknown codes, allowed times, the entry limit and fingerprints.
' Each refusal turns the form red, speaks a message and jumps to fine or fine2. After that it
' appends an encrypted record to Riepilogo.txt and updates the daily CSV files, where each row is
' a code followed by its times; the position of the new time in oggimeno decides entry or exit,
' which then drives the display, the custom export, the photo and the Timbrature row in
' InOut.s3db. The fine, fine2 and ultimoeccola labels lead to a common tail that records
' orarioPrecedente, clears the input and refreshes the list.
Imports System.IO.Ports
Imports System.Windows.Forms.DataGridView
Imports System.Drawing.Drawing2D
Imports System.Net.NetworkInformation
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports System.Data.SqlClient
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' secco True still updates the daily files, but then clears the input and jumps from
    ''' errore1987 to fine, so there is no display, export, photo or database row. A non-empty
    ''' nominativ is a name that is looked up in Elenco to find the code, instead of using what was
    ''' typed.
    ''' </summary>
    Public Sub esegui(ByVal secco As Boolean, ByVal nominativ As String)
        ' Stopping and then starting a timer restarts its full interval, so these timers fire only
        ' after a quiet period following the last stamp attempt, even when that attempt is refused
        ' later on.
        If SincroPercorso <> "" Then
            Timer35.Stop()
            Timer35.Start()
        End If
        If InOut = True And SincroEl = "Si" Then
            Timer36.Stop()
            Timer36.Start()
        End If
        ' Timer38 restarts only while ogni10 is True, and Timer36 only while InOut is on and
        ' SincroEl is "Si", so each sync follows its own setting.
        If ogni10 = True Then
            Timer38.Stop()
            Timer38.Start()
        End If
        ' With puoitimbrare False nothing is checked or recorded; only the common tail at fine
        ' runs.
        If puoitimbrare = False Then GoTo fine
        ' orarioPrecedente gets orario() at fine2 on every call, so a second stamp with the same
        ' orario() value sets AgEl to "No". That field keeps its value, which turns off the
        ' database-based direction choice and the Timer8 restart further down.
        If orarioPrecedente = orario() Then AgEl = "No"
        ' These shared fields carry per-stamp results to later steps and to the display block, so
        ' they are cleared before any check can fill them.
        scadenzaAbb = ""
        fototrovata = ""
        PresentiOnline = "*"
        okag = False
        Dim altro, errore, totalerima, timbraturepercorso, readlines As String
        Dim giorno, mese As String
        Dim fileamontare As String
        Dim file As System.IO.StreamReader
        Dim ok As Boolean
        Dim checko() As String
        Dim dir, codice, fotosuccessiva, nomedeldipendente, guardaseg, inizio, tipoIO As String
        Dim oraattua, minattua, janni, sccdz As String
        Dim giornobuono, okprecedente, timbraturadoppia As Boolean
        Dim oggimeno, entrata, i As Integer
        ' punto only records how far the display block got; the catch of that block writes its
        ' value into the error category.
        Dim limitevalore, punto As Int16

        dir = destinazione
        ' No PW.txt means no exit password set yet, as in trovaUscita.
        If System.IO.File.Exists(dir & System.IO.Path.DirectorySeparatorChar & "PW.txt") Then
            ' Only the first line of PW.txt is read; it holds the exit code that is compared
            ' further down.
            file = New System.IO.StreamReader(dir & System.IO.Path.DirectorySeparatorChar & "PW.txt")
            readlines = file.ReadLine
            file.Close()
        End If
        Dim codicesegretario As String = TextBox1.Text
        Dim readlines4 As String = readlines
        Dim codiciin As String = ""
        ' With LunCodAlt below 6 the exit code is cut to its first LunCodAlt characters so that it
        ' can match a shorter typed code; for example "ABCDEFG" with LunCodAlt 4 becomes "ABCD".
        If LunCodAlt < 6 And readlines <> "" Then
            readlines4 = readlines.Substring(0, LunCodAlt)
        End If

        Dim resu9 As Data.DataSet
        ' Badge-only mode: when the stamp did not come from a badge, only codes listed in
        ' dirigentiautorizzati as "code-" may go on, and never under the CP option; everyone else
        ' gets a red refusal.
        If timbraturaautorizzatadabadge = False And timbrasoloconbadge = True Then
            If dirigentiautorizzati.IndexOf(TextBox1.Text & "-") <> -1 And opzioneX <> "CP" Then
                timbraturaautorizzatadabadge = False
            Else
                If opzioneX = "CP" Then
                    Label3.Text = "Utente Non Autorizzato"
                    parlapure(16, "Utente Non Autorizzato")
                Else
                    Label3.Text = "Timbratura autorizzata solo tramite tessera"
                    parlapure(1, "Timbratura autorizzata solo tramite tessera")
                End If
                ' Each refusal sets Timer1 to 4000 ms, a red background and white label text, so
                ' the message stays up for that long before the form resets.
                Timer1.Interval = 4000
                Me.BackColor = Color.Red
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                ' fine2 skips the zalnorel step but still clears the input and records
                ' orarioPrecedente.
                GoTo fine2
            End If

        Else
            ' The badge flag is reset here, so one badge authorization covers one call only.
            timbraturaautorizzatadabadge = False
        End If
        Try
            ' Typing the exit code, compared against its upper-case form, sets prova to "1" and
            ' closes the form instead of stamping. An exception in this check also abandons the
            ' stamp.
            If readlines4 <> "" AndAlso TextBox1.Text = readlines4.ToUpper Then
                prova = "1"
                Me.Close()
                GoTo fine
            End If
        Catch ex As Exception
            GoTo fine
        End Try
        If nominativ <> "" Then
            TextBox1.ReadOnly = True
            ' The name may carry a suffix after a dash. The part before the first dash is used,
            ' minus its last character: "ABC -7" gives "ABC " and then "ABC", so the character
            ' removed is expected to be the space before the dash.
            If nominativ.IndexOf("-") <> -1 Then
                nominativ = nominativ.Split("-")(0).Substring(0, nominativ.Split("-")(0).Length - 1)
            End If
            ' The first column of the first matching Elenco row replaces the typed text, so every
            ' step after this one works on that code.
            resu9 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Nominativo ='" & nominativ.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
            TextBox1.Text = resu9.Tables(0).Rows(0).Item(0).ToString
            ' An empty code skips every check and recording step. With oggimeno still 0, the
            ' display and database blocks below do nothing.
            If TextBox1.Text = "" Then
                GoTo errore1987
            End If


        End If


        If BlocchiOk = True Then
            ' A True result from controllablocchi means the current time is blocked for stamping;
            ' Timer3 is stopped and fatto is set before the refusal is shown.
            If controllablocchi() = True Then
                Timer3.Stop()
                fatto = True
                Timer1.Interval = 4000
                Me.BackColor = Color.Red
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                ' Label texts come from the XML language document under the form's own name. Each
                ' key used (Label3.2, Label3.3 and so on) must exist there, otherwise
                ' SelectSingleNode returns Nothing and reading InnerText throws.
                Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.2").InnerText.Trim
                parlapure(1, "")
                If LCD = "Si" Then
                    Try
                        If lcdT Is Nothing = False Then lcdT.WriteLine(2, 0, "Orario bloccato")
                    Catch ex As Exception

                    End Try
                End If
                centra(Label3, 132)
                TextBox1.ReadOnly = False
                TextBox1.Text = ""
                GoTo fine
            End If


        End If
        Dim giorno1, mese1 As String
        fotosuccessiva = ""
        codice = TextBox1.Text
        ' giorno1, giorno and mese hold yesterday's year, month and day, in that order. Only
        ' giorno is zero padded, and that matters because it forms the month folder name.
        giorno1 = Date.Today.AddDays(-1).Year
        giorno = Date.Today.AddDays(-1).Month
        mese = Date.Today.AddDays(-1).Day

        ' mese1 is today's month, zero padded below. It is used in folder names, photo names, the
        ' export line and the database date strings.
        mese1 = Date.Today.Month


        If mese1.Length = 1 Then mese1 = "0" & mese1
        If giorno.Length = 1 Then giorno = "0" & giorno

        ' Today's file is dir\yyyy-MM\d.csv, with the day not padded: the 5th of month 3 is
        ' "...-03\5.csv". Each line is a code followed by ";"-separated times.
        fileamontare = dir & System.IO.Path.DirectorySeparatorChar & Date.Today.Year & "-" & mese1 & System.IO.Path.DirectorySeparatorChar & Date.Today.Day & ".csv"

        ' Yesterday's file has the same layout. Year, month and day all come from the same
        ' AddDays(-1), so on the 1st the path points at the last day inside the previous month's
        ' folder.
        timbraturepercorso = dir & System.IO.Path.DirectorySeparatorChar & giorno1 & "-" & giorno & System.IO.Path.DirectorySeparatorChar & Date.Today.AddDays(-1).Day & ".csv"

        Try
            ' elenco returns an array whose item 0 is either the matched code or one of the
            ' markers "niente" (unknown code) and "max"; item 1 is the name. On failure the error
            ' is logged in both Errori databases and checko stays Nothing.
            checko = elenco()
        Catch ex As Exception
            If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)

            errore = "errore lettura elenco personale"

            altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & errore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
            GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")
        End Try
        giornobuono = False
        ok = False

        guardaseg = ""
        nomedeldipendente = ""
        okprecedente = False
        timbraturadoppia = False
        ' Without a result from elenco there is nothing to check against, so the input is cleared
        ' and the stamp is abandoned.
        If checko Is Nothing Then
            TextBox1.ReadOnly = False
            TextBox1.Text = ""
            GoTo fine
        End If
        ' "niente" and "max" share the red screen, reader signal, LCD text and RFID window
        ' handling below. They differ only in label text, speech, error logging and mail.
        If checko(0) = "niente" Or checko(0) = "max" Then
            Timer1.Interval = 4000
            Me.BackColor = Color.Red
            Label2.ForeColor = Color.White
            Label3.ForeColor = Color.White
            If checko(0) = "niente" Then
                If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)

                If opzioneX = "CP" Then
                    Label3.Text = "Utente Non Autorizzato"
                Else
                    If opzioneX = "telvivik" Then
                        Label3.Text = "Accesso non eseguito"
                    Else
                        Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.3").InnerText.Trim
                    End If
                End If


                Label3.Visible = True
                Dim errore1 As String
                ' The error row stores the marker and the typed code in both the local and the
                ' shared Errori database. An inviaerrore.txt in the startup folder also triggers a
                ' mail with the code.
                errore1 = "Utente Non Registrato-" & checko(0)
                altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & errore1 & "', '" & TextBox1.Text.Replace("'", "''") & "');"
                GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
                GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")
                If (System.IO.File.Exists(Application.StartupPath & "\inviaerrore.txt")) Then
                    MailMi(TextBox1.Text)
                End If

                If opzioneX = "CP" Then
                    parlapure(16, "Utente Non Autorizzato")
                Else
                    If opzioneX = "telvivik" Then
                        parlapure(2, "Accesso non eseguito")
                    Else
                        parlapure(2, "")
                    End If
                End If

            Else
                If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)

                Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.4").InnerText.Trim
                parlapure(3, "")

            End If
            ' Errors from the card reader signal are swallowed, so a missing or disconnected
            ' reader does not stop the refusal from being shown.
            Try
                uFCoder.ReaderUISignal(2, 2)
            Catch ex As Exception

            End Try
            If LCD = "Si" Then
                Try
                    If lcdT Is Nothing = False Then lcdT.WriteLine(2, 0, "Errore o extra free")
                Catch ex As Exception

                End Try
            End If
            centra(Label3, 132)
            ' With an RFID port, the refusal text also goes to the reader window, and that
            ' window's timer is started. Form22 is used when idtronics is True and Form19
            ' otherwise.
            If PortaRFID = "Si" Then
                If idtronics = True Then
                    fatto = True
                    Form22.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.5").InnerText.Trim
                    Form22.Timer2.Start()
                Else

                    fatto = True
                    Form19.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.5").InnerText.Trim
                    Form19.Timer3.Start()

                End If


            End If
            TextBox1.ReadOnly = False
            ' codicezenrator keeps the refused code because the box is cleared next; the Opzionale
            ' lookup below uses it.
            codicezenrator = TextBox1.Text
            TextBox1.Text = ""
            ' With Draderex.txt present, NoRFID.txt suppresses any follow-up and poweraccessi.txt
            ' reads the Opzionale field instead. Otherwise Form9 opens, with Timer1 stopped and
            ' TopMost off so Form9 can come to the front.
            If (System.IO.File.Exists(Application.StartupPath & "\Draderex.txt")) Then
                If (System.IO.File.Exists(Application.StartupPath & "\NoRFID.txt")) Then
                ElseIf (System.IO.File.Exists(Application.StartupPath & "\poweraccessi.txt")) Then
                    ' Only an exactly single Elenco match is used, and its Opzionale text goes
                    ' into codiciin. Because this path then jumps to fine, past the display block,
                    ' codiciin is not shown here.
                    resu9 = GestioneDB.Seleziona("SELECT Opzionale FROM [Elenco] WHERE Codice = '" & codicezenrator.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                    If resu9.Tables(0).Rows.Count = 1 Then
                        codiciin = resu9.Tables(0).Rows(0).Item(0).ToString

                    End If
                Else
                    ' Timer1 is stopped so the main form does not reset while Form9 is open.
                    Timer1.Stop()

                    Me.TopMost = False


                    Form9.Show()

                End If

            End If
            ' giàvisto makes the question appear only once. It is set when the user answers Yes
            ' and cleared only after a completed stamp near the end.
            If opzioneX = "spaziozenrator" Then
                If giàvisto = True Then GoTo fine
                If MsgBox("nominativo non inserito, si desidera aggiungerlo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Timer1.Stop()

                    giàvisto = True
                    Me.TopMost = False

                    Form9.Show()


                End If
            End If


            GoTo fine


        End If

        ''timbrature con controllo consentiti
        If ConsentitiOk = True Then
            ' A False result from controllaconsentiti means this code may not stamp now. The
            ' refusal mirrors the blocked-time one, with its own message key and speech number.
            If controllaconsentiti() = False Then

                Timer3.Stop()
                fatto = True
                Timer1.Interval = 4000
                Me.BackColor = Color.Red
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)


                Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.6").InnerText.Trim

                parlapure(4, "")
                If LCD = "Si" Then
                    Try
                        If lcdT Is Nothing = False Then lcdT.WriteLine(2, 0, "Orario bloccato")
                    Catch ex As Exception

                    End Try
                End If

                centra(Label3, 132)
                TextBox1.ReadOnly = False
                TextBox1.Text = ""
                GoTo fine
            End If
        End If
        ' The name is taken only when the code returned by elenco, upper-cased, equals the typed
        ' text. Otherwise nomedeldipendente stays empty, and displays and records carry no name.
        If checko(0).ToUpper = TextBox1.Text And TextBox1.Text <> "" Then
            nomedeldipendente = checko(1).ToString

        End If

        scadab = ""


        If GestioneLimiteIngressi = True Then
            ' ControllaLimite gives the entries left for this code. When the value is 0 to 3 and
            ' ris9999 is True, the notice shows the count after this entry: limitevalore 3 gives
            ' "Entrate rimanenti=2".
            limitevalore = ControllaLimite(checko(0))
            If limitevalore <= 3 And limitevalore >= 0 And ris9999 = True Then
                scadenzaAbb = "Entrate rimanenti=" & limitevalore - 1
            End If
            ' Without blocking, an exhausted limit does not refuse the stamp; it only changes the
            ' later display to "Abb. scaduto!".
            If GestioneLimiteIngressiBlocco = False Then GoTo Super
            ' With blocking on, any value of 0 or less refuses the stamp with the Label3.7 message
            ' after the name, speech 5 and "Superato n. entrate" on the LCD.
            If limitevalore <= 0 Then
                If System.IO.File.Exists(fileamontare) = True Then
                    If ok = False Then
                        Dim filerigenerato As System.IO.StreamReader = New System.IO.StreamReader(fileamontare)
                        Dim filleretto As String
                        readlines = ""
                        Do
                            filleretto = filerigenerato.ReadLine()
                            If filleretto.Length <= 1 Then Exit Do
                            readlines &= filleretto & vbNewLine
                            If filerigenerato.EndOfStream = False Then Continue Do
                            Exit Do
                        Loop

                        filerigenerato.Close()
                        totalerima = readlines

                        Dim delimitator1 As Char() = {vbCrLf}
                        Dim parole As String() = readlines.Split(delimitator1)
                        giornobuono = False
                        For i = 0 To parole.Length - 2
                            guardaseg = parole(i).ToString
                            Dim appoggioprec As Int16 = guardaseg.Length
                            If appoggioprec <= 1 Then
                                If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)
                                MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg7").InnerText.Trim)
                                GoTo fine
                            End If
                            inizio = guardaseg.Substring(0, guardaseg.IndexOf(";"))
                            If inizio.Trim = TextBox1.Text Then
                                giornobuono = True
                                Exit For
                            End If
                        Next
                    End If
                End If


                Timer3.Stop()
                fatto = True
                Timer1.Interval = 4000
                Me.BackColor = Color.Red
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)

                Label3.Text = nomedeldipendente & " " & XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.7").InnerText.Trim

                parlapure(5, "")
                If LCD = "Si" Then
                    Try
                        If lcdT Is Nothing = False Then lcdT.WriteLine(2, 0, "Superato n. entrate")
                    Catch ex As Exception

                    End Try
                End If
                centra(Label3, 132)
                TextBox1.ReadOnly = False
                TextBox1.Text = ""
                GoTo fine

            End If
        End If

Super:

        ' FingerOp3 asks for a fingerprint through the modal Form29. TopMost is dropped so the
        ' dialog can come above this form, and it is set back on success.
        If FingerOp3 = "Si" Then
            Timer3.Stop()
            Me.TopMost = False

            Form29.ShowDialog()

            ' ImprontaOK, set by the dialog, decides the outcome. Success resets fatto and
            ' tentativi and continues; failure shows the fingerprint error, clears codiceDaCodFisc
            ' and abandons the stamp.
            If ImprontaOK = True Then
                fatto = False
                tentativi = 0
                TextBox1.ReadOnly = False

            Else

                fatto = True
                Timer1.Interval = 4000
                Me.BackColor = Color.Red
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.8").InnerText.Trim
                parlapure(6, "")
                If LCD = "Si" Then
                    Try
                        If lcdT Is Nothing = False Then lcdT.WriteLine(2, 0, "Errore Impronta")
                    Catch ex As Exception

                    End Try
                End If

                centra(Label3, 132)
                TextBox1.ReadOnly = False
                TextBox1.Text = ""
                codiceDaCodFisc = ""
                GoTo fine

            End If
            Me.TopMost = True

        End If

        Dim filechek As String


        ' Riepilogo.txt in the destination folder gets one encrypted line for each stamp that
        ' reaches this point, before the daily files are touched.
        filechek = dir & System.IO.Path.DirectorySeparatorChar & "Riepilogo.txt"


        ' For telvivik, when today's newest InOut record for this code has "I" in column 4, the
        ' daily files and database are skipped. Only the name file is written and the form is
        ' hidden. With no record for today, Rows(0) throws, the exception is swallowed and the
        ' stamp goes on normally.
        If opzioneX = "telvivik" Then
            Try
                Dim gio, mes, ann, verificadoppi As String
                gio = Now.Day
                mes = Now.Month
                ann = Now.Year
                If gio.Length = 1 Then gio = "0" & gio
                If mes.Length = 1 Then mes = "0" & mes
                ' The date is built as dd/MM/yyyy, the same prefix that the Timbrature insert
                ' writes into locale. So LIKE 'dd/MM/yyyy%' matches all of today's records for the
                ' code, and order by id desc puts the newest first.
                verificadoppi = gio & "/" & mes & "/" & ann
                resu9 = New Data.DataSet
                resu9 = GestioneDB.Seleziona("Select * from timbrature where coddip = '" & TextBox1.Text.Replace("'", "''") & "' and locale like '" & verificadoppi & "%' order by id desc", destinazione & "\InOut.s3db", "")
                If resu9.Tables(0).Rows(0).Item(4).ToString = "I" Then
                    GoTo ultimoeccola
                End If
            Catch ex As Exception

            End Try


        End If


        Try
            Dim ffil As String

            ffil = dir & System.IO.Path.DirectorySeparatorChar & Date.Today.Year & "-" & mese1
            ' The month folder is created here when needed, so later writers of today's file do
            ' not fail on a missing directory.
            If (System.IO.Directory.Exists(ffil) = False) Then
                System.IO.Directory.CreateDirectory(ffil)
            End If
            Dim cod As String = "0000" & TextBox1.Text


            ' oradesso is used when AgOr is "Si" and it holds a set value. A default Date (day 1,
            ' 00:00:00) sums to 1 and falls back to Now; so does any moment at exactly midnight on
            ' the first of a month.
            If AgOr = "Si" And (oradesso.Hour + oradesso.Minute + oradesso.Second + oradesso.Day <> 1) Then
                oraattua = oradesso.Hour
                minattua = oradesso.Minute
                janni = oradesso.Day
                sccdz = oradesso.Second
            Else
                oraattua = Now.Hour
                minattua = Now.Minute
                janni = Now.Day
                sccdz = Now.Second
            End If

            ' Hour, minute, day and second are padded to two digits because they are joined into
            ' fixed-width text: the Riepilogo record, the export line, the photo name and the
            ' database dates.
            If sccdz.Length = 1 Then sccdz = "0" & sccdz

            If oraattua.Length = 1 Then
                oraattua = "0" & oraattua
            End If

            If minattua.Length = 1 Then
                minattua = "0" & minattua
            End If

            If janni.Length = 1 Then
                janni = "0" & janni
            End If

            ' passarinfo is the last digit of the record: "0" for odd oggimeno values, which are
            ' entry positions, and "1" for even ones, which are exit positions.
            Dim passarinfo As String = "0"

            If oggimeno = 1 Or oggimeno = 3 Or oggimeno = 5 Or oggimeno = 7 Or oggimeno = 9 Or oggimeno = 11 Then
                passarinfo = "0"

            End If


            If oggimeno = 2 Or oggimeno = 4 Or oggimeno = 6 Or oggimeno = 8 Or oggimeno = 10 Or oggimeno = 12 Then
                passarinfo = "1"

            End If

            ' The plain record is "0000", then the code, day, month, four-digit year, hour, minute
            ' and that digit. Code 12 at 08:07 on day 5 of month 3 gives "000012", "05", "03", the
            ' year, "08", "07" and "0". It is encrypted with RijndaelSimple and appended as one
            ' line.
            cod = cod & janni & mese1 & Now.Year & oraattua & minattua & passarinfo

            Dim password As String = RijndaelSimple.Encrypt(cod, "<ENCRYPTION_PASSPHRASE>", saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            Dim file21 As New System.IO.StreamWriter(filechek, True)
            file21.WriteLine(password)
            file21.Close()

        Catch ex As Exception
            ' A failure here is logged as "file globale-" and the stamp goes on, so a Riepilogo
            ' problem does not block the daily files.
            Dim filerrore As String
            filerrore = "file globale-"
            Dim st = New StackTrace(ex, True)

            altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & filerrore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
            GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")


        End Try


        ' Yesterday's file is read only with Turni on or the bari option; otherwise the stamp goes
        ' straight to today's file.
        If Turni = False And opzioneX <> "bari" Then GoTo ultimo
        totalerima = ""

        ' This block lets a stamp close a row begun yesterday, for shifts that cross midnight.
        ' When it writes yesterday's file it sets ok, so today's file is left alone.
        If System.IO.File.Exists(timbraturepercorso) Then
            Dim filerigenerato As System.IO.StreamReader
            filerigenerato = New System.IO.StreamReader(timbraturepercorso)
            Dim filleretto As String
            Try
                readlines = ""
                ' Lines are read until one of one character or fewer, or until the end of the
                ' stream. Only the rows read so far make up readlines, which is what gets written
                ' back. Each kept line gets vbNewLine, so every row, the last included, ends in CR
                ' LF.
                Do
                    filleretto = filerigenerato.ReadLine()
                    If filleretto.Length <= 1 Then Exit Do
                    readlines &= filleretto & vbNewLine
                    If filerigenerato.EndOfStream = False Then Continue Do
                    Exit Do
                Loop

                filerigenerato.Close()
                totalerima = readlines

                ' Text with no ";" at all is rebuilt by rigenera, called with yesterday's day,
                ' month and year as held in mese, giorno and giorno1.
                If readlines.IndexOf(";") = -1 Then
                    readlines = rigenera(mese, giorno, giorno1)


                End If


                ' {vbCrLf} becomes a single Char, the carriage return, so rows are split on CR
                ' only. "A;08:00" CRLF "B;09:00" CRLF gives "A;08:00", LF + "B;09:00" and a final
                ' LF. The loop stops at Length - 2 to skip that last piece, and Trim takes away
                ' the leading LF before the code is compared.
                Dim delimitator1 As Char() = {vbCrLf}
                Dim parole As String() = readlines.Split(delimitator1)

                giornobuono = False
                For i = 0 To parole.Length - 2
                    guardaseg = parole(i).ToString
                    Dim appoggioprec As Int16 = guardaseg.Length
                    ' A blank row, or one with no ";", stops the whole stamp with message Msg7 and
                    ' leaves yesterday's file unchanged.
                    If appoggioprec <= 1 Or guardaseg.IndexOf(";") = -1 Then
                        MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg7").InnerText.Trim)
                        TextBox1.ReadOnly = False
                        TextBox1.Text = ""
                        GoTo fine
                    End If

                    inizio = guardaseg.Substring(0, guardaseg.IndexOf(";"))
                    ' The code field, less the line feed left by the split, must equal the typed
                    ' code; the first such row is used.
                    If inizio.Trim = TextBox1.Text Then
                        giornobuono = True
                        Exit For
                    End If
                Next

                If giornobuono = True Then
                    Dim delimitator As Char() = {";"}
                    Dim parole2 As String() = guardaseg.Split(delimitator)
                    Dim sono As Int16
                    Dim trovato As Boolean = False
                    Dim guarda2 As String
                    Dim totaliminuti As Int16

                    ' Each non-empty time after the code is parsed as hours and minutes. It is
                    ' split on "." or on ":", whichever the stored time uses, and orario() is
                    ' split on the same character. After the loop, i equals parole2.Length, the
                    ' position the new time would take.
                    For i = 1 To parole2.Length - 1

                        If parole2(i) <> "" Then
                            Dim ore, minuti, oreattuale, minutiattuale As Int16
                            If parole2(i).IndexOf(".") <> -1 Then

                                guarda2 = parole2(i)
                                Dim delimitator2 As Char() = {"."}
                                Dim parole3 As String() = guarda2.Split(delimitator2)
                                minuti = CInt(parole3(1))
                                ore = CInt(parole3(0))
                                guarda2 = orario()
                                delimitator2 = {"."}
                                parole3 = guarda2.Split(delimitator2)
                                minutiattuale = CInt(parole3(1))
                                oreattuale = CInt(parole3(0))
                                minuti = minuti + (ore * 60)
                                minutiattuale = minutiattuale + (oreattuale * 60)

                            Else


                                guarda2 = parole2(i)
                                Dim delimitator2 As Char() = {":"}
                                Dim parole3 As String() = guarda2.Split(delimitator2)
                                minuti = CInt(parole3(1))
                                ore = CInt(parole3(0))
                                guarda2 = orario()
                                delimitator2 = {":"}
                                parole3 = guarda2.Split(delimitator2)
                                minutiattuale = CInt(parole3(1))
                                oreattuale = CInt(parole3(0))
                                minuti = minuti + (ore * 60)
                                minutiattuale = minutiattuale + (oreattuale * 60)

                            End If

                            ' totaliminuti holds hours: the current hour minus the stored hour.
                            ' Now 06 with a last time of 22 gives -16. The last non-empty time in
                            ' the row sets the value kept after the loop.
                            totaliminuti = oreattuale - ore

                        End If
                    Next

                    If trovato = True Then
                        oggimeno = 0
                        Me.BackColor = Color.Red
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.9").InnerText.Trim

                        timbraturadoppia = True
                        If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)

                        parlapure(7, "")

                        If LCD = "Si" Then
                            Try
                                If lcdT Is Nothing = False Then lcdT.WriteLine(2, 0, "Doppia timbratura")
                            Catch ex As Exception

                            End Try
                        End If

                        centra(Label3)
                    Else

                        ' oggimeno is the new time's position. The row "A;22:00" splits into two
                        ' parts and the loop ends with i = 2, so the new time would be second,
                        ' which is an exit.
                        oggimeno = i

                        ' sono adds 24 to the hour difference so it can measure across midnight: a
                        ' last time of 22 and now 6 give -16 + 24 = 8. Yesterday's row is closed
                        ' only when its next time is an exit, at an even position up to 10, and at
                        ' most 20 hours have passed.
                        sono = totaliminuti + (24)

                        If (oggimeno = 2 Or oggimeno = 4 Or oggimeno = 6 Or oggimeno = 8 Or oggimeno = 10) And sono <= 20 Then
                            ' With diresion "Entrate" the terminal accepts entries only, so
                            ' closing yesterday's row, which is an exit, is refused.
                            If diresion = "Entrate" Then


                                Timer1.Interval = 4000
                                Me.BackColor = Color.Red
                                Label2.ForeColor = Color.White
                                Label3.ForeColor = Color.White
                                Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.10").InnerText.Trim
                                Label3.Visible = True

                                parlapure(8, "")
                                centra(Label3, 132)
                                TextBox1.ReadOnly = False

                                TextBox1.Text = ""
                                fatto = True


                                GoTo fine
                            End If
                            If opzioneX = "bari" Then

                                ' For bari the row is closed with the fixed time 21, separatoree,
                                ' 00, separatoree, 00 instead of the current time. The jump to
                                ' fulem leaves ok False, so the stamp is then also recorded in
                                ' today's file.
                                readlines = readlines.Replace(guardaseg, guardaseg & ";21" & separatoree & "00" & separatoree & "00")
                                readlines = verificaRiga(readlines)
                                Dim filerigeneratobari As New System.IO.StreamWriter(timbraturepercorso)
                                filerigeneratobari.Write(readlines)
                                filerigeneratobari.Close()
                                GoTo fulem
                            End If

                            ' Quavoto uses orarioQuavoto for the appended time; every other setup
                            ' uses orario(). The whole row text is replaced by itself plus the new
                            ' field.
                            If OpzioneCliente = "Quavoto" Then
                                readlines = readlines.Replace(guardaseg, guardaseg & ";" & orarioQuavoto())
                            Else
                                readlines = readlines.Replace(guardaseg, guardaseg & ";" & orario())
                            End If


                            ' A result without ";" would mean the content is missing, so the
                            ' method leaves rather than overwrite yesterday's file with it.
                            If readlines.IndexOf(";") = -1 Then GoTo fine
                            readlines = verificaRiga(readlines)
                            Dim filerigenerato2 As New System.IO.StreamWriter(timbraturepercorso)

                            filerigenerato2.Write(readlines)
                            filerigenerato2.Close()
                            ' ok True tells the today's-file block that this stamp is already
                            ' recorded. oggimeno keeps the even position, so the stamp is shown
                            ' and stored as an exit.
                            okprecedente = True
                            ok = True

                        Else
                            ' When the position or the time window does not fit, oggimeno goes
                            ' back to 0 and today's file decides the stamp.
                            oggimeno = 0
                        End If

                    End If

                Else
                    ' With Selmerel.txt present and the code absent from yesterday's file, a stamp
                    ' before 07:00 writes yesterday's rows plus a new row for this code into
                    ' today's file, replacing its content, and counts as an entry.
                    If System.IO.File.Exists(Application.StartupPath & "\Selmerel.txt") Then
                        If Now.Hour <= 6 Then
                            If readlines.IndexOf(";") = -1 Then GoTo fine
                            Dim filerigenerato2 As New System.IO.StreamWriter(fileamontare)
                            filerigenerato2.Write(readlines & TextBox1.Text & ";" & orario() & vbCrLf)
                            filerigenerato2.Close()
                            okprecedente = True
                            oggimeno = 1
                            ok = True
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Failures here are logged as "Giorno Precedente-", shown with Label3.11 and end
                ' the stamp. The reader is closed again in case the failure happened before its
                ' first Close.
                Dim filerrore As String
                filerrore = "Giorno Precedente-"
                Dim st = New StackTrace(ex, True)

                altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & filerrore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
                GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")

                Timer1.Interval = 4000
                Me.BackColor = Color.Red
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)

                Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.11").InnerText.Trim
                parlapure(9, "")
                centra(Label3, 132)
                TextBox1.ReadOnly = False
                TextBox1.Text = ""
                Try
                    filerigenerato.Close()
                Catch
                End Try
                GoTo fine
            End Try


        End If
fulem:

' Both paths from the previous-day step meet here: fulem after the bari close, and ultimo when
' yesterday's file is skipped.
ultimo:
        totalerima = ""

        ' Multiday calls multigiorni only when today's file does not exist yet.
        If Multiday = True Then
            If System.IO.File.Exists(fileamontare) = True Then

            Else

                multigiorni()

            End If

        End If


        ' In today's file, an existing row for the code gets the new time appended and a missing
        ' row is added as an entry. ok True from the previous-day block skips this reading part
        ' entirely.
        If System.IO.File.Exists(fileamontare) = True Then
            Try

                If ok = False Then

                    Dim filerigenerato As System.IO.StreamReader = New System.IO.StreamReader(fileamontare)
                    Dim filleretto As String
                    readlines = ""
                    Do
                        filleretto = filerigenerato.ReadLine()
                        If filleretto.Length <= 1 Then Exit Do
                        readlines &= filleretto & vbNewLine
                        If filerigenerato.EndOfStream = False Then Continue Do
                        Exit Do
                    Loop

                    filerigenerato.Close()
                    ' The same rebuild as for yesterday, here with today's day, month and year.
                    If readlines.IndexOf(";") = -1 Then
                        readlines = rigenera(Date.Today.Day, mese1, Date.Today.Year)

                    End If
                    totalerima = readlines

                    ' Rows are split on CR, as in the previous-day block. The row used is the
                    ' first whose trimmed code field equals the input.
                    Dim delimitator1 As Char() = {vbCrLf}
                    Dim parole As String() = readlines.Split(delimitator1)
                    giornobuono = False
                    For i = 0 To parole.Length - 2
                        guardaseg = parole(i).ToString
                        Dim appoggioprec As Int16 = guardaseg.Length
                        If appoggioprec <= 1 Then
                            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg7").InnerText.Trim)
                            GoTo fine
                        End If
                        inizio = guardaseg.Substring(0, guardaseg.IndexOf(";"))
                        If inizio.Trim = TextBox1.Text Then
                            giornobuono = True

                            Exit For
                        End If

                    Next
                    If giornobuono = True Then
                        Dim delimitator As Char() = {";"}
                        Dim parole2 As String() = guardaseg.Split(delimitator)
                        Dim trovato As Boolean = False
                        Dim differenza As TimeSpan
                        Dim guarda2 As String
                        Dim maximinuti As Double
                        ' For each stored time, minutes since midnight are computed for it and for
                        ' now. When orario() lacks the stored time's separator it is split on the
                        ' other one, so a stored "8.05" can be compared with a current "08:07".
                        For i = 1 To parole2.Length - 1

                            If parole2(i) <> "" Then
                                Dim ore, minuti, oreattuale, minutiattuale As Int16
                                If parole2(i).IndexOf(".") <> -1 Then

                                    guarda2 = parole2(i)
                                    Dim delimitator2 As Char() = {"."}
                                    Dim parole3 As String() = guarda2.Split(delimitator2)
                                    minuti = CInt(parole3(1))
                                    ore = CInt(parole3(0))
                                    guarda2 = orario()
                                    delimitator2 = {"."}
                                    parole3 = guarda2.Split(delimitator2)
                                    If parole3.Length = 1 Then
                                        guarda2 = orario()
                                        delimitator2 = {":"}
                                        parole3 = guarda2.Split(delimitator2)


                                    End If
                                    minutiattuale = CInt(parole3(1))
                                    oreattuale = CInt(parole3(0))
                                    minuti = minuti + (ore * 60)
                                    minutiattuale = minutiattuale + (oreattuale * 60)

                                Else


                                    guarda2 = parole2(i)
                                    Dim delimitator2 As Char() = {":"}
                                    Dim parole3 As String() = guarda2.Split(delimitator2)
                                    minuti = CInt(parole3(1))
                                    ore = CInt(parole3(0))
                                    guarda2 = orario()
                                    delimitator2 = {":"}
                                    parole3 = guarda2.Split(delimitator2)
                                    If parole3.Length = 1 Then
                                        guarda2 = orario()
                                        delimitator2 = {"."}
                                        parole3 = guarda2.Split(delimitator2)


                                    End If
                                    minutiattuale = CInt(parole3(1))
                                    oreattuale = CInt(parole3(0))
                                    minuti = minuti + (ore * 60)
                                    minutiattuale = minutiattuale + (oreattuale * 60)

                                End If


                                maximinuti = differenza.TotalMinutes
                                ' A stored time that is earlier than now by less than
                                ' TolleranzaMinuti marks a duplicate. With 08:00 stored, now 08:03
                                ' and a tolerance of 5, 483 - 480 = 3 is below 5. Stored times
                                ' later than now are not compared.
                                If minutiattuale >= minuti Then
                                    If (minutiattuale - minuti) < TolleranzaMinuti Then

                                        trovato = True
                                        Exit For
                                    End If

                                End If



                            End If
                        Next

                        ' A duplicate rewrites the file with its existing content and sets
                        ' oggimeno to 0. So no entry or exit is displayed, and no export, photo or
                        ' database row is produced; the tolerance message is shown instead.
                        If trovato = True Then

                            If readlines.IndexOf(";") = -1 Then GoTo fine

                            readlines = verificaRiga(readlines)
                            Dim filerigenerato2 As New System.IO.StreamWriter(fileamontare)
                            filerigenerato2.Write(readlines)
                            filerigenerato2.Close()
                            okprecedente = True

                            oggimeno = 0
                            Me.BackColor = Color.Red
                            Label2.ForeColor = Color.White
                            Label3.ForeColor = Color.White
                            timbraturadoppia = True

                            If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)


                            Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.13").InnerText.Trim & " " & TolleranzaMinuti & " min."
                            parlapure(7, "due timbrature stessa persona ravvicinate")
                            If LCD = "Si" Then
                                Try
                                    If lcdT Is Nothing = False Then lcdT.WriteLine(2, 0, "2 timbrate in " & TolleranzaMinuti & " min.")
                                Catch ex As Exception

                                End Try
                            End If

                            centra(Label3)
                        Else
                            If opzioneX = "bari" Then


                                Dim toto As String = orario()
                                Dim delimiterbari As Char() = {separatoree}
                                Dim vediorario As String() = toto.Split(delimiterbari)

                                ' For bari, when the new time is second in the row (i = 2, so the
                                ' row holds one time) and the hour is 15 or later, a fixed 14 exit
                                ' is inserted first and i moves to 3. A row with a single morning
                                ' time stamped at 16 therefore gets a 14 exit and then the 16 time
                                ' as an entry.
                                If i = 2 And CInt(vediorario(0)) >= 15 Then
                                    readlines = readlines.Replace(guardaseg, guardaseg & ";14" & separatoree & "00" & separatoree & "00;" & toto)
                                    i += 1

                                Else


                                    readlines = readlines.Replace(guardaseg, guardaseg & ";" & toto)


                                End If
                            Else
                                readlines = readlines.Replace(guardaseg, guardaseg & ";" & orario())

                            End If


                            If readlines.IndexOf(";") = -1 Then GoTo fine
                            ' oggimeno is the end of the loop, parole2.Length, unless bari added
                            ' one. "A;08:00;12:00" has three parts, so the new time is at position
                            ' 3, odd, an entry.
                            oggimeno = i


                            ' With diresion "Uscite" the terminal refuses entries, and with
                            ' "Entrate" it refuses exits. readlines was changed above but is not
                            ' written before the jump, so the file keeps its old content.
                            If diresion <> "Tutte" Then

                                If oggimeno = 1 Or oggimeno = 3 Or oggimeno = 5 Or oggimeno = 7 Or oggimeno = 9 Or oggimeno = 11 Or oggimeno = 13 Or oggimeno = 15 Or oggimeno = 17 Then
                                    If diresion = "Uscite" Then
                                        Timer1.Interval = 4000
                                        Me.BackColor = Color.Red
                                        Label2.ForeColor = Color.White
                                        Label3.ForeColor = Color.White
                                        Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.12").InnerText.Trim
                                        Label3.Visible = True
                                        parlapure(10, "")
                                        centra(Label3, 132)
                                        TextBox1.ReadOnly = False
                                        TextBox1.Text = ""

                                        fatto = True
                                        GoTo fine


                                    End If


                                Else
                                    If diresion = "Entrate" Then
                                        Timer1.Interval = 4000
                                        Me.BackColor = Color.Red
                                        Label2.ForeColor = Color.White
                                        Label3.ForeColor = Color.White
                                        Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.10").InnerText.Trim
                                        Label3.Visible = True
                                        parlapure(8, "")
                                        centra(Label3, 132)
                                        TextBox1.ReadOnly = False
                                        TextBox1.Text = ""

                                        fatto = True


                                        GoTo fine

                                    End If

                                End If
                            End If




                            ' With CommessaLunga on, an entry needs a job note in NotaCommessa;
                            ' without one the stamp is refused before the file is written.
                            If oggimeno = 1 Or oggimeno = 3 Or oggimeno = 5 Or oggimeno = 7 Or oggimeno = 9 Or oggimeno = 11 Or oggimeno = 13 Or oggimeno = 15 Or oggimeno = 17 Then
                                If NotaCommessa = "" And CommessaLunga = True Then
                                    Timer1.Interval = 4000
                                    Me.BackColor = Color.Red
                                    Label2.ForeColor = Color.White
                                    Label3.ForeColor = Color.White
                                    Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.12").InnerText.Trim
                                    Label3.Visible = True
                                    parlapure(10, "")
                                    centra(Label3, 132)
                                    TextBox1.ReadOnly = False
                                    TextBox1.Text = ""

                                    fatto = True
                                    GoTo fine

                                End If

                            End If
                            ' Only now, after all refusals, is today's file rewritten with the
                            ' appended time; the whole file is replaced with readlines.
                            readlines = verificaRiga(readlines)
                            Dim filerigenerato2 As New System.IO.StreamWriter(fileamontare)

                            filerigenerato2.Write(readlines)
                            filerigenerato2.Close()
                            okprecedente = True
                        End If

                    Else
                        ' No row for the code means this is the first stamp of the day, an entry.
                        ' The same "Uscite" and job-note refusals therefore apply as for odd
                        ' positions.
                        If diresion = "Uscite" Then
                            Timer1.Interval = 4000
                            Me.BackColor = Color.Red
                            Label2.ForeColor = Color.White
                            Label3.ForeColor = Color.White
                            Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.12").InnerText.Trim
                            Label3.Visible = True
                            parlapure(10, "")
                            centra(Label3, 132)
                            TextBox1.ReadOnly = False
                            TextBox1.Text = ""

                            fatto = True


                            GoTo fine

                        End If
                        If NotaCommessa = "" And CommessaLunga = True Then
                            Timer1.Interval = 4000
                            Me.BackColor = Color.Red
                            Label2.ForeColor = Color.White
                            Label3.ForeColor = Color.White
                            Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.12").InnerText.Trim
                            Label3.Visible = True
                            parlapure(10, "")
                            centra(Label3, 132)
                            TextBox1.ReadOnly = False
                            TextBox1.Text = ""

                            fatto = True
                            GoTo fine

                        End If


                        If readlines.IndexOf(";") = -1 Then GoTo fine
                        Dim filerigenerato2 As New System.IO.StreamWriter(fileamontare)

                        ' The new row "code;time" goes after the existing rows. readlines already
                        ' ends with CR LF, so the file keeps one row per line.
                        filerigenerato2.Write(readlines & TextBox1.Text & ";" & orario() & vbCrLf)
                        filerigenerato2.Close()
                        okprecedente = True
                        oggimeno = 1


                    End If


                End If


            Catch ex As Exception
                ' Errors while reading or writing today's file are logged as "Giorno
                ' attuale-esegui 1" and end the stamp with the Label3.11 message.
                Dim filerrore As String
                filerrore = "Giorno attuale-esegui 1"
                Dim st = New StackTrace(ex, True)

                altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & filerrore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
                GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")


                Timer1.Interval = 4000
                Me.BackColor = Color.Red
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)

                Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.11").InnerText.Trim
                parlapure(9, "")
                centra(Label3, 132)
                fatto = True


                TextBox1.ReadOnly = False
                TextBox1.Text = ""
                GoTo fine
            End Try
        ElseIf (System.IO.File.Exists(fileamontare) = False) And (ok = False) Then
            If diresion = "Uscite" Then
                Timer1.Interval = 4000
                Me.BackColor = Color.Red
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.12").InnerText.Trim
                Label3.Visible = True
                parlapure(10, "")
                centra(Label3, 132)
                TextBox1.ReadOnly = False
                TextBox1.Text = ""
                fatto = True


                GoTo fine

            End If
            If NotaCommessa = "" And CommessaLunga = True Then
                Timer1.Interval = 4000
                Me.BackColor = Color.Red
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.12").InnerText.Trim
                Label3.Visible = True
                parlapure(10, "")
                centra(Label3, 132)
                TextBox1.ReadOnly = False
                TextBox1.Text = ""
                fatto = True
                GoTo fine

            End If


            Dim filerigenerato2 As New System.IO.StreamWriter(fileamontare)
            filerigenerato2.WriteLine(TextBox1.Text & ";" & orario())
            filerigenerato2.Close()
            okprecedente = True
            oggimeno = 1
        End If


errore1987:
        ' secco ends here, once the files are updated. The input is cleared and fatto is False
        ' with tentativi 0, so no display, export, photo or database row follows.
        If secco = True Then
            TextBox1.Text = ""
            fatto = False
            tentativi = 0
            TextBox1.ReadOnly = False
            Timer3.Stop()
            GoTo fine
        End If
        tipoIO = ""
        ' Timer1 is restarted at 4000 ms, so the result stays on screen for that long.
        Timer1.Stop()
        Timer1.Interval = 4000
        Timer1.Start()
        punto = 0
        ' entrata is 1 for odd positions (entries) and 0 for even ones (exits): oggimeno 3 gives 1
        ' and oggimeno 2 gives 0.
        entrata = oggimeno Mod 2
        ' With InOut and AgEl, the direction comes from the database instead of the row position.
        ' A newest record today of "I" means exit, and no record today means entry, except under
        ' Turni, where yesterday's newest record being "I" makes it an exit. oggimeno and
        ' the daily file are not changed.
        If InOut = True And AgEl = "Si" Then
            Dim giornoIO, meseIO, annoIO, dataIO, queryIO As String
            giornoIO = Now.Day
            If giornoIO.Length = 1 Then giornoIO = "0" & giornoIO
            meseIO = Now.Month
            If meseIO.Length = 1 Then meseIO = "0" & meseIO
            annoIO = Now.Year
            dataIO = giornoIO & "/" & meseIO & "/" & annoIO
            queryIO = "Select * from timbrature where coddip = '" & TextBox1.Text.Replace("'", "''") & "' and locale like '" & dataIO & "%' order by id desc"
            Dim resuIO As Data.DataSet
            resuIO = New Data.DataSet
            resuIO = GestioneDB.Seleziona(queryIO, destinazione & "\InOut.s3db", "")
            If resuIO.Tables(0).Rows.Count = 0 Then
                If Turni = True Then
                    Dim ieri As Date = Date.Today.AddDays(-1)
                    ' Yesterday's parts come from Date.ToString split on the space and then on
                    ' "/", so this step expects the culture to print the date first, as
                    ' day/month/year.
                    Dim partiIeri As String() = ieri.ToString.Split(" "c)
                    Dim dataIeri As String() = partiIeri(0).Split("/"c)
                    Dim giornoIeri, meseIeri, annoIeri, dataIeriTesto As String
                    giornoIeri = dataIeri(0).ToString
                    If giornoIeri.Length = 1 Then giornoIeri = "0" & giornoIeri
                    meseIeri = dataIeri(1).ToString
                    If meseIeri.Length = 1 Then meseIeri = "0" & meseIeri
                    annoIeri = dataIeri(2).ToString
                    dataIeriTesto = giornoIeri & "/" & meseIeri & "/" & annoIeri
                    queryIO = "Select * from timbrature where coddip = '" & TextBox1.Text.Replace("'", "''") & "' and Locale like '" & dataIeriTesto & "%' order by id desc"
                    Dim resuIeri As Data.DataSet
                    resuIeri = New Data.DataSet
                    resuIeri = GestioneDB.Seleziona(queryIO, destinazione & "\InOut.s3db", "")
                    If resuIeri.Tables(0).Rows.Count = 0 Then
                        entrata = 1
                    ElseIf resuIeri.Tables(0).Rows(0).Item(4).ToString = "I" Then
                        entrata = 0
                    Else
                        entrata = 1
                    End If
                Else
                    entrata = 1
                End If
            Else
                If resuIO.Tables(0).Rows(0).Item(4).ToString = "I" Then
                    entrata = 0
                Else
                    entrata = 1
                End If
            End If
        End If
        If opzioneX = "drarelin" Then
            Panel1.Visible = False
            ' For drarelin, iodrarelinr alone sets the direction, overriding both the file and the
            ' database.
            If iodrarelinr = "I" Then
                entrata = 1
            Else
                entrata = 0
            End If
        End If
        ' Only a recorded stamp reaches the display. An oggimeno of 0, after a duplicate or an
        ' empty code, skips it.
        If oggimeno <> 0 Then
            Try
                ' Entry branch. punto advances through the steps, so the error category written by
                ' the catch below shows where a failure happened.
                If entrata <> 0 Then
                    If System.IO.File.Exists(destinazione & "\FotoIdentificativa\" & TextBox1.Text & ".jpg") Then
                        punto = 1
                        PictureBox2.Visible = True
                        GroupBox2.Visible = False
                        Timer20.Stop()
                        Timer20.Start()
                        centra(PictureBox2)
                        ' The photo is read into memory and the Bitmap is built from a
                        ' MemoryStream, so the jpg file on disk is not held open by the image.
                        Dim fotoid As New Bitmap(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(destinazione & "\FotoIdentificativa\" & TextBox1.Text & ".jpg")))
                        PictureBox2.Image = fotoid
                    Else
                        ' For Wellero, a missing identity photo puts the code in fototrovata,
                        ' which opens Form55 at the end.
                        If opzioneX = "Wellero" Then fototrovata = TextBox1.Text
                    End If
                    Dim alert As String = ""
                    punto = 2
                    ' A non-empty text from controllaAlert means this entry triggers an alert, and
                    ' that text then takes precedence over every other message.
                    If AlertOk = True Then
                        alert = controllaAlert(TextBox1.Text, "Entrata")
                        punto = 3
                    End If
                    Dim frase As String = "Entrata " & nomedeldipendente
                    Dim numfrase As Int16 = 13
                    ' Message priority on entry: the alert first, then a subscription notice
                    ' (scadenzaAbb or scadab), then an exhausted limit without blocking, then an
                    ' expiry listed in elencoscadenze2, then the Opzionale text in codiciin, and
                    ' finally the normal greeting.
                    If alert <> "" Then
                        punto = 4
                        If System.IO.File.Exists(Application.StartupPath & "\pelmenix.txt") Then
                            OggettoAlert = "ingresso"
                            Me.BackColor = Color.Green
                        Else
                            OggettoAlert = "timbratura ingresso in ritardo"
                            Me.BackColor = Color.Purple
                        End If
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        Label3.Text = alert & " " & nomedeldipendente
                        ' A mail is sent unless mailalertritardo, ignoring case and spaces, reads
                        ' "no". The field is then cleared, so its setting covers a single alert.
                        If AlertEmailOk = True Then
                            If mailalertritardo.ToLower.Replace(" ", "") <> "no" Then
                                Mailsi(nomedeldipendente, OggettoAlert)
                            End If
                            mailalertritardo = ""
                        End If
                    ElseIf scadenzaAbb <> "" Or scadab <> "" Then
                        ' scadenzaAbb is the remaining-entries notice, shown on orange. With only
                        ' scadab set, the screen is green and LCD row 3 shows "Scad -" followed by
                        ' scadab.
                        If scadenzaAbb <> "" Then
                            punto = 5
                            Me.BackColor = Color.Orange
                            Label2.ForeColor = Color.White
                            Label3.ForeColor = Color.White
                            Label3.Text = nomedeldipendente & " " & scadenzaAbb & "-" & scadab
                            If LCD = "Si" Then
                                Dim testolcd As String = scadenzaAbb.Replace("Abbonamento", "Abb.")
                                Try
                                    If lcdT Is Nothing = False Then lcdT.WriteLine(3, 0, testolcd)
                                Catch ex As Exception

                                End Try
                            End If
                        Else
                            punto = 51
                            Me.BackColor = Color.Green
                            Label2.ForeColor = Color.White
                            Label3.ForeColor = Color.White
                            Label3.Text = nomedeldipendente & " " & scadenzaAbb & "-" & scadab
                            If LCD = "Si" Then
                                Dim testolcd As String = "Scad -" & scadab
                                Try
                                    If lcdT Is Nothing = False Then lcdT.WriteLine(3, 0, testolcd)
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    ElseIf limitevalore <= 0 And GestioneLimiteIngressi = True And GestioneLimiteIngressiBlocco = False Then
                        punto = 6
                        Me.BackColor = Color.Red
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        Label3.Text = nomedeldipendente & " Abb. scaduto!"
                        frase = nomedeldipendente & "Abbonamento Scaduto"
                        numfrase = 12
                    ElseIf elencoscadenze2.IndexOf(nomedeldipendente & "=") <> -1 Then
                        punto = 7
                        Me.BackColor = Color.Orange
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        ' elencoscadenze2 is a ";"-separated list of name=text items. The text
                        ' after "=" in the first item containing this name is shown and spoken:
                        ' "A=text1;B=text2" with name B shows "B text2".
                        Dim scadenze As String() = elencoscadenze2.Split(";"c)
                        Dim testoscadenza As String = ""
                        For indscad As Int16 = 0 To UBound(scadenze)
                            If scadenze(indscad).IndexOf(nomedeldipendente & "=") <> -1 Then
                                testoscadenza = scadenze(indscad).Split("="c)(1)
                                Exit For
                            End If
                        Next
                        Label3.Text = nomedeldipendente & " " & testoscadenza
                        frase = nomedeldipendente & " " & testoscadenza
                        numfrase = 11
                    ElseIf codiciin <> "" Then
                        punto = 71
                        Me.BackColor = Color.Orange
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        Dim opzionale As String = codiciin
                        Label3.Text = nomedeldipendente & " " & opzionale
                        frase = nomedeldipendente & " " & opzionale
                        numfrase = 11
                    Else
                        punto = 8
                        Me.BackColor = Color.Green
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        ' When messaggiopers.txt exists, its first line replaces the greeting from
                        ' the language file.
                        If System.IO.File.Exists(Application.StartupPath & "\messaggiopers.txt") Then
                            Dim filemess As New System.IO.StreamReader(Application.StartupPath & "\messaggiopers.txt")
                            Label3.Text = filemess.ReadLine() & " " & nomedeldipendente
                            filemess.Close()
                        Else
                            Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.14").InnerText.Trim & " " & nomedeldipendente
                        End If
                    End If
                    Label3.Visible = True
                    tipoIO = "I"
                    If opzioneX = "CP" Then
                        Try
                            Dim resuospiti As Data.DataSet
                            ' For CP, a code found in ElencoOspiti adds the name to ComboBox2 on
                            ' entry, and the exit branch removes it again. The lookup uses
                            ' codicesegretario, the text as originally typed.
                            resuospiti = GestioneDB.Seleziona("SELECT codice FROM [ElencoOspiti] WHERE Codice = '" & codicesegretario.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                            If resuospiti.Tables(0).Rows.Count = 1 Then ComboBox2.Items.Add(nomedeldipendente)
                        Catch ex As Exception

                        End Try
                    End If
                    If opzioneX = "corsiInOut" Then
                        Dim querycorsi As String = "Select * from elenco where codice = '" & TextBox1.Text.Replace("'", "''") & "'"
                        Dim resucorsi As Data.DataSet
                        resucorsi = New Data.DataSet
                        resucorsi = GestioneDB.Seleziona(querycorsi, destinazione & "\db.s3db", "")
                        ' Column 8 of the person's Elenco row must read "si", ignoring case and
                        ' spaces. Otherwise the privacy notice is shown in RichTextBox1 and
                        ' Timer46 is restarted.
                        If resucorsi.Tables(0).Rows(0).Item(8).ToString.ToLower.Replace(" ", "") <> "si" Then
                            RichTextBox1.Font = New Font("Tahoma", 16, FontStyle.Bold)
                            RichTextBox1.Text = "Il nominativo non ha espresso/aderito il consenso sulla privacy."
                            Timer46.Stop()
                            Timer46.Start()
                        Else
                            RichTextBox1.Text = ""
                        End If
                    End If
                    punto = 9
                    ' A per-code wav file in destinazione\audio replaces the spoken phrase.
                    If System.IO.File.Exists(destinazione & "\audio\" & TextBox1.Text & ".wav") Then
                        My.Computer.Audio.Play(destinazione & "\audio\" & TextBox1.Text & ".wav")
                    Else
                        parlapure(numfrase, frase)
                    End If
                    punto = 10
                    If LCD = "Si" Then
                        Dim nomelcd As String = nomedeldipendente
                        ' The name is padded with spaces so that it overwrites the earlier LCD
                        ' text. The loop runs from Length to 12 inclusive, so a 5-letter name gets
                        ' 8 spaces and becomes 13 characters. The exit branch pads to 14.
                        If nomelcd.Length < 12 Then
                            For indlcd As Integer = nomelcd.Length To 12
                                nomelcd &= " "
                            Next
                        End If
                        Try
                            If lcdT Is Nothing = False Then lcdT.WriteLine(2, 0, "Entrata " & nomelcd)
                            If pb Is Nothing = False Then pb.Beep(1500, 585)
                        Catch ex As Exception

                        End Try
                    End If
                    centra(Label3)
                    punto = 11
                    ' The presence list is updated with True for an entry and False for an exit.
                    aggiornaLista(nomedeldipendente, True)
                    If ris9999 = True Then
                        ' Each counted entry lowers EntrateLimite in ElencoGT by one; exits do not
                        ' change it.
                        GestioneDB.Aggiorna("UPDATE [ElencoGT] SET [EntrateLimite] = '" & limitevalore - 1 & "' WHERE [Codice] = '" & TextBox1.Text.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                    End If
                    ' Only one output device is driven per stamp, chosen in this order. The last
                    ' option calls a through a delegate's BeginInvoke, so the call runs on a
                    ' thread pool thread and this method does not wait for it.
                    If OkElettro = True Then
                        Form32.scatenati("Entrata")
                    ElseIf OkElettro2 = True And reletink = "Si" Then
                        Scatenati2("Entrata", codicesegretario)
                    ElseIf UIDRgb <> "" Or UIDRgb2 <> "" Or UIDRgb3 <> "" Or UIDRgb4 <> "" Then
                        Scatenati3("Entrata", codicesegretario)
                    ElseIf relecomsingolo = True Then
                        Dim delegatoentrata As New Module2.MyDelegate(AddressOf a)
                        delegatoentrata.BeginInvoke("hello world", Nothing, Nothing)
                    End If
                    Try
                        uFCoder.ReaderUISignal(1, 4)
                    Catch ex As Exception

                    End Try
                    If controllocommesseapertura = "si" Then
                        ' With controllocommesseapertura set to "si", the newest CommesseInOUT row
                        ' for the code is read. A non-empty job in column 1 is passed to
                        ' aggcommessa together with its description from column 2 and "I".
                        Dim querycomm As String = "Select * FROM [CommesseInOUT] where coddip = '" & TextBox1.Text.Replace("'", "''") & "' order by id desc"
                        Dim resucomm As Data.DataSet
                        resucomm = New Data.DataSet
                        resucomm = GestioneDB.Seleziona(querycomm, destinazione & "\InOut.s3db", "")
                        Dim commessaaperta As String = resucomm.Tables(0).Rows(0).Item(1).ToString
                        If commessaaperta <> "" Then
                            Dim descrcommessa As String = resucomm.Tables(0).Rows(0).Item(2).ToString
                            aggcommessa(commessaaperta, TextBox1.Text, descrcommessa, nomedeldipendente, "I")
                        End If
                    End If
                ElseIf entrata = 0 Then
                    If System.IO.File.Exists(destinazione & "\FotoIdentificativa\" & TextBox1.Text & ".jpg") Then
                        PictureBox2.Visible = True
                        GroupBox2.Visible = False
                        Timer20.Stop()
                        Timer20.Start()
                        centra(PictureBox2)
                        Dim fotoid As New Bitmap(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(destinazione & "\FotoIdentificativa\" & TextBox1.Text & ".jpg")))
                        PictureBox2.Image = fotoid
                    End If
                    Dim alert As String = ""
                    If AlertOk = True Then alert = controllaAlert(TextBox1.Text, "Uscita")
                    Dim frase As String = "Uscita " & nomedeldipendente
                    Dim numfrase As Int16 = 14
                    Dim crediti As String = "Totale Crediti Rimasti "
                    ' With gestionecrediti set to "Attiva", the credit left from calcolacredito is
                    ' shown in RichTextBox1 for Timer46's interval. A failure is logged with the
                    ' current punto and does not stop the exit display.
                    If gestionecrediti = "Attiva" Then
                        Try
                            crediti &= calcolacredito(TextBox1.Text).ToString
                            RichTextBox1.Font = New Font("Tahoma", 16, FontStyle.Bold)
                            RichTextBox1.Text = crediti
                            Timer46.Stop()
                            Timer46.Start()
                            crediti = ""
                        Catch ex As Exception
                            Dim filerrore As String
                            filerrore = "Gestione crediti attiva -punto=" & punto

                            altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & filerrore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                            GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
                            GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")
                        End Try
                    End If
                    If alert <> "" Then
                        If System.IO.File.Exists(Application.StartupPath & "\pelmenix.txt") Then
                            OggettoAlert = "uscita"
                            Me.BackColor = Color.Green
                        Else
                            OggettoAlert = "timbratura uscita in anticipo"
                            Me.BackColor = Color.Purple
                        End If
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        Label3.Text = alert & " " & nomedeldipendente
                        If AlertEmailOk = True Then Mailsi(nomedeldipendente, OggettoAlert)
                    ElseIf scadenzaAbb <> "" Then
                        ' On exit, the remaining-entries notice shows the count plus one, undoing
                        ' the minus one used for the entry message. "Entrate rimanenti=2" is shown
                        ' as "Entrate rimanenti=3", since exits do not use up an entry.
                        Dim partiscadenza As String() = scadenzaAbb.Split("="c)
                        Me.BackColor = Color.Orange
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        Label3.Text = nomedeldipendente & " " & partiscadenza(0) & "=" & CInt(partiscadenza(1)) + 1
                    ElseIf limitevalore <= 0 And GestioneLimiteIngressi = True And GestioneLimiteIngressiBlocco = False Then
                        Me.BackColor = Color.Red
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        Label3.Text = nomedeldipendente & " Abb. scaduto!"
                        frase = nomedeldipendente & "Abbonamento Scaduto"
                        numfrase = 12
                    ElseIf elencoscadenze2.IndexOf(nomedeldipendente & "=") <> -1 Then
                        Me.BackColor = Color.Orange
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        Dim scadenze As String() = elencoscadenze2.Split(";"c)
                        Dim testoscadenza As String = ""
                        For indscad As Int16 = 0 To UBound(scadenze)
                            If scadenze(indscad).IndexOf(nomedeldipendente & "=") <> -1 Then
                                testoscadenza = scadenze(indscad).Split("="c)(1)
                                Exit For
                            End If
                        Next
                        Label3.Text = nomedeldipendente & " " & testoscadenza
                        frase = nomedeldipendente & " " & testoscadenza
                        numfrase = 11
                    Else
                        Me.BackColor = Color.Blue
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        If System.IO.File.Exists(Application.StartupPath & "\messaggiopers.txt") Then
                            Dim filemess As New System.IO.StreamReader(Application.StartupPath & "\messaggiopers.txt")
                            Label3.Text = filemess.ReadLine() & " " & nomedeldipendente
                            filemess.Close()
                        Else
                            Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.15").InnerText.Trim & " " & nomedeldipendente
                        End If
                    End If
                    Label3.Visible = True
                    If LCD = "Si" Then
                        Dim nomelcd As String = nomedeldipendente
                        If nomelcd.Length < 13 Then
                            For indlcd As Integer = nomelcd.Length To 13
                                nomelcd &= " "
                            Next
                        End If
                        Try
                            If lcdT Is Nothing = False Then lcdT.WriteLine(2, 0, "Uscita " & nomelcd)
                            If pb Is Nothing = False Then pb.Beep(1500, 585)
                        Catch ex As Exception

                        End Try
                    End If
                    Try
                        ComboBox2.Items.Remove(nomedeldipendente)
                    Catch ex As Exception

                    End Try
                    tipoIO = "O"
                    If System.IO.File.Exists(destinazione & "\audio\" & TextBox1.Text & ".wav") Then
                        My.Computer.Audio.Play(destinazione & "\audio\" & TextBox1.Text & ".wav")
                    Else
                        parlapure(numfrase, frase)
                    End If
                    Try
                        uFCoder.ReaderUISignal(1, 4)
                    Catch ex As Exception

                    End Try
                    centra(Label3)
                    aggiornaLista(nomedeldipendente, False)
                    ControllaChiusuraCommessa(nomedeldipendente)
                    If OkElettro = True Then
                        Form32.scatenati("Uscita")
                    ElseIf OkElettro2 = True And reletink = "Si" Then
                        Scatenati2("Uscita", codicesegretario)
                    ElseIf UIDRgb <> "" Or UIDRgb2 <> "" Or UIDRgb3 <> "" Or UIDRgb4 <> "" Then
                        Scatenati3("Uscita", codicesegretario)
                    ElseIf relecomsingolo = True Then
                        Dim delegatouscita As New Module2.MyDelegate(AddressOf b)
                        delegatouscita.BeginInvoke("hello world", Nothing, Nothing)
                    End If
                    ' CommessealUscita opens Form52 with the day's file text, the name and the
                    ' code. Timer1 is stopped and TopMost dropped so that Form52 stays visible.
                    If CommessealUscita = True Then
                        form52testo = readlines
                        form52nome = nomedeldipendente
                        form52codice = TextBox1.Text
                        vaidicomusc = True
                        Timer1.Stop()
                        Me.TopMost = False
                        vaidicomusc = False
                        Form52.Show()
                    End If
                End If
            Catch ex As Exception
                If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)
                ' Any failure in the display block is logged with the punto reached; the stamp is
                ' already in the files, and the export and database steps still run.
                Dim filerrore As String
                filerrore = "visualizza nome-punto=" & punto
                Dim st = New StackTrace(ex, True)

                altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & filerrore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
                GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")
            End Try
        End If
        Dim coppia As String = ""



        ' The custom export runs only for a recorded stamp while TimbraturaPers is on. It fills a
        ' template and appends it to FormatoFile.
        If TimbraturaPers = True And oggimeno > 0 Then
            Try


                Dim formatoio1, formatopers1, anno2, percod As String
                formatoio1 = ""
                If tipoIO = "I" Then

                    ' FormatoIO holds two characters: the first is written for an entry and the
                    ' second for an exit, so "EU" gives "E" or "U".
                    formatoio1 = FormatoIO.Substring(0, 1)
                Else

                    formatoio1 = FormatoIO.Substring(1, 1)
                End If
                formatopers1 = FormatoPers
                anno2 = Now.Year
                ' anno2 keeps only the last two digits of the year.
                anno2 = anno2.Substring(2)
                ' For fenrito, *cod* is also filled from column 3 of Elenco, and coppia is reused
                ' for the photo name.
                If OpzioneCliente = "fenrito" Then
                    resu9 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & TextBox1.Text.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                    coppia = resu9.Tables(0).Rows(0).Item(3).ToString
                    formatopers1 = formatopers1.Replace("*cod*", coppia)
                Else
                    formatopers1 = formatopers1.Replace("*cod*", TextBox1.Text)


                End If
                ' *codalt* is filled from column 3 of the Elenco row for the upper-cased code.
                ' *cod* is replaced first and cannot match inside "*codalt*", because there "cod"
                ' is followed by "a".
                If formatopers1.IndexOf("*codalt*") <> -1 Then
                    resu9 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & TextBox1.Text.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                    coppia = resu9.Tables(0).Rows(0).Item(3).ToString
                    formatopers1 = formatopers1.Replace("*codalt*", coppia)
                End If

                ' The remaining placeholders take the padded values computed for Riepilogo: *gg*
                ' day, *mm* month, *aa* two-digit year, *oo* hour, *mi* minute, *ss* second and
                ' *io* the direction character. "*cod*;*oo**mi*;*io*" for code 12 entering at
                ' 08:07 with FormatoIO "EU" gives "12;0807;E".
                formatopers1 = formatopers1.Replace("*gg*", janni)
                formatopers1 = formatopers1.Replace("*mm*", mese1)
                formatopers1 = formatopers1.Replace("*aa*", anno2)
                formatopers1 = formatopers1.Replace("*oo*", oraattua)
                formatopers1 = formatopers1.Replace("*mi*", minattua)
                formatopers1 = formatopers1.Replace("*ss*", sccdz)
                formatopers1 = formatopers1.Replace("*io*", formatoio1)


                percod = FormatoFile

                ' FormatoFile is the full path of the export file. A StreamWriter with True
                ' appends, creating the file if it is missing.
                Dim file33 As New System.IO.StreamWriter(percod, True)

                file33.WriteLine(formatopers1)
                file33.Close()
                ' For Zentalix, today's file is deleted after the export, so the next stamp finds
                ' no file and is taken as an entry.
                If OpzioneCliente = "Zentalix" Then
                    System.IO.File.Delete(fileamontare)
                End If
                If OpzioneCliente = "fenrito" Then

                    Dim pcperc As String = ""
                    ' For fenrito, the line is also copied to the path named in
                    ' TimbraturaPercorso2.txt, or to TimbratureAssenzaLan.txt when that path does
                    ' not exist.
                    If System.IO.File.Exists(Application.StartupPath & "\TimbraturaPercorso2.txt") Then
                        Dim file123 As System.IO.StreamReader
                        file123 = New System.IO.StreamReader(Application.StartupPath & "\TimbraturaPercorso2.txt")
                        pcperc = file123.ReadLine
                        file123.Close()
                        If System.IO.File.Exists(pcperc) Then
                            Dim file44 As New System.IO.StreamWriter(pcperc, True)
                            file44.WriteLine(formatopers1)
                            file44.Close()
                        Else
                            Dim file44 As New System.IO.StreamWriter(Application.StartupPath & "\GiorniPresenze\TimbratureAssenzaLan.txt", True)
                            file44.WriteLine(formatopers1)
                            file44.Close()
                        End If


                    End If
                End If

            Catch ex As Exception
                Dim filerrore As String
                filerrore = "timbratura personalizzata-"
                Dim st = New StackTrace(ex, True)
                altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & filerrore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
                GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")

            End Try
        End If
        Try
            ' lafacciamo takes a photo of each recorded stamp through faifoto. fotosuccessiva
            ' keeps the name for the database Foto column.
            If lafacciamo = True And oggimeno > 0 Then


                Dim forig As String
                forig = Date.Today.Day
                If forig.Length = 1 Then
                    forig = "0" & forig
                End If
                If oraattua.Length = 1 Then
                    oraattua = "0" & oraattua
                End If
                Dim minfo As String
                minfo = Now.Minute
                If minfo.Length = 1 Then
                    minfo = "0" & minfo
                End If

                ' The photo name is the name without apostrophes, then year, two-digit month, day,
                ' hour and minute. fenrito adds "_" and coppia to the file name only, not to
                ' fotosuccessiva.
                fotosuccessiva = nomedeldipendente.Replace("'", "") & Date.Today.Year & mese1 & forig & oraattua & minfo
                If OpzioneCliente = "fenrito" Then
                    faifoto(nomedeldipendente.Replace("'", "") & Date.Today.Year & mese1 & forig & oraattua & minfo & "_" & coppia)
                Else
                    faifoto(nomedeldipendente.Replace("'", "") & Date.Today.Year & mese1 & forig & oraattua & minfo)
                End If


            End If

        Catch ex As Exception
            If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)

            Dim filerrore As String
            filerrore = "foto-"
            Dim st = New StackTrace(ex, True)
            altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & filerrore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
            GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")


        End Try

        'impronta 
        Try
            ' The reader windows are told the outcome. Form22 turns red first and starts Timer9,
            ' and each window shows either the duplicate message or the name.
            If PortaRFID = "Si" Then
                If idtronics = True Then

                    Form22.rosso()


                    If timbraturadoppia = True Then
                        Form22.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.16").InnerText.Trim
                    Else
                        Form22.Label3.Text = nomedeldipendente

                    End If

                    Form22.Timer9.Start()
                Else

                    If timbraturadoppia = True Then
                        Form19.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.16").InnerText.Trim
                    Else
                        Form19.Label3.Text = nomedeldipendente

                    End If
                End If


            End If
            ' Restarting Form25's Timer1 keeps its result visible. The tab turns red for a
            ' duplicate and green otherwise, with the entry or exit greeting chosen by tipoIO.
            If FingerOp1 = "Si" Or FingerOp1 = "Si, mantieni finestra principale sempre aperta" Then
                Form25.Timer1.Stop()
                Form25.Timer1.Start()
                If timbraturadoppia = True Then

                    Form25.tabPage3.BackColor = Color.Red
                    Form25.Label2.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.16").InnerText.Trim

                Else

                    Form25.tabPage3.BackColor = Color.Green
                    If tipoIO = "I" Then
                        Form25.Label2.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.14").InnerText.Trim & " " & nomedeldipendente
                    Else
                        Form25.Label2.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3.15").InnerText.Trim & " " & nomedeldipendente
                    End If
                End If

            End If
        Catch ex As Exception
            If LCDNFC = "Si" Then Scatenati2("Errore", codicesegretario)

            Dim filerrore As String
            filerrore = "RFID o Impronte-"
            Dim st = New StackTrace(ex, True)

            altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & filerrore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
            GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")


        End Try
        ' For this OpzioneCliente value, Form44 opens modally after each stamp that reaches this
        ' point, with TopMost dropped first so the dialog can come to the front.
        If OpzioneCliente = "Bridetor&Solrevan" Then
            Me.TopMost = False

            Form44.ShowDialog()


        End If
        'inserimento timbratura dentro al database

        Try
            ' Only a recorded stamp gets a database row. The insert text is built in altro and
            ' sent to InOut.s3db once every option has been applied.
            If oggimeno <> 0 Then
                Dim gio, cfcod As String
                Dim adesso As Date

                adesso = Now
                cfcod = TextBox1.Text


                gio = adesso.Day
                If gio.Length = 1 Then gio = "0" & gio

                If cfcod = "" Then GoTo fine
                If NotaCommessa = " " Then NotaCommessa = ""
                ' With InOut on, a photo name is kept only when destinazione\foto\name.jpg exists.
                ' Otherwise the row gets an empty Foto and the miss is logged.
                If fotosuccessiva <> "" And InOut = True Then
                    If System.IO.File.Exists(destinazione & "\foto\" & fotosuccessiva & ".jpg") = False Then

                        Dim errfotin As String
                        errfotin = "Caricamento FilefotoInOut"

                        altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & errfotin & "', '" & errfotin & "');"
                        GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
                        GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")
                        fotosuccessiva = ""
                    End If


                End If

                ' Dataora holds "0" unless AgOr is "Si". Then it holds the same dd/MM/yyyy
                ' HH:mm:ss text as locale, built from the time chosen for Riepilogo.
                Dim orariocompleto As String = "0"

                If AgOr = "Si" Then
                    orariocompleto = gio & "/" & mese1 & "/" & adesso.Year & " " & oraattua & ":" & minattua & ":" & sccdz

                End If
                ' eventoGardenia, when set, becomes the job note of this one stamp and is then
                ' cleared.
                If eventoGardenia <> "" Then
                    NotaCommessa = eventoGardenia
                    eventoGardenia = ""
                End If
                If opzioneX = "telvivik" Then

                    Try
                        ' The first IPv4 address is looked up once and kept in localIp. The
                        ' telvivik record stores it in Note and in the ping report.
                        If localIp <> "" Then GoTo superping
                        Dim host As IPHostEntry
                        host = Dns.GetHostEntry(Dns.GetHostName)
                        For Each ip As IPAddress In host.AddressList
                            If ip.AddressFamily = AddressFamily.InterNetwork Then
                                localIp = ip.ToString
                                Exit For
                            End If


                        Next

superping:


                    Catch ex As Exception

                    End Try
                    Try

                        If System.IO.Directory.Exists(destinazione & "\ReportPing") = False Then System.IO.Directory.CreateDirectory(destinazione & "\ReportPing")

                        Dim namefile As String

                        ' There is one report file per day, named year_month_day.txt without
                        ' padding. Each stamp appends code;IP;date and time.
                        namefile = Date.Now.Year & "_" & Date.Now.Month & "_" & Date.Now.Day & ".txt"

                        Dim filErrori = New System.IO.StreamWriter(destinazione & "\ReportPing\" & namefile.ToString, True)
                        filErrori.WriteLine(cfcod & ";" & localIp.ToString & ";" & gio & " / " & mese1 & " / " & adesso.Year & " " & oraattua & ": " & minattua & ":" & sccdz)
                        filErrori.Close()
                    Catch ex As Exception

                    End Try

                    altro = "INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale], [Foto], [Note]) VALUES ('" & cfcod.Replace("'", "''") & "', '" & Rimpiazza(nomedeldipendente) & "', 'GMT1', '" & tipoIO & "', '" & orariocompleto & "', '" & gio & "/" & mese1 & "/" & adesso.Year & " " & oraattua & ":" & minattua & ":" & sccdz & "', '" & fotosuccessiva & "','" & localIp.ToString & "')"
                    PrimoPiano = "No"


                Else

                    ' With a job note, Note holds that note, and a CommesseInOut row is added. Its
                    ' job id is column 0 of the Commesse row whose Descrizione matches, and its
                    ' quantity is column 3 (0 when empty) unless qtacommessaa is not "0". causale
                    ' is empty when it was Nothing, and Caricato is "N". Failures there are
                    ' ignored, and the Timbrature row is still written.
                    If NotaCommessa <> "" Then
                        altro = "INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale], [Note], [Foto]) VALUES ('" & cfcod.Replace("'", "''") & "', '" & Rimpiazza(nomedeldipendente) & "', 'GMT1', '" & tipoIO & "', '" & orariocompleto & "', '" & gio & "/" & mese1 & "/" & adesso.Year & " " & oraattua & ":" & minattua & ":" & sccdz & "', '" & NotaCommessa.Replace("'", "''") & "', '" & fotosuccessiva & "')"

                        Try
                            Dim resuCOMMESSA As Data.DataSet
                            resuCOMMESSA = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE Descrizione ='" & NotaCommessa.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                            Dim idcommessa, qtacommessa As String
                            idcommessa = resuCOMMESSA.Tables(0).Rows(0).Item(0).ToString
                            If causalecommessa Is Nothing = True Then
                                causalecommessa = ""
                            End If

                            qtacommessa = resuCOMMESSA.Tables(0).Rows(0).Item(3).ToString
                            If qtacommessa = "" Then qtacommessa = 0

                            If qtacommessaa <> "0" Then qtacommessa = qtacommessaa
                            Dim query_aggiorna9 As String = "INSERT INTO [CommesseInOut] (Codice, Descrizione, [CodDip], [Nome], [IO], [Data], Caricato, [QTA], [Causale]) VALUES ('" & idcommessa & "', '" & NotaCommessa.Replace("'", "''") & "', '" & cfcod.Replace("'", "''") & "', '" & Rimpiazza(nomedeldipendente) & "', '" & tipoIO & "', '" & gio & "/" & mese1 & "/" & adesso.Year & " " & oraattua & ":" & minattua & ":" & sccdz & "', 'N', '" & qtacommessa & "', '" & causalecommessa.ToString.Replace("'", "''") & "')"
                            GestioneDB.Aggiorna2(query_aggiorna9, destinazione & "\InOut.s3db", "")
                        Catch ex As Exception

                        End Try


                        ' NotaCommessa is cleared, so the note applies to one stamp only.
                        NotaCommessa = ""
                    ElseIf opzioneX = "meltalio" Then
                        ' Form66 is shown modally first, so noteaggiuntive is filled before it
                        ' goes into Note.
                        Form66.ShowDialog()
                        altro = "INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale], [Foto], [Note]) VALUES ('" & cfcod.Replace("'", "''") & "', '" & Rimpiazza(nomedeldipendente) & "', 'GMT1', '" & tipoIO & "', '" & orariocompleto & "', '" & gio & "/" & mese1 & "/" & adesso.Year & " " & oraattua & ":" & minattua & ":" & sccdz & "', '" & fotosuccessiva & "','" & Rimpiazza(noteaggiuntive.ToString) & "')"
                    Else

                        ' Form67 receives the name and code here; zalnorel shows it at fine after
                        ' an exit.
                        Form67.nominativo = nomedeldipendente
                        Form67.codice = cfcod
                        altro = "INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale], [Foto]) VALUES ('" & cfcod.Replace("'", "''") & "', '" & Rimpiazza(nomedeldipendente) & "', 'GMT1', '" & tipoIO & "', '" & orariocompleto & "', '" & gio & "/" & mese1 & "/" & adesso.Year & " " & oraattua & ":" & minattua & ":" & sccdz & "', '" & fotosuccessiva & "')"

                        If opzioneX = "lorrano" Then
                            ' For lorrano, the code's row in matricetelica gets the stamp time in
                            ' column 2 and that time plus 15 minutes in column 3.
                            For riga As Integer = 0 To numerorighetelica - 1
                                If matricetelica(riga, 0) = cfcod.ToString Then
                                    matricetelica(riga, 2) = adesso
                                    matricetelica(riga, 3) = adesso.AddMinutes(15)
                                    Exit For
                                End If
                            Next
                        End If


                    End If


                End If
                ' For these two options, the last badge read, ultimobadgek, is logged in idbadge
                ' with the stamp time and then cleared.
                If opzioneX = "gardenia" Or opzioneX = "karonn" Then
                    Dim query_aggiorna3 As String = "INSERT INTO  [idbadge] ([badge], [DataOra]) VALUES('" & ultimobadgek.Replace("'", "''") & "', '" & gio & "/" & mese1 & "/" & adesso.Year & " " & oraattua & ":" & minattua & ":" & sccdz & "');"
                    ultimobadgek = ""
                    GestioneDB.Aggiorna(query_aggiorna3, destinazione & "\InOut.s3db", "")
                End If

                ' PresentiOnline is set to "*" and Timer8 is restarted only while AgEl is "Si".
                If AgEl = "Si" Then
                    PresentiOnline = "*"
                    Timer8.Stop()
                    Timer8.Start()


                End If

                ' The Timbrature row is written only here, after the daily files and all the
                ' displays; errors are logged as "InOut-".
                GestioneDB.Aggiorna2(altro, destinazione & "\InOut.s3db", "")
                ' With InOut on, Maino runs after the insert, with True when tipoAgg is 1.
                If InOut = True Then

                    If tipoAgg = 1 Then
                        Maino(True)
                    Else

                        Maino(False)

                    End If
                End If

            End If


        Catch ex As Exception
            Dim filerrore As String
            filerrore = "InOut-"
            Dim st = New StackTrace(ex, True)

            altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & filerrore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
            GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")


        End Try


        ' Clearing the input and setting fatto mark the stamp as finished. codice still holds the
        ' code for the steps below.
        TextBox1.Text = ""
        codiceDaCodFisc = ""
        fatto = True


        If opzioneX = "selvivik" Then
            AggiornaGridview()

        End If
        If opzioneX = "selneviosrl" Then
            AggiornaGridview2()

        End If
        Try


            Exit Try


        Catch ex As Exception
            Dim filerrore As String
            filerrore = "non tracciata"
            Dim st = New StackTrace(ex, True)

            altro = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Date.Now.ToString & "', '" & filerrore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(altro, Application.StartupPath & "\Errori.s3db", "")
            GestioneDB.Aggiorna(altro, destinazione & "\Errori.s3db", "")

        End Try
        ' With Doppia.txt present, today's file is read again after a 500 ms pause, and orario()
        ' is appended once more to the row for codice. Failures in this step are ignored.
        If System.IO.File.Exists(Application.StartupPath & "\Doppia.txt") Then
            Threading.Thread.Sleep(500)
            readlines = ""
            Try


                file = New System.IO.StreamReader(fileamontare)
                Dim readlines2 As String
                Do
                    readlines2 = file.ReadLine()
                    If readlines2.Length <= 1 Then Exit Do
                    readlines &= readlines2 & vbNewLine
                    If file.EndOfStream = False Then Continue Do
                    Exit Do
                Loop

                file.Close()
                totalerima = readlines

                Dim delimitator1 As Char() = {vbCrLf}
                Dim parole As String() = readlines.Split(delimitator1)
                giornobuono = False
                Dim verifica As String = TextBox1.Text
                For i = 0 To parole.Length - 2
                    guardaseg = parole(i).ToString
                    Dim appoggioprec As Int16 = guardaseg.Length
                    ' A row of one character or fewer ends the method through fine.
                    If appoggioprec <= 1 Then GoTo fine

                    inizio = guardaseg.Substring(0, guardaseg.IndexOf(";"))
                    ' codice is compared here because TextBox1 was already cleared.
                    If inizio.Trim = codice Then
                        giornobuono = True
                        Exit For
                    End If

                Next



                If giornobuono = True Then
                    Dim delimitator As Char() = {";"}
                    Dim parole2 As String() = guardaseg.Split(delimitator)
                    Dim trovato As Boolean = False


                    If trovato = True Then

                    Else

                        readlines = readlines.Replace(guardaseg, guardaseg & ";" & orario())
                        If readlines.IndexOf(";") = -1 Then GoTo fine
                        readlines = verificaRiga(readlines)
                        Dim filerigenerato2 As New System.IO.StreamWriter(fileamontare)
                        filerigenerato2.Write(readlines)
                        filerigenerato2.Close()
                        okprecedente = True

                    End If
                End If


                ListBox1.Items.Clear()
            Catch ex As Exception

            End Try

        End If
        ' giàvisto is cleared after a completed run, so the add-name question can appear again for
        ' the next unknown code.
        giàvisto = False

ultimoeccola:

        If opzioneX = "telvivik" Then


            ' TextBox1 is empty after a normal run, so codice is used. When the jump to
            ' ultimoeccola skipped the recording, the box still holds the code.
            If TextBox1.Text = "" Then
                codicetelvivik = codice & ";" & nomedeldipendente
            Else
                codicetelvivik = TextBox1.Text & ";" & nomedeldipendente
            End If

            ' nometelvivik.txt is overwritten with code;name on each telvivik stamp.
            Dim filerigeneratotelvivik As New System.IO.StreamWriter(Application.StartupPath & "\nometelvivik.txt")
            filerigeneratotelvivik.Write(codicetelvivik)
            filerigeneratotelvivik.Close()
            prova = "1"
            ' The form is hidden, this thread is blocked for 4 seconds, and TimerTelvivik is then
            ' started with a two-hour interval.
            Me.Visible = False

            Threading.Thread.Sleep(4000)
            TimerTelvivik.Interval = 7200000 'ogni 2 ore
            TimerTelvivik.Start()

        End If

fine:


        ' For zalnorel, Form67 is shown modally after an exit, using the name and code set before
        ' the insert.
        If opzioneX = "zalnorel" And tipoIO = "O" Then
            Form67.ShowDialog()
        End If
fine2:
        ' orarioPrecedente keeps this call's orario(), so the next call can detect a stamp at the
        ' same time.
        orarioPrecedente = orario()

        orarioPrecedente = orario()
        Try
            ' Every path, refusals included, ends with the input editable and empty.
            TextBox1.ReadOnly = False
            TextBox1.Text = ""
        Catch ex As Exception

        End Try
        ''visualizza Foto identificativa, solo se aggiunta.

        If fototrovata <> "" Then

            ' Timer1 is stopped and TopMost dropped so the modal Form55 can come to the front.
            Timer1.Stop()


            Me.TopMost = False


            Form55.ShowDialog()
        End If

        ' popolalista("") refreshes the list. It runs again for controllocommesseapertura "si" and
        ' again for elencocompleto, so up to three times per call.
        popolalista("")

        If controllocommesseapertura = "si" Then popolalista("")

        If elencocompleto Then popolalista("")

    End Sub


End Class
