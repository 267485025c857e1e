' Handles the guest (visitor) and deadline side of the main form. Scatenati2 takes a scanned code
' and signals the outcome by lighting the matching RGB LED red or green and pulsing the relays or
' solid-state relay configured in DsElettrico. The guest buttons either find a visitor by tax code
' or name, or register a new one with the next free OS code in the database and in Elenco.csv;
' each path ends by restoring the normal input box and calling riparti. vaidiscadenze builds the
' deadline warning strings in elencoscadenze and elencoscadenze2. The TimerGiorno handler reruns
' it and the other daily refreshes, then re-arms itself to fire again just after midnight.
Imports Tinkerforge
Imports System.Speech.Synthesis
Imports System.IO
Imports System
Imports System.IO.Ports
Imports System.Data
Imports System.Data.OleDb
Imports SmartCards
Imports System.Runtime.InteropServices
Imports AForge.Video.DirectShow
Imports System.Windows.Forms
Imports System.Threading.Thread
Imports System.Security.Cryptography
Imports SecuGen.FDxSDKPro.Windows
Imports System.Security.AccessControl
Imports zxing
Imports AForge
Imports MySql.Data.MySqlClient

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Signals a scan result on the hardware: tipo "Errore" selects red LEDs and the error rows of
    ''' DsElettrico, any other value selects green and the matching or "Entrambe" rows. Exceptions
    ''' in the relay part are caught and reported with a single message box.
    ''' </summary>
    Public Sub Scatenati2(tipo As String, codice As String)
        ' While timbraturaautista is set, the call is ignored and nothing is lit or switched.
        If timbraturaautista Then Exit Sub
        Dim codiceos As String = ""

        Try
            ' codiceEuid holds ";"-separated entries, each with a prefix before "-". The first
            ' entry containing codice gives that prefix as codiceos and is then removed through
            ' cancelliamoEuid. Lookup errors are swallowed, so codiceos stays empty.
            If Not codiceEuid.IndexOf(";") = -1 Then
                Dim myStrArray As String() = codiceEuid.Split(";")
                Dim myStrArray2 As String()
                Dim EuidDaCancellare As String = ""
                For z As Int16 = 0 To UBound(myStrArray)
                    If Not myStrArray(z).IndexOf(codice) = -1 Then
                        myStrArray2 = myStrArray(z).Split("-")
                        codiceos = myStrArray2(0)
                        EuidDaCancellare = myStrArray(z)
                        Exit For
                    End If
                Next
                cancelliamoEuid(EuidDaCancellare)
            End If
        Catch ex As Exception
        End Try

        Try
            Dim tiporele As Int16 = 1
            Try
                ' Finds the first aggregate row whose column 1 lists codiceos followed by ";".
                ' That row decides which relay board is used (1 if it also contains UIDRELE, else
                ' 2) and which LED is lit. The loop stops at the first match, so later rows are
                ' never checked.
                For xy As Int16 = 0 To aggregatiset.Tables(0).Rows.Count - 1

                    If Not aggregatiset.Tables(0).Rows(xy)(1).ToString.IndexOf(codiceos & ";") = -1 Then
                        Dim myStrArray2 As String() = aggregatiset.Tables(0).Rows(xy)(1).ToString.Split(";")
                        If Not aggregatiset.Tables(0).Rows(xy)(1).ToString.IndexOf(UIDRELE) = -1 Then
                            tiporele = 1
                        Else
                            tiporele = 2
                        End If

                        If tipo = "Errore" Then
                            ' The UID checks run in order UIDRgb, UIDRgb2, UIDRgb3, UIDRgb4, and
                            ' only the first hit lights. The older bricklet object is used when
                            ' present, else the V2 one, and the paired timer is started for that
                            ' LED.
                            If Not aggregatiset.Tables(0).Rows(xy)(1).ToString.IndexOf(UIDRgb) = -1 Then
                                If rgb Is Nothing Then
                                    rgbV2.SetRGBValue(255, 0, 0)
                                Else
                                    rgb.SetRGBValue(255, 0, 0)
                                End If
                                Timer27.Start()
                            ElseIf Not aggregatiset.Tables(0).Rows(xy)(1).ToString.IndexOf(UIDRgb2) = -1 Then
                                If rgb2 Is Nothing Then
                                    rgb2V2.SetRGBValue(255, 0, 0)
                                Else
                                    rgb2.SetRGBValue(255, 0, 0)
                                End If
                                Timer28.Start()
                            ElseIf Not aggregatiset.Tables(0).Rows(xy)(1).ToString.IndexOf(UIDRgb3) = -1 Then
                                If rgb3 Is Nothing Then
                                    rgb3V2.SetRGBValue(255, 0, 0)
                                Else
                                    rgb3.SetRGBValue(255, 0, 0)
                                End If
                                Timer40.Start()
                            ElseIf Not aggregatiset.Tables(0).Rows(xy)(1).ToString.IndexOf(UIDRgb4) = -1 Then
                                If rgb4 Is Nothing Then
                                    rgb4V2.SetRGBValue(255, 0, 0)
                                Else
                                    rgb4.SetRGBValue(255, 0, 0)
                                End If
                                Timer41.Start()
                            End If
                        Else
                            If Not aggregatiset.Tables(0).Rows(xy)(1).ToString.IndexOf(UIDRgb) = -1 Then

                                If rgb Is Nothing Then
                                    rgbV2.SetRGBValue(0, 255, 0)
                                Else
                                    rgb.SetRGBValue(0, 255, 0)
                                End If
                                Timer27.Start()
                            ElseIf Not aggregatiset.Tables(0).Rows(xy)(1).ToString.IndexOf(UIDRgb2) = -1 Then
                                If rgb2 Is Nothing Then
                                    rgb2V2.SetRGBValue(0, 255, 0)
                                Else
                                    rgb2.SetRGBValue(0, 255, 0)
                                End If
                                Timer28.Start()
                            ElseIf Not aggregatiset.Tables(0).Rows(xy)(1).ToString.IndexOf(UIDRgb3) = -1 Then
                                If rgb3 Is Nothing Then
                                    rgb3V2.SetRGBValue(0, 255, 0)
                                Else
                                    rgb3.SetRGBValue(0, 255, 0)
                                End If
                                Timer40.Start()
                            ElseIf Not aggregatiset.Tables(0).Rows(xy)(1).ToString.IndexOf(UIDRgb4) = -1 Then
                                If rgb4 Is Nothing Then
                                    rgb4V2.SetRGBValue(0, 255, 0)
                                Else
                                    rgb4.SetRGBValue(0, 255, 0)
                                End If
                                Timer41.Start()
                            End If
                        End If


                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try

            ' Relays fire only when OkElettro2 is true and reletink is "Si". Every DsElettrico row
            ' is checked, so several rows can pulse outputs for one scan. Column 3 is the result
            ' type, column 1 the output "1" or "2", column 2 the on-time in seconds, where "0"
            ' skips the row.
            If OkElettro2 And reletink = "Si" Then
                For xy As Int16 = 0 To DsElettrico.Tables(0).Rows.Count - 1
                    If tipo = "Errore" Then
                        ' Error scans match only rows whose type is exactly "Errore"; rows marked
                        ' "Entrambe" are considered only for non-error scans below.
                        If tipo = DsElettrico.Tables(0).Rows(xy)(3).ToString Then
                            If DsElettrico.Tables(0).Rows(xy)(1).ToString = "1" Then
                                If Not DsElettrico.Tables(0).Rows(xy)(2).ToString = "0" Then
                                    ' Seconds become milliseconds in a Short, so only 1 to 32
                                    ' seconds fit. For example, 5 gives 5000, while 33 gives
                                    ' 33000, which throws and ends in the "Errore Relè" message.
                                    Dim ritardospegnimento As Short = DsElettrico.Tables(0).Rows(xy)(2) * 1000
                                    ' A solid-state relay, when present, takes the pulse and
                                    ' ignores the output number. Otherwise the output index
                                    ' depends on the board: an industrial board on relay 1 uses 0
                                    ' for output "1". The other boards use 1 for output "1" and 2
                                    ' for output "2", and industrial relay 1 uses 1 for output
                                    ' "2".
                                    If ssr Is Nothing Then
                                        If tiporele = 1 Then
                                            If releindustriale Then
                                                rltind.SetMonoflop(0, True, ritardospegnimento)
                                            Else
                                                rlt.SetMonoflop(1, True, ritardospegnimento)
                                            End If
                                        Else
                                            If releindustriale Then
                                                rltind2.SetMonoflop(1, True, ritardospegnimento)
                                            Else
                                                rlt2.SetMonoflop(1, True, ritardospegnimento)
                                            End If
                                        End If

                                    Else
                                        ssr.SetMonoflop(True, ritardospegnimento)
                                    End If

                                End If
                            ElseIf DsElettrico.Tables(0).Rows(xy)(1).ToString = "2" Then
                                If Not DsElettrico.Tables(0).Rows(xy)(2).ToString = "0" Then
                                    Dim ritardospegnimento As Short = DsElettrico.Tables(0).Rows(xy)(2) * 1000
                                    If ssr Is Nothing Then
                                        If tiporele = 1 Then
                                            If releindustriale Then
                                                rltind.SetMonoflop(1, True, ritardospegnimento)
                                            Else
                                                rlt.SetMonoflop(2, True, ritardospegnimento)
                                            End If
                                        Else
                                            If releindustriale Then
                                                rltind2.SetMonoflop(2, True, ritardospegnimento)
                                            Else
                                                rlt2.SetMonoflop(2, True, ritardospegnimento)
                                            End If
                                        End If
                                    Else
                                        ssr.SetMonoflop(True, ritardospegnimento)
                                    End If
                                End If
                            End If

                        End If

                    Else
                        If tipo = DsElettrico.Tables(0).Rows(xy)(3).ToString Or DsElettrico.Tables(0).Rows(xy)(3).ToString = "Entrambe" Then
                            If DsElettrico.Tables(0).Rows(xy)(1).ToString = "1" Then
                                If Not DsElettrico.Tables(0).Rows(xy)(2).ToString = "0" Then
                                    Dim ritardospegnimento As Short = DsElettrico.Tables(0).Rows(xy)(2) * 1000
                                    If ssr Is Nothing Then
                                        If tiporele = 1 Then
                                            If releindustriale Then
                                                rltind.SetMonoflop(0, True, ritardospegnimento)
                                            Else
                                                rlt.SetMonoflop(1, True, ritardospegnimento)
                                            End If
                                        Else
                                            If releindustriale Then
                                                rltind2.SetMonoflop(1, True, ritardospegnimento)
                                            Else
                                                rlt2.SetMonoflop(1, True, ritardospegnimento)
                                            End If
                                        End If
                                    Else
                                        ssr.SetMonoflop(True, ritardospegnimento)
                                    End If
                                End If
                            ElseIf DsElettrico.Tables(0).Rows(xy)(1).ToString = "2" Then
                                If Not DsElettrico.Tables(0).Rows(xy)(2).ToString = "0" Then
                                    Dim ritardospegnimento As Short = DsElettrico.Tables(0).Rows(xy)(2) * 1000
                                    If ssr Is Nothing Then
                                        If tiporele = 1 Then
                                            If releindustriale Then
                                                rltind.SetMonoflop(1, True, ritardospegnimento)
                                            Else
                                                rlt.SetMonoflop(2, True, ritardospegnimento)
                                            End If
                                        Else
                                            If releindustriale Then
                                                rltind2.SetMonoflop(2, True, ritardospegnimento)
                                            Else
                                                rlt2.SetMonoflop(2, True, ritardospegnimento)
                                            End If
                                        End If
                                    Else
                                        ssr.SetMonoflop(True, ritardospegnimento)
                                    End If
                                End If
                            End If

                        End If

                    End If

                Next
            End If
        Catch ex As Exception
            MsgBox("Errore Relè")
        End Try
        ' With opzioneX "veco", Timer30 is started after every call, whatever the outcome.
        If opzioneX = "veco" Then
            Timer30.Start()
        End If
    End Sub

    ''' <summary>
    ''' Stops the main timer and drops TopMost so Form6 can come to the front, passing it the value
    ''' "49" through TextBox2.
    ''' </summary>
    Private Sub GestioneOspiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestioneOspiteToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "49"
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' With opzioneX "CP", the inline guest panel GroupBox3 replaces the main input box. In
        ' every other mode the on-screen keyboard is started and Form50 is shown.
        If opzioneX = "CP" Then

            Timer1.Stop()
            TextBox1.Visible = False
            GroupBox3.Visible = True
            TextBox7.Focus()
        Else
            Timer1.Stop()
            TopMost = False
            ' osk is launched only when no keyboard process is tracked or the tracked one has
            ' exited. An exited handle is closed first so it is not leaked, and launch failures
            ' are ignored.
            If oskProcess Is Nothing OrElse oskProcess.HasExited Then
                If oskProcess IsNot Nothing AndAlso oskProcess.HasExited Then oskProcess.Close()
                Try
                    oskProcess = Process.Start("osk")
                Catch ex As Exception
                End Try
            End If

            Form50.Show()
        End If
    End Sub


    Public Sub ChiudiOsk()
    End Sub
    ''' <summary>
    ''' Same pattern as the guest menu item, but Form6 receives "51" in TextBox2.
    ''' </summary>
    Private Sub ScadenzeEAvvisiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScadenzeEAvvisiToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "51"
    End Sub


    ''' <summary>
    ''' Reads every row of the Scadenze table and rebuilds both deadline strings from scratch, so
    ''' the result always reflects the current table.
    ''' </summary>
    Sub vaidiscadenze()
        Dim connessione As String = destinazione & "\DB.s3db"
        Dim pregridscadenze As String = "SELECT * FROM [Scadenze] order by ID DESC"

        Dim ds2 As DataSet = New DataSet
        ds2 = GestioneDB.Seleziona(pregridscadenze, connessione, "")

        elencoscadenze = ""
        elencoscadenze2 = ""

        For conta As Int16 = 0 To ds2.Tables(0).Rows.Count - 1
            Dim dt As Date
            dt = ds2.Tables(0).Rows(conta)(5) & "/" & ds2.Tables(0).Rows(conta)(4) & "/" & ds2.Tables(0).Rows(conta)(3)
            ' The date actually used comes from columns 3, 4 and 5 joined with dashes; this
            ' assignment replaces the one on the line above.
            dt = ds2.Tables(0).Rows(conta)(3) & "-" & ds2.Tables(0).Rows(conta)(4) & "-" & ds2.Tables(0).Rows(conta)(5)

            ' Deadlines already past are skipped; a deadline falling today is still kept.
            If dt < Today Then
                Continue For
            End If
            ' Column 6 is the notice period in days. A deadline 10 days away with notice 14 gives
            ' a notice date 4 days ago and is listed; with notice 7 the notice date is 3 days
            ' ahead and it is not.
            Dim dtpreavviso As Date = dt.AddDays(-CInt(ds2.Tables(0).Rows(conta)(6)))

            If dtpreavviso <= Today Then
                ' elencoscadenze gets one display line per deadline as column 2, " - ", column 1.
                ' elencoscadenze2 gets "column1=column7;" pairs for parsing elsewhere.
                elencoscadenze += ds2.Tables(0).Rows(conta)(2) & " - " & ds2.Tables(0).Rows(conta)(1) & vbNewLine
                elencoscadenze2 += ds2.Tables(0).Rows(conta)(1) & "=" & ds2.Tables(0).Rows(conta)(7) & ";"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs once a day. The timer is stopped while the work runs and restarted at the end with a
    ''' fresh interval, so a long refresh cannot make ticks overlap.
    ''' </summary>
    Private Sub Timer24_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerGiorno.Tick
        TimerGiorno.Stop()
        vaidiscadenze()
        Dim minu As Int32 = Now.Minute
        Dim ora As Int32 = Now.Hour

        ' Whole minutes left until midnight, turned into seconds plus one. At 22:30 that is 1440 -
        ' 1350 = 90 minutes, so 5401 s, an interval of 5,401,000 ms. Seconds within the current
        ' minute are ignored, so the tick lands up to about a minute after midnight.
        Dim totminuti As Int32 = ora * 60 + minu
        totminuti = 1440 - totminuti
        totminuti = totminuti * 60 + 1

        TimerGiorno.Interval = totminuti * 1000
        Try
            ' The attendance list and monthly checks are refreshed only when InOut is on, and job
            ' data only when CommessaInOut is also on. Failures in either are swallowed so the
            ' rest of the daily work still runs.
            If InOut = True Then
                AggiornaElencoInOut()
                controllamensili()
                Try
                    If CommessaInOut = True Then
                        AggiornaCommesseInOut()
                        comTend()
                    End If
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try

        ' The version check runs at most once per day, when aggiornamento.txt was last written on
        ' an earlier date; the returned message is not used here.
        If File.Exists(Application.StartupPath & "\aggiornamento.txt") Then
            Dim datt As Date = My.Computer.FileSystem.GetFileInfo(Application.StartupPath & "\aggiornamento.txt").LastWriteTime.Date
            If Not datt = Today.Date Then
                Dim Messaggio As String = ControllaVersione2("")
            End If
        End If


        ' If any Tinkerforge-based feature is enabled, all stored device UIDs are blanked before
        ' tinkerforge() is called again. Scatenati2 selects LEDs and relay boards by these values.
        If LCD = "Si" Or LCDNFC = "Si" Or reletink = "Si" Or remoto = "Si" Then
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
            tinkerforge()
        End If
        If opzioneX = "aru" Then
            ' In "aru" mode the label is updated with the new day's date.
            Me.Label4.Text = Today
        End If
        rigeneraerrati()
        TimerGiorno.Start()
    End Sub

    ''' <summary>
    ''' Cancels guest entry: hides the panel, restores the main input box, clears both fields and
    ''' resumes normal operation.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        GroupBox3.Visible = False
        TextBox1.Visible = True
        TextBox8.Text = ""
        TextBox7.Text = ""
        ChiudiOsk()
        riparti()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' A field containing "HTTP" in any case is treated as a scanned QR code in the wrong box,
        ' and both fields are cleared. The odd-looking comparison is true exactly when "HTTP" is
        ' found.
        If TextBox7.Text.ToUpper.IndexOf("HTTP") = -1 = False Or TextBox8.Text.ToUpper.IndexOf("HTTP") = -1 = False Then
            MsgBox("Codice Fiscale o Nominativo errati. Non leggere il codice QR in questi campi!")
            TextBox7.Text = ""
            TextBox8.Text = ""
        ElseIf TextBox8.Text = "" Or TextBox8.Text = " " Then
            MsgBox("Nominativo non valido")
            TextBox7.Text = ""
            TextBox8.Text = ""
        ElseIf TextBox7.Text.Length <= 16 And TextBox7.Text.Length >= 10 Then

            Dim pregrid As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & TextBox7.Text.ToUpper.Replace("'", "''") & "'"
            Dim ds As DataSet
            ds = GestioneDB.Seleziona(pregrid, destinazione & "\DB.s3db", "")

            ' A tax code already in Elenco is passed on through TextBox1 as if it had been read,
            ' and nothing new is registered.
            If ds.Tables(0).Rows.Count >= 1 Then

                TextBox1.Text = TextBox7.Text.ToUpper
                GroupBox3.Visible = False
                TextBox1.Visible = True
                ChiudiOsk()
                riparti()
                TextBox7.Text = ""
                TextBox8.Text = ""

            Else
                Dim NominativoOspite As String = TextBox7.Text
                ' TextBox8 is known to be non-empty here, so the name always comes from it in
                ' upper case.
                If Not TextBox8.Text = "" Then
                    NominativoOspite = TextBox8.Text.ToUpper
                End If
                pregrid = "SELECT * FROM [Elenco] WHERE Nominativo = '" & NominativoOspite.Replace("'", "''") & "'"
                Dim dsa As DataSet
                dsa = GestioneDB.Seleziona(pregrid, destinazione & "\DB.s3db", "")
                ' A new guest is refused when the name already exists, since that name is tied to
                ' a different tax code.
                If dsa.Tables(0).Rows.Count >= 1 Then

                    MsgBox("Il nominativo è già presente nel database con un codice fiscale diverso da quello inserito")

                Else

                    Dim cont1 As Int64 = 0


                    ' ProgOspite.txt holds the last number given out, and the search starts one
                    ' above it. An unreadable value counts as 0 and becomes 1; a missing file
                    ' starts at 0.
                    If File.Exists(destinazione & "\ProgOspite.txt") Then
                        Dim ReadaProg As New StreamReader(destinazione & "\ProgOspite.txt")
                        Try
                            cont1 = CInt(ReadaProg.ReadToEnd)

                        Catch ex As Exception
                        End Try

                        ReadaProg.Close()
                        cont1 = cont1 + 1
                    End If

                    Dim okuo As Boolean = False

                    Dim progr As String = "0"
                    Dim cont As Int16 = CShort(cont1)
                    ' Tries numbers upward until one has no row in Elenco, padding to "OS" plus
                    ' four digits. For example, a stored 41 tries OS0042 first, then OS0043 if
                    ' that is taken.
                    Do While cont <= 10000
                        progr = cont.ToString

                        If progr.Length = 1 Then
                            progr = "OS000" & cont
                        ElseIf progr.Length = 2 Then
                            progr = "OS00" & cont
                        ElseIf progr.Length = 3 Then
                            progr = "OS0" & cont
                        ElseIf progr.Length = 4 Then
                            progr = "OS" & cont
                        End If
                        pregrid = "SELECT codice FROM [Elenco] WHERE Codice = '" & progr & "'"
                        Dim ds1 As New DataSet
                        ds1 = GestioneDB.Seleziona(pregrid, destinazione & "\DB.s3db", "")
                        If ds1.Tables(0).Rows.Count = 0 Then
                            Exit Do
                        End If
                        cont = cont + 1
                    Loop
                    ' Past 10000, no code is free and the guest is not registered.
                    If cont > 10000 Then
                        MsgBox("Nessun codice disponibile")
                        Exit Sub
                    End If

                    ' The chosen number is saved without the "OS" prefix, matching how it is read
                    ' back above.
                    Dim Writera1 As New StreamWriter(destinazione & "\ProgOspite.txt")
                    Writera1.WriteLine(progr.Replace("OS", ""))
                    Writera1.Close()

                    ' The guest goes into both Elenco and ElencoOspiti with the same code, name
                    ' and tax code and an empty password. The name passes through Rimpiazza, while
                    ' the tax code has quotes doubled.
                    GestioneDB.Aggiorna("INSERT INTO [Elenco] (Codice, Nominativo, password, CodiceFiscale) VALUES ('" & progr & "', '" & Rimpiazza(NominativoOspite) & "', '', '" & TextBox7.Text.ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                    GestioneDB.Aggiorna("INSERT INTO [ElencoOspiti] (Codice, Nominativo, password, CodiceFiscale) VALUES ('" & progr & "', '" & Rimpiazza(NominativoOspite) & "', '', '" & TextBox7.Text.ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")


                    Dim aggiy As String

                    ' Elenco.csv is rewritten as its old content plus one "code;name" line. This
                    ' means Elenco.csv must already exist, or the read throws.
                    Dim Reada As New StreamReader(destinazione & Path.DirectorySeparatorChar & "Elenco.csv")
                    aggiy = Reada.ReadToEnd
                    Reada.Close()
                    Sleep(50)
                    Dim writera As StreamWriter = New StreamWriter(destinazione & "\Elenco.csv")
                    writera.Write(aggiy)
                    writera.WriteLine(progr & ";" & NominativoOspite)
                    writera.Close()
                    Sleep(800)

                    TextBox1.Visible = True
                    ' The new guest's tax code is handed on through TextBox1, as for an existing
                    ' guest.
                    TextBox1.Text = TextBox7.Text.ToUpper
                    TextBox7.Text = ""
                    TextBox8.Text = ""
                    GroupBox3.Visible = False
                End If
                ChiudiOsk()
                riparti()
            End If
        ElseIf TextBox7.Text.Length > 17 Then
            MsgBox("Codice Fiscale errato")
            TextBox7.Clear()
        Else
            MsgBox("Lunghezza codice fisc. non corretta")
        End If
    End Sub

    ''' <summary>
    ''' Finds the guest chosen in ComboBox2 by name and passes column 3 of its Elenco row through
    ''' TextBox1 to record the exit.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If ComboBox2.Text = "" Then
            MsgBox("Selezionare un ospite")
        Else

            If True Then
                Try
                    Dim pregrid As String = "SELECT * FROM [Elenco] WHERE Nominativo = '" & Rimpiazza(ComboBox2.Text).ToUpper & "'"
                    Dim ds As DataSet
                    ds = GestioneDB.Seleziona(pregrid, destinazione & "\DB.s3db", "")

                    ' If no row matches, Rows(0) throws and the catch below asks the user to pick
                    ' a name.
                    Dim s As String = ds.Tables(0).Rows(0)(3)

                    TextBox1.Visible = True
                    TextBox1.Text = s
                    TextBox7.Text = ""
                    TextBox8.Text = ""
                    ComboBox2.Text = ""
                    GroupBox3.Visible = False
                    ChiudiOsk()
                    riparti()
                Catch ex As Exception
                    MsgBox("selezionare un nominativo per effettuare l'uscita")
                    ComboBox2.Text = ""
                End Try

            End If

        End If
    End Sub

End Class
