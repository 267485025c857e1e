Imports Tinkerforge
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every change to TextBox1, including changes this handler makes itself. Setting Text
    ''' to a different value raises TextChanged again, so several branches below re-enter the
    ''' handler with the resolved code before the outer call goes on. Two labels steer the flow.
    ''' Saltocontrollo ends the handler, which leaves a partial code in place while typing
    ''' continues. SaltoControllo000 goes on to the length-based checks that accept a code.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        ' For these two opzioneX values, text of 10 or more characters is treated as a badge and
        ' looked up here. Shorter text is handled in the Else branch and never reaches the tablet,
        ' bluetooth or CodAltVariabile steps below.
        If opzioneX = "karonn" Or opzioneX = "gardenia" Then
            If TextBox1.Text.Length >= 10 Then
                Try
                    Dim datas As New DataSet
                    Dim loDiMe2 As String = ""
                    If IsNumeric(TextBox1.Text) Then
                    ' With numeric text, + adds numerically and the sum is stored back as text,
                    ' which is then searched in CodiceFiscale. The text is not quoted-escaped here
                    ' because it passed IsNumeric.
                    loDiMe2 = TextBox1.Text + 352187318272
                    ' LIMIT 2 lets Rows.Count = 1 separate a single match from an ambiguous one.
                    ' The same pattern is used in every lookup of this handler.
                    datas = GestioneDB.Seleziona("SELECT Codice FROM [Elenco] WHERE CodiceFiscale = '" & loDiMe2.ToString.ToUpper & "' LIMIT 2", destinazione & "\DB.s3db", "", True)
                    If datas.Tables(0).Rows.Count = 1 Then
                        ultimobadgek = loDiMe2 + "-" + TextBox1.Text
                        TextBox1.ReadOnly = True
                        TextBox1.Text = datas.Tables(0).Rows(0).Item(0)
                        GoTo SaltoControllo000
                    Else
                        ' Tried only when the first sum found no single row, using a second
                        ' constant.
                        Dim loDiMe2b As String = TextBox1.Text + 360777252864
                        datas = GestioneDB.Seleziona("SELECT Codice FROM [Elenco] WHERE CodiceFiscale = '" & loDiMe2b.ToString.ToUpper & "' LIMIT 2", destinazione & "\DB.s3db", "", True)
                        If datas.Tables(0).Rows.Count = 1 Then
                            ultimobadgek = loDiMe2b + "-" + TextBox1.Text
                            TextBox1.ReadOnly = True
                            TextBox1.Text = datas.Tables(0).Rows(0).Item(0)
                            GoTo SaltoControllo000
                        End If
                    End If
                    End If

                    ' Reached for non-numeric text, or when neither sum matched. Here the typed
                    ' text itself is compared with CodiceFiscale. ultimobadgek then starts with
                    ' loDiMe2, which is still empty for non-numeric text.
                    datas = GestioneDB.Seleziona("SELECT Codice FROM [Elenco] WHERE CodiceFiscale = '" & TextBox1.Text.ToString.ToUpper.Replace("'", "''") & "' LIMIT 2", destinazione & "\DB.s3db", "", True)
                    If datas.Tables(0).Rows.Count = 1 Then
                        ultimobadgek = loDiMe2 + "-" + TextBox1.Text
                        TextBox1.ReadOnly = True
                        TextBox1.Text = datas.Tables(0).Rows(0).Item(0)
                        GoTo SaltoControllo000
                    End If
                Catch ex As Exception
                    ' Any exception in these lookups is swallowed, and execution continues at the
                    ' tablet and bluetooth steps below.
                    Dim iks As String = ex.ToString

                End Try
            Else
                ' A six-character code is accepted only after a long badge set ultimobadgek and
                ' only if it is an existing Codice. Every other short text ends the handler.
                If TextBox1.Text.Length = 6 And ultimobadgek <> "" Then
                    Dim data1 As Data.DataSet
                    data1 = New Data.DataSet
                    Dim codice As String = TextBox1.Text
                    data1 = GestioneDB.Seleziona("SELECT Codice FROM [Elenco] WHERE Codice = '" & codice.ToString.ToUpper.Replace("'", "''") & "' LIMIT 2", destinazione & "\DB.s3db", "", True)
                    If data1.Tables(0).Rows.Count = 1 Then
                        GoTo SaltoControllo000
                    End If
                End If
                GoTo Saltocontrollo
            End If


        End If

        ' Stopping then starting restarts Timer25's countdown, so it measures time since the last
        ' keystroke.
        If opztablet = True Then
            Timer25.Stop()
            Timer25.Start()
        End If
        ' In bluetooth mode the text is only timed by Timer32, and no lookup happens here.
        If bluetooth = True Then
            Timer32.Stop()
            Timer32.Start()
            GoTo Saltocontrollo
        Else
            If CodAltVariabile = True Then
                If TextBox1.Text <> "" Then
                    Dim datas As Data.DataSet
                    datas = New Data.DataSet
                    Dim CodConvertito As String = TextBox1.Text.Replace("%", "")

                    ' CP accepts three input shapes. A URL must reach 68 characters, and then its
                    ' last 16 are used. Text with "_" must be exactly 9 characters long. Anything
                    ' else is used as typed.
                    If opzioneX = "CP" Then
                        Try
                            If TextBox1.Text.ToUpper.IndexOf("HTTP") <> -1 Or TextBox1.Text.ToUpper.IndexOf("http") <> -1 Then
                                If TextBox1.Text.Length < 68 Then
                                    GoTo Saltocontrollo
                                Else
                                    CodConvertito = TextBox1.Text.Substring(TextBox1.Text.Length - 16).ToUpper
                                End If
                            Else
                                If TextBox1.Text.ToUpper.IndexOf("_") <> -1 Then
                                    If TextBox1.Text.Length <> 9 Then
                                        GoTo Saltocontrollo
                                    Else
                                        ' After "_" is removed, each pair of hex digits is turned
                                        ' into its decimal value, and the values are concatenated.
                                        ' For example, "_0A1B2C3D" gives 10, 27, 44 and 61, so the
                                        ' result is "10274461". A non-hex pair throws, and the
                                        ' Catch ends the handler.
                                        Dim stringaOrg As String = TextBox1.Text.Replace("_", "")
                                        Dim by(stringaOrg.Length / 2 - 1) As Byte
                                        Dim I As Integer
                                        Dim stringa As String = ""
                                        For I = 0 To by.Length - 1
                                            by(I) = Convert.ToByte(stringaOrg.Substring(I * 2, 2), 16)
                                            Dim obj As Object = CInt("&H" & (stringaOrg.Substring(I * 2, 2)))
                                            stringa = stringa & obj
                                        Next
                                        CodConvertito = stringa
                                    End If
                                Else
                                    CodConvertito = TextBox1.Text
                                End If
                            End If

                        Catch ex As Exception
                            GoTo Saltocontrollo
                        End Try
                    End If

                    If CodConvertito.Length = 16 Then
                        Dim noCodAlt As Boolean = True
                    End If

                    ' Quotes are doubled here, once for every query variant below.
                    CodConvertito = CodConvertito.Replace("'", "''")

                    Dim sql1 As String = "SELECT Codice FROM [Elenco] WHERE Codice = '" & CodConvertito.ToUpper & "' or CodiceFiscale = '" & CodConvertito.ToUpper & "' LIMIT 2"
                    ' This adds matches on Opzionale and Categoria. Those two are compared without
                    ' upper-casing.
                    If timbraconOpzionale = True Then
                        sql1 = "SELECT Codice FROM [Elenco] WHERE Codice = '" & CodConvertito.ToUpper & "' or CodiceFiscale = '" & CodConvertito.ToUpper & "' or Opzionale = '" & CodConvertito & "' or Categoria = '" & CodConvertito & "' LIMIT 2"
                    End If
                    ' Badge-only mode drops the match on Codice, so typing an employee code by
                    ' hand finds nothing unless it also appears in another matched column.
                    If timbrasoloconbadge = True Then
                        If timbraconOpzionale = True Then
                            sql1 = "SELECT Codice FROM [Elenco] WHERE CodiceFiscale = '" & CodConvertito.ToUpper & "' or Opzionale = '" & CodConvertito & "' or Categoria = '" & CodConvertito & "' LIMIT 2"
                        Else
                            sql1 = "SELECT Codice FROM [Elenco] WHERE CodiceFiscale = '" & CodConvertito.ToUpper & "' LIMIT 2"
                        End If
                    End If

                    datas = GestioneDB.Seleziona(sql1, destinazione & "\DB.s3db", "", True)
                    If datas.Tables(0).Rows.Count = 1 Then
                        ' If the text already equals the Codice, it is left as is. Otherwise the
                        ' text is replaced, which re-enters this handler with the Codice.
                        ' timbraturaautorizzatadabadge is set only after that nested run returns.
                        If TextBox1.Text = datas.Tables(0).Rows(0).Item(0) Then
                        Else
                            Timer24.Stop()
                            If opzioneX = "CP" Then
                                ' The substring is tested on the original scanned text, before the
                                ' replacement.
                                If TextBox1.Text.IndexOf("600000000") <> -1 Then
                                    timbraturaautista = True
                                Else
                                    timbraturaautista = False
                                End If
                            End If
                            TextBox1.Text = datas.Tables(0).Rows(0).Item(0)
                            timbraturaautorizzatadabadge = True
                        End If
                        GoTo SaltoControllo000
                    Else
                        ' With no single match, the text can still go on as an admin password
                        ' (pwAmm2) or as Puscita. Otherwise Timer24 restarts and the handler ends.
                        If pwAmm2(TextBox1.Text) = True Then
                            GoTo SaltoControllo000
                        Else
                            If TextBox1.Text = Puscita Then
                                GoTo SaltoControllo000
                            Else
                                Timer24.Stop()
                                Timer24.Start()
                                GoTo Saltocontrollo
                            End If
                        End If
                    End If
                Else
                    ' An empty box stops Timer24.
                    Timer24.Stop()
                End If

            End If


        End If



SaltoControllo000:

        ' Only text of length 6 or LunCodAlt is acted on here. Other lengths fall to the QR and
        ' NFC handling at the end.
        If TextBox1.Text.Length = 6 Or TextBox1.Text.Length = LunCodAlt Then

            Try
            Catch ex As Exception

            End Try
            If opzioneX = "meltalio" Then

            End If
            ' These two checks run before any password or code handling, and either one can end
            ' the handler.
            If controllacommesse() = True Then GoTo Saltocontrollo
            If controllaDettaglio() = True Then GoTo Saltocontrollo

            ' With MT, "CLI" toggles the menu bar. Clearing the text re-raises TextChanged with an
            ' empty box.
            If MT = True Then
                If TextBox1.Text.ToUpper = "CLI" Then
                    If MenuStrip1.Visible = True Then
                        MenuStrip1.Visible = False
                        TextBox1.Text = ""
                        Exit Sub
                    Else
                        MenuStrip1.Visible = True
                        TextBox1.Text = ""
                        Exit Sub
                    End If
                End If
            End If
            ' An admin password toggles the menu. On hiding, decriptaImpostazioni runs after the
            ' clear, so PrimoPiano holds whatever that call leaves. On showing, PrimoPiano is
            ' forced to "No", so the window below becomes sizable.
            If pwAmm2(TextBox1.Text) = True Then
                If MenuStrip1.Visible = True Then
                    MenuStrip1.Visible = False
                    TextBox1.Text = ""
                    decriptaImpostazioni()
                Else
                    MenuStrip1.Visible = True
                    TextBox1.Text = ""
                    PrimoPiano = "No"
                    PassUscita = "No"

                End If
                If PrimoPiano <> "Si" Then
                    MinimizeBox = True
                    MaximizeBox = True
                    FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

                Else
                    FormBorderStyle = Windows.Forms.FormBorderStyle.None
                    MaximizeBox = False
                    MinimizeBox = False
                    WindowState = FormWindowState.Maximized

                End If
            Else
                ' When èCodFisc() returns True, only a LunCodAlt-long text may go on.
                If èCodFisc() = True And TextBox1.Text.Length <> LunCodAlt Then
                    GoTo Saltocontrollo
                Else
                    If TextBox1.Text.Length = LunCodAlt Then
                        Dim dati1 As Data.DataSet
                        ' An exact Codice match skips both the fiscal-code search and the
                        ' automatic registration.
                        dati1 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & TextBox1.Text.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                        If dati1.Tables(0).Rows.Count = 1 Then GoTo Saltocontrollo2

                        If codiceDaCodFisc <> "" Then
                            Dim dati2 As Data.DataSet
                            dati2 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & TextBox1.Text.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                            If dati2.Tables(0).Rows.Count = 0 Then
                                ' A fallback that takes the first LunCodAlt-1 characters as a
                                ' prefix. Only a single prefix match replaces the text with the
                                ' first column of that row. Zero or several matches clear the box.
                                Dim parto As String = TextBox1.Text.Substring(0, LunCodAlt - 1).ToUpper
                                dati2 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE CodiceFiscale like '" & parto.Replace("'", "''") & "%'", destinazione & "\DB.s3db", "", True)
                                If dati2.Tables(0).Rows.Count = 0 Then
                                    TextBox1.Text = ""
                                Else
                                    If dati2.Tables(0).Rows.Count = 1 Then
                                        codiceDaCodFisc = dati2.Tables(0).Rows(0).Item(0).ToString
                                        TextBox1.Text = codiceDaCodFisc
                                    Else
                                        TextBox1.Text = ""
                                    End If
                                End If
                            Else
                                codiceDaCodFisc = dati2.Tables(0).Rows(0).Item(0).ToString
                                TextBox1.Text = codiceDaCodFisc
                            End If
                        Else
                            If AggiuntaSmart = "Si" Then
                                Dim codNews As String = "0"
                                Dim dato As Data.DataSet
                                dato = New Data.DataSet
                                Dim numero As Int16
                                ' Finds the lowest unused code by padding to six digits: 7 becomes
                                ' "000007" and 42 becomes "000042". Five-digit numbers get no
                                ' padding, so 10000 stays "10000". The loop stops at the first
                                ' number with no row.
                                For numero = 0 To 10000
                                    codNews = numero.ToString
                                    If codNews.Length = 1 Then
                                        codNews = "00000" & numero
                                    Else
                                        If codNews.Length = 2 Then
                                            codNews = "0000" & numero
                                        Else
                                            If codNews.Length = 3 Then
                                                codNews = "000" & numero
                                            Else
                                                If codNews.Length = 4 Then
                                                    codNews = "00" & numero
                                                End If
                                            End If
                                        End If
                                    End If
                                    Dim query As String = "SELECT codice FROM [Elenco] WHERE Codice = '" & codNews & "'"

                                    dato = GestioneDB.Seleziona(query, destinazione & "\DB.s3db", "")
                                    If dato.Tables(0).Rows.Count = 0 Then Exit For
                                Next
                                ' If every number up to 10000 is taken, the text is cleared and
                                ' nothing is inserted.
                                If dato.Tables(0).Rows.Count <> 0 Then TextBox1.Text = "" : Exit Sub
                                ' The new person gets the typed text as both Nominativo and
                                ' CodiceFiscale, with an empty password.
                                GestioneDB.Aggiorna("INSERT INTO [Elenco] (Codice, Nominativo, password, CodiceFiscale) VALUES ('" + codNews + "', '" + TextBox1.Text.Replace("'", "''") + "', '', '" + TextBox1.Text.Replace("'", "''") + "')", destinazione & "\DB.s3db", "")

                                'AGGIORNA CSV

                                Dim lettoreCsv As System.IO.StreamReader
                                ' The whole of Elenco.csv is read, then rewritten with one extra
                                ' "code;text" line appended.
                                lettoreCsv = New System.IO.StreamReader(destinazione + Path.DirectorySeparatorChar + "Elenco.csv")
                                Dim stringaCsv As String = lettoreCsv.ReadToEnd
                                lettoreCsv.Close()
                                Threading.Thread.Sleep(50)
                                Dim ss As System.IO.StreamWriter
                                ss = New System.IO.StreamWriter(destinazione + "\Elenco.csv")
                                ss.Write(stringaCsv)
                                ss.WriteLine(codNews + ";" + TextBox1.Text)
                                ss.Close()
                                Threading.Thread.Sleep(50)


                                ' Replacing the text with the new code re-enters this handler.
                                TextBox1.Text = codNews
                            End If
                        End If

                        Try
                        Catch ex As Exception

                        End Try

                        timbraturaautorizzatadabadge = True
                    Else
                        ' A six-character text ends the handler in these modes.
                        If AggiuntaSmart = "Si" Or opzioneX = "spaziozenrator" Then
                            GoTo Saltocontrollo
                        End If

                    End If
                    If AgOr = "Si" Then

                        AggiorniamoLOra()

                    End If


                    ' While AGGVECCHIO.TXT exists, AgOr.exe is started for every accepted code.
                    If File.Exists(Application.StartupPath & "\" & "AGGVECCHIO.TXT") Then

                        System.Diagnostics.Process.Start(Application.StartupPath & "\" & "AgOr.exe")
                    End If
' Locks the box so no more input is taken, then starts Timer3. Upper-casing re-raises TextChanged
' only if the text changes.
Saltocontrollo2:
                    TextBox1.ReadOnly = True
                    TextBox1.Text = TextBox1.Text.ToUpper
                    Timer3.Start()
                End If
            End If
        Else
            ' For other lengths, a QR text of six or more characters is swapped for its Codice
            ' when its CodiceFiscale matches exactly one row.
            If QRcode = True And TextBox1.Text.Length >= 6 Then
                Dim dati2 As Data.DataSet
                dati2 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & TextBox1.Text.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                If dati2.Tables(0).Rows.Count = 1 Then TextBox1.Text = dati2.Tables(0).Rows(0).Item(0).ToString
            Else
                If TextBox1.Text.IndexOf("ErroreNFC") <> -1 Then
                    TextBox1.Text = ""
                End If
            End If
        End If

Saltocontrollo:
    End Sub
    Function orario() As String
        Dim oramat As String
        Dim oramin As String
        Dim orasec As String

        ' oradesso is used only with AgOr "Si" and when hour+minute+second+day differs from 1. For
        ' example, day 1 at 00:00:00 sums to 1, so Now is used. Each part is padded to two digits
        ' and joined with separatoree.
        If AgOr = "Si" And (oradesso.Hour + oradesso.Minute + oradesso.Second + oradesso.Day) <> 1 Then

            oramat = oradesso.Hour
            oramin = oradesso.Minute
            orasec = oradesso.Second

        Else
            oramat = Now.Hour
            oramin = Now.Minute
            orasec = Now.Second
        End If

        If oramat.Length = 1 Then oramat = "0" + oramat
        If oramin.Length = 1 Then oramin = "0" + oramin
        If orasec.Length = 1 Then orasec = "0" + orasec
        orario = oramat + separatoree + oramin + separatoree + orasec
    End Function

    ''' <summary>
    ''' The same format as orario, but always from Now.
    ''' </summary>
    Function orarionuovo() As String
        Dim oramat As String
        Dim oramin As String
        Dim orasec As String


        oramat = Now.Hour
        oramin = Now.Minute
        orasec = Now.Second

        If oramat.Length = 1 Then oramat = "0" + oramat
        If oramin.Length = 1 Then oramin = "0" + oramin
        If orasec.Length = 1 Then orasec = "0" + orasec
        orarionuovo = oramat + separatoree + oramin + separatoree + orasec
    End Function

    Function orario2() As String
        Dim oramat As String
        Dim oramin As String
        Dim orasec As String


        Dim dat2 As DateTime
        dat2 = Now
        ' The time three minutes earlier, without its date. For example, 00:01:30 gives 23:58:30.
        dat2 = dat2.AddMinutes(-3)
        oramat = dat2.Hour
        oramin = dat2.Minute
        orasec = dat2.Second

        If oramat.Length = 1 Then oramat = "0" + oramat
        If oramin.Length = 1 Then oramin = "0" + oramin
        If orasec.Length = 1 Then orasec = "0" + orasec
        orario2 = oramat + separatoree + oramin + separatoree + orasec
    End Function
    Function orarioQuavoto() As String
        Dim oramat As String = ""
        Dim oramin As String
        Dim orasec As String

        ' Hours 0 to 6 are counted past midnight: 02:05:09 becomes "26:05:09". From 7 on, the hour
        ' is used as is.
        If Now.Hour > 6 Then
            oramat = Now.Hour
        Else
            Dim oran As Int16 = Now.Hour + 24
            oramat = oran
        End If

        oramin = Now.Minute
        orasec = Now.Second

        If oramat.Length = 1 Then oramat = "0" + oramat
        If oramin.Length = 1 Then oramin = "0" + oramin
        If orasec.Length = 1 Then orasec = "0" + orasec

        ' The separator follows the installed UI culture: "." if its TimeSeparator is ".", and ":"
        ' otherwise.
        If Globalization.CultureInfo.InstalledUICulture.DateTimeFormat.TimeSeparator.ToString = "." Then

            orarioQuavoto = oramat + "." + oramin + "." + orasec
        Else

            orarioQuavoto = oramat + ":" + oramin + ":" + orasec
        End If

    End Function

    ''' <summary>
    ''' Runs once a second, since the interval is reset to 1000 on each tick. The scheduled exit
    ''' checks compare only hour and minute, so they match on every tick of that minute.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Label3.Text = ""
        Me.BackColor = coloresfondo
        Label2.ForeColor = Color.Red
        Label3.ForeColor = Color.Black
        Timer1.Interval = 1000
        With Now
            If LCD = "Si" Or LCDNFC = "Si" Then
                Try
                    'LCD 20X4 
                    If lcdT Is Nothing = False Then
                        ' Row 0 shows the current date and time. Rows 2 and 3 are blanked with 20
                        ' spaces, the width of the 20x4 display.
                        lcdT.WriteLine(0, 0, .ToString)
                        lcdT.WriteLine(2, 0, "                    ")
                        lcdT.WriteLine(3, 0, "                    ")
                    End If

                Catch ex As Exception

                End Try
                Try
                    TextBox5.Text = statoTinker
                Catch ex As Exception

                End Try
                If LCDNFC = "Si" Then
                    ' A reconnect runs when oraint() has moved on by more than 2 since the last
                    ' one, or has gone back below it.
                    If ((oraint() - ultimoRefrNFC) > 2) Or oraint() < ultimoRefrNFC Then
                        elencoErrori = elencoErrori + "eseguito refresh " + Now.ToString + vbCrLf
                        ultimoRefrNFC = oraint()
                        ConnectedCB(ipcon, 1)
                    End If
                End If
            End If

            ' UA1 is converted to Date and only its hour and minute count. The exit runs only
            ' while ListBox1 has items and Ua1g differs from today's day of the month. UA3 is
            ' checked only when UA1 is set.
            If UA1 <> "" Then
                Dim uscita1 As Date = UA1
                If .Minute = uscita1.Minute And .Hour = uscita1.Hour Then
                    If ListBox1.Items.Count > 0 And Ua1g <> Date.Today.Day Then
                        timbraUscita(True, "")
                    End If
                End If
                If UA3 <> "" Then
                    Dim uscita2 As Date = UA3
                    If .Minute = uscita2.Minute And .Hour = uscita2.Hour Then
                        If ListBox1.Items.Count > 0 And Ua2g <> Date.Today.Day Then
                            timbraUscita(False, "")
                        End If
                    End If
                End If
            End If
            If Uscitepersonalizzate <> "" Then
                Dim stringatimer As String = ":"
                ' The separator follows whatever the list uses. At 7:05 the key is "07:05", which
                ' must appear in the list followed by ";". Uscitepersonalizzate2 is searched with
                ' the same separator, and only when the first list is not empty.
                If Uscitepersonalizzate.IndexOf(":") = -1 Then stringatimer = "."
                Dim stringa As String
                If .Hour >= 10 Then
                    stringa = .Hour
                Else
                    stringa = "0" & .Hour
                End If
                If .Minute >= 10 Then
                    stringa = stringa & stringatimer & .Minute
                Else
                    stringa = stringa & stringatimer & "0" & .Minute
                End If
                If Uscitepersonalizzate.IndexOf(stringa + ";") <> -1 Then timbraUscita(True, stringa)
                If Uscitepersonalizzate2.IndexOf(stringa + ";") <> -1 Then timbraUscita(False, stringa)
            End If
            ' With PrimoPiano on, and no CommessaTendina, the window is put back on top every
            ' second.
            If PrimoPiano = "Si" Then
                If CommessaTendina = True Then

                Else
                    Me.TopMost = True
                    Me.SetDisplayRectLocation(0, 0)
                End If
            End If
            If opzioneX = "WelleroMarsiglia" Then
            Else
                ' Focus returns to TextBox1 every second unless Panel2 or the on-screen keypad is
                ' in use, or opzioneX is "WelleroMarsiglia".
                If Panel2.Visible = False And tastierino = False Then TextBox1.Focus()

            End If

        End With


    End Sub


    Private Sub ModificaPasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaPasswordToolStripMenuItem.Click
        ' Stopping Timer1 ends the per-second TopMost and focus grabs, which would otherwise cover
        ' Form2.
        Timer1.Stop()
        Me.TopMost = False
        Form2.Show()

    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Stops Timer1 for the same reason, so Form3 stays usable.
        Timer1.Stop()
        Me.TopMost = False
        Form3.Show()
    End Sub


End Class
