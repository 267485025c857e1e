Imports Tinkerforge
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports System.Math
Imports System.IO
Imports System.Data.OleDb
Imports System.Text
Imports RilevatoreVirtuale.ZKFPEngXControl
Imports System.Security.Cryptography
Imports SecuGen.FDxSDKPro.Windows
Imports Phidget21
Imports System.Data
Imports System.Data.SQLite
Imports System.Net
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Windows.Media
Imports System.Speech
Imports System.Speech.Synthesis



Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub AggiornaGridview()
        Try
            Dim tabella As New DataTable
            Dim Dvi As DataView
            Dim dset As DataSet

            dset = New DataSet
            dset.DataSetName = "Elenco"
            dset.Tables.Add("Elenco")
            dset.Tables("Elenco").Columns.Add("Nominativo") 'codice
            dset.Tables("Elenco").Columns.Add("Ultima_Timbr") 'ultima timbratura
            dset.Tables("Elenco").Columns.Add("E_U") ' Entrata o Uscita

            ' The three-slot array is reused for every person, which works because Rows.Add copies
            ' the values into a new row.
            Dim ins As String()
            ReDim ins(2)

            Dim giornoATT As String = ""

            giornoATT = datacompleta(Today)
            Dim Elenco As DataSet = Seleziona("SELECT * FROM [Elenco] order by Nominativo", destinazione & "\db.s3db", "")
            ' Locale is matched as text starting with the dd/mm/yyyy string from datacompleta. The
            ' rows are ordered by CodDip and then by locale descending, so for each person the
            ' first row met is taken as the latest.
            Dim GG As DataSet = Seleziona("SELECT * FROM [Timbrature] WHERE Locale like '" & giornoATT & "%' order by CodDip, locale DESC", destinazione & "\inout.s3db", "")
            Dim giornoIERI As String = ""

            giornoIERI = datacompleta(Today.AddDays(-1))
            Dim GGieri As DataSet = Seleziona("SELECT * FROM [Timbrature] WHERE Locale like '" & giornoIERI & "%' order by CodDip, locale DESC", destinazione & "\inout.s3db", "")



            For c As Short = 0 To Elenco.Tables(0).Rows.Count - 1
                Dim nom As String = Elenco.Tables(0).Rows(c).Item(1)
                Dim str As String = ""
                Dim eu As String = "X"
                Dim ultimaT As String = ""

                For i = 0 To GG.Tables(0).Rows.Count - 1

                    ' The first row matching this name is the latest one in the chosen order, so
                    ' the search stops there.
                    If (nom = GG.Tables(0).Rows(i).Item(2)) Then
                        str = GG.Tables(0).Rows(i).Item(6)
                        eu = GG.Tables(0).Rows(i).Item(4)
                        Exit For
                    End If
                Next
                ' This runs only when today gave nothing. If yesterday's latest clocking was an
                ' exit, str stays empty and eu stays X, so only an entry carried over from
                ' yesterday shows the person as in.
                If str = "" And Turni = True Then
                    For i = 0 To GGieri.Tables(0).Rows.Count - 1
                        If (nom = GGieri.Tables(0).Rows(i).Item(2)) Then
                            If (GGieri.Tables(0).Rows(i).Item(4) = "I") Then
                                str = GGieri.Tables(0).Rows(i).Item(6)
                                eu = GGieri.Tables(0).Rows(i).Item(4)
                            End If
                            Exit For
                        End If
                    Next
                End If

                ' The stored value is split at the space between date and time, and only the time
                ' is shown. For example, "<date> 08:15:00" gives "08:15:00".
                If str <> "" Then
                    Dim orario As String() = str.Split(" ")
                    ultimaT = orario(1)
                End If

                ins(0) = nom
                ins(1) = ultimaT
                ins(2) = eu.Replace("I", "E").Replace("O", "U")

                dset.Tables("Elenco").Rows.Add(ins)


            Next

            Dvi = New DataView(dset.Tables("Elenco"))

            ' E sorts before U and X, so people currently in come first, each group in
            ' alphabetical order.
            Dvi.Sort = "E_U ASC, Nominativo ASC"

            tabella = Dvi.ToTable

            DataGridView1.DataSource = tabella

            DataGridView1.AutoResizeColumns()
            ' Rows whose third cell is E, meaning the person is currently in, get red text in all
            ' three columns.
            For count As Short = 0 To DataGridView1.Rows.Count - 1

                If DataGridView1.Rows(count).Cells(2).Value.ToString = "E" Then
                    DataGridView1.Rows(count).Cells(0).Style.ForeColor = Color.Red
                    DataGridView1.Rows(count).Cells(1).Style.ForeColor = Color.Red
                    DataGridView1.Rows(count).Cells(2).Style.ForeColor = Color.Red
                End If
            Next

            ' This clears the automatic selection of the first row. With an empty Elenco there is
            ' no row 0, and the catch block shows the exception text.
            DataGridView1.Rows(0).Selected = False

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Formats a date as dd/mm/yyyy, with day and month padded to two digits, so day 5 of month 3
    ''' gives "05/03/" followed by the year. The same text serves as the LIKE prefix on Locale and
    ''' for matching Corsi.data.
    ''' </summary>
    Public Function datacompleta(ByVal data As Date) As String
        Dim giorno, mese, anno As String

        giorno = data.Day
        mese = data.Month
        anno = data.Year

        If giorno.Length = 1 Then
            giorno = "0" & giorno
        End If
        If mese.Length = 1 Then
            mese = "0" & mese
        End If

        datacompleta = giorno & "/" & mese & "/" & anno


    End Function
    ''' <summary>
    ''' Writes every Elenco row to a semicolon-separated file chosen in SFD. The row's first six
    ''' columns are followed by the time and E/U shown in the grid. Values are written without
    ''' quoting.
    ''' </summary>
    Private Sub Button16_Click(sender As System.Object, e As System.EventArgs) Handles Button16.Click
        Try
            ' Cancelling the dialog leaves without creating a file.
            If SFD.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim path As String = SFD.FileName
            Dim Elenco As DataSet = Seleziona("SELECT * FROM [Elenco]", destinazione & "\db.s3db", "")
            Using str As StreamWriter = New StreamWriter(path)
            Dim SEP As String = ";"

            str.WriteLine("Codice" & SEP & "Nominativo" & SEP & "Password" & SEP & "CodiceFiscale" & SEP & "Categoria" & SEP & "Opzionale" & SEP & "Ultima_Timb" & SEP & "E/U")

            For cntr = 0 To Elenco.Tables(0).Rows.Count - 1
                Dim tabstr As String = ""
                Dim tabTS As String = ""
                ' There is no early exit, so if the grid holds several rows with this name, the
                ' last one wins. A person missing from the grid gets an empty time and E/U.
                For dgv = 0 To DataGridView1.RowCount - 1
                    If Elenco.Tables(0).Rows(cntr).Item(1) = DataGridView1.Rows(dgv).Cells(0).Value.ToString Then
                        tabTS = DataGridView1.Rows(dgv).Cells(1).Value.ToString
                        tabstr = DataGridView1.Rows(dgv).Cells(2).Value.ToString
                    End If

                Next
                str.WriteLine(Elenco.Tables(0).Rows(cntr).Item(0) & SEP & Elenco.Tables(0).Rows(cntr).Item(1) & SEP & Elenco.Tables(0).Rows(cntr).Item(2) & SEP & Elenco.Tables(0).Rows(cntr).Item(3) & SEP & Elenco.Tables(0).Rows(cntr).Item(4) & SEP & Elenco.Tables(0).Rows(cntr).Item(5) & SEP & tabTS & SEP & tabstr)

            Next

            End Using
            MsgBox("elenco esportato")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Button17_Click(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        Try
            ' giorno holds the month and mese the day, each padded to two digits. They are written
            ' as mese/giorno/year, which gives the same dd/mm/yyyy order that datacompleta
            ' produces.
            Dim giorno As String = Today.Month
            If giorno.Length = 1 Then
                giorno = "0" & giorno
            End If
            Dim mese As String = Today.Day
            If mese.Length = 1 Then
                mese = "0" & mese
            End If
            Dim hhmmss As String = orario()
            Dim agg As Boolean = False
            For count = 0 To DataGridView1.RowCount - 1
                If "E" = DataGridView1.Rows(count).Cells(2).Value.ToString Then
                    ' Every grid row marked E is looked up in Elenco by name, with quotes doubled
                    ' for the SQL literal. Only the first matching row is used.
                    Dim dset As DataSet = Seleziona("SELECT * FROM [Elenco] WHERE Nominativo = '" & DataGridView1.Rows(count).Cells(0).Value.ToString.Replace("'", "''") & "'", destinazione & "\db.s3db", "")

                    If dset.Tables.Count <> 0 Then
                        agg = True
                        Dim Nome As String = dset.Tables(0).Rows(0).Item(1).ToString
                        Nome = Rimpiazza(Nome)
                        ' An O record is inserted for the current time, with the same timestamp in
                        ' Dataora and locale and GMT1 as the zone. The name goes through Rimpiazza
                        ' first.
                        Dim stringone As String = "INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale]) VALUES ('" & dset.Tables(0).Rows(0).Item(0).ToString & "', '" & Nome & "', 'GMT1', 'O', '" & mese & "/" & giorno & "/" & Today.Year & " " & hhmmss & "', '" & mese & "/" & giorno & "/" & Today.Year & " " & hhmmss & "')"
                        Aggiorna2(stringone, destinazione & "\InOut.s3db", "")
                    End If
                End If

            Next

            ' This runs only when at least one exit was written. TextBox1 stays read-only while
            ' rigenera (called with day, month and year) and the grid refresh run.
            If agg = True Then
                TextBox1.ReadOnly = True
                rigenera(mese, giorno, Today.Year)
                AggiornaGridview()
                TextBox1.ReadOnly = False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' On each tick, every alertPresentiSet row whose day is today's abbreviation or Tutti, and
    ''' whose time equals the current hour and minute, sends a mail listing the people present.
    ''' Nothing records that a mail was sent, so every tick that falls within that minute matches
    ''' again.
    ''' </summary>
    Private Sub Timer29_Tick(sender As System.Object, e As System.EventArgs) Handles Timer29.Tick
        Try
            ' DayOfWeek counts from Sunday as 0, so 0 maps to Dom and 6 to Sab. These
            ' abbreviations must match the text in column 1 of alertPresentiSet.
            Dim dayy As Short = Today.DayOfWeek
            Dim gg As String
            If dayy = 0 Then
                gg = "Dom"
            ElseIf dayy = 1 Then
                gg = "Lun"
            ElseIf dayy = 2 Then
                gg = "Mar"
            ElseIf dayy = 3 Then
                gg = "Mer"
            ElseIf dayy = 4 Then
                gg = "Gio"
            ElseIf dayy = 5 Then
                gg = "Ven"
            ElseIf dayy = 6 Then
                gg = "Sab"
            End If
            Dim oraN As Short = Now.Hour
            Dim minN As Short = Now.Minute
            For cnt As Short = 0 To alertPresentiSet.Tables(0).Rows.Count - 1
                If alertPresentiSet.Tables(0).Rows(cnt).Item(1).ToString = gg Or alertPresentiSet.Tables(0).Rows(cnt).Item(1).ToString = "Tutti" Then
                    ' Times may be stored with a dot or a colon, so "8.30" becomes "8:30" and
                    ' matches 8 h 30 min. A value without a minute part throws, and the error is
                    ' logged.
                    Dim ora As String = alertPresentiSet.Tables(0).Rows(cnt).Item(2).ToString.Replace(".", ":")
                    Dim orario() As String = ora.Split(":")
                    If CInt(orario(0)) = oraN And CInt(orario(1)) = minN Then
                        OggettoAlert = "Alert Presenti"
                        Dim elenco As String = ""
                        ' When the grid is visible, only its E rows are listed. Otherwise every
                        ' ListBox1 item is listed with no filter. Names are joined with <br/> for
                        ' the HTML body.
                        If DataGridView1.Visible = True Then
                            For dgv As Short = 0 To DataGridView1.Rows.Count - 1
                                If DataGridView1.Rows(dgv).Cells(2).Value.ToString = "E" Then
                                    elenco = elenco & DataGridView1.Rows(dgv).Cells(0).Value.ToString & "<br/>"
                                End If
                            Next
                        Else
                            For dgv As Short = 0 To ListBox1.Items.Count - 1

                                elenco = elenco & ListBox1.Items(dgv).ToString & "<br/>"

                            Next
                        End If
                        ' No mail goes out when the list is empty. The text in column 3 of the
                        ' alert row heads the body.
                        If elenco <> "" Then
                            MailPresenti(alertPresentiSet.Tables(0).Rows(cnt).Item(3).ToString & "<br/>" & elenco, "Alert Presenti")
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' The error text, with quotes doubled, is inserted into the Errori table of two
            ' databases, one under the startup folder and one under destinazione.
            Dim st As StackTrace = New StackTrace(ex, True)
            Dim categoria As String = "Timer29.tick"
            Dim descrizione As String = ex.ToString
            Dim msgUPErr As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & descrizione.Replace("'", "''") & "');"
            Aggiorna(msgUPErr, Application.StartupPath & "\Errori.s3db", "")
            Aggiorna(msgUPErr, destinazione & "\Errori.s3db", "")
        End Try
    End Sub

    ''' <summary>
    ''' Timer1 is stopped and TopMost cleared so this form does not cover Form6. Form6 receives its
    ''' code through the text of TextBox2, as do the two handlers that follow.
    ''' </summary>
    Private Sub AlertEGestioneTurniVariabiliToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles AlertEGestioneTurniVariabiliToolStripMenuItem1.Click
        Timer1.Stop()
        Me.TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "41"
    End Sub

    Private Sub AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem.Click
        Timer1.Stop()
        Me.TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "38"
    End Sub

    Private Sub AlertPresentiToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AlertPresentiToolStripMenuItem.Click
        Timer1.Stop()
        Me.TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "57"
    End Sub

    ''' <summary>
    ''' Only codes of 10 to 16 characters are checked, in upper case, against CodiceFiscale. If the
    ''' code is already present, the entry group is hidden and cleared, the keyboard is closed and
    ''' riparti is called. The matching row's column 3 value is then put into TextBox1.
    ''' </summary>
    Private Sub TextBox7_LostFocus(sender As Object, e As System.EventArgs) Handles TextBox7.LostFocus
        Try
            If TextBox7.Text.Length <= 16 And TextBox7.Text.Length >= 10 Then
                Dim strQuery As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & TextBox7.Text.ToUpper.Replace("'", "''") & "'"
                Dim Elenco As DataSet = Seleziona(strQuery, destinazione & "\DB.s3db", "")
                If Elenco.Tables(0).Rows.Count >= 1 Then
                    MsgBox("Codice Fiscale già presente nell'elenco dei nominativi")
                    TextBox7.Text = ""
                    TextBox8.Text = ""
                    GroupBox3.Visible = False
                    TextBox1.Visible = True
                    ChiudiOsk()
                    riparti()
                    TextBox1.Text = Elenco.Tables(0).Rows(0).Item(3).ToString
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both menu items.
    ''' </summary>
    Private Sub CorsiToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CorsiToolStripMenuItem.Click, CreazioneNuovoCorsoToolStripMenuItem.Click
        Timer1.Stop()
        Me.TopMost = False
        Form58.Show()
    End Sub
    ''' <summary>
    ''' This does something only when opzioneX is spaziochiossetto. It shows the first Corsi row
    ''' whose data equals today in dd/mm/yyyy form, or a notice that no course is set.
    ''' </summary>
    Sub avvisichiossetto()

        If opzioneX = "spaziochiossetto" Then

            Dim giornoATT As String = ""

            giornoATT = datacompleta(Today)
            Dim Corsi As DataSet = Seleziona("SELECT codicecorso, titolo FROM [Corsi] where data = '" & giornoATT & "'", destinazione & "\DB.s3db", "")
            If Corsi.Tables(0).Rows.Count = 0 Then
                RichTextBox1.Text = "Nessun Corso Impostato per la giornata di oggi"
            Else
                RichTextBox1.Text = "Codice corso " & Corsi.Tables(0).Rows(0).Item(0).ToString & vbCrLf & vbCrLf & "Titolo Corso " & Corsi.Tables(0).Rows(0).Item(1).ToString
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fetches this terminal's configuration over HTTP and applies it. It stores the URL and ids in
    ''' the Gardenia table, writes encrypted settings to Ammin.txt, PW.txt and Impostazioni.txt, and
    ''' sets window style, GroupBox1 and menu visibility. Each stage logs its own exception to
    ''' ErroreGardenia.txt, so a failed request also makes the reading and parsing stages fail and
    ''' log.
    ''' </summary>
    Public Sub gardenia2()
        Dim flusso As Stream
        Dim credenziali As String
        Dim utente As String = MacGardenia
        Dim password As String
        Dim richiesta As WebRequest
        Dim risposta As WebResponse = Nothing
        Dim testo As String = Nothing
        Dim indirizzo As String = "https://config.example/api/v1/config?id=" & utente

        ServicePointManager.Expect100Continue = False
        richiesta = WebRequest.Create(indirizzo)
        richiesta.Method = "GET"
        richiesta.PreAuthenticate = True
        password = pwGardenia
        ' The Basic credentials are MacGardenia and pwGardenia, joined with a colon, encoded as
        ' ISO-8859-1 and then Base64. Adding the header by hand sends them with the first request.
        credenziali = Convert.ToBase64String(Encoding.GetEncoding("ISO-8859-1").GetBytes(utente & ":" & password))
        richiesta.Headers.Add("Authorization", "Basic " & credenziali)

        Try
            ' On a WebException, risposta stays Nothing. GetResponseStream then throws in the next
            ' block, and testo stays Nothing for the parsing.
            risposta = richiesta.GetResponse()
        Catch ex As WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Dim scrittore As New StreamWriter(destinazione & Path.DirectorySeparatorChar & "ErroreGardenia.txt", True)
            scrittore.WriteLine(ex.ToString)
            scrittore.Close()
        End Try

        Try
            flusso = risposta.GetResponseStream()
            Dim lettore As New StreamReader(flusso)
            Dim contenuto As String = lettore.ReadToEnd()
            lettore.Close()
            flusso.Close()
            risposta.Close()
            testo = contenuto
        Catch ex As Exception
            Dim scrittore As New StreamWriter(destinazione & Path.DirectorySeparatorChar & "ErroreGardenia.txt", True)
            scrittore.WriteLine(ex.ToString)
            scrittore.Close()
        Finally
            If risposta IsNot Nothing Then risposta.Close()
        End Try

        Try
            ' The JSON is not parsed. The text is split on "{", the fourth block is split on
            ' commas, and each field is taken by position, split on ":" and stripped of quotes. A
            ' change in field order, or a comma inside a value, shifts every index after it.
            Dim blocchi As String() = testo.Split("{")
            Dim campi As String() = blocchi(3).Split(",")
            Dim parti As String() = campi(3).Split(":")
            Dim url As String = parti(1) & ":" & parti(2)
            url = url.Replace("\", "")
            url = url.Replace("""", "")
            urlGardenia = url

            parti = campi(7).Split(":")
            timbratore_IDGardenia = parti(1).Replace("""", "")

            parti = campi(8).Split(":")
            Dim timbratoreDesc As String = parti(1).Replace("""", "")

            parti = campi(13).Split(":")
            scuola_IDGardenia = parti(1).Replace("""", "")

            parti = campi(17).Split(":")
            Dim scuolaDesc As String = parti(1).Replace("""", "")
            scuolaDesc = scuolaDesc.Replace("}", "")

            ' Only the row with ID 1 is updated, and every value has its quotes doubled.
            Aggiorna("UPDATE Gardenia SET URL = '" & urlGardenia.Replace("'", "''") & "', Timbratore_ID = '" & timbratore_IDGardenia.Replace("'", "''") & "', Timbratore_Desc = '" & timbratoreDesc.Replace("'", "''") & "', Scuola_ID = '" & scuola_IDGardenia.Replace("'", "''") & "', Scuola_Descrizione = '" & scuolaDesc.Replace("'", "''") & "' WHERE ID = 1;", destinazione & "\DB.s3db", "")

            ' The value of field 4 is encrypted with itself as pass phrase. The result becomes
            ' PWAmmin and the only line of Ammin.txt, which is overwritten.
            parti = campi(4).Split(":")
            Dim pwAmministratore As String = parti(1).Replace("""", "")
            saltValue = "SALT_PLACEHOLDER"
            hashAlgorithm = "SHA1"
            passwordIterations = 2
            initVector = "IV_PLACEHOLDER16"
            keySize = 256
            controlla = RijndaelSimple.Encrypt(pwAmministratore, pwAmministratore, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            Dim scriviAmmin As New StreamWriter(Application.StartupPath & "\Ammin.txt")
            scriviAmmin.WriteLine(controlla)
            scriviAmmin.Close()
            PWAmmin = controlla

            parti = campi(6).Split(":")
            Dim pwTimbratura As String = parti(1).Replace("""", "")
            ' PW.txt is written only when the value has exactly six characters. Otherwise the file
            ' is left as it was.
            If pwTimbratura.Length = 6 Then
                Dim scriviPW As New StreamWriter(destinazione & Path.DirectorySeparatorChar & "PW.txt")
                scriviPW.Write(pwTimbratura)
                scriviPW.Close()
            End If

            ' "1" means Si and anything else No. Si makes the form borderless and maximized, with
            ' no minimize or maximize box. plainText holds the same word for the encryption that
            ' follows.
            parti = campi(11).Split(":")
            PrimoPiano = parti(1).Replace("""", "")
            If PrimoPiano = "1" Then
                plainText = "Si"
                PrimoPiano = "Si"
            Else
                plainText = "No"
                PrimoPiano = "No"
            End If
            If PrimoPiano <> "Si" Then
                MinimizeBox = True
            Else
                Me.FormBorderStyle = FormBorderStyle.None
                MaximizeBox = False
                MinimizeBox = False
                WindowState = FormWindowState.Maximized
            End If

            ' The three settings share salt, hash, iteration count, IV and key size, and differ
            ' only in pass phrase. They are written one per line to Impostazioni.txt in the order
            ' controlla, uscitaCifrata, visualizzazioneCifrata.
            passPhrase = "PASSPHRASE_PLACEHOLDER_1"
            saltValue = "SALT_PLACEHOLDER"
            hashAlgorithm = "SHA1"
            passwordIterations = 2
            initVector = "IV_PLACEHOLDER16"
            keySize = 256
            controlla = RijndaelSimple.Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

            ' As with the other flags, "1" becomes Si and any other value becomes No.
            parti = campi(9).Split(":")
            PassUscita = parti(1).Replace("""", "")
            If PassUscita = "1" Then
                PassUscita = "Si"
            Else
                PassUscita = "No"
            End If
            plainText = PassUscita
            passPhrase = "PASSPHRASE_PLACEHOLDER_2"
            Dim uscitaCifrata As String = RijndaelSimple.Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

            parti = campi(12).Split(":")
            Dim visualizzazione As String = parti(1).Replace("""", "")
            If visualizzazione = "1" Then
                visualizzazione = "Si"
            Else
                visualizzazione = "No"
            End If
            plainText = visualizzazione
            passPhrase = "PASSPHRASE_PLACEHOLDER_3"
            Dim visualizzazioneCifrata As String = RijndaelSimple.Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            ' Both branches clear elencocompleto, contimbratura and CategoriaAnteposta. Only Si
            ' shows GroupBox1 and fills it with popolalista("").
            If visualizzazione = "Si" Then
                GroupBox1.Visible = True
                elencocompleto = False
                contimbratura = False
                CategoriaAnteposta = False
                VisuPers = "Si"
                popolalista("")
            Else
                GroupBox1.Visible = False
                elencocompleto = False
                contimbratura = False
                CategoriaAnteposta = False
                VisuPers = "No"
            End If

            Dim scriviImpostazioni As New StreamWriter(Application.StartupPath & "\Impostazioni.txt")
            scriviImpostazioni.WriteLine(controlla)
            scriviImpostazioni.WriteLine(uscitaCifrata)
            scriviImpostazioni.WriteLine(visualizzazioneCifrata)
            scriviImpostazioni.Close()

            ' This flag is inverted: "0" stores Si and hides MenuStrip1, and any other value
            ' stores No and shows it. The choice is saved in row 01 of MN.
            parti = campi(10).Split(":")
            menuNascosto = parti(1).Replace("""", "")
            If menuNascosto = "0" Then
                menuNascosto = "Si"
            Else
                menuNascosto = "No"
            End If
            Dim aggiornaMN As String = "UPDATE [MN] SET Val = '" & menuNascosto & "' WHERE Codice = '01'"
            Aggiorna(aggiornaMN, destinazione & "\DB.s3db", "")
            If menuNascosto = "Si" Then
                MenuStrip1.Visible = False
            Else
                MenuStrip1.Visible = True
            End If
        Catch ex As Exception
            Dim scrittore As New StreamWriter(destinazione & Path.DirectorySeparatorChar & "ErroreGardenia.txt", True)
            scrittore.WriteLine("gardenia2" & ex.ToString)
            scrittore.Close()
        End Try
    End Sub

End Class
