Public Class Form39
    ' Codice and Nominativo of [Elenco], in the order of ComboBox1.
    Private elenco As DataTable

    Private Sub Form39_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form39_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Codice, Nominativo FROM [Elenco] ORDER BY Nominativo", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then elenco = ds.Tables(0) Else elenco = New DataTable
        For Each riga As DataRow In elenco.Rows
            ComboBox1.Items.Add(riga("Nominativo").ToString)
        Next
        ComboBox2.SelectedIndex = 0
        ' Form1_Load reads ConsentitiSempre; any value other than "Si" is shown as no.
        If Form1.ConsentitiSempre = "Si" Then
            ComboBox3.Text = "Si"
        Else
            ComboBox3.Text = "No"
        End If
        aggiorna()
    End Sub

    ''' <summary>
    ''' Shows the bookings, newest first, and has Form1 load them again (aggConsentiti): the check
    ''' at the stamp is on only while the table has rows.
    ''' </summary>
    Sub aggiorna()
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Consentiti.ID, Consentiti.Data, Consentiti.Ingresso, Consentiti.Uscita, Consentiti.Codice, Elenco.Nominativo, Consentiti.UscitaBloccata FROM [Consentiti] LEFT JOIN [Elenco] ON Consentiti.Codice = Elenco.Codice ORDER BY Consentiti.ID DESC", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then DataGridView1.DataSource = ds.Tables(0)
        Form1.aggConsentiti()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The person may stamp on that day from Ingresso to Uscita ("HH:mm"); Data is "dd/MM/yyyy"
        ' as controllaconsentiti looks it up.
        If ComboBox1.SelectedIndex < 0 Then
            MsgBox("Selezionare il nominativo")
            Exit Sub
        End If
        If Not orarioValido(MaskedTextBox1.Text) Or Not orarioValido(MaskedTextBox2.Text) Then
            MsgBox("Inserire gli orari nel formato hh:mm")
            Exit Sub
        End If
        Try
            GestioneDB.AggiornaP("INSERT INTO [Consentiti] (Data, Ingresso, Uscita, Codice, UscitaBloccata) VALUES (@p0, @p1, @p2, @p3, @p4)", Form1.destinazione & "\DB.s3db",
                Form1.datacompleta(DateTimePicker1.Value), MaskedTextBox1.Text, MaskedTextBox2.Text, elenco.Rows(ComboBox1.SelectedIndex)("Codice").ToString, ComboBox2.Text)
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
        End Try
        aggiorna()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        GestioneDB.AggiornaP("DELETE FROM [Consentiti] WHERE ID = @p0", Form1.destinazione & "\DB.s3db", DataGridView1.CurrentRow.Cells("ID").Value)
        aggiorna()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The one row of [ConsentitiSempre]: "Si" lets a person with no booking that day stamp.
        Try
            GestioneDB.AggiornaP("UPDATE [ConsentitiSempre] SET Codice = @p0", Form1.destinazione & "\DB.s3db", ComboBox3.Text)
            Form1.ConsentitiSempre = ComboBox3.Text
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
        End Try
    End Sub

    Private Function orarioValido(ByVal testo As String) As Boolean
        Return Date.TryParseExact(testo, "HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Nothing)
    End Function

End Class
