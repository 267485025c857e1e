Public Class Form51

    Private Sub Form51_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Form6 opens this window after the menu stopped the main timer, so every close restarts it.
        Form1.riparti()
    End Sub

    Private Sub Form51_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The stamp finds a deadline by the person's Nominativo, so the names come from [Elenco].
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Nominativo FROM [Elenco] ORDER BY Nominativo", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then
            For Each riga As DataRow In ds.Tables(0).Rows
                ComboBox1.Items.Add(riga(0).ToString)
            Next
        End If
        aggiorna()
    End Sub

    ''' <summary>
    ''' Shows the deadlines and has Form1 read them again (vaidiscadenze): the notice is given at
    ''' the person's stamps from Preavviso days before the date through the date itself.
    ''' </summary>
    Sub aggiorna()
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [Scadenze] order by ID DESC", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then DataGridView1.DataSource = ds.Tables(0)
        Form1.vaidiscadenze()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim scadenza As Date
        Dim preavviso As Integer
        If ComboBox1.Text.Trim = "" Or TextBox3.Text.Trim = "" Then
            MsgBox("Inserire il nominativo e l'avviso")
            Exit Sub
        End If
        If Not Date.TryParseExact(MaskedTextBox1.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, scadenza) Then
            MsgBox("Inserire la data nel formato gg/mm/aaaa")
            Exit Sub
        End If
        If Not Integer.TryParse(TextBox2.Text, preavviso) OrElse preavviso < 0 Then
            MsgBox("Inserire i giorni di preavviso come numero intero")
            Exit Sub
        End If
        Try
            GestioneDB.AggiornaP("INSERT INTO [Scadenze] (Nominativo, Descrizione, Anno, mese, giorno, Preavviso, Avviso) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", Form1.destinazione & "\DB.s3db",
                ComboBox1.Text.Trim, TextBox1.Text.Trim, scadenza.Year, scadenza.Month, scadenza.Day, preavviso, TextBox3.Text.Trim)
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
        End Try
        aggiorna()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        GestioneDB.AggiornaP("DELETE FROM [Scadenze] WHERE ID = @p0", Form1.destinazione & "\DB.s3db", DataGridView1.CurrentRow.Cells("ID").Value)
        aggiorna()
    End Sub
End Class
