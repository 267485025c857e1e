' Loads a people list from a CSV file into the [elenco] table, gives spoken or recorded voice
' feedback, and handles several timers and buttons of the main form. Every database access goes
' through GestioneDB: Aggiorna runs a statement and Seleziona returns a DataSet, each against a
' database file under destinazione or the startup folder. Timer24 handles what was typed into
' TextBox1, possibly replacing it with a code looked up by CodiceFiscale, then locks the box and
' starts Timer3. Other handlers switch LEDs, simulate a mouse click, refresh lists at night, or
' tidy the Timbrature table and rebuild day CSV files through rigenera.
Imports System.Threading
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data
Imports System.Security.Cryptography
Imports System.Drawing.Text
Imports System.Drawing
Imports System.ComponentModel
Imports Tinkerforge
Imports System.Runtime.InteropServices
Imports System.Math
Imports SecuGen.FDxSDKPro.Windows
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.ComponentModel
Imports System.Linq
Imports zxing
Imports System.Drawing.Imaging
Imports System.Data.SQLite
Imports System.ComponentModel.ComponentResourceManager
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports AForge.Controls
Imports System.Security.Cryptography.X509Certificates
Imports System.Data.Common
Imports System.Net.Mail
Imports System.Globalization.CultureInfo
Imports System.Threading.Thread
Imports System.Data.OleDb
Imports RilevatoreVirtuale.Form1
Imports System.Net.Sockets
Imports System.Text.UTF8Encoding
Imports System.Speech.Synthesis
Imports System.Security
Imports System.Management
Imports System.Web.HttpUtility
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Phidget21
Imports System.Media
Imports System.Net.Mail.AttachmentBase

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub aggiornaelencodacsv()
        ' Nothing happens if destinazione\elenco.csv is missing, so the table keeps its old rows
        ' in that case.
        Dim fileelenco As String = destinazione & "\elenco.csv"
        If File.Exists(fileelenco) Then
            Dim fs As New StreamReader(fileelenco)
            Try
                Dim riga As String = ""
                Dim avvisato As Boolean = False
                ' The table is emptied before any line is read. A later line with no known
                ' separator is skipped, with a single notice.
                GestioneDB.Aggiorna("DELETE FROM [elenco]", destinazione & "\DB.s3db", "")
                Do
                    ' The separator is found again for each line, trying ";" first, then ",", then
                    ' "|", so lines of one file may use different separators.
                    riga = fs.ReadLine
                    Dim separatore As String = ";"
                    ' Only end of file ends the import; a blank line is skipped.
                    If riga Is Nothing Then
                        fs.Close()
                        Exit Sub
                    End If
                    If riga = "" Then Continue Do
                    If riga.IndexOf(separatore) = -1 Then
                        separatore = ","
                        If riga.IndexOf(separatore) = -1 Then
                            separatore = "|"
                            If riga.IndexOf(separatore) = -1 Then
                                ' The message text is read from the shared XML document under this
                                ' form's name.
                                If Not avvisato Then MsgBox(Module1.XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg2").InnerText.Trim)
                                avvisato = True
                                Continue Do
                            End If
                        End If
                    End If
                    ' When the line is the header, the next line is read in its place and is
                    ' parsed with the separator found on the header.
                    If riga = "Codice" & separatore & "Nominativo" & separatore & "Password" & separatore & "CodiceFiscale" & separatore & "Categoria" & separatore & "Opzionale" Then riga = fs.ReadLine
                    ' In Visual Basic, comparing a String with Nothing using = is also true for an
                    ' empty string, so both end of file and a blank line after the header fall
                    ' through here.
                    If riga = Nothing Then
                    Else
                        If riga <> "" And riga.IndexOf(separatore) <> -1 Then
                            ' Only some field counts are stored. Two, four, five or six fields
                            ' fill that many columns, and eleven or more fill eleven columns, with
                            ' extra fields dropped. Any other count, such as three or seven to ten
                            ' fields, is skipped without notice.
                            Dim campi() As String = riga.Split(CChar(separatore))
                            If UBound(campi) = 1 Then
                                ' Each value is upper-cased, and its single quotes are doubled so
                                ' it fits inside the quoted SQL literal.
                                GestioneDB.Aggiorna("INSERT INTO [elenco] (Codice, Nominativo) VALUES ('" & campi(0).ToUpper.Replace("'", "''") & "', '" & campi(1).ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                            ElseIf UBound(campi) = 3 Then
                                GestioneDB.Aggiorna("INSERT INTO [elenco] (Codice, Nominativo, Password, CodiceFiscale) VALUES ('" & campi(0).ToUpper.Replace("'", "''") & "', '" & campi(1).ToUpper.Replace("'", "''") & "',  '" & campi(2).ToUpper.Replace("'", "''") & "',  '" & campi(3).ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                            ElseIf UBound(campi) = 4 Then
                                GestioneDB.Aggiorna("INSERT INTO [elenco] (Codice, Nominativo, Password, CodiceFiscale, Categoria) VALUES ('" & campi(0).ToUpper.Replace("'", "''") & "', '" & campi(1).ToUpper.Replace("'", "''") & "',  '" & campi(2).ToUpper.Replace("'", "''") & "',  '" & campi(3).ToUpper.Replace("'", "''") & "',  '" & campi(4).ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                            ElseIf UBound(campi) = 5 Then
                                GestioneDB.Aggiorna("INSERT INTO [elenco] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale) VALUES ('" & campi(0).ToUpper.Replace("'", "''") & "', '" & campi(1).ToUpper.Replace("'", "''") & "',  '" & campi(2).ToUpper.Replace("'", "''") & "',  '" & campi(3).ToUpper.Replace("'", "''") & "', '" & campi(4).ToUpper.Replace("'", "''") & "', '" & campi(5).ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                            ElseIf UBound(campi) >= 10 Then
                                GestioneDB.Aggiorna("INSERT INTO [elenco] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2, Opzionale3, Opzionale4, Opzionale5, Opzionale6) VALUES ('" & campi(0).ToUpper.Replace("'", "''") & "', '" & campi(1).ToUpper.Replace("'", "''") & "',  '" & campi(2).ToUpper.Replace("'", "''") & "',  '" & campi(3).ToUpper.Replace("'", "''") & "', '" & campi(4).ToUpper.Replace("'", "''") & "', '" & campi(5).ToUpper.Replace("'", "''") _
                                    & "', '" & campi(6).ToUpper.Replace("'", "''") & "', '" & campi(7).ToUpper.Replace("'", "''") & "', '" & campi(8).ToUpper.Replace("'", "''") & "', '" & campi(9).ToUpper.Replace("'", "''") & "', '" & campi(10).ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                            End If
                        End If
                    End If
                Loop Until fs.EndOfStream
            Catch ex As Exception
                ' An error stops the import, and rows inserted before it stay in the table.
                MsgBox(ex.ToString)
            Finally
                ' An Exit Sub inside the Try still runs this Finally, so the reader is closed on
                ' every path.
                fs.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' When testo is non-empty it is spoken. When it is empty, the phrase at index codice in
    ''' frasidadire is spoken instead. With parla off, a recorded file named after codice is played
    ''' rather than any text.
    ''' </summary>
    Public Sub parlapure(ByVal codice As Short, ByVal testo As String)
        Try
            ' The check ignores case, so "si" or "Si" also enable voice output.
            If confermavocale.ToUpper = "SI" Then
                If parla Then
                    If testo <> "" Then
                        speaker.SpeakAsync(testo)
                    ElseIf codice <> 0 Then
                        speaker.SpeakAsync(frasidadire(codice))
                    End If
                Else
                    ' A missing wav file throws. Control then goes to the outer Catch, so the
                    ' motion flags below are not updated for that call.
                    My.Computer.Audio.Play(Application.StartupPath & "\MessaggiVocali\" & codice & ".wav")
                End If
            End If
            Try
                ' chiamatomovimento is set on every call that reaches here, whatever the text.
                chiamatomovimento = True
                ' Text shorter than 7 characters is padded, so it does not match and
                ' motionautorizzato becomes False.
                Dim inizio As String = If(testo, "").PadRight(7).Substring(0, 7).ToLower
                If inizio = "entrata" Then
                    motionautorizzato = True
                Else
                    motionautorizzato = False
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' The error is written to two Errori databases, one in the startup folder and one
            ' under destinazione, both with the same row.
            Dim categoria As String = "messaggio vocale"
            Dim qr As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(qr, Application.StartupPath & "\Errori.s3db", "")
            GestioneDB.Aggiorna(qr, destinazione & "\Errori.s3db", "")
        End Try
    End Sub

    ''' <summary>
    ''' The timer stops itself on entry, so each start gives one pass. The normal path restarts work
    ''' through Timer3 at the end.
    ''' </summary>
    Private Sub Timer24_Tick_1(sender As Object, e As EventArgs) Handles Timer24.Tick
        Timer24.Stop()
        Try
        Catch ex As Exception
        End Try
        ' If either check reports true, the typed text is left as it is and Timer3 is not started.
        If controllacommesse() Then Exit Sub
        If controllaDettaglio() Then Exit Sub
        If MT Then
            ' With MT set, typing "CLI" (in any case) toggles the menu bar and clears the input.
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
        ' An administrator password toggles the menu. Hiding it calls decriptaImpostazioni.
        ' Showing it forces PrimoPiano and PassUscita to "No", so the window becomes sizable
        ' below.
        If pwAmm2(TextBox1.Text) Then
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
            Exit Sub
        ElseIf èCodFisc() And TextBox1.Text.Length <> LunCodAlt Then
            Exit Sub
        ElseIf TextBox1.Text.Length = LunCodAlt Then
            If codiceDaCodFisc <> "" Then
                Dim dtcodfisc As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & TextBox1.Text.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                If dtcodfisc.Tables(0).Rows.Count = 0 Then
                    ' If there is no exact match, the first LunCodAlt - 1 characters are tried as
                    ' a LIKE prefix. For example, with LunCodAlt = 5 and input "ABCDE", the
                    ' pattern is 'ABCD%'. Only a single match is accepted; zero or several matches
                    ' clear the input.
                    Dim nominamancante As String = TextBox1.Text.Substring(0, LunCodAlt - 1).ToUpper
                    dtcodfisc = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE CodiceFiscale like '" & nominamancante.Replace("'", "''") & "%'", destinazione & "\DB.s3db", "", True)
                    If dtcodfisc.Tables(0).Rows.Count = 0 Then
                        TextBox1.Text = ""
                    ElseIf dtcodfisc.Tables(0).Rows.Count = 1 Then
                        ' Column 0 of the matched row replaces the typed text and is kept in
                        ' codiceDaCodFisc.
                        codiceDaCodFisc = dtcodfisc.Tables(0).Rows(0)(0).ToString
                        TextBox1.Text = codiceDaCodFisc
                    Else
                        TextBox1.Text = ""
                    End If
                Else
                    codiceDaCodFisc = dtcodfisc.Tables(0).Rows(0)(0).ToString
                    TextBox1.Text = codiceDaCodFisc
                End If
            End If
            Try
            Catch ex As Exception

            End Try
        End If
        If AgOr = "Si" Then
            AggiorniamoLOra()
        End If
        ' The box stays read-only until other code releases it.
        TextBox1.ReadOnly = True
        TextBox1.Text = TextBox1.Text.ToUpper
        Timer3.Start()

    End Sub


    Sub trovaUscita()
        Try
            Dim fs As New StreamReader(destinazione & Path.DirectorySeparatorChar & "PW.txt")
            ' Only the first line of PW.txt is read. If the file cannot be read, the error is
            ' swallowed and Puscita keeps its previous value.
            Puscita = fs.ReadLine
            fs.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form1_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

    End Sub
    Private Sub Timer25_Tick(sender As Object, e As EventArgs) Handles Timer25.Tick
        ' No click is simulated when opzioneX equals that value or when Display2.txt exists in the
        ' startup folder.
        If opzioneX = "zalnorel" Or File.Exists(Application.StartupPath & "\Display2.txt") Then
            Exit Sub
        End If
        ' The cursor is placed 10 pixels in from the form's right edge, at y = 33. Process.Start
        ' does not wait, so the move and the click are launched back to back as two separate
        ' nircmd processes.
        Dim k As Short = Size.Width - 10
        Process.Start(Application.StartupPath & "\nircmd.exe", "setcursor " & k & " 33")
        Process.Start(Application.StartupPath & "\nircmd.exe", "sendmouse left click")


    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        ' For SC_MONITORPOWER, 2 turns the display off and -1 turns it back on. Sleep blocks the
        ' UI thread for the 10 seconds in between.
        SendMessageMon(Me.Handle.ToInt32, WM_SYSCOMMAND, SC_MONITORPOWER, 2)
        Sleep(10000)
        SendMessageMon(Me.Handle.ToInt32, WM_SYSCOMMAND, SC_MONITORPOWER, -1)
    End Sub

    ''' <summary>
    ''' Reads the first character as the lowest bit. The string is reversed, and then each "1" at
    ''' position z adds 2^(length - z). For example, "110" becomes "011", which gives 1 + 2 = 3, and
    ''' "001" gives 4. Any character other than "1" counts as zero.
    ''' </summary>
    Public Function Bin2DecOk(ByVal Binary_Number As String) As Long

        Dim StrSplitCarattere As String = ""
        Dim LunMAXCHAR As Long = 0
        Dim VNewString As String = ""
        For z = Len(Binary_Number) To 1 Step -1
            VNewString = VNewString & (Binary_Number.Substring(z - 1, 1))
        Next
        Binary_Number = VNewString
        For z = Len(Binary_Number) To 1 Step -1
            StrSplitCarattere = Mid(Binary_Number, z, 1)
            If StrSplitCarattere = "1" Then
                LunMAXCHAR = LunMAXCHAR + 2 ^ (Binary_Number.Length - z)
            End If
        Next
        Return LunMAXCHAR
    End Function
    Private Sub GestioneCaricatoreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GestioneCaricatoreToolStripMenuItem.Click
        ' Timer1 is stopped and TopMost dropped so Form6 can come to the front. The "53" is
        ' written after Show, so it replaces whatever Form6 put there on opening.
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "53"
    End Sub
    Sub rigeneraerrati()
        ' The input box is locked while rows are rewritten and is released at the end. An
        ' unhandled error in the first query would leave it locked.
        TextBox1.ReadOnly = True
        Dim qr = "SELECT * FROM Timbrature  WHERE LOCALE <> 0 order By Locale, CodDip"
        Dim dtds4 As DataSet = GestioneDB.Seleziona(qr, destinazione & "\InOut.s3db", "", True)
        Dim Giorno As String, Mattina As String, Pomeriggio As String, Sera As String

        Try
            ' Rows are ordered by Locale and CodDip. A row whose columns 6 and 1 equal those of
            ' the previous row is deleted by its ID (column 0). Comparison uses the loaded
            ' snapshot, so in a run of three identical rows the second and third are removed.
            For j As Long = 1 To dtds4.Tables(0).Rows.Count - 1
                If dtds4.Tables(0).Rows(j)(6).ToString = dtds4.Tables(0).Rows(j - 1)(6).ToString And dtds4.Tables(0).Rows(j)(1).ToString = dtds4.Tables(0).Rows(j - 1)(1).ToString Then
                    qr = "DELETE FROM Timbrature WHERE ID = " & dtds4.Tables(0).Rows(j)(0)
                    GestioneDB.Aggiorna(qr, destinazione & "\InOut.s3db", "")
                End If
            Next
        Catch ex As Exception
        End Try
        ' On the newest 5000 rows, the day text is the part of column 6 before the first space.
        ' Each time it changes, the new value fills Mattina, then Pomeriggio, then Sera, and the
        ' scan stops once Sera is set.
        qr = "SELECT * FROM Timbrature order By ID DESC LIMIT 5000"
        dtds4 = GestioneDB.Seleziona(qr, destinazione & "\InOut.s3db", "", True)
        Mattina = ""
        Pomeriggio = ""
        Sera = ""
        Try
            For j As Long = 0 To dtds4.Tables(0).Rows.Count
                Dim cataletto = dtds4.Tables(0).Rows(j)(6).ToString.Split(" ")
                If cataletto(0) <> Giorno Then
                    Giorno = cataletto(0)
                    If Mattina = "" Then
                        Mattina = Giorno
                    ElseIf Pomeriggio = "" Then
                        Pomeriggio = Giorno
                    ElseIf Sera = "" Then
                        Sera = Giorno
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

        Dim cartella As String = ""
        Try
            If Sera <> "" And Sera.IndexOf("/") <> -1 Then
                Dim a() As String = Sera.Split("/")
                ' A day text of the form D/M/Y maps to destinazione\Y-M\D.csv. CInt drops any
                ' leading zero from D.
                cartella = destinazione & "\" & a(2) & "-" & a(1) & "\" & CInt(a(0)) & ".csv"
                If File.Exists(cartella) Then
                    Dim fs11 As New StreamReader(cartella)
                    Dim testofile As String = fs11.ReadToEnd
                    fs11.Close()
                    ' A file that exists and already contains ";" is left alone. Otherwise
                    ' rigenera rebuilds that day from its day, month and year parts.
                    If testofile.IndexOf(";") <> -1 Then GoTo 13
                End If

                Dim Localirigenerati As String = rigenera(CInt(a(0)), a(1), a(2))
13:
            End If
            ' The same check runs for Pomeriggio and then Mattina. Any error skips the remaining
            ' days without notice.
            If Pomeriggio <> "" And Pomeriggio.IndexOf("/") <> -1 Then
                Dim a() As String = Pomeriggio.Split("/")
                cartella = destinazione & "\" & a(2) & "-" & a(1) & "\" & CInt(a(0)) & ".csv"
                If File.Exists(cartella) Then
                    Dim fs11 As New StreamReader(cartella)
                    Dim testofile As String = fs11.ReadToEnd
                    fs11.Close()
                    If testofile.IndexOf(";") <> -1 Then GoTo 14
                End If
                Dim Localirigenerati As String = rigenera(CInt(a(0)), a(1), a(2))
14:
            End If
            If Mattina <> "" And Mattina.IndexOf("/") <> -1 Then
                Dim a() As String = Mattina.Split("/")
                cartella = destinazione & "\" & a(2) & "-" & a(1) & "\" & CInt(a(0)) & ".csv"
                If File.Exists(cartella) Then
                    Dim fs11 As New StreamReader(cartella)
                    Dim testofile As String = fs11.ReadToEnd
                    fs11.Close()
                    If testofile.IndexOf(";") <> -1 Then GoTo 15
                End If
                Dim Localirigenerati As String = rigenera(CInt(a(0)), a(1), a(2))
15:
            End If
        Catch ex As Exception

        End Try
        TextBox1.ReadOnly = False
    End Sub

    Private Sub Timer26_Tick(sender As Object, e As EventArgs) Handles Timer26.Tick
        Try
            If InOut Then
                ' The work is repeated on every tick between 03:00 and 05:59, not just once a
                ' night. aggcp.txt is overwritten each time with the current time.
                If Now.Hour = 3 Or Now.Hour = 4 Or Now.Hour = 5 Then
                    AggiornaElencoInOut()
                    Dim fs As New StreamWriter(Application.StartupPath & "\aggcp.txt")
                    fs.WriteLine(Now)
                    fs.Close()
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        ' suPerson is set before the modal dialog opens so Form54 sees it while it is shown.
        suPerson = True
        Form54.ShowDialog()
    End Sub

    Private Sub Timer27_Tick(sender As Object, e As EventArgs) Handles Timer27.Tick
        ' The LED goes off when ledsempreacceso is False and turns red otherwise. rgbV2 is used
        ' whenever rgb is Nothing.
        If ledsempreacceso = False Then
            If rgb Is Nothing Then
                rgbV2.SetRGBValue(0, 0, 0)
            Else
                rgb.SetRGBValue(0, 0, 0)
            End If
        Else
            If rgb Is Nothing Then
                rgbV2.SetRGBValue(255, 0, 0)
            Else
                rgb.SetRGBValue(255, 0, 0)
            End If
        End If
        ' Stopping here makes each Start produce a single update.
        Timer27.Stop()
    End Sub

    Private Sub Timer28_Tick(sender As Object, e As EventArgs) Handles Timer28.Tick
        ' Same logic as Timer27, applied to the second LED pair, rgb2 and rgb2V2.
        If ledsempreacceso = False Then
            If rgb2 Is Nothing Then
                rgb2V2.SetRGBValue(0, 0, 0)
            Else
                rgb2.SetRGBValue(0, 0, 0)
            End If

        Else
            If rgb2 Is Nothing Then
                rgb2V2.SetRGBValue(255, 0, 0)
            Else
                rgb2.SetRGBValue(255, 0, 0)
            End If

        End If
        Timer28.Stop()
    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged
        ' Each edit is copied straight into Form14's box, keeping the two in step.
        Form14.TextBox1.Text = TextBox10.Text
    End Sub

    Sub cercausciteautom()
        Try
            Dim risultato As New DataSet
            ' The two lists are cleared only after the query returns. If the query throws, they
            ' keep their previous contents.
            risultato = GestioneDB.Seleziona("SELECT * FROM [ElencoUA] WHERE Uscita1 IS NOT NULL;", destinazione & "\DB.s3db", "")
            Uscitepersonalizzate = ""
            Uscitepersonalizzate2 = ""
            Dim i As Integer
            For i = 0 To risultato.Tables(0).Rows.Count - 1
                ' Column 4 of each row is appended with a trailing ";". Column 7 goes to the
                ' second list only when column 5 is non-empty. For example, two rows with column 4
                ' values A and B give "A;B;".
                Uscitepersonalizzate = Uscitepersonalizzate & risultato.Tables(0).Rows(i)(4).ToString & ";"
                If risultato.Tables(0).Rows(i)(5).ToString <> "" Then Uscitepersonalizzate2 = Uscitepersonalizzate2 & risultato.Tables(0).Rows(i)(7).ToString & ";"
            Next
        Catch ex As Exception

        End Try

    End Sub


End Class
