Public Class Form33

    ' The rules are read by Form1.elettrito at start and again when this form closes.
    Private Sub Form33_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.elettrito()
        Form1.riparti()
    End Sub

    Private Sub Form33_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The serial ports of this machine; another name (as the pseudo-terminal of a run) can be
        ' typed.
        Call New CommManager().SetPortNameValues(ComboBox3)
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [ComElettrico]", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            ComboBox3.Text = ds.Tables(0).Rows(0)(0).ToString
            CheckBox1.Checked = ds.Tables(0).Columns.Count > 1 AndAlso ds.Tables(0).Rows(0)(1).ToString = "Si"
        End If
        aggiorna()
    End Sub

    Sub aggiorna()
        DataGridView1.DataSource = GestioneDB.Seleziona("SELECT * FROM [Elettrico]", Form1.destinazione & "\DB.s3db", "").Tables(0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Elettrico columns in the order Scatenati2 and Form32.scatenati read them: Relè "1"/"2",
        ' TermineInSecondi, AzioneScatenante "Entrata"/"Uscita"/"Entrambe".
        Dim secondi As Integer
        If ComboBox1.Text = "" Or ComboBox2.Text = "" Or Not Integer.TryParse(TextBox1.Text, secondi) Then
            MsgBox("Indicare relè, durata in secondi (numero intero) e azione scatenante")
            Exit Sub
        End If
        GestioneDB.AggiornaP("INSERT INTO [Elettrico] ([Relè], [TermineInSecondi], [AzioneScatenante]) VALUES (@p0, @p1, @p2)", Form1.destinazione & "\DB.s3db", ComboBox1.Text, secondi, ComboBox2.Text)
        aggiorna()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        GestioneDB.AggiornaP("DELETE FROM [Elettrico] WHERE [ID] = @p0", Form1.destinazione & "\DB.s3db", DataGridView1.SelectedRows(0).Cells(0).Value)
        aggiorna()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' ComElettrico holds one row: the port of the relay board (Form32), or with relesingolo
        ' "Si" the port of the single relay pulsed at every entry and exit. No port: the
        ' Tinkerforge relays.
        GestioneDB.Aggiorna("DELETE FROM [ComElettrico]", Form1.destinazione & "\DB.s3db", "")
        If ComboBox3.Text.Trim <> "" Then
            GestioneDB.AggiornaP("INSERT INTO [ComElettrico] ([Codice]) VALUES (@p0)", Form1.destinazione & "\DB.s3db", ComboBox3.Text.Trim)
            ' Form1_Load adds the relesingolo column at the start after the one that created the
            ' table; until then the choice is not kept.
            If CheckBox1.Checked Then GestioneDB.Aggiorna("UPDATE [ComElettrico] SET [relesingolo] = 'Si'", Form1.destinazione & "\DB.s3db", "")
        End If
        Me.Close()
    End Sub

End Class
