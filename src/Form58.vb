Public Class Form58

    Private Sub Form58_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The "Corsi" menu stopped the main timer before opening this window.
        Form1.riparti()
    End Sub

    Private Sub Form58_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Form1_Load creates [Corsi] only for spaziozenrator; "Creazione Nuovo Corso" is in every menu.
        If GestioneDB.controlla("SELECT * FROM [Corsi]", Form1.destinazione & "\DB.s3db") = False Then
            GestioneDB.Aggiorna("CREATE TABLE [Corsi] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [CodiceCorso] VARCHAR(8) NOT NULL, [Titolo] varchar(25) NOT NULL, [Data] varchar(10) NOT NULL);", Form1.destinazione & "\DB.s3db", "")
        End If
        aggiorna()
    End Sub

    ''' <summary>
    ''' Shows the courses and puts today's one in the notices box at once, as the option's own
    ''' reader does (avvisizenrator, avvisichiossetto).
    ''' </summary>
    Sub aggiorna()
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [Corsi] ORDER BY ID DESC", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then DataGridView1.DataSource = ds.Tables(0)
        Form1.avvisizenrator()
        Form1.avvisichiossetto()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Data is "dd/MM/yyyy", the text the readers compare with today's date.
        Dim giorno As Date
        If TextBox1.Text.Trim = "" Or TextBox2.Text.Trim = "" Then
            MsgBox("Inserire il codice e il titolo del corso")
            Exit Sub
        End If
        If Not Date.TryParseExact(MaskedTextBox1.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, giorno) Then
            MsgBox("Inserire la data nel formato gg/mm/aaaa")
            Exit Sub
        End If
        Try
            GestioneDB.AggiornaP("INSERT INTO [Corsi] (CodiceCorso, Titolo, Data) VALUES (@p0, @p1, @p2)", Form1.destinazione & "\DB.s3db", TextBox1.Text.Trim, TextBox2.Text.Trim, Form1.datacompleta(giorno))
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
        End Try
        aggiorna()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        GestioneDB.AggiornaP("DELETE FROM [Corsi] WHERE ID = @p0", Form1.destinazione & "\DB.s3db", DataGridView1.CurrentRow.Cells("ID").Value)
        aggiorna()
    End Sub
End Class
