Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "PC-Net"

    ''' <summary>
    ''' pc-net.txt: every five minutes the date shown in Label5 (built in Form1_Load) is the day's
    ''' again, and with conf_db.txt today's check-ins are imported from PC-Net once more.
    ''' </summary>
    Private Sub Timer17_Tick(sender As Object, e As EventArgs) Handles Timer17.Tick
        Label5.Text = Today.Day & "/" & Today.Month.ToString("00") & "/" & Today.Year
        If System.IO.File.Exists(Application.StartupPath & "\conf_db.txt") Then PcNetScarico()
    End Sub

    ' Started by a complete PcNetScarico: the windows it wrote are loaded, so they are checked.
    Private Sub Timer19_Tick(sender As Object, e As EventArgs) Handles Timer19.Tick
        Timer19.Stop()
        aggConsentiti()
    End Sub

    ''' <summary>
    ''' Opens the PC-Net database with the first four lines of conf_db.txt, read as PcNetScarico
    ''' reads them, and says whether it answered.
    ''' </summary>
    Private Sub ControlloConnessioneDBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControlloConnessioneDBToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Try
            Dim chiavi() As String = {"DB_NAME", "DB_USER", "DB_PASSWORD", "DB_HOST"}
            Dim v() As String = System.IO.File.ReadAllLines(Application.StartupPath & "\conf_db.txt").Take(4).Select(Function(riga, i) riga.Replace(chiavi(i), "").Replace(" ", "").Replace("=", "").Replace(";", "").Replace("""", "")).ToArray()
            Using conn As New MySql.Data.MySqlClient.MySqlConnection("server=" & v(3) & ";uid=" & v(1) & ";pwd=" & v(2) & ";database=" & v(0) & ";")
                conn.Open()
            End Using
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/MsgPcNet1").InnerText.Trim)
        Catch ex As Exception
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/MsgPcNet2").InnerText.Trim & vbCrLf & ex.Message)
        End Try
        riparti()
    End Sub

#End Region

#Region "Caserma"

    ''' <summary>
    ''' CasermaClient: every five minutes the stamps of this station that the server's InOut.s3db
    ''' (its path in dbserver.txt) does not have yet, the same code at the same local time, are
    ''' written there.
    ''' </summary>
    Private Sub TimerCasermaClient_Tick(sender As Object, e As EventArgs) Handles TimerCasermaClient.Tick
        Try
            If dbserver = "" OrElse Not System.IO.File.Exists(dbserver) Then Exit Sub
            Dim presenti As New List(Of String)
            For Each riga As DataRow In GestioneDB.Seleziona("SELECT CodDip, locale FROM [Timbrature]", dbserver, "").Tables(0).Rows
                presenti.Add(riga(0).ToString & ";" & riga(1).ToString)
            Next
            For Each riga As DataRow In GestioneDB.Seleziona("SELECT CodDip, Nome, GMT, IO, Dataora, locale, Note, Foto FROM [Timbrature] ORDER BY ID", destinazione & "\InOut.s3db", "").Tables(0).Rows
                If presenti.Contains(riga(0).ToString & ";" & riga(5).ToString) Then Continue For
                GestioneDB.AggiornaP("INSERT INTO [Timbrature] (CodDip, Nome, GMT, IO, Dataora, locale, Note, Foto) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", dbserver, riga.ItemArray)
            Next
        Catch ex As Exception
            annotaErrore("TimerCasermaClient", ex)
        End Try
    End Sub

    ''' <summary>
    ''' CasermaServer: every five minutes the day files of yesterday and today are rebuilt from
    ''' [Timbrature], where the clients write their stamps, and the list of the people present
    ''' follows.
    ''' </summary>
    Private Sub TimerCaserma_Tick(sender As Object, e As EventArgs) Handles TimerCaserma.Tick
        For Each giorno As Date In {Today.AddDays(-1), Today}
            rigenera(giorno.Day, giorno.Month, giorno.Year)
        Next
        popolalista("")
    End Sub

    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click
        stampaTurno(Today.AddDays(-1).AddHours(16), Today.AddHours(7), Button35.Text)
    End Sub

    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click
        stampaTurno(Today.AddHours(7), Today.AddHours(16), Button36.Text)
    End Sub

    ''' <summary>
    ''' Caserma: the stamps of [Timbrature] from inizio to fine (the 16:00-07:00 or the 07:00-16:00
    ''' shift), one a line with time, direction and name, in a print preview, which prints them.
    ''' With no printer installed the pages are saved as images instead.
    ''' </summary>
    Sub stampaTurno(ByVal inizio As Date, ByVal fine As Date, ByVal titolo As String)
        titolo = titolo.Replace(vbCrLf, " ").Trim
        Timer1.Stop()
        TopMost = False
        Dim righe As New List(Of String) From {titolo & "   " & datacompleta(Today), ""}
        Dim ds As DataSet = GestioneDB.SelezionaP("SELECT Nome, IO, locale FROM [Timbrature] WHERE locale LIKE @p0 OR locale LIKE @p1 ORDER BY ID", destinazione & "\InOut.s3db", datacompleta(inizio) & " %", datacompleta(fine) & " %")
        If ds.Tables.Count > 0 Then
            For Each riga As DataRow In ds.Tables(0).Rows
                Dim quando As Date
                If leggiDataOra(riga(2).ToString, quando) AndAlso quando >= inizio AndAlso quando < fine Then
                    righe.Add(quando.ToString("dd/MM HH:mm") & "   " & If(riga(1).ToString = "I", "Entrata", "Uscita") & "   " & riga(0).ToString)
                End If
            Next
        End If
        Dim documento As New Drawing.Printing.PrintDocument With {.DocumentName = titolo}
        Dim prossima As Integer = 0
        Dim disegna As Drawing.Printing.PrintPageEventHandler = Sub(s As Object, pagina As Drawing.Printing.PrintPageEventArgs)
                                                                    Dim y As Single = pagina.MarginBounds.Top
                                                                    Do While prossima < righe.Count AndAlso y + Font.Height <= pagina.MarginBounds.Bottom
                                                                        pagina.Graphics.DrawString(righe(prossima), Font, Brushes.Black, pagina.MarginBounds.Left, y)
                                                                        y += Font.GetHeight(pagina.Graphics)
                                                                        prossima += 1
                                                                    Loop
                                                                    pagina.HasMorePages = prossima < righe.Count
                                                                    If Not pagina.HasMorePages Then prossima = 0
                                                                End Sub
        If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
            ' No printer installed (under Mono, no CUPS queue): the A4 pages become images in the
            ' data folder, opened with the system's viewer.
            Dim nome As String = destinazione & "\" & titolo.Replace("/", "-").Replace(":", ".") & " " & Today.ToString("yyyy-MM-dd")
            Dim numero As Integer = 0
            Do
                numero += 1
                Using foglio As New Bitmap(827, 1169), g As Graphics = Graphics.FromImage(foglio)
                    g.Clear(Color.White)
                    Dim pagina As New Drawing.Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 627, 969), New Rectangle(0, 0, 827, 1169), Nothing)
                    disegna(documento, pagina)
                    foglio.Save(GestioneDB.percorsoLocale(nome & " " & numero & ".png"), Drawing.Imaging.ImageFormat.Png)
                    If Not pagina.HasMorePages Then Exit Do
                End Using
            Loop
            Try
                Process.Start(GestioneDB.percorsoLocale(nome & " 1.png"))
            Catch ex As Exception
            End Try
            riparti()
            Exit Sub
        End If
        AddHandler documento.PrintPage, disegna
        Dim anteprima As New PrintPreviewDialog With {.Document = documento, .WindowState = FormWindowState.Maximized}
        AddHandler anteprima.FormClosed, Sub() riparti()
        anteprima.Show(Me)
    End Sub

#End Region

End Class
