' Mirrors the program's working files into a backup folder tree and holds several Form1 event
' handlers for the task list, timers and menus. backuppiamo builds the folder tree under
' backupAuto\BackupRilevatoreVirtuale and copies files into it from the startup folder and from
' destinazione. It copies a file only when the target is missing or its last-write time differs
' from the source. Most failures are swallowed; the outer one and the previous-day step overwrite
' Errorebk.txt in the startup folder. The other handlers stop Timer1, drop TopMost and open other
' forms, or use the flags okag, okag2 and tastierino and the text elencoscadenze2 shared with the
' rest of the class.
Imports System.Threading
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports AForge.Controls
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports System.Speech.Synthesis
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' True while a file of this month's folder is still to be copied into the backup.
    ''' </summary>
    Private copiaMeseIncompleta As Boolean

    ''' <summary>
    ''' Runs the backup from top to bottom in one pass. The folders are created first, then the
    ''' month folder, the startup .txt files, six fixed files, today's and yesterday's CSV, and last
    ''' the Commesse .txt files. The parameter is not read. No value is assigned to the result.
    ''' </summary>
    Public Function backuppiamo(ByVal intervallo As String) As String
        Dim anno As String
        Dim cart As String
        Dim controlloo As Integer
        Dim esameZip As String
        Dim nomesolo As String
        Dim pers As String
        Dim pers2 As String
        Dim mese2 As String
        Try
            controlloo = 1
            Dim Esi As Boolean


            '-------------------------
            Esi = IO.Directory.Exists(backupAuto & "\BackupRilevatoreVirtuale")
            ' Directory.CreateDirectory also creates missing parent folders and does nothing if
            ' the folder exists, so these Exists checks only skip a call.
            If Esi = True Then
            Else
                IO.Directory.CreateDirectory(backupAuto & "\BackupRilevatoreVirtuale")
            End If
            controlloo = 2
            Esi = IO.Directory.Exists(backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze")
            If Esi = True Then
            Else
                IO.Directory.CreateDirectory(backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze")
            End If
            ' For month 3, mese2 becomes "03", so the month folder is named year-03, e.g.
            ' "...\GiorniPresenze\<year>-03".
            anno = CStr(Today.Year)
            mese2 = CStr(Today.Month)
            If mese2.Length = 1 Then mese2 = "0" & mese2
            Esi = IO.Directory.Exists(backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & anno & "-" & mese2)
            ' The month copy runs when the backup month folder is missing, or when the flag was
            ' left True by a failed copy on an earlier run.
            If Esi = True And Not copiaMeseIncompleta Then
            Else
                ' The whole month folder is copied only on the run that creates the backup month
                ' folder. Later runs in that month refresh just today's and yesterday's CSV below.
                ' A file that could not be copied is tried again on the next runs, which copy only
                ' the files still missing.
                IO.Directory.CreateDirectory(backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & anno & "-" & mese2)
                ' The source month folder must exist. If it does not, GetFiles throws, and only
                ' the outer Catch handles that. Errorebk.txt is written and every later step of
                ' this run is skipped.
                Dim dir As New DirectoryInfo(destinazione & "\" & anno & "-" & mese2)
                Dim filesss() As FileInfo = dir.GetFiles()
                ' The flag is cleared before the loop, so it ends True only if a copy in this run
                ' failed.
                copiaMeseIncompleta = False
                For Each fileItem As FileInfo In filesss
                    nomesolo = fileItem.Name
                    cart = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & anno & "-" & mese2 & "\" & nomesolo
                    Try
                        ' Files already in the backup are never overwritten here, even if the
                        ' source has changed. Only today's and yesterday's CSV are refreshed by
                        ' timestamp further down.
                        If Not File.Exists(cart) Then File.Copy(fileItem.FullName, cart, True)
                    Catch ex As Exception
                        esameZip = ex.ToString
                        copiaMeseIncompleta = True
                    End Try
                Next

                '-------------------------
            End If
            Esi = IO.Directory.Exists(backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\Commesse")
            If Esi = True Then
            Else
                IO.Directory.CreateDirectory(backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\Commesse")
            End If
            'backup File Utili presenti in C:\RilevatoreVirtuale
            '-----------------------------
            Dim info As New System.IO.DirectoryInfo(System.Windows.Forms.Application.StartupPath)
            Dim files() As System.IO.FileInfo = info.GetFiles
            Dim fi As System.IO.FileInfo


            ' IndexOf(".txt") matches the text anywhere in the name, so a file such as "a.txt.bak"
            ' is copied too. Each copy has its own Try, so one locked file does not stop the
            ' others.
            For Each fi In files
                nomesolo = fi.Name
                If Not nomesolo.IndexOf(".txt") = -1 Then
                    pers = backupAuto & "\BackupRilevatoreVirtuale\" & nomesolo
                    If IO.File.Exists(pers) Then
                        ' File.Copy keeps the source's last-write time on the copy. After one copy
                        ' the times are equal, so this test skips unchanged files on later runs.
                        If Not fi.LastWriteTime = System.IO.File.GetLastWriteTime(pers) Then
                            Try
                                File.Copy(fi.FullName, pers, True)
                            Catch ex As Exception
                            End Try
                        End If
                    Else
                        Try
                            File.Copy(fi.FullName, pers, True)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
            '------------------------------
            Try
                ' The six blocks below repeat one rule for a fixed file in destinazione. Each has
                ' its own outer Try, so a missing or locked file only skips that file. When the
                ' target is missing, the copy is not wrapped by an inner Try; its failure falls to
                ' the block's outer Catch.
                nomesolo = "elenco.csv"
                pers = destinazione & "\" & nomesolo
                pers2 = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & nomesolo
                If IO.File.Exists(pers2) Then
                    If Not System.IO.File.GetLastWriteTime(pers) = System.IO.File.GetLastWriteTime(pers2) Then
                        Try
                            File.Copy(pers, pers2, True)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    File.Copy(pers, pers2, True)
                End If
            Catch ex As Exception
            End Try
            '-------------------------------
            Try
                nomesolo = "db.s3db"
                pers = destinazione & "\" & nomesolo
                pers2 = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & nomesolo
                If IO.File.Exists(pers2) Then
                    If Not System.IO.File.GetLastWriteTime(pers) = System.IO.File.GetLastWriteTime(pers2) Then
                        Try
                            File.Copy(pers, pers2, True)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    File.Copy(pers, pers2, True)
                End If
            Catch ex As Exception
            End Try
            '-------------------------------
            Try
                nomesolo = "InOut.txt"
                pers = destinazione & "\" & nomesolo
                pers2 = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & nomesolo
                If IO.File.Exists(pers2) Then
                    If Not System.IO.File.GetLastWriteTime(pers) = System.IO.File.GetLastWriteTime(pers2) Then
                        Try
                            File.Copy(pers, pers2, True)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    File.Copy(pers, pers2, True)
                End If
            Catch ex As Exception
            End Try
            '----------
            Try
                nomesolo = "Riepilogo.txt"
                pers = destinazione & "\" & nomesolo
                pers2 = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & nomesolo
                If IO.File.Exists(pers2) Then
                    If Not System.IO.File.GetLastWriteTime(pers) = System.IO.File.GetLastWriteTime(pers2) Then
                        Try
                            File.Copy(pers, pers2, True)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    File.Copy(pers, pers2, True)
                End If
            Catch ex As Exception
            End Try
            '----------------------
            Try
                nomesolo = "InOut.s3db"
                pers = destinazione & "\" & nomesolo
                pers2 = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & nomesolo
                If IO.File.Exists(pers2) Then
                    If Not System.IO.File.GetLastWriteTime(pers) = System.IO.File.GetLastWriteTime(pers2) Then
                        Try
                            File.Copy(pers, pers2, True)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    File.Copy(pers, pers2, True)
                End If
            Catch ex As Exception
            End Try
            '-------------------------------
            Try
                nomesolo = "Salvati.s3db"
                pers = destinazione & "\" & nomesolo
                pers2 = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & nomesolo
                If IO.File.Exists(pers2) Then
                    If Not System.IO.File.GetLastWriteTime(pers) = System.IO.File.GetLastWriteTime(pers2) Then
                        Try
                            File.Copy(pers, pers2, True)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    File.Copy(pers, pers2, True)
                End If
            Catch ex As Exception
            End Try
            '-------------------------------
            Try
                nomesolo = "Errori.s3db"
                pers = destinazione & "\" & nomesolo
                pers2 = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & nomesolo
                If IO.File.Exists(pers2) Then
                    If Not System.IO.File.GetLastWriteTime(pers) = System.IO.File.GetLastWriteTime(pers2) Then
                        Try
                            File.Copy(pers, pers2, True)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    File.Copy(pers, pers2, True)
                End If
            Catch ex As Exception
            End Try
            '-------------------------
            Try
                ' The day is not zero-padded: on day 5 the file is "5.csv" inside the year-month
                ' folder built above.
                nomesolo = CStr(Today.Day) & ".csv"
                pers = destinazione & "\" & anno & "-" & mese2 & "\" & nomesolo
                pers2 = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & anno & "-" & mese2 & "\" & nomesolo
                If IO.File.Exists(pers2) Then
                    If Not System.IO.File.GetLastWriteTime(pers) = System.IO.File.GetLastWriteTime(pers2) Then
                        Try
                            File.Copy(pers, pers2, True)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    Try
                        File.Copy(pers, pers2, True)
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception

            End Try
            '------------------------------------
            Try
                ' The file name is taken from yesterday's date first. The folder is then stepped
                ' back a month only on day 1. Example: on day 1 of month 03, the file is the last
                ' day of the previous month, and "03" becomes 2 and then "02".
                nomesolo = CStr(Today.AddDays(-1).Day) & ".csv"
                If Today.Day = 1 Then
                    mese2 = CStr(mese2 - 1)
                    If mese2.Length = 1 Then mese2 = "0" & mese2
                End If
                ' In January, "01" minus 1 gives "0", which is padded to "00". Compared with 0,
                ' that string counts as the number zero, so the month becomes 12 and the year
                ' drops by one. These changes to anno and mese2 last until the end of the method,
                ' and no later step reads them.
                If mese2 = 0 Then
                    mese2 = CStr(12)
                    anno = CStr(anno - 1)
                End If
                pers = destinazione & "\" & anno & "-" & mese2 & "\" & nomesolo
                pers2 = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\" & anno & "-" & mese2 & "\" & nomesolo
                If IO.File.Exists(pers2) Then
                    If Not System.IO.File.GetLastWriteTime(pers) = System.IO.File.GetLastWriteTime(pers2) Then
                        Try
                            File.Copy(pers, pers2, True)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    Try
                        File.Copy(pers, pers2, True)
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
                ' Opening with append False replaces the file, so Errorebk.txt holds only the
                ' latest error written by either Catch.
                Dim Errore As New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "Errorebk.txt", False)
                Dim nuovoerrore As String
                nuovoerrore = Now & " - Errore Backup giorno precedente- " & ex.ToString & vbCrLf
                Errore.WriteLine(nuovoerrore)
                Errore.Close()
            End Try
            '---------------------------------
            Try
                ' If the Commesse folder is missing or a new-file copy fails, the Catch ends this
                ' loop quietly and the remaining files in it are skipped.
                Dim info2 As New System.IO.DirectoryInfo(destinazione & "\Commesse")

                Dim filesZ() As System.IO.FileInfo = info2.GetFiles
                For Each fi2 As FileInfo In filesZ
                    nomesolo = fi2.Name
                    If Not nomesolo.IndexOf(".txt") = -1 Then
                        pers = backupAuto & "\BackupRilevatoreVirtuale\GiorniPresenze\Commesse\" & nomesolo
                        If IO.File.Exists(pers) Then
                            If Not fi2.LastWriteTime = System.IO.File.GetLastWriteTime(pers) Then
                                Try
                                    File.Copy(fi2.FullName, pers, True)
                                Catch ex As Exception
                                End Try
                            End If
                        Else
                            File.Copy(fi2.FullName, pers, True)
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' This is reached only by failures outside the inner Try blocks, such as a missing
            ' source month folder or an unusable backupAuto path.
            Dim Errore As New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "Errorebk.txt", False)
            Dim nuovoerrore As String
            nuovoerrore = Now & " - Errore Backup - " & ex.ToString & vbCrLf
            Errore.WriteLine(nuovoerrore)
            Errore.Close()
        End Try
    End Function
    ''' <summary>
    ''' Owner-drawn rows: red when the text holds " | ", "_AUTO" or "#"; else green when it holds
    ''' "*"; else orange when elencoscadenze2 contains the text followed by "="; else black. The
    ''' checks run in that order, so "x*_AUTO" draws red.
    ''' </summary>
    Private Sub ListBox1_DrawItem(ByVal sender As Object, _
      ByVal e As System.Windows.Forms.DrawItemEventArgs) _
      Handles ListBox1.DrawItem

        ' With an empty list, e.Index is -1 and Items(-1) throws. The Catch swallows that, along
        ' with any drawing error.
        Try
            ' Draw the background of the ListBox control for each item.
            e.DrawBackground()
            ' The font size comes from caratterelista, not from the control, so it should match
            ' the heights set in MeasureItem.
            Using myfont As New Drawing.Font(e.Font.FontFamily, CType(caratterelista, Single), e.Font.Style)
            ' Determine the color of the brush to draw each item based 
            ' on the index of the item to draw.
            If Not ListBox1.Items(e.Index).ToString.IndexOf(" | ") = -1 Or Not ListBox1.Items(e.Index).ToString.IndexOf("_AUTO") = -1 Or Not ListBox1.Items(e.Index).ToString.IndexOf("#") = -1 Then
                e.Graphics.DrawString((TryCast(sender, ListBox)).Items(e.Index).ToString(), myfont, Brushes.Red, e.Bounds)
            Else
                If Not ListBox1.Items(e.Index).ToString.IndexOf("*") = -1 Then
                    e.Graphics.DrawString((TryCast(sender, ListBox)).Items(e.Index).ToString(), myfont, Brushes.Green, e.Bounds)
                Else
                    ' Example: elencoscadenze2 containing "Rossi=..." makes the row "Rossi"
                    ' orange. Any row whose text is a prefix of a name listed there also matches.
                    If Not elencoscadenze2.IndexOf(ListBox1.Items(e.Index).ToString & "=") = -1 Then
                        e.Graphics.DrawString((TryCast(sender, ListBox)).Items(e.Index).ToString(), myfont, Brushes.Orange, e.Bounds)
                    Else
                        e.Graphics.DrawString((TryCast(sender, ListBox)).Items(e.Index).ToString(), myfont, Brushes.Black, e.Bounds)
                    End If
                End If
            End If
            End Using
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only sizes 10 and 12 get a height (16 and 18). Any other size keeps the height the control
    ''' proposes.
    ''' </summary>
    Private Sub listBox1_MeasureItem(ByVal sender As System.Object, ByVal e As _
       System.Windows.Forms.MeasureItemEventArgs) Handles ListBox1.MeasureItem
        If caratterelista = 10 Then
            e.ItemHeight = 16
        ElseIf caratterelista = 12 Then
            e.ItemHeight = 18
        End If
    End Sub
    Private Sub FotoConWebcamToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
FotoConWebcamToolStripMenuItem.Click
        ' The other menu handlers repeat this: stop Timer1 and drop TopMost before showing another
        ' form. Here the value written into Form6.TextBox2 after Show is what differs.
        Timer1.Stop()
        Me.TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "9"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The message text is read from the node root/<form name>/Msg6 of XmlDoc. If that node is
        ' missing, SelectSingleNode returns Nothing and InnerText throws.
        MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg6").InnerText.Trim())
    End Sub

    Private Sub DimensioniMonitorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
DimensioniMonitorToolStripMenuItem.Click
        Timer1.Stop()
        Me.TopMost = False
        Form18.ShowDialog()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' tastierino records whether Form20 is open, and each click flips it, opening or closing
        ' the form.
        If tastierino = True Then
            Form20.Close()
            tastierino = False
        Else
            tastierino = True
            Form20.Show()
        End If
    End Sub
    ''' <summary>
    ''' A one-shot timer: it stops itself at once. Whatever starts it again decides when the next
    ''' check runs.
    ''' </summary>
    Private Sub Timer6_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer6.Tick
        Timer6.Stop()
        If okag2 = True Then
            rigeneraC(CStr(Today.Day), CStr(Today.Month), CStr(Today.Year))

        End If
        Dim sql As String
        Dim ds As DataSet
        ' Reads only the newest Timbrature row. If its first column differs from ultimoaggiornato,
        ' okag is set and the lists are rebuilt. With no rows, the indexing throws and okag is
        ' left as it was.
        sql = "SELECT * FROM [Timbrature] order by ID DESC LIMIT 1"
        ds = GestioneDB.Seleziona(sql, destinazione & "\InOut.s3db", "")
        Try

            If ultimoaggiornato <> ds.Tables(0).Rows(0).Item(0).ToString Then okag = True
        Catch ex As Exception
        End Try
        If okag = True Then

            ' The RichTextBox always starts with avvisonline. A "SCADENZE" section is added only
            ' when elencoscadenze is not empty after rigenera.
            rigenera(CStr(Today.Day), CStr(Today.Month), CStr(Today.Year))

            If elencoscadenze <> "" Then
                RichTextBox1.Text = avvisonline & vbCrLf & vbCrLf & "SCADENZE" & vbCrLf & elencoscadenze
            Else
                RichTextBox1.Text = avvisonline
            End If
        End If
        ' okag is cleared only here, so without okag2 it stays True and rigenera runs again on the
        ' next tick.
        If okag2 = True Then
            okag2 = False
            okag = False
            popolalista("")
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        popolalista("")
    End Sub

    Private Sub Menu2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
Menu2.Click
        Timer1.Stop()
        Me.TopMost = False

        Form21.Show()

    End Sub

    Private Sub ImpronteDigitaliMemorizzazioneToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
ImpronteDigitaliMemorizzazioneToolStripMenuItem.Click
        Timer1.Stop()
        ' The marker file is written on the first visit, so è64.txt is read only once. That
        ' happens only if the marker is still missing. If è64.txt is missing, the StreamReader
        ' throws out of this handler.
        If Not File.Exists(Application.StartupPath & "\è642.txt") Then
            Dim letto3 As New StreamReader(Application.StartupPath & "\è64.txt")
            Dim daverificare As String
            daverificare = letto3.ReadLine
            letto3.Close()
            Dim nuovoerrore As New StreamWriter(Application.StartupPath & "\è642.txt")
            nuovoerrore.WriteLine("ok")
            nuovoerrore.Close()
            If daverificare = "vero" Then
            End If
        End If
        Me.TopMost = False
        ' Only these two exact FingerOp1 values set salvaimpronta and close Form25 before Form6 is
        ' shown.
        If FingerOp1 = "Si" Or FingerOp1 = "Si, mantieni finestra principale sempre aperta" Then
            salvaimpronta = True
            Form25.Close()
        End If
        Form6.Show()
        Form6.TextBox2.Text = "8"
    End Sub

    Private Sub ImpronteDigitaliOpzioniToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
ImpronteDigitaliOpzioniToolStripMenuItem.Click
        Timer1.Stop()

        Me.TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "88"


    End Sub

    Private Sub AggiuntaTimbraturaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
AggiuntaTimbraturaToolStripMenuItem.Click
        Timer1.Stop()
        ' When InOut is set, the handler shows the Msg8 text and returns before Form6 opens.
        ' Timer1 has already been stopped at that point.
        If InOut Then
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg8").InnerText.Trim())

            Exit Sub
        End If
        Me.TopMost = False

        Form6.Show()
        Form6.TextBox2.Text = "69"

    End Sub
    ''' <summary>
    ''' Prepares text for a SQL string literal. A single quote is doubled, and several quote-like
    ''' characters also become two single quotes. Example: "l'ora" gives "l''ora".
    ''' </summary>
    Public Function Rimpiazza(ByVal newtesto As String) As String
        Dim ris As String
        ris = Replace(newtesto, "'", "''")
        ris = Replace(ris, "`", "''")
        ris = Replace(ris, "ˆ", "''")
        ris = Replace(ris, "‘", "''")
        ris = Replace(ris, "’", "''")
        ' This runs after the quote replacements, so "a^b" becomes a"b and the new double quote is
        ' not touched.
        ris = Replace(ris, "^", Chr(34))

        ' Backslashes are removed. "<" and ">" are removed only with a space on each side: "a < b"
        ' gives "ab" while "a<b" is left as it is.
        ris = Replace(ris, "\", "")
        ris = Replace(ris, " < ", "", , , CompareMethod.Text)
        ris = Replace(ris, " > ", "", , , CompareMethod.Text)
        Return ris

    End Function
    ''' <summary>
    ''' One-shot: shows and centers LinkLabel2 unless VersioneGiusta or solocodice is set.
    ''' </summary>
    Private Sub Timer7_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _
Timer7.Tick
        Timer7.Stop()
        If VersioneGiusta = True Then Exit Sub
        If solocodice Then Exit Sub
        LinkLabel2.Visible = True
        centra(LinkLabel2)

    End Sub
    Public Sub AggiorniamoLOra()
        Try
            ' oradesso is cleared before the query starts. Any exception from creating or
            ' connecting the client is swallowed, so callers see no error.
            oradesso = Nothing
            Dim TimeClient As New InternetTime.SNTPClient("ntp1.inrim.it")
            TimeClient.Connect(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub UsciteAutomaticheToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
UsciteAutomaticheToolStripMenuItem.Click
        ' Same pattern as the other Form6 menu handlers, with "12" written into TextBox2.
        Timer1.Stop()
        Me.TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "12"

    End Sub
End Class
