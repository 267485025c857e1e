Public Class Form57

    Private Sub Form57_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Form6 opens this window after the menu stopped the main timer, so every close restarts it.
        Form1.riparti()
    End Sub

    Private Sub Form57_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.SelectedIndex = 0
        aggiorna()
    End Sub

    ''' <summary>
    ''' Fills DataGridView1 with the [AlertPresenti] rows.
    ''' </summary>
    Sub aggiorna()
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [AlertPresenti]", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then DataGridView1.DataSource = ds.Tables(0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Timer29 reads the columns by position (Giorno "Lun".."Dom" or "Tutti", Ora "HH:mm",
        ' Messaggio, the first line of the mail) and mails the people present at that minute;
        ' aggAlertPresenti reloads them and starts it.
        Dim ora As Date
        If Date.TryParseExact(MaskedTextBox1.Text, "HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ora) = False Then
            MsgBox("Orario non valido")
            Exit Sub
        End If
        GestioneDB.AggiornaP("INSERT INTO [AlertPresenti] (Giorno, Ora, Messaggio) VALUES (@p0, @p1, @p2)", Form1.destinazione & "\DB.s3db", ComboBox1.Text, MaskedTextBox1.Text, TextBox1.Text)
        aggiorna()
        Form1.aggAlertPresenti()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        GestioneDB.AggiornaP("DELETE FROM [AlertPresenti] WHERE ID = @p0", Form1.destinazione & "\DB.s3db", DataGridView1.CurrentRow.Cells("ID").Value)
        aggiorna()
        Form1.aggAlertPresenti()
    End Sub
End Class
