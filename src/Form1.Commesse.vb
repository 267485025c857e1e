' Records job stamps for the employee code typed in TextBox1. Each job keeps a CSV file named
' after its code under destinazione\Commesse, with one row per employee and day that collects the
' times, and every stamp is also inserted into the CommesseInOut table of InOut.s3db.
' controllacommesse, controllaDettaglio and èCodFisc look the typed text up in DB.s3db to decide
' what it is and open the matching form, and ControllaChiusuraCommessa closes a job left open
' today. aggiornaLista keeps ListBox1 and two counters in step with entries and exits, and closes
' a job through TerminaCommessa when the leaving entry carries one. Most failures are swallowed
' silently, while faifoto and controllaDettaglio log theirs to the Errori table in two databases.
Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class Form1

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing happens unless destinazione\Commesse exists. Today's date is built as dd/MM/yyyy to
    ''' match the start of the Data text that aggcommessa writes, so LIKE 'date%' finds only today's
    ''' rows, and the descending sort keeps the latest one. When column 5 of that row is "I",
    ''' aggcommessa adds an "O" stamp using the job code from column 1 and the description from
    ''' column 2. No row, or any failure, makes Rows(0) throw into the empty Catch, so nothing is
    ''' stamped.
    ''' </summary>
    Sub ControllaChiusuraCommessa(ByVal nome As String)
        Dim dest As String = destinazione
        Dim cod As String = TextBox1.Text
        Dim tdt As String = Today.Date.ToString
        If Directory.Exists(dest & "\Commesse") Then
            Dim ds As DataSet
            ds = New DataSet
            Dim vYG As String = Today.AddDays(-1).Year
            Dim vMG As String = Today.AddDays(-1).Month
            Dim vDG As String = Today.AddDays(-1).Day

            Dim vY As String = Today.Year
            Dim vM As String = Today.Month
            Dim vD As String = Today.Day

            ' Single digits get a leading zero, so day 5 and month 3 become "05" and "03",
            ' matching the fixed-width date text stored in Data.
            If vMG.Length = 1 Then
                vMG = "0" & vMG
            End If
            If vM.Length = 1 Then
                vM = "0" & vM
            End If
            If vDG.Length = 1 Then
                vDG = "0" & vDG
            End If
            If vD.Length = 1 Then
                vD = "0" & vD
            End If

            Dim vACC As String = vD & "/" & vM & "/" & vY
            Dim sel3 As String = "SELECT * FROM [CommesseInOut] WHERE Data like '" & vACC & "%' Order by Data"
            Dim sel4 As String = ""
            sel4 = "SELECT * FROM [CommesseInOut] Where CodDip = '" & TextBox1.Text.Replace("'", "''") & "' and Data like '" & vACC & "%' Order By Data DESC LIMIT 1"
            ds = GestioneDB.Seleziona(sel4, destinazione & "\InOut.s3db", "")
            Try
                If ds.Tables(0).Rows(0).Item(5).ToString = "I" Then
                    aggcommessa(ds.Tables(0).Rows(0).Item(1).ToString, TextBox1.Text, ds.Tables(0).Rows(0).Item(2).ToString, nome, "O")
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Stamps the time from orario() for employee coddip on job codcom in two places: the job's CSV
    ''' and a new CommesseInOut row whose IO column is the ioio value chosen by the caller. The CSV
    ''' key cercato joins coddip and the default string form of Today.Date with ";", so the first
    ''' row carrying that key for the day collects each new time.
    ''' </summary>
    Sub aggcommessa(ByVal codcom As String, ByVal coddip As String, ByVal descr As String, ByVal nome As String, ByVal ioio As String)
        Dim dest As String = destinazione

        If Directory.Exists(dest & "\Commesse") Then

        Else
            Directory.CreateDirectory(dest & "\Commesse")
        End If

        Dim path As String
        Dim nomeDip As String
        Dim cercato As String = coddip & ";" & Today.Date
        Dim dayR As String
        Dim Mont As String
        Dim espressione As String

        path = dest & "\Commesse\" & codcom & ".csv"

        ' AggiorniamoLOra is called here, before any orario() value is taken below.
        If AgOr = "Si" Then
            AggiorniamoLOra()
        End If

        If File.Exists(path) Then
            Dim sr As StreamReader
            Dim contenuto As String

            sr = New StreamReader(path)
            contenuto = sr.ReadToEnd
            sr.Close()
            ' CChar keeps only the first character of vbCrLf, so lines are split on CR alone, and
            ' every line after the first starts with the LF that the match trims. With a trailing
            ' CRLF the last element is just that LF, which the bound Length - 2 skips. Example:
            ' "A\r\nB\r\n" splits into "A", "\nB" and "\n".
            Dim arryrighe() As String = contenuto.Split(CChar(vbCrLf))
            Dim trovato As Boolean = False
            Dim w As Int16


            For w = 0 To CShort(arryrighe.Length - 2)
                ' Each row is keyed by "employee code;date". The first row starting with that key
                ' gets the new time appended instead of a new row.
                If Not arryrighe(w).TrimStart(CChar(vbLf)).StartsWith(cercato) Then

                Else
                    trovato = True
                    Exit For
                End If
            Next w

            If trovato = True Then
                ' Replace acts on every occurrence of the row text in the content, not only on row
                ' w. Example: row "7;D;08:00" becomes "7;D;08:00;12:30". verificaRiga then
                ' collapses doubled separators across the whole file before it is rewritten.
                contenuto = contenuto.Replace(arryrighe(w), arryrighe(w) & ";" & orario())
                If contenuto.IndexOf(";") = -1 Then
                    Exit Sub

                End If
                contenuto = verificaRiga(contenuto)
                Dim sw As StreamWriter
                sw = New StreamWriter(path)
                sw.Write(contenuto)
                sw.Close()

            Else
                ' A file with no ";" at all, such as an empty one, is left as it is, and Exit Sub
                ' also skips the database insert below.
                If contenuto.IndexOf(";") = -1 Then
                    Exit Sub

                End If

                Dim sw As StreamWriter
                sw = New StreamWriter(path)

                ' The appended row ends with its own CRLF, so the next read splits it the same way
                ' as the others.
                sw.Write(contenuto & cercato & ";" & orario() & vbCrLf)
                sw.Close()

            End If


        Else

            Dim sw As StreamWriter
            sw = New StreamWriter(path)

            ' A new file starts with just this row, and WriteLine supplies the line ending.
            sw.WriteLine(cercato & ";" & orario())
            sw.Close()

        End If
        Dim vData As DateTime = DateTime.Now

        nomeDip = TextBox1.Text
        Mont = Today.Month
        If Mont.Length = 1 Then
            Mont = "0" & Mont
        End If
        dayR = vData.Day
        If dayR.Length = 1 Then
            dayR = "0" & dayR
        End If
        Dim ioio1 As String = ioio.ToString
        ' Data is stored as dd/MM/yyyy followed by a separate orario() call, which is the prefix
        ' ControllaChiusuraCommessa searches for. Caricato starts as 'N' and QTA as 0. nome passes
        ' through Rimpiazza, while the other text values double their single quotes.
        espressione = "INSERT INTO [CommesseInOut] (Codice, Descrizione, [CodDip], [Nome], [IO], [Data], Caricato, [QTA]) VALUES ('" & codcom.Replace("'", "''") & "', '" & descr.Replace("'", "''") & "', '" & coddip.Replace("'", "''") & "', '" & Rimpiazza(nome) & "', '" & ioio1 & "', '" & dayR & "/" & Mont & "/" & vData.Year & " " & orario() & "', 'N', 0)"
        GestioneDB.Aggiorna2(espressione, destinazione & "\InOut.s3db", "")

    End Sub
    ''' <summary>
    ''' Follows the same CSV and database steps as aggcommessa, but takes the time from ora instead
    ''' of orario() and works out the I/O value from the file instead of receiving it. A new file or
    ''' a new row for the day gives "I", and an appended time follows the parity rule below. AgOr is
    ''' not consulted here.
    ''' </summary>
    Sub aggcommessa2(ByVal codcom As String, ByVal coddip As String, ByVal descr As String, ByVal nome As String, ByVal ora As String)
        Dim dest As String = destinazione

        If Directory.Exists(dest & "\Commesse") Then

        Else
            Directory.CreateDirectory(dest & "\Commesse")
        End If

        Dim path As String
        Dim nomeDip As String
        Dim cercato As String = coddip & ";" & Today.Date
        Dim dayR As String
        Dim Mont As String
        Dim espressione As String
        Dim ioio As String
        path = dest & "\Commesse\" & codcom & ".csv"

        ' Every path that reaches the insert overwrites this default, and the early exits skip the
        ' insert entirely.
        ioio = "O"

        If File.Exists(path) Then
            Dim sr As StreamReader
            Dim contenuto As String

            sr = New StreamReader(path)
            contenuto = sr.ReadToEnd
            sr.Close()
            Dim arryrighe() As String = contenuto.Split(CChar(vbCrLf))
            Dim trovato As Boolean = False
            Dim w As Int16


            For w = 0 To CShort(arryrighe.Length - 2)
                If Not arryrighe(w).TrimStart(CChar(vbLf)).StartsWith(cercato) Then

                Else
                    trovato = True
                    Exit For
                End If
            Next w

            If trovato = True Then
                contenuto = contenuto.Replace(arryrighe(w), arryrighe(w) & ";" & ora)
                If contenuto.IndexOf(";") = -1 Then
                    Exit Sub

                End If
                contenuto = verificaRiga(contenuto)
                Dim sw As StreamWriter
                sw = New StreamWriter(path)
                sw.Write(contenuto)
                sw.Close()
                ' The separators of this employee's row with the new time are counted: the file
                ' also keeps other people and other days. One row with two stamps has 3
                ' separators and with three stamps has 4, so the I/O value follows that parity.
                Dim arry86() As String = (arryrighe(w) & ";" & ora).Split(CChar(";"))
                ' Any result other than "pari" falls through to "O".
                If OddOrEven(UBound(arry86)) = "pari" Then
                    ioio = "I"
                Else
                    ioio = "O"
                End If

            Else
                If contenuto.IndexOf(";") = -1 Then
                    Exit Sub

                End If
                Dim sw As StreamWriter
                sw = New StreamWriter(path)
                ioio = "I"
                sw.Write(contenuto & cercato & ";" & ora & vbCrLf)
                sw.Close()

            End If


        Else

            Dim sw As StreamWriter
            sw = New StreamWriter(path)
            sw.WriteLine(cercato & ";" & ora)
            ioio = "I"
            sw.Close()

        End If
        Dim vData As DateTime = DateTime.Now

        nomeDip = TextBox1.Text
        Mont = Today.Month
        If Mont.Length = 1 Then
            Mont = "0" & Mont
        End If
        dayR = vData.Day
        If dayR.Length = 1 Then
            dayR = "0" & dayR
        End If

        ' Unlike aggcommessa, the Data time is ora itself, so the CSV and the database row carry
        ' the same time.
        espressione = "INSERT INTO [CommesseInOut] (Codice, Descrizione, [CodDip], [Nome], [IO], [Data], Caricato, [QTA]) VALUES ('" & codcom.Replace("'", "''") & "', '" & descr.Replace("'", "''") & "', '" & coddip.Replace("'", "''") & "', '" & Rimpiazza(nome) & "', '" & ioio & "', '" & dayR & "/" & Mont & "/" & vData.Year & " " & ora & "', 'N', 0)"
        GestioneDB.Aggiorna2(espressione, destinazione & "\InOut.s3db", "")

    End Sub

    ''' <summary>
    ''' Saves the current camera frame as destinazione\foto\nomefile.jpg, creating the folder first.
    ''' The frame is encoded to JPEG in memory and written in a single call, so a failed encode
    ''' leaves no partial file. On any failure the error text is logged to Errori in both the
    ''' startup-path and destinazione databases, and the capture is then closed and restarted with
    ''' chiudiAforge and iniziaAforge.
    ''' </summary>
    Sub faifoto(ByVal nomefile As String)
        If Directory.Exists(destinazione & "\foto") Then
        Else
            Directory.CreateDirectory(destinazione & "\foto")

        End If
        Try
            ' Written through File, which maps the backslash path where the separator is "/".
            Dim foto As New MemoryStream
            VideoSourcePlayer1.GetCurrentVideoFrame().Save(foto, ImageFormat.Jpeg)
            File.WriteAllBytes(destinazione & "\foto\" & nomefile & ".jpg", foto.ToArray())

        Catch ex As Exception
            Dim categoria As String = "Errore nell'esecuzione della foto"
            ' Doubling quotes keeps the exception text, which may contain apostrophes, inside the
            ' SQL literal.
            Dim espressione As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"

            GestioneDB.Aggiorna(espressione, Application.StartupPath & "\Errori.s3db", "")
            GestioneDB.Aggiorna(espressione, destinazione & "\Errori.s3db", "")
            chiudiAforge()
            iniziaAforge()
        End Try
    End Sub


    ''' <summary>
    ''' Closes the job carried by a list entry of the form "name - description". Splitting on "-"
    ''' and dropping one character on each side of the separator turns "NAME - JOB" into "NAME " and
    ''' " JOB", then "NAME" and "JOB". The job is found by Descrizione in Commesse and the employee
    ''' by Nominativo in Elenco. Form14.aggcommessa then receives the job code, the employee's first
    ''' two columns and the job's description. An unmatched name or description makes Rows(0) throw,
    ''' and aggiornaLista's Catch absorbs it.
    ''' </summary>
    Sub TerminaCommessa(ByVal ident As String)

        Dim arry() As String = ident.Split(CChar("-"))
        Dim totoCod2 As DataSet = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE Descrizione ='" & Form9.Rimpiazza(arry(1).Substring(1)) & "'", destinazione & "\DB.s3db", "")
        Dim cerco4 As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Nominativo ='" & arry(0).Substring(0, arry(0).Length - 1).Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
        Form14.aggcommessa(totoCod2.Tables(0).Rows(0).Item(0).ToString, cerco4.Tables(0).Rows(0).Item(0).ToString, cerco4.Tables(0).Rows(0).Item(1).ToString, totoCod2.Tables(0).Rows(0).Item(1).ToString)
    End Sub

    ''' <summary>
    ''' Updates the presence list for nome: entrata True adds nome once, and False removes its
    ''' entries. Three settings instead rebuild the whole list through popolalista: the daily
    ''' rebuild from 14:00 when CR.txt exists, contimbratura, and CategoriaAnteposta. Exit Try jumps
    ''' to the counters, but elencocompleto leaves through Exit Sub, so TextBox2 and TextBox6 also
    ''' stay untouched.
    ''' </summary>
    Sub aggiornaLista(ByVal nome As String, ByVal entrata As Boolean)
        Try
            If IO.File.Exists(Application.StartupPath & "\CR.txt") Then

                ' oggiContr holds the day of the month of the last rebuild, so this fires at most
                ' once a day, on the first call from 14:00 on.
                If oggiContr <> Today.Day And Now.Hour >= 14 Then
                    ListBox1.Items.Clear()
                    popolalista("")
                    oggiContr = Today.Day
                    Exit Try
                End If
            End If

            If contimbratura = True Then
                ListBox1.Items.Clear()
                popolalista("")
                Exit Try
            End If
            If elencocompleto = True Then
                Exit Sub
            Else
                If CategoriaAnteposta = True Then
                    ListBox1.Items.Clear()
                    popolalista("")
                    Exit Try
                End If

                If entrata = True Then
                    Dim esiste1 As Boolean = False
                    For w As Int16 = 0 To ListBox1.Items.Count - 1
                        ' An entry counts as present when its name, before any "|", is nome.
                        If nomeDellaVoce(ListBox1.Items.Item(CInt(w)).ToString) = nome Then
                            esiste1 = True
                        End If
                    Next w
                    If esiste1 = False Then
                        ListBox1.Items.Add(nome)
                    End If
                Else
                    For w As Int16 = 0 To ListBox1.Items.Count - 1
                        If nomeDellaVoce(ListBox1.Items.Item(CInt(w)).ToString) = nome Then
                            ' An exact entry is a plain presence. A longer entry of nome also
                            ' carries an open job, which is closed after removing it.
                            If ListBox1.Items.Item(CInt(w)).ToString = nome Then
                                ListBox1.Items.Remove(nome)
                            Else
                                Dim identifica As String = ListBox1.Items.Item(w).ToString
                                ListBox1.Items.Remove(ListBox1.Items.Item(w).ToString)
                                TerminaCommessa(identifica)
                            End If
                        End If
                    Next
                End If


            End If
        Catch ex As Exception
        End Try
        ' TextBox2 shows the list size, and TextBox6 counts the entries that contain " | " or
        ' "_AUTO".
        TextBox2.Text = ListBox1.Items.Count
        Dim ninno As Int32 = 0
        Dim N52 As Int16
        For N52 = 0 To ListBox1.Items.Count - 1
            If ListBox1.Items.Item(N52).ToString.IndexOf(" | ") <> -1 Or ListBox1.Items.Item(N52).ToString.IndexOf("_AUTO") <> -1 Then
                ninno = ninno + 1
            End If

        Next
        TextBox6.Text = ninno
    End Sub


    ''' <summary>
    ''' Collapses runs of ";" anywhere in the text into one, so empty fields vanish. Replace works
    ''' on non-overlapping pairs, which is why it loops: ";;;" becomes ";;" on the first pass and
    ''' ";" on the second. Text without ";;" comes back unchanged.
    ''' </summary>
    Function verificaRiga(ByVal riga As String) As String
        Dim esci As Boolean = False
        Do
            If riga.IndexOf(";;") = -1 Then
                esci = True
            Else
                riga = riga.Replace(";;", ";")
            End If

        Loop Until esci = True

        Return riga
    End Function

    ''' <summary>
    ''' Runs AggiorniamoLOra with any error ignored and always returns an empty string; testo is
    ''' never read.
    ''' </summary>
    Function aggiornaOra(ByVal testo As String) As String
        Try
            AggiorniamoLOra()

        Catch ex As Exception

        End Try
        Dim risp1 As String = ""
        Return risp1

    End Function
    ''' <summary>
    ''' Returns True when TextBox1 holds, or begins with, a job code. When Form14 is opened, Timer1
    ''' is stopped, commessiamo is set and primaCommessa takes the job code from column 0. If
    ''' nocommessa.TXT exists in the startup folder, the check is skipped and the result is False.
    ''' Any exception, such as Substring on text shorter than 6 characters, also leaves the result
    ''' False.
    ''' </summary>
    Function controllacommesse() As Boolean
        Dim commTr As Boolean = False

        If File.Exists(Application.StartupPath & "\nocommessa.TXT") Then

        Else
            Try

                ' In this Rompi mode, the first 6 characters, uppercased, must equal Codice. A
                ' 12-character text opens Form14 and passes it characters 7 to 12, while a match
                ' of any other length returns True without opening it.
                If Rompi = "Prinonia" Then
                    Dim cerco As DataSet = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE Codice ='" & (TextBox1.Text.Substring(0, 6).ToUpper.Replace("'", "''") & "'"), destinazione & "\DB.s3db", "")
                    If cerco.Tables(0).Rows.Count = 0 Then

                    Else
                        If TextBox1.Text.Length <> 12 Then
                            commTr = True
                        Else
                            primaCommessa = cerco.Tables(0).Rows(0).Item(0).ToString
                            Timer1.Stop()
                            commessiamo = True
                            Form14.Show()
                            Form14.TextBox1.Text = TextBox1.Text.Substring(6, 6)
                            commTr = True

                        End If

                    End If
                ElseIf opzioneX = "selnevio" Then
                    ' Works like the branch above, except that the whole text, as typed and not
                    ' uppercased, must equal Codice.
                    Dim cerco2 As DataSet = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE Codice ='" & (TextBox1.Text.Replace("'", "''") & "'"), destinazione & "\DB.s3db", "")
                    If cerco2.Tables(0).Rows.Count = 0 Then

                    Else
                        If TextBox1.Text.Length <> 12 Then
                            commTr = True
                        Else
                            primaCommessa = cerco2.Tables(0).Rows(0).Item(0).ToString
                            Timer1.Stop()
                            commessiamo = True
                            Form14.Show()
                            Form14.TextBox1.Text = TextBox1.Text.Substring(6, 6)
                            commTr = True

                        End If

                    End If
                Else

                    ' Exact matches on Codice and CodiceAlternativo are tried first. If neither
                    ' matches, a prefix match on CodiceAlternativo still returns True but opens
                    ' nothing. Otherwise a single Codice row wins, and only without one does a
                    ' single CodiceAlternativo row count. Form14 is brought forward while this
                    ' form drops TopMost and locks TextBox1.
                    If GestioneDB.controlla("SELECT * FROM [Commesse]", destinazione & "\DB.s3db") = True Then
                        Dim cerco As DataSet = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE Codice ='" & (TextBox1.Text.ToUpper.Replace("'", "''") & "'"), destinazione & "\DB.s3db", "")
                        Dim cerco7 As DataSet = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE CodiceAlternativo ='" & (TextBox1.Text.ToUpper.Replace("'", "''") & "'"), destinazione & "\DB.s3db", "")
                        If cerco.Tables(0).Rows.Count = 0 And cerco7.Tables(0).Rows.Count = 0 Then
                            cerco = New DataSet

                            cerco = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE CodiceAlternativo like '" & (TextBox1.Text.ToUpper.Replace("'", "''") & "%'"), destinazione & "\DB.s3db", "")
                            If cerco.Tables(0).Rows.Count >= 1 Then
                                commTr = True
                            End If
                        Else
                            If cerco.Tables(0).Rows.Count = 1 Then
                                primaCommessa = cerco.Tables(0).Rows(0).Item(0).ToString
                                Timer1.Stop()
                                TopMost = False
                                commessiamo = True
                                TextBox1.ReadOnly = True
                                Form14.Show()
                                Form14.TopMost = True
                                Form14.Focus()

                                commTr = True


                            Else
                                If cerco7.Tables(0).Rows.Count = 1 Then
                                    primaCommessa = cerco7.Tables(0).Rows(0).Item(0).ToString
                                    Timer1.Stop()
                                    TopMost = False
                                    commessiamo = True
                                    TextBox1.ReadOnly = True
                                    Form14.Show()
                                    Form14.TopMost = True
                                    Form14.Focus()

                                    commTr = True

                                End If
                            End If

                        End If
                    Else
                        ' When the Commesse table cannot be read, it is created with this schema
                        ' and the result stays False.
                        Dim command As String = "CREATE TABLE [Commesse] ([Codice] vARCHAR(6)  NULL PRIMARY KEY, [Descrizione] vARCHAR(40)  NULL, [CodiceAlternativo] vARCHAR(16) NULL);"
                        GestioneDB.Aggiorna(command, destinazione & "\DB.s3db", "")

                    End If
                End If
            Catch ex As Exception
            End Try
        End If

        Return commTr
    End Function

    ''' <summary>
    ''' Returns True when TextBox1, uppercased, equals the Password of exactly one Elenco row; a
    ''' DataSet with no table counts as no match. Timer1 stops and TopMost is dropped before the
    ''' detail form opens. In one opzioneX mode Form77 is shown, its Button2 clicked and its two
    ''' masked boxes and Button1 disabled. Otherwise Form16 opens modally, so the function returns
    ''' only after it closes. Errors are logged to Errori in both databases and give False.
    ''' </summary>
    Function controllaDettaglio() As Boolean
        Dim commTr As Boolean = False
        Try

            Dim cerco3 As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Password ='" & (TextBox1.Text.ToUpper.Replace("'", "''") & "'"), destinazione & "\DB.s3db", "", True)
            If cerco3.Tables.Count = 0 Then

            Else
                If cerco3.Tables(0).Rows.Count = 1 Then

                    If opzioneX = "velvotor" Then
                        Timer1.Stop()
                        TopMost = False
                        Form77.Show()
                        Form77.Button2.PerformClick()
                        Form77.MaskedTextBox1.Enabled = False
                        Form77.MaskedTextBox2.Enabled = False
                        Form77.Button1.Enabled = False
                        commTr = True

                    Else
                        Timer1.Stop()
                        TopMost = False

                        Form16.ShowDialog()
                        commTr = True


                    End If
                End If

            End If


        Catch ex As Exception
            Dim categoria As String = "ControlloDettaglio"
            Dim espressione As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"

            GestioneDB.Aggiorna(espressione, Application.StartupPath & "\Errori.s3db", "")
            GestioneDB.Aggiorna(espressione, destinazione & "\Errori.s3db", "")

        End Try


        Return commTr

    End Function


    ''' <summary>
    ''' Checks whether TextBox1 starts an Elenco CodiceFiscale, and puts the matched employee's
    ''' column 0 in codiceDaCodFisc.
    ''' </summary>
    Function èCodFisc() As Boolean
        Dim esito As Boolean = False

        Try
            Dim cercoDat3 As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE CodiceFiscale like '" & (TextBox1.Text.ToUpper.Replace("'", "''") & "%'"), destinazione & "\DB.s3db", "", True)
            ' With no match on the full text, the search retries with its first LunCodAlt
            ' characters. Text shorter than LunCodAlt throws and returns False. A retry that
            ' returns a table with no rows also throws at Rows(0), leaving codiceDaCodFisc as it
            ' was.
            If cercoDat3.Tables(0).Rows.Count = 0 Then
                Dim Lus As String = TextBox1.Text.Substring(0, LunCodAlt).ToUpper
                cercoDat3 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE CodiceFiscale like '" & (Lus.Replace("'", "''") & "%'"), destinazione & "\DB.s3db", "", True)
                If cercoDat3.Tables.Count = 0 Then
                    codiceDaCodFisc = ""
                Else
                    codiceDaCodFisc = cercoDat3.Tables(0).Rows(0).Item(0).ToString
                    esito = True
                End If
            Else
                ' A single match is accepted unless the text also equals an Elenco Codice exactly;
                ' then the employee code wins, and the result is False with codiceDaCodFisc
                ' cleared.
                If cercoDat3.Tables(0).Rows.Count = 1 Then
                    codiceDaCodFisc = cercoDat3.Tables(0).Rows(0).Item(0).ToString
                    esito = True
                    Dim luut As String = TextBox1.Text.ToUpper
                    cercoDat3 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & (luut.Replace("'", "''") & "'"), destinazione & "\DB.s3db", "", True)
                    If cercoDat3.Tables(0).Rows.Count = 1 Then
                        codiceDaCodFisc = ""
                        esito = False
                    End If

                Else
                    ' Several matches return True with codiceDaCodFisc empty.
                    codiceDaCodFisc = ""
                    esito = True
                End If
            End If

        Catch ex As Exception
        End Try

        Return esito
    End Function

End Class
