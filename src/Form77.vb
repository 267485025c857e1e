Public Class Form77

    Private Sub Form77_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' As in Form16: the employee is found from the password left in Form1.TextBox1, which is
        ' cleared here so the next opening needs it typed again.
        Form1.TextBox1.Text = ""
        Form1.riparti()
    End Sub

    Private Sub Form77_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The employee's view (Form1.controllaDettaglio) cannot change the dates: a month from today.
        MaskedTextBox1.Text = Form1.datacompleta(Today)
        MaskedTextBox2.Text = Form1.datacompleta(Today.AddMonths(1))
    End Sub

    ''' <summary>
    ''' Shows the shifts of [TurnazioneImportata] from Dal to Al. When Form1.TextBox1 holds the
    ''' personal password of one person, only the days whose Turno1, Turno2 or Turno3 names that
    ''' person are shown, with the shift; otherwise (the administrator) every row.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim dal, al As Date
        If Not Date.TryParseExact(MaskedTextBox1.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dal) Or
           Not Date.TryParseExact(MaskedTextBox2.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, al) Then
            MsgBox("Inserire le date nel formato gg/mm/aaaa")
            Exit Sub
        End If
        Dim db As String = Form1.destinazione & "\DB.s3db"
        Dim dalTesto As String = dal.ToString("yyyy-MM-dd")
        Dim finoA As String = al.AddDays(1).ToString("yyyy-MM-dd")
        Dim ds As DataSet
        Dim persona As DataSet = GestioneDB.SelezionaP("SELECT Nominativo FROM [Elenco] WHERE Password = @p0 AND Password <> ''", db, Form1.TextBox1.Text.ToUpper)
        If persona.Tables.Count > 0 AndAlso persona.Tables(0).Rows.Count = 1 Then
            Dim nome As String = "%" & persona.Tables(0).Rows(0)(0).ToString & "%"
            Me.Text = "Turni - " & persona.Tables(0).Rows(0)(0).ToString
            ds = GestioneDB.SelezionaP("SELECT strftime('%d/%m/%Y', Data) AS Giorno, Azienda, CASE WHEN Turno1 LIKE @p0 THEN 'Turno 1' WHEN Turno2 LIKE @p0 THEN 'Turno 2' ELSE 'Turno 3' END AS Turno FROM [TurnazioneImportata] WHERE Data >= @p1 AND Data < @p2 AND (Turno1 LIKE @p0 OR Turno2 LIKE @p0 OR Turno3 LIKE @p0) ORDER BY Data", db, nome, dalTesto, finoA)
        Else
            ds = GestioneDB.SelezionaP("SELECT strftime('%d/%m/%Y', Data) AS Giorno, Azienda, Turno1, Turno2, Turno3 FROM [TurnazioneImportata] WHERE Data >= @p0 AND Data < @p1 ORDER BY Data, Azienda", db, dalTesto, finoA)
        End If
        If ds.Tables.Count > 0 Then DataGridView1.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' Imports a shift plan: a text file (";"-separated, as the program's CSV files) with a line
    ''' "Azienda;dd/MM/yyyy;Turno1;Turno2;Turno3" for each site and day, each shift naming its
    ''' people. Lines without a date (a heading) are skipped; a site and day already there are
    ''' replaced. Data is kept as "yyyy-MM-dd", which the DateTime column reads back.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim file As String
        Using apri As New OpenFileDialog
            apri.Filter = "File CSV (*.csv;*.txt)|*.csv;*.txt|Tutti i file (*.*)|*.*"
            If apri.ShowDialog() <> DialogResult.OK Then Exit Sub
            file = apri.FileName
        End Using
        Dim db As String = Form1.destinazione & "\DB.s3db"
        Dim importati As Integer = 0
        Try
            For Each riga As String In IO.File.ReadAllLines(file, System.Text.Encoding.Default)
                Dim campi() As String = riga.Split(";"c)
                Dim giorno As Date
                If campi.Length < 3 OrElse campi(0).Trim = "" OrElse Not Date.TryParseExact(campi(1).Trim, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, giorno) Then Continue For
                ReDim Preserve campi(4)
                GestioneDB.AggiornaP("DELETE FROM [TurnazioneImportata] WHERE Azienda = @p0 AND Data = @p1", db, campi(0).Trim, giorno.ToString("yyyy-MM-dd"))
                GestioneDB.AggiornaP("INSERT INTO [TurnazioneImportata] (Azienda, Data, Turno1, Turno2, Turno3) VALUES (@p0, @p1, @p2, @p3, @p4)", db, campi(0).Trim, giorno.ToString("yyyy-MM-dd"), If(campi(2), "").Trim, If(campi(3), "").Trim, If(campi(4), "").Trim)
                importati += 1
            Next
        Catch ex As Exception
            MsgBox("Errore nell'importazione: " & ex.Message)
        End Try
        MsgBox("Giorni importati: " & importati)
        Button2.PerformClick()
    End Sub
End Class
