''' <summary>
''' Manages people's credit hours: an on/off switch kept both as the file GestioneCrediti.txt and as
''' Form1.gestionecrediti, plus the [GestioneCrediti] rows, each found by a person's Codice. Load
''' fills ComboBox2 from [Elenco] and keeps the same rows in elenco, so an index in the combo is
''' also a row of the table. Button2 replaces a person's row with a new credit. Button3 deletes the
''' selected row, and both then reload the grid.
''' </summary>
Public Class Form72
    ' Codice and Nominativo of [Elenco], in the order of ComboBox2.
    Private elenco As DataTable

    Private Sub Form72_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form72_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the exact value "Attiva" shows "Si"; any other value, including Nothing, shows
        ' "No".
        If Form1.gestionecrediti = "Attiva" Then
            ComboBox1.Text = "Si"
        Else
            ComboBox1.Text = "No"
        End If
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Codice, Nominativo FROM [Elenco] ORDER BY Nominativo", Form1.destinazione & "\DB.s3db", "")
        ' With no result table, elenco becomes an empty table, so ComboBox2 stays empty and
        ' Button2 stops at its index check.
        If ds.Tables.Count > 0 Then elenco = ds.Tables(0) Else elenco = New DataTable
        For Each riga As DataRow In elenco.Rows
            ' Items are added in elenco's row order; Button2 relies on item i being row i, so both
            ' must keep the same order.
            ComboBox2.Items.Add(riga("Nominativo").ToString)
        Next
        aggiorna()
    End Sub

    ''' <summary>
    ''' Shows the credits; the time columns are read as text, as calcolacredito reads them.
    ''' </summary>
    Sub aggiorna()
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Codice, Nominativo, CAST(Crediti AS TEXT) AS Crediti, CAST(Crediti_Disponibili AS TEXT) AS Crediti_Disponibili FROM [GestioneCrediti] ORDER BY Nominativo", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then DataGridView1.DataSource = ds.Tables(0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Credits are on while GestioneCrediti.txt exists (Form1_Load); its content is not read.
        If ComboBox1.Text = "Si" Then
            Dim scrivi As New IO.StreamWriter(Application.StartupPath & "\GestioneCrediti.txt")
            scrivi.WriteLine("Si")
            scrivi.Close()
            ' Form1's copy is set together with the file, so the running program and the next
            ' start agree.
            Form1.gestionecrediti = "Attiva"
        Else
            If IO.File.Exists(Application.StartupPath & "\GestioneCrediti.txt") Then
                IO.File.Delete(Application.StartupPath & "\GestioneCrediti.txt")
            End If
            Form1.gestionecrediti = "Disattiva"
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Gives the person the credit hh:mm (hours may pass 24), in full: an earlier row of the
        ' person is replaced. calcolacredito takes each stay off Crediti_Disponibili at the exit.
        Dim indice As Integer = ComboBox2.FindStringExact(ComboBox2.Text)
        ' FindStringExact ignores case but needs the whole name; typed text that matches no item
        ' gives -1.
        If indice < 0 Then
            MsgBox("Selezionare il nominativo")
            Exit Sub
        End If
        Dim parti() As String = MaskedTextBox1.Text.Split(":"c)
        Dim ore, minuti As Integer
        ' Hours have no upper limit but minutes must be 0 to 59: "37:30" passes, "12:75" and
        ' "1230" are rejected.
        If parti.Length <> 2 OrElse Not Integer.TryParse(parti(0), ore) OrElse Not Integer.TryParse(parti(1), minuti) OrElse minuti > 59 Then
            MsgBox("Inserire i crediti nel formato hh:mm")
            Exit Sub
        End If
        ' The "00" format pads to two digits but never cuts: 7 and 5 give "07:05:00", 125 and 0
        ' give "125:00:00".
        Dim crediti As String = ore.ToString("00") & ":" & minuti.ToString("00") & ":00"
        Dim codice As String = elenco.Rows(indice)("Codice").ToString
        Try
            ' Deleting every row of the code before inserting leaves one row per person and
            ' restarts the available credit at the full amount.
            GestioneDB.AggiornaP("DELETE FROM [GestioneCrediti] WHERE Codice = @p0", Form1.destinazione & "\DB.s3db", codice)
            ' @p2 fills both Crediti and Crediti_Disponibili, so the new row starts with nothing
            ' used.
            GestioneDB.AggiornaP("INSERT INTO [GestioneCrediti] (Codice, Nominativo, Crediti, Crediti_Disponibili) VALUES (@p0, @p1, @p2, @p2)", Form1.destinazione & "\DB.s3db", codice, elenco.Rows(indice)("Nominativo").ToString, crediti)
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
        End Try
        aggiorna()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        ' Deleting by Codice removes every row of that person, not only the highlighted one.
        GestioneDB.AggiornaP("DELETE FROM [GestioneCrediti] WHERE Codice = @p0", Form1.destinazione & "\DB.s3db", DataGridView1.CurrentRow.Cells("Codice").Value)
        aggiorna()
    End Sub
End Class
