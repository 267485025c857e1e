Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' Karon (Op.txt karonn): the MAC address sent as the station's id with each upload.
    Private macKaron As String
    ' Day on which Timer43 last mailed yesterday's present list.
    Private ultimaMailPresenti As Date

#Region "Menu"

    ''' <summary>
    ''' Amministratore and Dati Criptati only open their drop-down. Timer1, which gives the focus
    ''' back to TextBox1 every second, stops here as in every item below them, so that nothing
    ''' takes the focus from the open drop-down; it starts again when the chosen form closes
    ''' (riparti) or at the next stamp.
    ''' </summary>
    Private Sub AmministratoreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AmministratoreToolStripMenuItem.Click, DatiCriptatiToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
    End Sub

    Private Sub BloccoOrariDiIngressoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BloccoOrariDiIngressoToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "33"
    End Sub

    Private Sub OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "39"
    End Sub

    Private Sub InserimentoAssenzeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InserimentoAssenzeToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "43"
    End Sub

    Private Sub LetturaQRCodeTramiteWebcamToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LetturaQRCodeTramiteWebcamToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "45"
    End Sub

    Private Sub BackupAutomaticoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackupAutomaticoToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "47"
    End Sub

    Private Sub MailRiepilogoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MailRiepilogoToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "61"
    End Sub

    Private Sub TimbraturaConSelezioneNominativoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TimbraturaConSelezioneNominativoToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "62"
    End Sub

    Private Sub LettoreNFCUFRToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LettoreNFCUFRToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "70"
    End Sub

    Private Sub AlertCommesseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlertCommesseToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "71"
    End Sub

    Private Sub GestioneCreditiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GestioneCreditiToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "72"
    End Sub

    ''' <summary>
    ''' Sends the stamps, jobs and photos not yet uploaded to InOut now, as Form1_Load does at
    ''' start, and checks the last 31 days for records missing there (once a day). Without InOut
    ''' nothing is sent, as at a stamp.
    ''' </summary>
    Private Sub InvioDatiInOutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InvioDatiInOutToolStripMenuItem.Click
        If Not InOut Then Exit Sub
        Maino(True)
        ControllaIDatiCaricati()
    End Sub

    ''' <summary>
    ''' PC-Net: the MySQL import that runs at start (people into [Elenco], today's bookings into
    ''' [Consentiti]), run now; the bookings are then reloaded so they apply at once.
    ''' </summary>
    Private Sub AggiornamentoManualeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AggiornamentoManualeToolStripMenuItem.Click
        PcNetScarico()
        aggConsentiti()
    End Sub

    ''' <summary>
    ''' Bridetor&amp;Solrevan: the stamps of InOut.s3db [Timbrature] into a CSV file the user
    ''' chooses, in the way Button16 exports the staff list.
    ''' </summary>
    Private Sub EsportazioneDatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EsportazioneDatiToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        SFD.FileName = "Timbrature"
        If SFD.ShowDialog() = DialogResult.OK Then
            Dim ds As DataSet = GestioneDB.Seleziona("SELECT CodDip, Nome, IO, locale FROM [Timbrature] ORDER BY ID", destinazione & "\InOut.s3db", "")
            Dim righe As New List(Of String) From {"Codice;Nominativo;E/U;DataOra"}
            If ds.Tables.Count > 0 Then
                For Each riga As DataRow In ds.Tables(0).Rows
                    righe.Add(riga(0).ToString & ";" & riga(1).ToString & ";" & riga(2).ToString & ";" & riga(3).ToString)
                Next
            End If
            System.IO.File.WriteAllLines(SFD.FileName, righe)
        End If
        riparti()
    End Sub

    ''' <summary>
    ''' The vendor's web site, opened as LinkLabel4 opens its page. Without a browser nothing
    ''' happens.
    ''' </summary>
    Private Sub GuidaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GuidaToolStripMenuItem.Click
        Try
            System.Diagnostics.Process.Start("http://www.softwarehouse.example/")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' velvotor: Form77 on its admin side, where Button1 imports the shift plan; a person who
    ''' opens it with their password only sees their own shifts.
    ''' </summary>
    Private Sub ImportaTurniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportaTurniToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form77.Show()
    End Sub

#End Region

#Region "Buttons"

    ' CPTalnetec: the names of the InOut account.
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        Timer1.Stop()
        TopMost = False
        Form59.Show()
    End Sub

    ''' <summary>
    ''' gardenia with eventi.txt: the event of the next stamp. esegui puts it in the stamp's Note,
    ''' which the upload sends as evento_id, and clears it.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        Timer1.Stop()
        TopMost = False
        eventoGardenia = InputBox("Codice evento", Button19.Text, eventoGardenia).Trim
        riparti()
    End Sub

    ''' <summary>
    ''' tastiera.txt / tastiera2.txt: the on-screen keyboard, as Button8 opens it; Timer1 keeps
    ''' the focus on TextBox1, so the keys go there.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click, Button202.Click
        If oskProcess Is Nothing OrElse oskProcess.HasExited Then
            Try
                oskProcess = Process.Start("osk")
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' SelezioneNominativi.txt "Si": the person picks their name instead of typing the code, and
    ''' esegui stamps the code of that name.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        Dim lista As New ListBox With {.Font = Button26.Font}
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Nominativo FROM [Elenco] ORDER BY Nominativo", destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then
            For Each riga As DataRow In ds.Tables(0).Rows
                lista.Items.Add(riga(0).ToString)
            Next
        End If
        Dim scelta As Form = finestra(Button26.Text, lista)
        AddHandler lista.Click, Sub()
                                    If lista.SelectedItem Is Nothing Then Exit Sub
                                    Dim nome As String = lista.SelectedItem.ToString
                                    scelta.Close()
                                    esegui(False, nome)
                                    ' esegui put the code in TextBox1, which started Timer3 as a
                                    ' typed code does: the stamp is already made.
                                    Timer3.Stop()
                                    fatto = False
                                End Sub
    End Sub

    ''' <summary>
    ''' CP: restarts the badge-reader programs as Form1_Load does with avvialtri.txt (the running
    ''' RilevatoreVirtuale2/3 are ended, the first two programs listed are started).
    ''' </summary>
    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click
        If Not System.IO.File.Exists(Application.StartupPath & "\avvialtri.txt") Then Exit Sub
        For Each nome As String In {"RilevatoreVirtuale2", "RilevatoreVirtuale3"}
            For Each processo As Process In Process.GetProcessesByName(nome)
                Try
                    processo.Kill()
                    processo.WaitForExit()
                Catch ex As Exception
                End Try
            Next
        Next
        For Each programma As String In System.IO.File.ReadAllLines(Application.StartupPath & "\avvialtri.txt").Take(2)
            Try
                Process.Start(New ProcessStartInfo(programma) With {.WindowStyle = ProcessWindowStyle.Minimized, .CreateNoWindow = True})
            Catch ex As Exception
            End Try
        Next
    End Sub

    ' The job summary in GroupBox4, rebuilt now rather than at the next Timer51 tick.
    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        popolalistacommesse()
    End Sub

    ' Presentiintemporeale.txt: the people present as [PresentiInTempoReale] holds them now.
    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        inseriscitemporeale("")
        Dim griglia As New DataGridView With {.ReadOnly = True, .AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Nominativo, DataOra, Sede FROM [PresentiInTempoReale] ORDER BY Nominativo", destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then griglia.DataSource = ds.Tables(0)
        finestra(Button32.Text, griglia)
    End Sub

    ''' <summary>
    ''' drarelin: the person chooses Entrata or Uscita first, then types the code; esegui takes
    ''' the direction from iodrarelinr and hides Panel1 again.
    ''' </summary>
    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click, Button34.Click
        iodrarelinr = If(sender Is Button33, "I", "O")
        Panel1.Visible = True
        centra(Panel1)
        TextBox1.Focus()
    End Sub

    ' CP with green.txt: the green pass check, which stamps the person when the pass is valid.
    Private Sub Button37_Click(sender As Object, e As EventArgs) Handles Button37.Click
        Timer1.Stop()
        TopMost = False
        Form78.Show()
    End Sub

    ''' <summary>
    ''' A plain window in front of Form1 for a list or a table that has no form of its own
    ''' (Button26, Button32). Timer1 stops while it is open and riparti restarts it.
    ''' </summary>
    Private Function finestra(ByVal titolo As String, ByVal contenuto As Control) As Form
        Timer1.Stop()
        TopMost = False
        Dim f As New Form With {.Text = titolo, .StartPosition = FormStartPosition.CenterScreen, .Size = New Drawing.Size(500, 600)}
        contenuto.Dock = DockStyle.Fill
        f.Controls.Add(contenuto)
        AddHandler f.FormClosed, Sub() riparti()
        f.Show(Me)
        Return f
    End Function

#End Region

#Region "Timers"

    ' Live InOut view: the list is rebuilt when aggLista2 has found other people present.
    Private Sub Timer15_Tick(sender As Object, e As EventArgs) Handles Timer15.Tick
        If listatotinout Is Nothing OrElse listatotinout = ultimoPresenti Then Exit Sub
        ultimoPresenti = listatotinout
        popolalista("")
    End Sub

    ''' <summary>
    ''' The identity photo shown at a stamp goes after five seconds, and the notice box comes
    ''' back unless the screen size or the customer option keeps it hidden (Form1_Load).
    ''' </summary>
    Private Sub Timer20_Tick(sender As Object, e As EventArgs) Handles Timer20.Tick
        Timer20.Stop()
        PictureBox2.Visible = False
        If PictureBox2.Image IsNot Nothing Then PictureBox2.Image.Dispose()
        PictureBox2.Image = Nothing
        GroupBox2.Visible = Screen.PrimaryScreen.Bounds.Height > 660 And OpzioneCliente <> "telvivik" And Not {"aru", "fenrito", "castaldo", "drarelin", "Caserma"}.Contains(opzioneX)
    End Sub

    ' Draderex: the Artemide import again, every 5 minutes (6 hours with Monti.txt).
    Private Sub Timer23_Tick(sender As Object, e As EventArgs) Handles Timer23.Tick
        ControllaDraderex()
    End Sub

    ''' <summary>
    ''' bluetooth: a scanner types the code one key at a time and TextBox1_TextChanged restarts
    ''' this timer at each key; 2.2 seconds after the last one the code is taken as Timer24 takes a
    ''' code of variable length. An empty box (after a stamp) is left alone.
    ''' </summary>
    Private Sub Timer32_Tick(sender As Object, e As EventArgs) Handles Timer32.Tick
        Timer32.Stop()
        If TextBox1.Text = "" Or TextBox1.ReadOnly Then Exit Sub
        Timer24_Tick_1(sender, e)
    End Sub

    ' sincronizza.txt: the copy to the shared folder every five minutes (restarted by each stamp).
    Private Sub Timer35_Tick(sender As Object, e As EventArgs) Handles Timer35.Tick
        vaiDiSincro()
    End Sub

    ' The staff list from InOut: hourly with SincroEl (Timer36), every 5 minutes with AggFre.txt.
    Private Sub Timer36_Tick(sender As Object, e As EventArgs) Handles Timer36.Tick, Timer37.Tick
        If InOut Then AggiornaElencoInOut()
    End Sub

    ' ogni10.txt: the list every 10 minutes in place of Timer5's 30 seconds.
    Private Sub Timer38_Tick(sender As Object, e As EventArgs) Handles Timer38.Tick
        popolalista("")
    End Sub

    ' As Timer27 for the third LED.
    Private Sub Timer40_Tick(sender As Object, e As EventArgs) Handles Timer40.Tick
        Timer40.Stop()
        Dim rosso As Integer = If(ledsempreacceso, 255, 0)
        If rgb3 Is Nothing Then
            rgb3V2.SetRGBValue(rosso, 0, 0)
        Else
            rgb3.SetRGBValue(rosso, 0, 0)
        End If
    End Sub

    ' As Timer28 for the fourth LED.
    Private Sub Timer41_Tick(sender As Object, e As EventArgs) Handles Timer41.Tick
        Timer41.Stop()
        Dim rosso As Integer = If(ledsempreacceso, 255, 0)
        If rgb4 Is Nothing Then
            rgb4V2.SetRGBValue(rosso, 0, 0)
        Else
            rgb4.SetRGBValue(rosso, 0, 0)
        End If
    End Sub

    ' CP: the guests added at the terminal ([ElencoOspiti]) go to the InOut account.
    Private Sub Timer42_Tick(sender As Object, e As EventArgs) Handles Timer42.Tick
        If InOutID = "" Then Exit Sub
        Dim carica As New MyDelegate(AddressOf CaricaNomi)
        carica.BeginInvoke(InOutID, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' MailAddress.txt: once a day yesterday's day file goes as "Elenco Presenti" to the addresses
    ''' of its first line.
    ''' </summary>
    Private Sub Timer43_Tick(sender As Object, e As EventArgs) Handles Timer43.Tick
        If ultimaMailPresenti = Today Then Exit Sub
        ultimaMailPresenti = Today
        allegatino = fileDelGiorno(Today.AddDays(-1))
        If Not System.IO.File.Exists(allegatino) Or Not System.IO.File.Exists(Application.StartupPath & "\MailAddress.txt") Then Exit Sub
        Dim indirizzi As String = System.IO.File.ReadAllLines(Application.StartupPath & "\MailAddress.txt")(0)
        mailpresentiieri(indirizzi, allegatino)
    End Sub

    ' The privacy or credit notice of a stamp gives way to the usual notices after 10 seconds.
    Private Sub Timer46_Tick(sender As Object, e As EventArgs) Handles Timer46.Tick
        Timer46.Stop()
        If elencoscadenze <> "" Then
            RichTextBox1.Text = avvisonline & vbCrLf & vbCrLf & "SCADENZE" & vbCrLf & elencoscadenze
        Else
            RichTextBox1.Text = avvisonline
        End If
    End Sub

    ''' <summary>
    ''' lorrano: 15 minutes after a stamp (columns 2 and 3 of matricetelica, set by esegui) the
    ''' person must have registered a job ([CommesseInOut] since the stamp); if not, the mail
    ''' "Commessa non registrata" goes to IndirizzoLorrano.txt with OggettoLorrano.txt's text and
    ''' the name. Each stamp is checked once.
    ''' </summary>
    Private Sub Timer49_Tick(sender As Object, e As EventArgs) Handles Timer49.Tick
        For riga As Integer = 0 To numerorighetelica - 1
            If matricetelica(riga, 3) = "" OrElse Now < CDate(matricetelica(riga, 3)) Then Continue For
            Dim timbratura As Date = CDate(matricetelica(riga, 2))
            matricetelica(riga, 2) = ""
            matricetelica(riga, 3) = ""
            Dim registrata As Boolean = False
            Dim ds As DataSet = GestioneDB.SelezionaP("SELECT Data FROM [CommesseInOut] WHERE CodDip = @p0", destinazione & "\InOut.s3db", matricetelica(riga, 0))
            If ds.Tables.Count > 0 Then
                For Each commessa As DataRow In ds.Tables(0).Rows
                    If IsDate(commessa(0)) AndAlso CDate(commessa(0)) >= timbratura Then registrata = True
                Next
            End If
            If Not registrata Then Module3.Mailtelica(mailtelica, testotelica & " " & matricetelica(riga, 1))
        Next
    End Sub

    ' OpCommessa.txt: the job summary every 10 minutes.
    Private Sub Timer51_Tick(sender As Object, e As EventArgs) Handles Timer51.Tick
        popolalistacommesse()
    End Sub

    ' Live InOut view: the people present online and the account's notice, on a pool thread.
    Private Sub Timer52_Tick(sender As Object, e As EventArgs) Handles Timer52.Tick
        Dim leggi As New MyDelegate(AddressOf aggInOutEl)
        leggi.BeginInvoke("", Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' karonn (Form1_Load): the stamps not yet sent go to the Karon service every four minutes,
    ''' as often as TimerGardenia asks for the configuration. Its address and the station and
    ''' school IDs are the ones gardenia keeps in the [Gardenia] row; the MAC address is the id.
    ''' </summary>
    Sub avviaKaron()
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT URL, Timbratore_ID, Scuola_ID FROM [Gardenia] WHERE ID = 1", destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            urlKaron = ds.Tables(0).Rows(0)(0).ToString
            timbratore_IDKaron = ds.Tables(0).Rows(0)(1).ToString
            scuola_IDKaron = ds.Tables(0).Rows(0)(2).ToString
        End If
        macKaron = macStazione()
        TimerKaron = New System.Windows.Forms.Timer(components)
        TimerKaron.Interval = TimerGardenia.Interval
        TimerKaron.Start()
    End Sub

    Private Sub TimerKaron_Tick(sender As Object, e As EventArgs) Handles TimerKaron.Tick
        vaiDiKaron(macKaron)
    End Sub

    ' Presentiintemporeale.txt: the table of the people present every 3 minutes.
    Private Sub TimerPresentiInTempoReale_Tick(sender As Object, e As EventArgs) Handles TimerPresentiInTempoReale.Tick
        inseriscitemporeale("")
    End Sub

    ' gardenia: the station's configuration asked again every 4 minutes.
    Private Sub TimerGardenia_Tick(sender As Object, e As EventArgs) Handles TimerGardenia.Tick
        gardenia2()
    End Sub

    ''' <summary>
    ''' telvivik: after its stamp the terminal is hidden and free to close (prova "1") for the
    ''' program that called it; if that program has not closed it within two hours, it closes.
    ''' </summary>
    Private Sub TimerTelvivik_Tick(sender As Object, e As EventArgs) Handles TimerTelvivik.Tick
        TimerTelvivik.Stop()
        Close()
    End Sub

#End Region

End Class
