Imports System.Data.DataTable
Imports System.IO
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports Tinkerforge
Imports System.Data.SQLite
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports System.Threading.Thread
Imports System.Runtime.InteropServices
Imports Phidgets
Imports System.Speech
Imports System.Speech.Synthesis

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When prima is True the first exit (UA2, UaPausa1, ElencoUA column 4) is applied; otherwise
    ''' the second (UA4, UaPausa2, column 7) is applied. When ElencoUA has rows, only people whose
    ''' column 4 or 7 equals personalizzata are processed, with dots compared as colons.
    ''' </summary>
    Sub timbraUscita(ByVal prima As Boolean, ByVal personalizzata As String)

        ' Timer8 is restarted further down only when the file was changed and InOutID is not
        ' empty.
        Timer8.Stop()
        Dim datilista As String = TextBox1.Text
        Dim direttorio = destinazione
        Dim nomeFileUscita As String
        ' Month 3 becomes "3" and then "03", while the day in the file name is not padded, so the
        ' path ends in "-03\7.csv" on the seventh.
        Dim meseSelezionato As String = Today.Month
        Dim datidafile As String
        Dim modificato As Boolean
        If meseSelezionato.Length = 1 Then
            meseSelezionato = "0" & meseSelezionato
        End If
        nomeFileUscita = direttorio & Path.DirectorySeparatorChar & Today.Year & "-" & meseSelezionato & Path.DirectorySeparatorChar & Today.Day & ".csv"
        ' With no file for today the method does nothing, and Timer8 stays stopped.
        If File.Exists(nomeFileUscita) Then
            Dim readout As StreamReader = New StreamReader(nomeFileUscita)
            datidafile = ""
            modificato = False

            Dim datasetutenti As DataSet
            Dim uaLocale2 As String
            Dim UA4 As String
            Dim UaPausa1 As String
            Dim UaPausa2 As String
            Dim tempo As Date
            Dim giorno As String
            Dim campi() As String
            Dim indice1 As Int16
            Dim partiUscita() As String
            Dim indice2 As Int16
            Dim partiUltimo() As String
            Dim writeou As StreamWriter
            Dim riga As String
            Dim rigaLetta As String = ""
            Dim senzaOrariPersonali As Boolean = True
            Dim gar As String
            Dim datiPersona As DataSet
            Dim nominativo As String
            Dim nominativiUsciti As String
            Dim azione As String
            Dim commessaAperta As Integer
            Dim rientroPausa1 As Boolean
            Dim rientroPausa2 As Boolean
            Dim trim As Boolean
            ' If ElencoUA is empty, or the check below throws, everyone uses the form-wide times
            ' UA2, UA4, UaPausa1 and UaPausa2.
            datasetutenti = GestioneDB.Seleziona("SELECT * FROM [ElencoUA]", destinazione & "\DB.s3db", "", True)
            Try
                If datasetutenti.Tables(0).Rows.Count = 0 Then
                    senzaOrariPersonali = True
                Else
                    senzaOrariPersonali = False
                End If
            Catch ex As Exception
            End Try
            Dim usciteFatte As Boolean = False
            Try
                ' Each line is read, possibly extended, and appended to datidafile, so the whole
                ' file is rebuilt in memory before any write.
                Do While True
                    riga = readout.ReadLine
                    rigaLetta = riga

                    tempo = DateTime.Now()
                    gar = ""
                    ' The defaults are reloaded for every line so that one person's personal times
                    ' never carry over to the next line.
                    uaLocale2 = UA2.Replace(".", ":")
                    UA4 = Me.UA4.Replace(".", ":")
                    UaPausa1 = Me.UaPausa1.Replace(".", ":")
                    UaPausa2 = Me.UaPausa2.Replace(".", ":")
                    If Not riga.IndexOf(";") = -1 Then
                        campi = riga.Split(";")
                        If senzaOrariPersonali Then
                        Else
                            datiPersona = GestioneDB.Seleziona("SELECT * FROM [ElencoUA] WHERE Codice = '" & campi(0).ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                            ' A code with zero or several ElencoUA rows is skipped, but its line
                            ' is still copied unchanged.
                            If datiPersona.Tables(0).Rows.Count = 1 Then
                                uaLocale2 = datiPersona.Tables(0).Rows(0)(2).ToString.Replace(".", ":")
                                UA4 = datiPersona.Tables(0).Rows(0)(5).ToString.Replace(".", ":")
                                UaPausa1 = datiPersona.Tables(0).Rows(0)(3).ToString.Replace(".", ":")
                                UaPausa2 = datiPersona.Tables(0).Rows(0)(6).ToString.Replace(".", ":")
                                ' The empty branches mean "go on"; only a mismatch with
                                ' personalizzata jumps to prossimo.
                                If prima = True And datiPersona.Tables(0).Rows(0)(4).ToString.Replace(".", ":") = personalizzata.Replace(".", ":") Then
                                ElseIf prima = False And datiPersona.Tables(0).Rows(0)(7).ToString.Replace(".", ":") = personalizzata.Replace(".", ":") Then
                                Else
                                    GoTo prossimo
                                End If
                            Else
                                GoTo prossimo
                            End If
                        End If
                        ' campi(0) is the code and the rest are punch times, so "A1;08:00:00"
                        ' gives 2 fields; only lines for which OddOrEven returns "pari" are
                        ' processed.
                        If OddOrEven(campi.Length) = "pari" Then
                            trim = False
                            rientroPausa1 = False
                            rientroPausa2 = False
                            azione = ""
                            If prima Then
                                partiUscita = uaLocale2.Split(Me.separatoree)
                                partiUltimo = campi(campi.Length - 1).Split(Me.separatoree)
                                ' Times become minutes since midnight: "17:30" gives 17*60+30 =
                                ' 1050. A non-numeric part throws, which ends the loop through the
                                ' outer Catch.
                                indice1 = CInt(partiUscita(0)) * 60 + CInt(partiUscita(1))
                                indice2 = CInt(partiUltimo(0)) * 60 + CInt(partiUltimo(1))
                                ' Looking for ";HH:MM" plus separatoree and "00" keeps a second
                                ' run from adding the same exit twice; such a line is left as it
                                ' is.
                                If riga.IndexOf(";" & uaLocale2 & Me.separatoree & "00") = -1 Then
                                    modificato = True
                                    ' The exit time is appended with seconds "00". When a break
                                    ' time exists, it is appended as a new entry, so the person
                                    ' counts as back inside.
                                    riga = riga & ";" & uaLocale2 & Me.separatoree & "00"
                                    If Not UaPausa1 = "" Then
                                        riga = riga & ";" & UaPausa1.Replace(".", ":") & Me.separatoree & "00"
                                        rientroPausa1 = True
                                    End If
                                    azione = uaLocale2
                                    trim = True
                                    Ua1g = Today.Day
                                Else
                                    GoTo prossimo
                                End If
                            Else
                                partiUscita = UA4.Split(Me.separatoree)
                                partiUltimo = campi(campi.Length - 1).Split(Me.separatoree)
                                indice1 = CInt(partiUscita(0)) * 60 + CInt(partiUscita(1))
                                indice2 = CInt(partiUltimo(0)) * 60 + CInt(partiUltimo(1))
                                If riga.IndexOf(";" & UA4 & Me.separatoree & "00") = -1 Then
                                    modificato = True
                                    riga = riga & ";" & UA4 & Me.separatoree & "00"
                                    If Not UaPausa2 = "" Then
                                        riga = riga & ";" & UaPausa2.Replace(".", ":") & Me.separatoree & "00"
                                        rientroPausa2 = True
                                    End If
                                    azione = UA4
                                    trim = True
                                    Ua2g = Today.Day
                                Else
                                    GoTo prossimo
                                End If
                            End If
                            ' The display name comes from Elenco column 1 and stays empty when no
                            ' row is found.
                            datiPersona = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & campi(0).ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                            nominativo = ""
                            If Not datiPersona.Tables.Count = 0 AndAlso Not datiPersona.Tables(0).Rows.Count = 0 Then
                                nominativo = datiPersona.Tables(0).Rows(0)(1).ToString
                            End If
                            ' giorno is padded to two digits so the dates built below follow
                            ' dd/MM/yyyy.
                            giorno = tempo.Day
                            If giorno.Length = 1 Then
                                giorno = "0" & giorno
                            End If
                            Dim parola As String
                            ' This takes today's job rows for the person, newest Data first, by
                            ' matching the text prefix "dd/MM/yyyy".
                            datasetutenti = GestioneDB.Seleziona("SELECT * FROM [CommesseInOut] WHERE CodDip = '" & campi(0).ToUpper.Replace("'", "''") & "' and Data Like '" & giorno & "/" & meseSelezionato & "/" & tempo.Year & "%' ORDER By Data DESC", destinazione & "\InOut.s3db", "", True)
                            commessaAperta = 0
                            Try

                                ' With no rows, Rows(0) throws and the empty Catch leaves
                                ' commessaAperta at 0; only "I" in column 5 marks an open job.
                                If datasetutenti.Tables(0).Rows(0)(5).ToString = "I" Then
                                    commessaAperta = 1
                                End If
                            Catch ex As Exception
                            End Try

                            If commessaAperta = 1 Then
                                ' The open job is passed columns 1, 3, 2 and 4 of that row, plus
                                ' the exit time with ":00" seconds.
                                aggcommessa2(datasetutenti.Tables(0).Rows(0)(1).ToString, datasetutenti.Tables(0).Rows(0)(3).ToString, datasetutenti.Tables(0).Rows(0)(2).ToString, datasetutenti.Tables(0).Rows(0)(4).ToString, azione.Replace(".", ":") & ":00")
                            End If

                            ' Dataora and locale get the same text, such as "dd/MM/yyyy 17:30:00",
                            ' with IO set to 'O' for an exit.
                            parola = "INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale]) VALUES ('" & campi(0).ToUpper.Replace("'", "''") & "', '" & Rimpiazza(nominativo) & "', 'GMT1', 'O', '" & giorno & "/" & meseSelezionato & "/" & tempo.Year & " " & azione.Replace(".", ":") & ":00', '" & giorno & "/" & meseSelezionato & "/" & tempo.Year & " " & azione.Replace(".", ":") & ":00')"

                            GestioneDB.Aggiorna2(parola, destinazione & "\InOut.s3db", "")

                            ' Only one pause flag can be True per call because prima picks the
                            ' branch, hence ElseIf. The return is written as an 'I' row and passed
                            ' to an open job too.
                            If rientroPausa1 = True Then
                                parola = "INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale]) VALUES ('" & campi(0).ToUpper.Replace("'", "''") & "', '" & Rimpiazza(nominativo) & "', 'GMT1', 'I', '" & giorno & "/" & meseSelezionato & "/" & tempo.Year & " " & UaPausa1.Replace(".", ":") & ":00', '" & giorno & "/" & meseSelezionato & "/" & tempo.Year & " " & UaPausa1.Replace(".", ":") & ":00')"
                                GestioneDB.Aggiorna2(parola, destinazione & "\InOut.s3db", "")
                                If commessaAperta = 1 Then
                                    aggcommessa2(datasetutenti.Tables(0).Rows(0)(1).ToString, datasetutenti.Tables(0).Rows(0)(3).ToString, datasetutenti.Tables(0).Rows(0)(2).ToString, datasetutenti.Tables(0).Rows(0)(4).ToString, UaPausa1.Replace(".", ":") & ":00")
                                End If
                            ElseIf rientroPausa2 = True Then
                                parola = "INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale]) VALUES ('" & campi(0).ToUpper.Replace("'", "''") & "', '" & Rimpiazza(nominativo) & "', 'GMT1', 'I', '" & giorno & "/" & meseSelezionato & "/" & tempo.Year & " " & UaPausa2.Replace(".", ":") & ":00', '" & giorno & "/" & meseSelezionato & "/" & tempo.Year & " " & UaPausa2.Replace(".", ":") & ":00')"
                                GestioneDB.Aggiorna2(parola, destinazione & "\InOut.s3db", "")
                                If commessaAperta = 1 Then
                                    aggcommessa2(datasetutenti.Tables(0).Rows(0)(1).ToString, datasetutenti.Tables(0).Rows(0)(3).ToString, datasetutenti.Tables(0).Rows(0)(2).ToString, datasetutenti.Tables(0).Rows(0)(4).ToString, UaPausa2.Replace(".", ":") & ":00")
                                End If
                            End If
                            ' Names collect as "name, " pieces for the alert mail below.
                            usciteFatte = True
                            nominativiUsciti = nominativiUsciti & nominativo & ", "
                        End If
' Skipped lines land here and are still appended to datidafile below.
prossimo:
                    End If

                    ' An empty or one-character line ends reading, and neither it nor any later
                    ' line is copied.
                    If riga.Length <= 1 Then Exit Do
                    datidafile = datidafile & riga & vbCrLf
                    If readout.EndOfStream Then
                        Exit Do
                    End If
                Loop
            Catch ex As Exception
                ' On any error the raw text of the current line and the rest of the file are kept
                ' as read. Database rows already inserted for earlier lines stay.
                datidafile = datidafile & rigaLetta & vbCrLf & readout.ReadToEnd()
            Finally
                readout.Close()
            End Try

            ' The file is overwritten only when at least one line gained an exit. Its text first
            ' goes through verificaRiga.
            If modificato = True Then
                datidafile = verificaRiga(datidafile)
                writeou = New StreamWriter(nomeFileUscita)
                Try
                    writeou.Write(datidafile)
                Catch ex As Exception
                Finally
                    writeou.Close()
                End Try
                ' After a rewrite, Maino(True) runs if InOut is set, Timer8 resumes when there is
                ' an online ID, and the list is refreshed.
                If Me.InOut Then
                    Maino(True)
                End If
                If Not InOutID = "" Then
                    Timer8.Start()
                End If
                popolalista("")
            End If
            If usciteFatte Then
                ' A mail is sent only when pc-net.txt exists in the startup folder and
                ' AlertEmailOk is True. Its body starts with "Uscitimolti-" followed by the names.
                If File.Exists(Application.StartupPath & "\pc-net.txt") Then
                    If Me.AlertEmailOk = True Then
                        Me.OggettoAlert = "Uscita forzata"
                        Mailsi("Uscitimolti-" & nominativiUsciti, "Uscita forzata")
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem.Click
        ' Timer1 is stopped and TopMost cleared so that Form6 can come to the front; the "13" in
        ' TextBox2 selects its screen.
        Timer1.Stop()
        Me.TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "13"
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ApriSito()
    End Sub

    ''' <summary>
    ''' The installer is downloaded to the Desktop and started, then chiusura is set and the
    ''' application exits. DownloadFile blocks, and a failure throws before the exit is reached.
    ''' </summary>
    Sub ApriSito()
        Dim santo As New Net.WebClient
        Dim pero As Process
        Dim urlpagina As String
        urlpagina = "https://www.fornitore-software.example/Download/Setup%20Rilevatore%20Virtuale.exe"

        santo.DownloadFile(urlpagina, Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\Setup Rilevatore Virtuale.exe")
        pero = New Process
        Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\Setup Rilevatore Virtuale.exe")
        pero.Close()
        chiusura = True
        Application.Exit()
    End Sub

    Private Sub GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem.Click
        ' Same pattern as the menu handler above, but with "18" written to Form6.TextBox2.
        Timer1.Stop()
        Me.TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "18"
    End Sub

    ''' <summary>
    ''' Returns the punch limit for a code, with 9999 as the default, which is also what an unknown
    ''' code gets when Rows(0) throws. An expiry date in column 2 takes priority over the numeric
    ''' limit in column 3, and ris9999 is True only when a numeric limit from column 3 is used.
    ''' </summary>
    Function ControllaLimite(ByVal cod As String) As Int16
        ris9999 = False
        Dim datisql As DataSet
        Dim abbdata As Date
        Dim limite As Int16 = 9999
        Dim sql1 As String = "SELECT * FROM [ElencoGT] WHERE Codice = '" & Replace(cod, "'", "''") & "'"
        datisql = GestioneDB.Seleziona(sql1, destinazione & "\DB.s3db", "")
        Try
            If Not datisql.Tables(0).Rows(0)(2).ToString = "" Then
                abbdata = CDate(datisql.Tables(0).Rows(0)(2).ToString)

                ' scadab keeps the raw expiry text whenever column 2 is filled.
                scadab = datisql.Tables(0).Rows(0)(2).ToString
                ' A card expiring today still passes; only a date already past returns 0.
                If Date.Compare(Today, abbdata) > 0 Then
                    limite = 0
                End If
                ' With the expiry five days ahead, Today+7 is after it and Today is not, so only
                ' the warning is set and the limit stays 9999.
                If Date.Compare(Today.AddDays(7), abbdata) > 0 And Date.Compare(Today, abbdata) <= 0 Then
                    scadenzaAbb = "Abbonamento in scadenza"
                End If
                ris9999 = False

            Else
                If datisql.Tables(0).Rows(0)(3).ToString.Replace(" ", "") = "" Then
                    limite = 9999
                    ris9999 = False
                Else
                    If datisql.Tables(0).Rows(0)(3).ToString = "0" Then
                        limite = 0
                        ris9999 = True
                    Else
                        ris9999 = True
                        ' The cell is converted to Int16, so text that is not a number, or is
                        ' above 32767, throws. The limit then stays 9999 while ris9999 is already
                        ' True.
                        limite = datisql.Tables(0).Rows(0)(3)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        Return limite
    End Function

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' For opzioneX "cabinebiemme" the button only reloads the list.
        If opzioneX = "cabinebiemme" Then
            popolalista("")
        Else
            ' The label text is taken from the XmlDoc node //root/<form Name>/Label3. It is shown
            ' and hidden in this same handler, so it is visible only while the online refresh
            ' runs.
            Label3.Text = XmlDoc.SelectSingleNode("//root/" & Name & "/Label3").InnerText.Trim
            ultimoPresenti = " "
            Label3.Visible = True
            okag = False
            If Not InOutID = "" Then
                vaiDiAggiornamento()
            End If
            Timer6.Start()
            TextBox1.ReadOnly = False
            Label3.Visible = False
            Label3.Text = ""
        End If
    End Sub

    Private Sub Timer8_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer8.Tick
        ' Same refresh as Button4. Stopping and starting Timer6 restarts its interval from now.
        okag = False
        If Not InOutID = "" Then
            vaiDiAggiornamento()
        End If
        Timer6.Stop()
        Timer6.Start()
        TextBox1.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Posts IDAzienda=InOutID as a form body and splits the reply on "#": part 0 is the presence
    ''' list and part 1 is text for RichTextBox1. Every path goes through asd and returns "".
    ''' </summary>
    Function aggInOutEl(ByVal parametro As String) As String

        Dim lista As String = PresentiOnline
        Dim risultatonon As String = ""
        Dim pro As String
        Dim indice As Integer = 0
        Dim risultatoaggiornamento As String = ""
        Dim lettore As StreamReader
        Dim sent As String = "https://www.timbrature-online.example/it/RilVirPres2.aspx"
        Dim risultatorete As String = ""
        Dim sdc As String

        sdc = "IDAzienda=" & InOutID
        sdc = sdc
        Dim byteArray As Byte()
        ' This stops the client from waiting for a 100-Continue reply before sending the POST
        ' body.
        System.Net.ServicePointManager.Expect100Continue = False
        ' Create a request using a URL that can receive a post.
        Dim request As System.Net.WebRequest
        Dim response As System.Net.WebResponse

        request = Net.WebRequest.Create(sent)

        request.Method = "POST"

        byteArray = Encoding.UTF8.GetBytes(sdc)

        ' Set the ContentType property of the WebRequest.
        request.ContentType = "application/x-www-form-urlencoded"
        ' Set the ContentLength property of the WebRequest.
        request.ContentLength = byteArray.Length
        Dim dataStream As System.IO.Stream
        Try
            dataStream = request.GetRequestStream()

            ' Write the data to the request stream.
            dataStream.Write(byteArray, 0, byteArray.Length)
            ' Close the Stream object.
            dataStream.Close()
        Catch ex As Exception
            ' Each failure is written to the Errori table in both the startup folder and
            ' destinazione, then jumps to asd so that no parsing takes place.
            request.Abort()
            Dim colina = New System.Diagnostics.StackTrace(ex, True)
            Dim categoria As String = ""

            Dim codice As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(codice, Application.StartupPath & "\Errori.s3db", "")

            GestioneDB.Aggiorna(codice, destinazione & "\Errori.s3db", "")
            GoTo asd
        End Try

        Try
            ' Get the response.
            response = request.GetResponse()

        Catch ex As Exception
            ' The response attached to a WebException is closed so that its connection is
            ' released.
            If TypeOf ex Is Net.WebException AndAlso DirectCast(ex, Net.WebException).Response IsNot Nothing Then
                DirectCast(ex, Net.WebException).Response.Close()
            End If
            pro = "Errore di rete"

            Dim colina = New System.Diagnostics.StackTrace(ex, True)
            Dim categoria As String = ""

            Dim codice As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(codice, Application.StartupPath & "\Errori.s3db", "")

            GestioneDB.Aggiorna(codice, destinazione & "\Errori.s3db", "")
            GoTo asd
        End Try
        Dim responseFB As String
        Dim listapresenti2() As String

        Try

            dataStream = response.GetResponseStream()
            lettore = New StreamReader(dataStream)
            responseFB = lettore.ReadToEnd()
            lettore.Close()
            dataStream.Close()

            response.Close()

            pro = responseFB

            ' A reply with no "#" yields one part, so listapresenti2(1) below throws and is logged
            ' with "Errore Comunicazione".
            listapresenti2 = pro.Split("#")
        Catch ex As Exception
            response.Close()
            pro = "Errore di rete"

            Dim colina = New System.Diagnostics.StackTrace(ex, True)
            Dim categoria As String = ""

            Dim codice As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(codice, Application.StartupPath & "\Errori.s3db", "")

            GestioneDB.Aggiorna(codice, destinazione & "\Errori.s3db", "")

            GoTo asd
        End Try

        Try
            ' "***" alone means no one is present, otherwise each "***;" marker is removed. Only
            ' on this path does okag become True.
            If listapresenti2(0).IndexOf(",Errore:") = -1 Then
                If listapresenti2(0) = "***" Then
                    PresentiOnline = ""
                Else
                    PresentiOnline = listapresenti2(0).Replace("***;", "")
                End If
                okag = True
            Else
                ' ",Errore:" at the very start is logged to ErroreIO.txt and PresentiOnline
                ' becomes "*"; found elsewhere it leaves PresentiOnline unchanged.
                If listapresenti2(0).IndexOf(",Errore:") = 0 Then

                    Dim writer2 = New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "ErroreIO.txt", True)

                    Dim scr2 As String = Now & " - Errore WEB2 - " & listapresenti2(0) & vbCrLf
                    writer2.WriteLine(scr2)
                    writer2.Close()
                    PresentiOnline = "*"
                End If
            End If
        Catch ex As Exception
            pro = "Errore di rete"
            Dim colina = New System.Diagnostics.StackTrace(ex, True)
            Dim categoria As String = ""

            Dim codice As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(codice, Application.StartupPath & "\Errori.s3db", "")

            GestioneDB.Aggiorna(codice, destinazione & "\Errori.s3db", "")

        End Try

        Try
            ' Part 1 replaces the RichTextBox1 text only when it is not empty and contains no
            ' ",Errore:".
            If listapresenti2(1).IndexOf(",Errore:") = -1 And Not listapresenti2(1) = "" Then
                RichTextBox1.Text = listapresenti2(1)
            Else
                If listapresenti2(1).IndexOf(",Errore:") = 0 Then

                    Dim writer2 = New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "ErroreIO.txt", True)

                    Dim scr2 As String = Now & " - Errore WEB2 Comunicazione - " & listapresenti2(1) & vbCrLf
                    writer2.WriteLine(scr2)
                    writer2.Close()

                End If
            End If
        Catch ex As Exception
            pro = "Errore Comunicazione"
            Dim colina = New System.Diagnostics.StackTrace(ex, True)
            Dim categoria As String = ""

            Dim codice As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(codice, Application.StartupPath & "\Errori.s3db", "")

            GestioneDB.Aggiorna(codice, destinazione & "\Errori.s3db", "")

        End Try

' Success and failure both end here, closing Form2 when mostra is set.
asd:

        Try
            If mostra Then
                Form2.Close()
            End If

        Catch ex As Exception
        End Try
        Return ""

    End Function

    Public Sub iniziaAforge()


        ' All DirectShow video input devices are enumerated and their names added to
        ' cboVideoSource in order.
        VideoDevices = New FilterInfoCollection(FilterCategory.VideoInputDevice)
        Dim VideoDevice As FilterInfo

        If VideoDevices.Count = 0 Then
            cboVideoSource.Items.Add("No Video Devices")
        Else
            For Each VideoDevice In VideoDevices
                cboVideoSource.Items.Add(VideoDevice.Name)
            Next
        End If
        ' If indicecboVideo is past the last item, for example 1 when only the placeholder exists,
        ' setting SelectedIndex throws ArgumentOutOfRangeException.
        cboVideoSource.SelectedIndex = indicecboVideo
    End Sub

End Class
