''' <summary>
''' Edits stamp alerts and their mail settings. Load fills the fields from the mail values Form1 has
''' loaded and fills the grid from [Alert]. Adding or deleting an alert rewrites [Alert] and then
''' calls Form1.aggAlert, while saving the mail settings writes row 1 of [MailAlert] and calls
''' Form1.aggMailAlert. Closing calls Form1.riparti.
''' </summary>
Public Class Form38

    Private Sub Form38_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form38_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both combos start on their first item, so a new alert never has an empty type or mail
        ' choice.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        TextBox2.Text = Form1.serverAlert
        ' A port of zero or less leaves the control's own default in place.
        If Form1.portaAlert > 0 Then NumericUpDown1.Value = Form1.portaAlert
        CheckBox1.Checked = Form1.sslAlert
        CheckBox2.Checked = Form1.autenticAlert
        TextBox3.Text = Form1.usernameAlert
        TextBox4.Text = Form1.passwordAlert
        TextBox5.Text = Form1.mailAlert
        TextBox6.Text = Form1.denominAlert
        TextBox7.Text = Form1.destinAlert
        TextBox8.Text = Form1.CC
        aggiorna()
    End Sub

    ''' <summary>
    ''' Fills DataGridView1 with the [Alert] rows.
    ''' </summary>
    Sub aggiorna()
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [Alert]", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then DataGridView1.DataSource = ds.Tables(0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' controllaAlert reads Inizio and Fine as "HH:mm", TipoTimbratura "Entrata"/"Uscita" and
        ' InvioMail "Si"/"No"; the stamp sees the new row at once through aggAlert.
        Dim ora As Date
        ' ora only receives the parse result; both boxes are checked because Or evaluates each
        ' side.
        If Date.TryParseExact(MaskedTextBox1.Text, "HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ora) = False Or Date.TryParseExact(MaskedTextBox2.Text, "HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ora) = False Then
            MsgBox("Orario non valido")
            Exit Sub
        End If
        GestioneDB.AggiornaP("INSERT INTO [Alert] (Inizio, Fine, Messaggio, TipoTimbratura, InvioMail) VALUES (@p0, @p1, @p2, @p3, @p4)", Form1.destinazione & "\DB.s3db", MaskedTextBox1.Text, MaskedTextBox2.Text, TextBox1.Text, ComboBox1.Text, ComboBox2.Text)
        aggiorna()
        Form1.aggAlert()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        ' The grid needs an ID column; after the delete, Form1 reloads the remaining alerts.
        GestioneDB.AggiornaP("DELETE FROM [Alert] WHERE ID = @p0", Form1.destinazione & "\DB.s3db", DataGridView1.CurrentRow.Cells("ID").Value)
        aggiorna()
        Form1.aggAlert()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The mail settings of all the alerts (also Alert Presenti and the forced exits): row 1 of
        ' [MailAlert], loaded again into Form1 by aggMailAlert.
        Dim ssl As String = "No"
        ' The flags are stored as the text "Si" or "No", not as booleans.
        If CheckBox1.Checked Then ssl = "Si"
        Dim autenticazione As String = "No"
        If CheckBox2.Checked Then autenticazione = "Si"
        ' Fixing ID at 1 with INSERT OR REPLACE keeps a single row, created on the first save and
        ' overwritten after that. Spaces are removed from the recipient and CC lists, and the port
        ' is stored as an Integer.
        GestioneDB.AggiornaP("INSERT OR REPLACE INTO [MailAlert] (ID, Server, Porta, SSL, Autenticazione, Username, Password, Mittente, Denominazione, Destinatario, CC) VALUES (1, @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)", Form1.destinazione & "\DB.s3db", TextBox2.Text.Trim, CInt(NumericUpDown1.Value), ssl, autenticazione, TextBox3.Text, TextBox4.Text, TextBox5.Text.Trim, TextBox6.Text, TextBox7.Text.Replace(" ", ""), TextBox8.Text.Replace(" ", ""))
        Form1.aggMailAlert()
    End Sub

End Class
