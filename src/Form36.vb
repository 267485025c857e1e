''' <summary>
''' Maintains the [Blocchi] list of time windows, each an Ingresso and Uscita pair. Load and every
''' add or delete go through aggiorna, which both redraws the grid and reloads Form1's copy. Closing
''' calls Form1.riparti.
''' </summary>
Public Class Form36

    Private Sub Form36_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form36_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        aggiorna()
    End Sub

    ''' <summary>
    ''' Shows the [Blocchi] windows and has Form1 load them again (aggBlocchi), so a change holds
    ''' from the next stamp.
    ''' </summary>
    Sub aggiorna()
        ' The times are zero-padded "HH:mm" text, so text order is time order.
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [Blocchi] ORDER BY Ingresso", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then DataGridView1.DataSource = ds.Tables(0)
        Form1.aggBlocchi()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Both times as "HH:mm"; an end before the start gives a window over midnight.
        If Not orarioValido(MaskedTextBox1.Text) Or Not orarioValido(MaskedTextBox2.Text) Then
            MsgBox("Inserire gli orari nel formato hh:mm")
            Exit Sub
        End If
        Try
            ' On failure only the message shows; aggiorna still runs and reloads the table as
            ' stored.
            GestioneDB.AggiornaP("INSERT INTO [Blocchi] (Ingresso, Uscita) VALUES (@p0, @p1)", Form1.destinazione & "\DB.s3db", MaskedTextBox1.Text, MaskedTextBox2.Text)
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
        End Try
        aggiorna()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        ' This uses the current row rather than a selected one, and the grid must carry an ID
        ' column.
        GestioneDB.AggiornaP("DELETE FROM [Blocchi] WHERE ID = @p0", Form1.destinazione & "\DB.s3db", DataGridView1.CurrentRow.Cells("ID").Value)
        aggiorna()
    End Sub

    Private Function orarioValido(ByVal testo As String) As Boolean
        ' Nothing is the discarded result: only whether the text parses matters.
        Return Date.TryParseExact(testo, "HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Nothing)
    End Function

End Class
