' Runs the form's timed hardware, relay, list and attendance-sync work. Timer11 rebuilds the
' Tinkerforge connection and can mail an error report. Timer13 starts that rebuild once read
' errors pass five, after dropping the device references. Timer12 pulses relays from the OrariRele
' schedule and, when remote mode is on, switches a radio socket by battery level. rifaipopola
' fills ListBox1 with names from the day's CSV punch files and overlays job names from the
' Commesse folder. vaiDiAggiornamento notes the newest local punch and starts aggElencoDaInOut2 on
' a background thread; that method uses RiPresenti2 to copy today's remote SQL Server punches into
' the local InOut database.
Imports System.Data
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.IO
Imports System.Drawing.Printing
Imports System.Threading.Thread
Imports System.Net.Mail
Imports System.Globalization.CultureInfo
Imports Tinkerforge

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Timer11 works as a one-shot: it stops at once so a slow reconnect cannot tick again, and
    ''' Timer13 is what restarts it.
    ''' </summary>
    Private Sub Timer11_Tick(sender As Object, e As EventArgs) Handles Timer11.Tick
        Timer11.Stop()
        Try
            ' Every stored device UID is emptied before tinkerforge() runs, so no identifier from
            ' the previous connection is left behind.
            UIDNFC = ""
            UIDNFC2 = ""
            UIDNFCnew = ""
            UIDNFCnew2 = ""
            UIDRELE = ""
            UIDRELE2 = ""
            UIDRgb = ""
            UIDRgb2 = ""
            UIDRgb3 = ""
            UIDRgb4 = ""

            Call tinkerforge()
            ' Only when opzioneX is "renrevan" is the error text mailed, and the Boolean result is
            ' not used.
            If opzioneX = "renrevan" Then
                Dim admin As Boolean = SendNewsletter2("Errore Renrevan - " & erroretink & "---" & elencoErrori)
            End If
        Catch ex As Exception

        End Try

        ' erroretinker sits outside the Try, so it runs even when reconnecting throws.
        erroretinker()

    End Sub

    ''' <summary>
    ''' Sends testo as the HTML body of an error report to a fixed address over SMTP with TLS on
    ''' port 587. It returns True once Send completes and False on any exception, so callers learn
    ''' only whether sending succeeded.
    ''' </summary>
    Friend Function SendNewsletter2(ByVal testo As String) As Boolean
        Try

            '-------------------------------------------------------------------------------------
            'MESSAGE
            '-------------------------------------------------------------------------------------
            Dim objMessage As New MailMessage()

            '-------------------------------------------------------------------------------------
            'OBJECT
            '-------------------------------------------------------------------------------------
            Dim MittentE As New MailAddress("info@rilevatore.example") '---> indirizzo da visualizzare nella mail

            ' The sender and recipient are fixed; only the body varies from call to call.
            objMessage.From = MittentE
            objMessage.To.Add("assistenza@rilevatore.example")
            objMessage.Subject = "Segnalazione Errore RilVir tinkerforge"
            objMessage.Body = testo
            ' Because the body is HTML, any markup in testo is rendered rather than shown as text.
            objMessage.IsBodyHtml = True


            ' Asks the server for a delivery-status notice only when delivery fails.
            objMessage.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure

            '-------------------------------------------------------------------------------------
            'CLIENT
            '-------------------------------------------------------------------------------------
            Dim objClient As New SmtpClient("smtp.sendgrid.net")
            Dim basicAuthenticationInfo = New System.Net.NetworkCredential("YOUR_SMTP_USER", "YOUR_SMTP_PASSWORD")


            ' Default credentials are switched off before the explicit credential is assigned, so
            ' that credential is the one sent.
            objClient.UseDefaultCredentials = False
            objClient.Credentials = basicAuthenticationInfo
            objClient.EnableSsl = True
            objClient.Port = 587

            ' Send blocks until the server replies; when called from Timer11 this holds the UI
            ' thread.
            objClient.Send(objMessage)
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ConnectedCB(ipcon, 1)

    End Sub

    ''' <summary>
    ''' Fires every schedule row that matches the current weekday, hour and minute, then handles the
    ''' battery-driven remote socket.
    ''' </summary>
    Private Sub Timer12_Tick(sender As Object, e As EventArgs) Handles Timer12.Tick
        Dim locds As New DataSet
        Dim ora As DateTime = Now

        Dim giornosettimana As String = ""
        ' nomeg carries the hour and numg the minute into the query below.
        Dim nomeg As Int16 = ora.Hour
        Dim numg As Int16 = ora.Minute


        ' The abbreviations must match the giorno column exactly. For example, a Wednesday at
        ' 14:05 queries giorno 'Mer', ora 14 and Minuto 5.
        If ora.DayOfWeek = DayOfWeek.Monday Then giornosettimana = "Lun"
        If ora.DayOfWeek = DayOfWeek.Tuesday Then giornosettimana = "Mar"
        If ora.DayOfWeek = DayOfWeek.Wednesday Then giornosettimana = "Mer"
        If ora.DayOfWeek = DayOfWeek.Thursday Then giornosettimana = "Gio"
        If ora.DayOfWeek = DayOfWeek.Friday Then giornosettimana = "Ven"
        If ora.DayOfWeek = DayOfWeek.Saturday Then giornosettimana = "Sab"
        If ora.DayOfWeek = DayOfWeek.Sunday Then giornosettimana = "Dom"


        ' Rows match only at minute resolution. A row fires on every tick that falls within its
        ' minute, and never if no tick lands in that minute.
        locds = GestioneDB.Seleziona("SELECT * FROM [OrariRele] WHERE giorno = '" & giornosettimana & "' AND ora = " & CStr(nomeg) & " AND Minuto = " & CStr(numg), destinazione & "\DB.s3db", "")

        Try
            If locds.Tables(0).Rows.Count >= 1 Then
                Dim x As Int16
                For x = 0 To locds.Tables(0).Rows.Count - 1
                    ' Column 4 holds the mode ("1", "2" or "tutti") and column 5 holds the
                    ' duration in seconds, turned into milliseconds. For example, 3 becomes a 3000
                    ' ms pulse.
                    Dim modalita As String = locds.Tables(0).Rows(x).Item(4)
                    Dim durata As Integer = CInt(locds.Tables(0).Rows(x).Item(5)) * 1000

                    ' When an SSR bricklet is present it takes every row whatever the mode;
                    ' otherwise the mode picks the relay channels.
                    If ssr Is Nothing Then ' non è presente il RELE' SSR
                        If modalita = "1" Then
                            ' Channel numbers differ by board: the industrial relay uses 0 and 1,
                            ' the other uses 1 and 2. So mode "1" means channel 0 or 1, and mode
                            ' "2" means channel 1 or 2.
                            If releindustriale Then
                                ' SetMonoflop turns the channel on, and the bricklet switches it
                                ' back off by itself after durata milliseconds.
                                rltind.SetMonoflop(0, True, durata)
                            Else
                                rlt.SetMonoflop(1, True, durata)
                            End If
                        ElseIf modalita = "2" Then
                            If releindustriale Then
                                rltind.SetMonoflop(1, True, durata)
                            Else
                                rlt.SetMonoflop(2, True, durata)
                            End If

                        ElseIf modalita = "tutti" Then
                            If releindustriale Then
                                rltind.SetMonoflop(0, True, durata)
                                rltind.SetMonoflop(1, True, durata)
                            Else
                                rlt.SetMonoflop(1, True, durata)
                                rlt.SetMonoflop(2, True, durata)
                            End If
                        End If
                    Else
                        ssr.SetMonoflop(True, durata) 'RELE' SSr semplice
                    End If
                Next

            End If


        Catch ex As Exception

        End Try

        If remoto = "Si" Then
            ' Mono does not implement PowerStatus: the exception ends in the catch below instead
            ' of an error dialog every minute, and the socket is not switched.
            Try
                Dim PowerStatus As PowerStatus = SystemInformation.PowerStatus
                ' BatteryLifePercent is a fraction, so multiplying by 100 gives a percentage; for
                ' example, 0.42 becomes 42.
                Dim BatteryLifePercent As Single = PowerStatus.BatteryLifePercent * 100
                Dim PowerLineStatus As PowerLineStatus = SystemInformation.PowerStatus.PowerLineStatus

                If PowerLineStatus = PowerLineStatus.Offline Then

                Else

                End If

                ' Below remotomin the socket is switched on (1); at or above remotomax it is
                ' switched off (0); in between, nothing is sent. remoteultimo suppresses a repeat
                ' only when the reading is identical, so each new percentage while still below
                ' remotomin sends the command again.
                If BatteryLifePercent < remotomin Then
                    If Not remoteultimo = BatteryLifePercent Then
                        remoteultimo = BatteryLifePercent
                        remote.SwitchSocketA(Bin2DecOk(remotohouse), Bin2DecOk(remotoreceiver), 1)
                    End If

                ElseIf BatteryLifePercent >= remotomax Then
                    If Not remoteultimo = BatteryLifePercent Then
                        remoteultimo = BatteryLifePercent
                        remote.SwitchSocketA(Bin2DecOk(remotohouse), Bin2DecOk(remotoreceiver), 0)
                    End If

                End If

            Catch ex As Exception

            End Try
        End If


    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        tinkerforge()
    End Sub

    ''' <summary>
    ''' Busy-waits for gapToWait milliseconds and calls DoEvents every 100 iterations. Timers and
    ''' clicks can therefore run during the wait.
    ''' </summary>
    Private Sub WaitSeconds(ByVal gapToWait As Integer)

        Try
            Dim ndTime As DateTime = DateTime.Now.AddMilliseconds(gapToWait)
            Dim contatore As Integer = 0
            Do While ndTime > DateTime.Now
                contatore = contatore + 1
                If contatore = 100 Then
                    contatore = 0
                    Application.DoEvents()
                End If
            Loop

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Timer13_Tick(sender As Object, e As EventArgs) Handles Timer13.Tick
        ' Once erroreDiLettura reaches 6 or more, the counter resets, the device objects are
        ' released and Timer11 performs a full reconnect.
        If erroreDiLettura > 5 Then

            erroreDiLettura = 0
            lcdT = Nothing
            nfc = Nothing
            pb = Nothing
            ipcon = Nothing
            Timer11.Start()

        End If


    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Clipboard.SetText(TextBox4.Text)
    End Sub

    Private Sub Timer14_Tick(sender As Object, e As EventArgs) Handles Timer14.Tick
        ' One-shot: the timer stops first, so popolalista("") runs once per Start.
        Timer14.Stop()
        popolalista("")
    End Sub

    ''' <summary>
    ''' Rebuilds ListBox1 from scratch. Yesterday's punch file is read when needed, then today's
    ''' file, and any person with a job line dated today gets "name | job" in place of the plain
    ''' name. Any exception ends the fill early but keeps what was already added.
    ''' </summary>
    Sub rifaipopola()
        Dim i As Int16

        ' gg is a "*"-delimited set of names already added from yesterday's file, such as "*A*B*".
        ' The search for "*name*" keeps yesterday's names unique.
        Dim gg As String = "*"
        Dim aa As String = destinazione
        Dim bb As String

        Dim bbieri As String
        Dim elem As String()
        Dim lggg, lggg2 As String
        Dim contenuto() As String
        Dim nota As Boolean
        Dim pp As String
        Dim pp2 As Int16
        Dim nomefile() As String
        Dim ub As Int16
        Dim locds As DataSet
        Dim ubu As Int16
        Dim locds2 As DataSet
        Dim c As StreamReader
        Dim cc, dd As Int16
        Dim caambiare As String
        Dim dds As DataSet
        Dim camb As String
        Dim dds2 As DataSet

        Try
            ListBox1.Items.Clear()
            elencocompleto2 = ""

            Dim meseieri As String = Today.AddDays(-1).Month
            Dim meseoggi As String = Today.Month
            ' Months are zero-padded to match the folder names; for example, 3 becomes "03". Day
            ' numbers in file names are not padded, so the 5th is "5.csv".
            If meseoggi.Length = 1 Then meseoggi = "0" & meseoggi
            If meseieri.Length = 1 Then meseieri = "0" & meseieri

            nota = False

            bb = aa & "" & System.IO.Path.DirectorySeparatorChar & Today.Year & "-" & meseoggi & "" & System.IO.Path.DirectorySeparatorChar & Today.Day & ".csv"

            ' Yesterday's file is read only when today's file is missing or elencocompleto is set.
            ' A file that does not exist counts as empty.
            If System.IO.File.Exists(bb) And Not elencocompleto Then

                'imposto i giorni anteriori, solo se spuntato il secondo bottoncino (così pure l'importo delle commesse solo se necessario,  
                'altrimenti salta tutto, ma uso gg così posso più facilmente escludere quelli già inseriti
            Else
                bbieri = aa & "" & System.IO.Path.DirectorySeparatorChar & Today.Year & "-" & meseieri & "" & System.IO.Path.DirectorySeparatorChar & Today.AddDays(-1).Day & ".csv"
                lggg = If(System.IO.File.Exists(bbieri), System.IO.File.ReadAllText(bbieri), "")


                ' The split is on CR only, so every line after the first keeps a leading LF. The
                ' loop bound Length - 2 skips the piece after the final CR.
                contenuto = lggg.Split(CChar(vbCr))
                nota = False
                For i = 0 To contenuto.Length - 2

                    lggg2 = contenuto(i).ToString()
                    elem = lggg2.Split(";"c)
                    ' pp is the text before the first ";". A line without ";" makes Substring
                    ' throw, and the catch then ends the whole fill.
                    pp = lggg2.Substring(0, lggg2.IndexOf(";"))
                    ub = UBound(elem)
                    ' Only lines with an even field count from 2 to 16 are accepted. elem(ub), the
                    ' last field, is shown after "|" when contimbratura is set.
                    If ub = 3 Or ub = 1 Or ub = 5 Or ub = 7 Or ub = 9 Or ub = 11 Or ub = 13 Or ub = 15 Then
                        nota = True
                        ' A seven-character code is a six-character code carrying the leftover LF,
                        ' so the first character is dropped.
                        If pp.Length = 7 Then pp = pp.Substring(1)
                        locds = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & pp.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                        If locds.Tables.Count = 0 Or locds.Tables(0).Rows.Count = 0 Then

                        Else

                            ' Column 1 of Elenco is the display name. A name already in gg is not
                            ' added a second time.
                            If gg.IndexOf("*" & locds.Tables(0).Rows(0).Item(1).ToString & "*") = -1 Then

                                If contimbratura Then
                                    ListBox1.Items.Add(locds.Tables(0).Rows(0).Item(1).ToString & "|" & elem(ub))
                                Else
                                    ListBox1.Items.Add(locds.Tables(0).Rows(0).Item(1).ToString)
                                End If

                                gg = gg & locds.Tables(0).Rows(0).Item(1).ToString & "*"
                            End If

                        End If

                    End If
                Next

            End If

            ' Today's lines are not checked against gg, so a name can appear more than once,
            ' including one already added from yesterday.
            lggg = If(System.IO.File.Exists(bb), System.IO.File.ReadAllText(bb), "")

            contenuto = lggg.Split(CChar(vbCr))
            nota = False
            For i = 0 To contenuto.Length - 2
                lggg2 = contenuto(i).ToString()
                elem = lggg2.Split(";"c)
                pp = lggg2.Substring(0, lggg2.IndexOf(";"))
                ubu = UBound(elem)
                If ubu = 3 Or ubu = 1 Or ubu = 5 Or ubu = 7 Or ubu = 9 Or ubu = 11 Or ubu = 13 Or ubu = 15 Then

                    nota = True
                    If pp.Length = 7 Then pp = pp.Substring(1)
                    locds2 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & pp.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                    If locds2.Tables.Count = 0 Or locds2.Tables(0).Rows.Count = 0 Then

                    Else
                        If contimbratura Then
                            ListBox1.Items.Add(locds2.Tables(0).Rows(0).Item(1).ToString & "|" & elem(ubu))
                        Else
                            ListBox1.Items.Add(locds2.Tables(0).Rows(0).Item(1).ToString)
                        End If
                    End If
                End If
            Next


            ' The folder is created first so GetFiles below does not fail on a missing directory.
            If Not System.IO.Directory.Exists(aa & "\Commesse") Then

                System.IO.Directory.CreateDirectory(aa & "\Commesse")

            End If

            bb = aa & "\Commesse"
            nomefile = System.IO.Directory.GetFiles(bb)

            ' Each file in Commesse is treated as one job, and its name without ".csv" is the job
            ' code.
            For cc = 0 To UBound(nomefile)
                c = New StreamReader(nomefile(cc))
                lggg = c.ReadToEnd()
                c.Close()


                contenuto = lggg.Split(CChar(vbCr))
                nota = False
                For dd = 0 To contenuto.Length - 2
                    ' Only lines containing today's date, as text in the current culture's format,
                    ' are considered.
                    If Not contenuto(dd).IndexOf(Today.Date) = -1 Then
                        lggg2 = contenuto(dd).ToString()
                        elem = lggg2.Split(";"c)

                        If Not OddOrEven(elem.Length) = "pari" Then

                            For pp2 = 0 To ListBox1.Items.Count - 1

                                ' This strips the leftover LF from the code. Once the code has six
                                ' characters, later passes of the inner loop leave it alone.
                                If Not elem(0).Length = 6 Then elem(0) = elem(0).Substring(1)

                                dds = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice ='" & elem(0).Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                                ' An unknown code ends the inner loop for this line only.
                                If dds.Tables.Count = 0 OrElse dds.Tables(0).Rows.Count = 0 Then Exit For
                                caambiare = dds.Tables(0).Rows(0).Item(1).ToString
                                ' The item whose name, before any "|", is this name gets the
                                ' job text.
                                If nomeDellaVoce(ListBox1.Items(pp2).ToString) = caambiare Then

                                    camb = My.Computer.FileSystem.GetName(nomefile(cc))
                                    camb = camb.Replace(".csv", "")
                                    dds2 = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE Codice ='" & camb.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")

                                    ' solocodice chooses between Commesse column 0 and column 1
                                    ' for the job text. When several job files match the same
                                    ' person, the last file processed sets the text.
                                    If solocodice Then
                                        ListBox1.Items(pp2) = caambiare & " | " & dds2.Tables(0).Rows(0).Item(0).ToString
                                    Else
                                        ListBox1.Items(pp2) = caambiare & " | " & dds2.Tables(0).Rows(0).Item(1).ToString
                                    End If
                                End If
                            Next

                        End If
                    End If
                Next
            Next


        Catch ex As Exception

        End Try
        ' Sorted is set after the Try, so the list is alphabetical even when filling stopped
        ' early.
        ListBox1.Sorted = True
    End Sub

    Sub vaiDiAggiornamento()

        Dim sql As String = "SELECT * FROM [Timbrature] order by ID DESC LIMIT 1"
        Dim locds As DataSet
        locds = GestioneDB.Seleziona(sql, destinazione & "\InOut.s3db", "")

        Try
            ' This stores the first column of the row with the highest ID. On an empty or missing
            ' table the exception leaves ultimoaggiornato unchanged.
            ultimoaggiornato = locds.Tables(0).Rows(0).Item(0).ToString
        Catch ex As Exception

        End Try

        Dim a2 As New MyDelegate2(AddressOf aggElencoDaInOut2)
        ' BeginInvoke runs aggElencoDaInOut2 on a thread-pool thread and returns at once. The
        ' string argument is not used by the target.
        a2.BeginInvoke("ciao world", Nothing, Nothing)

    End Sub


    ''' <summary>
    ''' Always returns ""; the outcome is passed on only through PresentiOnline, okag, okag2 and
    ''' risul2.
    ''' </summary>
    Public Function aggElencoDaInOut2(ByVal parametro As String) As String
        Try
            Dim locRis As String
            Dim closeris As String

            closeris = PresentiOnline

            ' With an empty InOutID no remote sync happens, and only aggLista2 runs.
            If InOutID = "" Then

            Else

                ' "#" from RiPresenti2 means at least one remote punch was inserted into the local
                ' database.
                locRis = RiPresenti2(InOutID)

                ' PresentiOnline and okag react to this cycle's RiPresenti2 result; risul2 is
                ' set from locRis further down.
                If locRis = "#" Then
                    PresentiOnline = ""
                    okag = True
                Else
                    PresentiOnline = locRis.Replace("***;", "")
                End If

                ' RiPresenti3 is called with the same identifier, and a "#" result from it sets
                ' okag2.
                closeris = RiPresenti3(InOutID)
                risul2 = locRis
                If closeris = "#" Then
                    okag2 = True
                End If
            End If

            ' aggLista2 runs on both paths, and it runs on this background thread.
            aggLista2("")
        Catch ex As Exception

        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Copies today's remote punches for Cookie = cocco into the local Timbrature table when no
    ''' local row of today has the same time. It returns "#" if anything was inserted, "***" if
    ''' nothing was, and "*" if opening or closing the connection failed.
    ''' </summary>
    Public Function RiPresenti2(ByVal cocco As String) As String
        Dim r As String = ""

        Try
            Dim con As SqlClient.SqlConnection
            Dim stringaconn As String = stringadiconnessione
            con = New SqlClient.SqlConnection
            con.ConnectionString = stringaconn
            con.Open()

            Dim cmd As SqlClient.SqlCommand
            cmd = New SqlClient.SqlCommand("CercaPresenti", con)
            Dim sedespuntata As Boolean = False
            ' The Location filter applies only when a saved site exists and consede.txt sits
            ' beside the executable.
            If Not sedeinoutsalvata = "" Then
                If System.IO.File.Exists(Application.StartupPath & "\consede.txt") Then
                    sedespuntata = True
                End If
            End If

            r = "***"
            Dim presenti As String = ""
            Dim primologresultinfo As String = ""

            Dim dad As SqlClient.SqlDataAdapter
            Dim ie As Integer

            Try
                Dim first As String
                Dim last As String
                Dim yy As String
                Dim mm As String
                Dim dd As String
                Dim rimoy As String
                Dim rimom As String
                Dim rimod As String


                yy = Today.AddDays(-1).Year
                mm = Today.AddDays(-1).Month
                dd = Today.AddDays(-1).Day
                rimoy = Today.Year
                rimom = Today.Month
                rimod = Today.Day

                If mm.Length = 1 Then mm = "0" & mm
                If rimom.Length = 1 Then rimom = "0" & rimom
                If dd.Length = 1 Then dd = "0" & dd
                If rimod.Length = 1 Then rimod = "0" & rimod


                ' For a day D, the window runs from (D-1) 23:59:59.997 to D 23:59:59.997, which
                ' covers D's punches. The value .997 is the last time a SQL Server datetime can
                ' hold before midnight.
                first = yy & mm & dd & " 23:59:59.997"
                If Turni Then


                End If

                last = rimoy & rimom & rimod & " 23:59:59.997"

                If sedespuntata Then
                    ' The dates are inlined in the unseparated yyyyMMdd form, which SQL Server
                    ' reads the same way under any language setting; cocco and sede are passed as
                    ' parameters.
                    presenti = "SELECT * FROM dbo.Timbrature WHERE Location = @sede AND Cookie = @cocco AND Date BETWEEN '" & first & "' AND '" & last & "' Order by Date"
                Else
                    presenti = "SELECT * FROM dbo.Timbrature WHERE Cookie = @cocco AND Date BETWEEN '" & first & "' AND '" & last & "' Order by Date"
                End If


                cmd = New SqlClient.SqlCommand(presenti, con)
                If sedespuntata Then cmd.Parameters.AddWithValue("@sede", sedeinoutsalvata)
                ' A null cocco is sent as an empty string.
                cmd.Parameters.AddWithValue("@cocco", If(cocco, ""))
                dad = New SqlClient.SqlDataAdapter(cmd)
                Dim dt As New DataSet
                dad.Fill(dt, "Timbrature")

                ' imali is today in dd/mm/yyyy form. The LIKE prefix selects today's local rows
                ' through their locale column.
                Dim imali As String = rimod & "/" & rimom & "/" & rimoy
                Dim sqlmy As String
                sqlmy = "SELECT * FROM [Timbrature] WHERE locale like '" & imali & "%' Order by locale"
                Dim dtmy As DataSet
                dtmy = GestioneDB.Seleziona(sqlmy, destinazione & "\InOut.s3db", "")

                For ie = 0 To dt.Tables(0).Rows.Count - 1

                    ' Column 3 holds the remote date-time; element 1 after splitting on a space is
                    ' the time part.
                    Dim aaalldaeli() As String = dt.Tables(0).Rows(ie).Item(3).ToString().Split(" "c)
                    Dim locgmt As String = aaalldaeli(1)

                    Dim cce As Integer
                    Dim aaalldaeli2() As String
                    Dim locgmt2 As String
                    Dim trovato As Boolean = False
                    If dtmy Is Nothing Then

                    Else
                        For cce = 0 To dtmy.Tables(0).Rows.Count - 1
                            aaalldaeli2 = dtmy.Tables(0).Rows(cce).Item(6).ToString().Split(" "c)
                            locgmt2 = aaalldaeli2(1)
                            ' Matching uses only the time string, not the employee. Any local row
                            ' from today with the same time hides the remote punch.
                            If locgmt = locgmt2 Then
                                trovato = True
                                Exit For

                            End If
                        Next
                    End If

                    If trovato Then

                    Else

                        Dim inserisci As String
                        ' The row copies the code, name and IO from remote columns 1, 2 and 4. It
                        ' fixes GMT to 'GMT1', sets both Dataora and locale to today's date plus
                        ' the remote time, and marks Caricato 'S'.
                        inserisci = "INSERT INTO [Timbrature] ([Coddip], [Nome], [GMT], [IO], [Dataora], [locale], Caricato) VALUES ('" & dt.Tables(0).Rows(ie).Item(1).ToString().Replace("'", "''") & "', '" & dt.Tables(0).Rows(ie).Item(2).ToString().Replace("'", "''") & "', 'GMT1', '" & dt.Tables(0).Rows(ie).Item(4).ToString().Replace("'", "''") & "', '" & imali & " " & locgmt & "', '" & imali & " " & locgmt & "', 'S')"
                        GestioneDB.Aggiorna2(inserisci, destinazione & "\InOut.s3db", "")
                        ' r becomes "#" on the first insert and stays that way for the rest of the
                        ' loop.
                        r = "#"

                    End If

                Next
            Catch ex As Exception
                ' The error text is kept only in a local variable. r keeps its value, so a failure
                ' after an insert still returns "#".
                primologresultinfo = ex.ToString
            End Try


            ' Closing happens only after the inner block; if it throws, the outer catch returns
            ' "*".
            con.Close()
            cmd.Dispose()
            con.Dispose()
            con = Nothing
        Catch ex As Exception
            r = "*"
        End Try


        Return r

    End Function

End Class
