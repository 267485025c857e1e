Public Class Form43
    ' Codice and Nominativo of [Elenco], in the order of ComboBox1.
    Private elenco As DataTable
    ' Codice and Descrizione of [Commesse], in the order of ComboBox2.
    Private causali As DataTable

    Private Sub Form43_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    ''' <summary>
    ''' The reasons are the rows of [Commesse], which AggiornaCommesseInOut fills from the InOut
    ''' account: its TimeTrack, or its Causali when it has none.
    ''' </summary>
    Private Sub Form43_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Codice, Nominativo FROM [Elenco] ORDER BY Nominativo", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then elenco = ds.Tables(0) Else elenco = New DataTable
        For Each riga As DataRow In elenco.Rows
            ComboBox1.Items.Add(riga("Nominativo").ToString)
        Next
        ds = GestioneDB.Seleziona("SELECT Codice, Descrizione FROM [Commesse] ORDER BY Descrizione", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then causali = ds.Tables(0) Else causali = New DataTable
        For Each riga As DataRow In causali.Rows
            ComboBox2.Items.Add(riga("Codice").ToString & "-" & riga("Descrizione").ToString)
        Next
    End Sub

    ''' <summary>
    ''' Absences go where the InOut upload (Module2.aggInOutCommesse) sends the reasons: one InOut
    ''' [CommesseInOut] row for each day from Dal to Al, with the reason as Codice and Descrizione
    ''' (and Causale), IO "A" so that no job session or automatic exit takes it for an entry, the
    ''' day at 00:00:00 and Caricato 'N' (not sent yet).
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboBox1.SelectedIndex < 0 Or ComboBox2.SelectedIndex < 0 Then
            MsgBox("Selezionare il nominativo e la causale")
            Exit Sub
        End If
        If DateTimePicker2.Value.Date < DateTimePicker1.Value.Date Then
            MsgBox("La data finale precede quella iniziale")
            Exit Sub
        End If
        Dim codice As String = elenco.Rows(ComboBox1.SelectedIndex)("Codice").ToString
        Dim causale As DataRow = causali.Rows(ComboBox2.SelectedIndex)
        Try
            Dim giorno As Date = DateTimePicker1.Value.Date
            Do While giorno <= DateTimePicker2.Value.Date
                GestioneDB.AggiornaP("INSERT INTO [CommesseInOut] (Codice, Descrizione, CodDip, Nome, IO, Data, Caricato, Causale) VALUES (@p0, @p1, @p2, @p3, 'A', @p4, 'N', @p0)", Form1.destinazione & "\InOut.s3db",
                    causale("Codice").ToString, causale("Descrizione").ToString, codice, ComboBox1.Text, Form1.datacompleta(giorno) & " 00:00:00")
                giorno = giorno.AddDays(1)
            Loop
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
            Exit Sub
        End Try
        Me.Close()
    End Sub

End Class
