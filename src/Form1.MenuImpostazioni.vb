' Partial code of the main form covering three jobs: a startup licence check that sets Versione,
' maxComm and the visibility of DatiCriptatiToolStripMenuItem; menu handlers that open the
' secondary forms; and the form's timers. Every menu handler stops Timer1 and clears TopMost
' before showing another form. Typed input runs through a two-step timer chain, Timer4 then
' Timer3, which calls esegui and retries on failure. Timer5 does periodic housekeeping: refreshing
' the list, importing job orders from a CSV at 01:30, loading notices, keeping the screen awake,
' starting a background backup and calling timbraUscita2.
Imports System.Threading
Imports System.Threading.Thread
Imports System.ComponentModel

Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports SecuGen.FDxSDKPro.Windows
Imports System.IO.Ports
Imports Tinkerforge
Imports System.Runtime.CompilerServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Decides the licence level by comparing the first line of sb.txt in two folders. Those
    ''' folders are destinazione, read into valore, and the startup folder, read into valore2. A
    ''' match with pwProPiu wins first, then the fixed literal code, then controllaPassword and
    ''' controllaPasswordmultipostazione returning "1" (full) or "2" (reduced). A full result sets
    ''' Versione "1", maxComm 30000 and shows the encrypted-data menu.
    ''' </summary>
    Public Sub controllaPassword2()
        Dim valore As String = ""
        Try

            ' Any failure reading the destinazione copy is swallowed, so valore stays empty and
            ' only the local file counts.
            Dim sb As New IO.StreamReader(destinazione & IO.Path.DirectorySeparatorChar & "sb.txt")
            valore = sb.ReadLine()
            sb.Close()

        Catch ex As Exception
        End Try
        Dim primiDieci As Boolean
        primiDieci = False
        Dim data1 As Date
        Dim DifferenzaDate As TimeSpan
        Dim adesso2 As Date
        Dim pippo As String

        If valore <> "" Then
            primiDieci = True

        End If


        Dim path As String = Application.StartupPath


        ' Unlike the read above, this one has no Try, so a missing sb.txt in the startup folder
        ' throws out of the method.
        Dim sb2 As New IO.StreamReader(path & IO.Path.DirectorySeparatorChar & "sb.txt")
        Dim valore2 As String = sb2.ReadLine()
        sb2.Close()
        Dim y As String
        If valore2 = pwProPiu Or valore = pwProPiu Then
            DatiCriptatiToolStripMenuItem.Visible = True
            Versione = "1"
            maxComm = 30000
            ' Skips every later check; linkzz is the label at the method's end.
            GoTo linkzz
        End If
        If valore2 = "947858394" Or valore = "947858394" Then

            adesso2 = My.Computer.FileSystem.GetDirectoryInfo(path).CreationTime.Date
            data1 = Now.Date
            ' Age of the startup folder in whole days, e.g. created 12 days ago gives TotalDays
            ' 12, which exceeds 10.
            DifferenzaDate = data1.Subtract(adesso2)

            If DifferenzaDate.TotalDays > 10 Then
                pippo = My.Computer.FileSystem.GetDirectoryInfo(path).CreationTime.ToString
                ' Shows the localized Msg5 text followed by a code built by creaCodice from the
                ' folder's creation timestamp.
                MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg5").InnerText.Trim & " " & creaCodice(pippo))
                prova = "1"
                Versione = "2"
                Form4.ShowDialog()
                ' prova is set to "1" before the modal Form4, so the form closes unless Form4
                ' changed prova while it was open. If the form stays open, control falls through
                ' to the checks below.
                If prova = "1" Then
                    Me.Close()
                End If
            Else
                DatiCriptatiToolStripMenuItem.Visible = True
                Versione = "1"
                maxComm = 30000
                GoTo linkzz
            End If

        End If

        If valore2 <> "" Then
            y = valore2.Substring(0, 2)
        End If

        'controllo password originale
        If controllaPassword(valore2, path) = "1" Then
            maxComm = 30000
            Versione = "1"
            DatiCriptatiToolStripMenuItem.Visible = True
        Else

            If controllaPasswordmultipostazione(valore, destinazione) = "1" Then
                If valore <> "" Then
                    y = valore.Substring(0, 2)
                End If
                maxComm = 30000
                Versione = "1"
                DatiCriptatiToolStripMenuItem.Visible = True
            Else
                If controllaPassword(valore2, path) = "2" Then
                    Versione = "2"
                    DatiCriptatiToolStripMenuItem.Visible = False
                    'controllo password nuova locazione
                Else

                    If controllaPasswordmultipostazione(valore, destinazione) = "2" Then
                        Versione = "2"
                        DatiCriptatiToolStripMenuItem.Visible = False
                    Else
                        'pw errata
                        DatiCriptatiToolStripMenuItem.Visible = False
                        Dim adesso3 As Date

                        Dim data3 As Date
                        Dim difftemp2 As TimeSpan
                        Dim temp2 As String

                        adesso2 = My.Computer.FileSystem.GetDirectoryInfo(path).CreationTime.Date
                        adesso3 = My.Computer.FileSystem.GetDirectoryInfo(destinazione).CreationTime.Date

                        data1 = Now.Date
                        DifferenzaDate = data1.Subtract(adesso2)

                        data3 = Now.Date
                        ' This assignment replaces the one above, so the 10000-day test uses the
                        ' age of the destinazione folder.
                        DifferenzaDate = data3.Subtract(adesso3)

                        If DifferenzaDate.TotalDays > 10000 Then
                            pippo = My.Computer.FileSystem.GetDirectoryInfo(path).CreationTime.ToString
                            MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg5").InnerText.Trim & " " & creaCodice(pippo))
                            prova = "1"
                            Form4.ShowDialog()
                            If prova = "1" Then
                                Me.Close()
                            End If

                        End If
                        If difftemp2.TotalDays > 10000 Then
                            temp2 = My.Computer.FileSystem.GetDirectoryInfo(destinazione).CreationTime.ToString
                            MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg5").InnerText.Trim & " " & creaCodicemultipostazione(temp2))
                            prova = "1"
                            Form4.ShowDialog()
                            If prova = "1" Then
                                Me.Close()
                            End If
                        End If

                    End If
                End If
            End If
        End If
linkzz:
    End Sub

    ''' <summary>
    ''' Form6 serves several menus; the value written to TextBox2 after showing it ("1" here) is the
    ''' only difference between them.
    ''' </summary>
    Private Sub ModificaPercorsoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModificaPercorsoToolStripMenuItem.Click
        Timer1.Stop()
        ' Timer1 is stopped and TopMost cleared so the opened form is not covered by this one.
        TopMost = False
        Form6.Show()

        Form6.TextBox2.Text = "1"
    End Sub

    Private Sub ModificaPasswordToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ModificaPasswordToolStripMenuItem1.Click
        Timer1.Stop()
        TopMost = False
        Form7.Show()
    End Sub

    ''' <summary>
    ''' Same as the path menu, but passes "2" to Form6.
    ''' </summary>
    Private Sub ImpostazioniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpostazioniToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()

        Form6.TextBox2.Text = "2"

    End Sub

    ''' <summary>
    ''' Refreshes the clock label on every tick. For opzioneX "renmerio" the date label is updated
    ''' only on a tick whose text is exactly "00:00:00".
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Label2.Text = orarionuovo()
        If opzioneX = "renmerio" Then
            If Label2.Text = "00:00:00" Then
                Label11.Text = Now.Date
            End If
        End If

    End Sub

    ''' <summary>
    ''' Second stage of input processing, started by Timer4. It calls esegui and reads the fatto
    ''' flag afterwards. On failure it calls esegui once more and counts the attempt. On success it
    ''' resets the counters and unlocks TextBox1.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick

        Timer3.Stop()
        esegui(False, "")

        If fatto = False Then
            esegui(False, "")
            tentativi = tentativi + 1

        Else
            fatto = False
            tentativi = 0
            TextBox1.ReadOnly = False
            Timer3.Stop()
        End If

        ' Once tentativi passes 7, input is abandoned: TextBox1 is cleared and unlocked and the
        ' error text Label3.17 is shown. The error also goes to the speech routine, to the LCD
        ' when enabled, and to the RFID form in use.
        If tentativi > 7 Then
            Timer3.Stop()

            tentativi = 0
            Timer1.Interval = 4000
            TextBox1.ReadOnly = False
            TextBox1.Text = ""
            codiceDaCodFisc = ""
            Label3.Text = XmlDoc.SelectSingleNode("//root/" & Name & "/Label3.17").InnerText.Trim

            parlapure(9, "")
            If LCD = "Si" Then
                Try
                    ' LCD write failures are ignored so a display fault cannot stop the reset.
                    If lcdT IsNot Nothing Then lcdT.WriteLine(2, 0, "Errore")
                Catch ex As Exception
                End Try
            End If
            centra(Label3)
            If PortaRFID = "Si" Then
                ' idtronics chooses which RFID form receives the message and which of its timers
                ' is started.
                If idtronics Then
                    Form22.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Name & "/Label3.18").InnerText.Trim
                    Form22.Timer2.Start()
                Else
                    Form19.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Name & "/Label3.18").InnerText.Trim
                    Form19.Timer3.Start()

                End If

            End If
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Also handles Button21. It writes a prompt to the LCD before opening Form6 with mode "3".
    ''' </summary>
    Private Sub ModificaElencoPersonaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModificaElencoPersonaleToolStripMenuItem.Click, Button21.Click
        Timer1.Stop()
        If LCD = "Si" Then
            Try
                If lcdT IsNot Nothing Then lcdT.WriteLine(2, 0, "Memorizza badge")
            Catch ex As Exception
            End Try
        End If
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "3"
    End Sub

    Private Sub RicreaTimbratureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RicreaTimbratureToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "4"
    End Sub

    ''' <summary>
    ''' Opens Form4 with no mode set; the global variant below also writes "1" to Form4.TextBox6.
    ''' </summary>
    Private Sub SingolaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SingolaToolStripMenuItem.Click, RegistrazioneToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False

        Form4.Show()

    End Sub

    Private Sub GlobaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GlobaleToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form4.Show()
        Form4.TextBox6.Text = "1"

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired up elsewhere.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
        Timer1.Stop()
        TopMost = False
        Form11.Show()

    End Sub


    ''' <summary>
    ''' First stage of input: locks TextBox1 and uppercases its text so esegui sees the final value,
    ''' then hands off to Timer3.
    ''' </summary>
    Private Sub Timer4_Tick(sender As Object, e As EventArgs) Handles Timer4.Tick
        Timer4.Stop()
        TextBox1.ReadOnly = True
        TextBox1.Text = TextBox1.Text.ToUpper
        Timer3.Start()

    End Sub

    Private Sub TurniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TurniToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form12.Show()
    End Sub

    Private Sub GestioneCommesseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GestioneCommesseToolStripMenuItem.Click, Button40.Click
        Timer1.Stop()
        TopMost = False
        Form13.Show()
    End Sub
    ''' <summary>
    ''' Imports job orders from nuove_comm.csv only when agg_comm.txt also exists in the startup
    ''' folder. Each line is semicolon-separated as code;description[;alternative code]. For
    ''' example, "ab12;Pompa;X-7" stores AB12, POMPA and X-7, because the alternative code keeps its
    ''' case. The CSV is deleted after all lines are processed.
    ''' </summary>
    Public Sub caricacommesse()
        If IO.File.Exists(destinazione & "\nuove_comm.csv") And IO.File.Exists(Application.StartupPath & "\agg_comm.txt") Then
            Dim sr As New IO.StreamReader(destinazione & "\nuove_comm.csv")
            Dim an As String
            Dim cercacommessa As DataSet
            Do
                an = sr.ReadLine
                ' Skips lines without a semicolon and any header line containing "CODICE;" in any
                ' case.
                If an.IndexOf(";") <> -1 And an.ToUpper.IndexOf("CODICE;") = -1 Then
                    Dim all As String() = an.Split(";")
                    ' Single quotes are doubled before being placed in the SQL text; the code is
                    ' uppercased so lookups match stored codes.
                    cercacommessa = Seleziona("SELECT * FROM [Commesse] WHERE Codice = '" & all(0).ToUpper().Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                    ' Exactly one match updates that row. Any other count, including zero, takes
                    ' the insert path.
                    If cercacommessa.Tables(0).Rows.Count = 1 Then
                        If UBound(all) >= 2 Then
                            Aggiorna("UPDATE [Commesse] SET Descrizione = '" & all(1).ToUpper().Replace("'", "''") & "', CodiceAlternativo = '" & all(2).Replace("'", "''") & "' WHERE Codice = '" & all(0).ToUpper().Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                        Else
                            Aggiorna("UPDATE [Commesse] SET Descrizione = '" & all(1).ToUpper().Replace("'", "''") & "' WHERE Codice = '" & all(0).ToUpper().Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                        End If
                    Else
                        ' A line with only a code and no semicolon-separated description has
                        ' UBound 0 and is neither inserted nor updated.
                        If UBound(all) = 1 Then
                            Aggiorna("INSERT INTO [Commesse] (Codice, Descrizione) VALUES ('" & all(0).ToUpper().Replace("'", "''") & "', '" & all(1).ToUpper().Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                        ElseIf UBound(all) >= 2 Then
                            Aggiorna("INSERT INTO [Commesse] (Codice, Descrizione, CodiceAlternativo) VALUES ('" & all(0).ToUpper().Replace("'", "''") & "', '" & all(1).ToUpper().Replace("'", "''") & "',  '" & all(2).Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                        End If
                    End If
                End If
            Loop While sr.EndOfStream = False

            sr.Close()
            IO.File.Delete(destinazione & "\nuove_comm.csv")
        End If

    End Sub

    ''' <summary>
    ''' Periodic housekeeping. The three Try blocks are separate, so a failure in the first block
    ''' does not prevent the backup or the exit stamping.
    ''' </summary>
    Private Sub Timer5_Tick(sender As Object, e As EventArgs) Handles Timer5.Tick

        Try
            If opzioneX = "calneria" Then
                ' calneria skips the list refresh and the nightly import.
                GoTo proseguol
            End If
            ' The list is refreshed unless destinazione is the local GiorniPresenze folder, InOut
            ' is set or ogni10 is set. Some other conditions force a refresh anyway, and questaSi
            ' is a one-shot request cleared here.
            If destinazione <> Application.StartupPath & IO.Path.DirectorySeparatorChar & "GiorniPresenze" And InOut = False And ogni10 = False Then
                popolalista("")
            End If
            If opzioneX = "verdi" Then
                popolalista("")
            End If
            If IO.File.Exists("aggiornamentocontinuo.txt") Then
                popolalista("")
            End If
            If questaSi = True Then
                questaSi = False
                popolalista("")
            End If

            ' Runs on any tick falling within minute 01:30.
            If Now.Hour = 01 And Now.Minute = 30 Then
                caricacommesse()
            End If

proseguol:

            If CommessaTendina = True Then
                comTend()
            End If
            ' Notices are loaded from avvisi.rtf only while avvisonline is empty, with the
            ' deadline list appended below them.
            If IO.File.Exists(destinazione & "\avvisi.rtf") And avvisonline = "" Then
                Try
                    RichTextBox1.LoadFile(destinazione & "\avvisi.rtf")
                    If elencoscadenze <> "" Then
                        RichTextBox1.Text &= vbCrLf & vbCrLf & "SCADENZE" & vbCrLf & elencoscadenze
                    End If

                Catch ex As Exception
                End Try

            End If
            avvisichiossetto()

            ' mm.txt holds minutes since midnight from the last nudge. At 11:05, gg is 665;
            ' against a stored 600 the difference is 65, beyond the ±60 band, so the file is
            ' rewritten and the mouse is moved.
            If IO.File.Exists(Application.StartupPath & "\mm.txt") Then
                Dim sr As New IO.StreamReader(Application.StartupPath & "\mm.txt")
                ' Text that does not convert to Short throws here and is caught by the surrounding
                ' Try.
                Dim letto As Short = sr.ReadLine
                sr.Close()
                Dim ff As Short
                Dim gg As Short
                gg = (Now.Hour * 60) + Now.Minute

                ff = gg - letto

                ' Across midnight the difference goes strongly negative, e.g. 10 − 1430 = −1420,
                ' so the negative bound also triggers.
                If ff > 60 Or ff < -60 Then
                    Dim sw As New IO.StreamWriter(Application.StartupPath & "\mm.txt")
                    sw.Write(gg)
                    sw.Close()
                    If opzioneX = "zalnorel" Or commessiamo = True Or IO.File.Exists(Application.StartupPath & "\Display2.txt") Then
                    Else
                        ' Moves the cursor and clicks through nircmd.exe to keep the screen awake.
                        ' This is skipped for zalnorel, for job-order mode, and when Display2.txt
                        ' exists.
                        Process.Start(Application.StartupPath & "\nircmd.exe", "setcursor 250 250")

                        Process.Start(Application.StartupPath & "\nircmd.exe", "sendmouse left click")

                    End If

                End If
            Else
                Dim sw As New IO.StreamWriter(Application.StartupPath & "\mm.txt")
                ' A missing file is created with 0, so the next tick compares against midnight.
                sw.Write(0)
                sw.Close()

            End If
        Catch ex As Exception
        End Try

        Try
            If backupAuto <> "" Then
                Dim backupDelegate As New MyDelegate(AddressOf backuppiamo)
                ' backuppiamo runs asynchronously through the delegate's BeginInvoke, so the timer
                ' tick does not wait for the backup.
                backupDelegate.BeginInvoke("hello world", Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
        Try
            ' timbraUscita2 is called on every tick while UA5 is non-empty.
            If UA5 <> "" Then
                timbraUscita2()
            End If
        Catch ex As Exception
        End Try

    End Sub


End Class
