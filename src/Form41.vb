''' <summary>
''' Maintains the shift days of [OrariMensili] and the person-to-shift assignments of [AssegnaTurni]
''' in DB.s3db under Form1.destinazione. Load fills elenco and ComboBox1 from [Elenco] in the same
''' order, so a ComboBox1 index is also an elenco row index. Each button writes to the database and
''' then calls aggiorna, which reloads both grids, rebuilds the shift list from the saved days and
''' has Form1 reload its plan. Closing the window calls Form1.riparti.
''' </summary>
Public Class Form41
    ' Codice and Nominativo of [Elenco], in the order of ComboBox1.
    Private elenco As DataTable

    Private Sub Form41_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form41_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Codice, Nominativo FROM [Elenco] ORDER BY Nominativo", Form1.destinazione & "\DB.s3db", "")
        ' When the query returns no table, an empty DataTable keeps elenco non-null and ComboBox1
        ' stays empty, so Button3 stops at its selection check.
        If ds.Tables.Count > 0 Then elenco = ds.Tables(0) Else elenco = New DataTable
        For Each riga As DataRow In elenco.Rows
            ComboBox1.Items.Add(riga("Nominativo").ToString)
        Next
        aggiorna()
    End Sub

    ''' <summary>
    ''' Shows the shift days of [OrariMensili] (the TIME columns as text) and the assignments of
    ''' [AssegnaTurni], fills the shift list with the descriptions, and has Form1 load today's
    ''' plan again (controllamensili).
    ''' </summary>
    Sub aggiorna()
        Dim db As String = Form1.destinazione & "\DB.s3db"
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT ID, Descrizione, Giorno, Mese, Anno, G_Set, CAST(inizio1 AS TEXT) AS inizio1, CAST(fine1 AS TEXT) AS fine1, CAST(inizio2 AS TEXT) AS inizio2, CAST(fine2 AS TEXT) AS fine2 FROM [OrariMensili] ORDER BY Anno, Mese, Giorno, Descrizione", db, "")
        If ds.Tables.Count > 0 Then DataGridView1.DataSource = ds.Tables(0)
        ds = GestioneDB.Seleziona("SELECT Codice, Nominativo, DescrizioneTurno FROM [AssegnaTurni] ORDER BY Nominativo", db, "")
        If ds.Tables.Count > 0 Then DataGridView2.DataSource = ds.Tables(0)
        ' Clearing the items drops the selection, so it is kept here and restored only if the
        ' description is still listed; after the last day of a shift is deleted, that shift is
        ' gone and nothing is selected.
        Dim turno As Object = ComboBox2.SelectedItem
        ComboBox2.Items.Clear()
        ds = GestioneDB.Seleziona("SELECT DISTINCT Descrizione FROM [OrariMensili] ORDER BY Descrizione", db, "")
        If ds.Tables.Count > 0 Then
            For Each riga As DataRow In ds.Tables(0).Rows
                ComboBox2.Items.Add(riga(0).ToString)
            Next
        End If
        If turno IsNot Nothing AndAlso ComboBox2.Items.Contains(turno) Then ComboBox2.SelectedItem = turno
        Form1.controllamensili()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' One day of a shift: the first start and end are needed, the second pair (a split shift)
        ' is given whole or left empty. G_Set is the day of the week.
        Dim inizio2 As Object = DBNull.Value
        Dim fine2 As Object = DBNull.Value
        If TextBox1.Text.Trim = "" Then
            MsgBox("Inserire la descrizione del turno")
            Exit Sub
        End If
        If Not orarioValido(MaskedTextBox1.Text) Or Not orarioValido(MaskedTextBox2.Text) Then
            MsgBox("Inserire gli orari nel formato hh:mm")
            Exit Sub
        End If
        ' The second pair is taken only when both times parse. Otherwise any digit left in either
        ' box is an error: "13:00" with an empty end still gives "1300" after the replace, while
        ' two empty boxes reduce to "" and the pair stays DBNull.
        If orarioValido(MaskedTextBox3.Text) And orarioValido(MaskedTextBox4.Text) Then
            inizio2 = MaskedTextBox3.Text
            fine2 = MaskedTextBox4.Text
        ElseIf MaskedTextBox3.Text.Replace(":", "").Trim <> "" Or MaskedTextBox4.Text.Replace(":", "").Trim <> "" Then
            MsgBox("Inserire gli orari nel formato hh:mm")
            Exit Sub
        End If
        Dim giorno As Date = DateTimePicker1.Value.Date
        ' DayOfWeek counts from Sunday as 0, so the array starts with "Do": a Wednesday gives
        ' index 3 and G_Set "Me".
        Dim settimana() As String = {"Do", "Lu", "Ma", "Me", "Gi", "Ve", "Sa"}
        Try
            GestioneDB.AggiornaP("INSERT INTO [OrariMensili] (Descrizione, Anno, Mese, Giorno, G_Set, inizio1, fine1, inizio2, fine2) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)", Form1.destinazione & "\DB.s3db",
                TextBox1.Text.Trim, giorno.Year, giorno.Month, giorno.Day, settimana(giorno.DayOfWeek), MaskedTextBox1.Text, MaskedTextBox2.Text, inizio2, fine2)
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
        End Try
        aggiorna()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        GestioneDB.AggiornaP("DELETE FROM [OrariMensili] WHERE ID = @p0", Form1.destinazione & "\DB.s3db", DataGridView1.CurrentRow.Cells("ID").Value)
        aggiorna()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ComboBox1.SelectedIndex < 0 Or ComboBox2.SelectedIndex < 0 Then
            MsgBox("Selezionare il nominativo e il turno")
            Exit Sub
        End If
        ' This index is valid because ComboBox1 was filled from elenco row by row, in order.
        Dim codice As String = elenco.Rows(ComboBox1.SelectedIndex)("Codice").ToString
        Dim db As String = Form1.destinazione & "\DB.s3db"
        Try
            ' Removing any existing row for this person and shift first means that repeating an
            ' assignment leaves one row, not two.
            GestioneDB.AggiornaP("DELETE FROM [AssegnaTurni] WHERE Codice = @p0 AND DescrizioneTurno = @p1", db, codice, ComboBox2.Text)
            GestioneDB.AggiornaP("INSERT INTO [AssegnaTurni] (Codice, Nominativo, DescrizioneTurno) VALUES (@p0, @p1, @p2)", db, codice, ComboBox1.Text, ComboBox2.Text)
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
        End Try
        aggiorna()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If DataGridView2.CurrentRow Is Nothing Then Exit Sub
        ' Deletes by the same Codice and DescrizioneTurno pair that Button3 keeps unique.
        GestioneDB.AggiornaP("DELETE FROM [AssegnaTurni] WHERE Codice = @p0 AND DescrizioneTurno = @p1", Form1.destinazione & "\DB.s3db", DataGridView2.CurrentRow.Cells("Codice").Value, DataGridView2.CurrentRow.Cells("DescrizioneTurno").Value)
        aggiorna()
    End Sub

    Private Function orarioValido(ByVal testo As String) As Boolean
        ' Needs two-digit hours 00-23 and two-digit minutes: "08:30" passes, "24:00" fails, and a
        ' mask that still holds blanks fails too.
        Return Date.TryParseExact(testo, "HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Nothing)
    End Function

End Class
