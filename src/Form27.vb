''' <summary>
''' Records a stamp by hand for a person picked from [Elenco] at a typed time on a chosen day. Load
''' binds the picker to codes and names. The button merges the time into that day's CSV file, takes
''' entry or exit from where the time falls among the person's other times, and adds the matching
''' row to InOut.s3db Timbrature. Closing the form calls Form1.riparti.
''' </summary>
Public Class Form27

    Private Sub Form27_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form27_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Codice, Nominativo FROM [Elenco] ORDER BY Nominativo", Form1.destinazione & "\DB.s3db", "")
        ' With no table the picker stays empty, so the button refuses because SelectedIndex is -1.
        If ds.Tables.Count = 0 Then Exit Sub
        ComboBox1.DisplayMember = "Nominativo"
        ComboBox1.ValueMember = "Codice"
        ComboBox1.DataSource = ds.Tables(0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ora As Date
        ' The exact "HH:mm" pattern needs two-digit hours: "9:05" is rejected and "09:05" is
        ' accepted.
        If ComboBox1.SelectedIndex = -1 OrElse Not Date.TryParseExact(MaskedTextBox1.Text, "HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ora) Then
            MsgBox("Scegliere il nominativo e digitare l'ora (hh:mm).")
            Exit Sub
        End If
        Dim codice As String = ComboBox1.SelectedValue.ToString
        Dim giorno As Date = DateTimePicker1.Value.Date
        Dim sep As String = Form1.separatoree
        Dim orario As String = ora.ToString("HH") & sep & ora.ToString("mm") & sep & "00"

        ' The day file esegui writes: destinazione\yyyy-MM\d.csv, one line "CODE;t1;t2;..." per
        ' person. The time goes among the others in order, and its place gives the direction: an
        ' odd place is an entry, an even one an exit.
        Dim cartella As String = Form1.destinazione & "\" & giorno.ToString("yyyy-MM")
        Dim percorso As String = cartella & "\" & giorno.Day & ".csv"
        If Not IO.Directory.Exists(cartella) Then IO.Directory.CreateDirectory(cartella)
        Dim righe As New List(Of String)
        ' Blank lines are dropped so they never count as a person's row.
        If IO.File.Exists(percorso) Then righe.AddRange(IO.File.ReadAllLines(percorso).Where(Function(r) r.Trim <> ""))
        Dim indice As Integer = righe.FindIndex(Function(r) r.Split(";"c)(0) = codice)
        Dim orari As New List(Of String)
        ' A person without a row gets an empty line at the end, which is filled in further down.
        If indice = -1 Then
            righe.Add("")
            indice = righe.Count - 1
        Else
            orari.AddRange(righe(indice).Split(";"c).Skip(1).Where(Function(t) t.Trim <> ""))
        End If
        orari.Add(orario)
        ' The sort key turns "." into ":" so times written with either separator order alike.
        orari = orari.OrderBy(Function(t) t.Replace(".", ":")).ToList
        righe(indice) = codice & ";" & String.Join(";", orari)
        ' The place counts from 1. Example: 08:00:00 and 12:30:00 plus a new 10:15:00 sort to
        ' place 2, which is even, so the new stamp is an exit ("O").
        Dim tipoIO As String = If((orari.IndexOf(orario) + 1) Mod 2 = 1, "I", "O")
        IO.File.WriteAllText(percorso, Form1.verificaRiga(String.Join(vbCrLf, righe) & vbCrLf))

        ' The InOut row as timbraUscita writes it, with the time also in Dataora.
        Dim locale As String = Form1.datacompleta(giorno) & " " & ora.ToString("HH") & ":" & ora.ToString("mm") & ":00"
        GestioneDB.AggiornaP("INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale]) VALUES (@p0, @p1, 'GMT1', @p2, @p3, @p3)", Form1.destinazione & "\InOut.s3db", codice, ComboBox1.Text, tipoIO, locale)
        Form1.popolalista("")
        Me.Close()
    End Sub
End Class
