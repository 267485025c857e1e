Public Class Form10

    Private Sub Form10_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' esegui writes one encrypted line into Riepilogo.txt for each attempt, with these values:
        ' "0000", the code, then dd MM yyyy HH mm of the stamp and a one-digit flag (the last 13
        ' characters).
        Dim percorso As String = Form1.destinazione & "\Riepilogo.txt"
        If Not IO.File.Exists(percorso) Then Exit Sub
        Dim giorni As New SortedDictionary(Of Date, Dictionary(Of String, List(Of Date)))
        For Each riga As String In IO.File.ReadAllLines(percorso)
            Dim testo As String = RijndaelSimple.Decrypt(riga, "<ENCRYPTION_PASSPHRASE>", "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256)
            Dim quando As Date
            If testo.Length < 18 OrElse Not testo.StartsWith("0000") Then Continue For
            If Not Date.TryParseExact(testo.Substring(testo.Length - 13, 12), "ddMMyyyyHHmm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, quando) Then Continue For
            If quando.Date < DateTimePicker1.Value.Date Or quando.Date > DateTimePicker2.Value.Date Then Continue For
            Dim codice As String = testo.Substring(4, testo.Length - 17)
            If Not giorni.ContainsKey(quando.Date) Then giorni.Add(quando.Date, New Dictionary(Of String, List(Of Date)))
            If Not giorni(quando.Date).ContainsKey(codice) Then giorni(quando.Date).Add(codice, New List(Of Date))
            Dim orari As List(Of Date) = giorni(quando.Date)(codice)
            ' The log also holds the repeated stamps that esegui refused: one less than
            ' TolleranzaMinuti after the previous one is left out, as esegui does.
            If orari.Count > 0 AndAlso (quando - orari.Last).TotalMinutes < Form1.TolleranzaMinuti Then Continue For
            orari.Add(quando)
        Next

        ' Each day of the period found in the log gets its file again, one line per code with its
        ' times in order; the log has no seconds.
        Dim sep As String = Form1.separatoree
        For Each giorno In giorni
            Dim contenuto As String = ""
            For Each codice In giorno.Value
                contenuto &= codice.Key & ";" & String.Join(";", codice.Value.Select(Function(t) t.ToString("HH") & sep & t.ToString("mm") & sep & "00")) & vbCrLf
            Next
            Dim cartella As String = Form1.destinazione & "\" & giorno.Key.ToString("yyyy-MM")
            If Not IO.Directory.Exists(cartella) Then IO.Directory.CreateDirectory(cartella)
            IO.File.WriteAllText(cartella & "\" & giorno.Key.Day & ".csv", contenuto)
        Next
        Form1.popolalista("")
        Me.Close()
    End Sub
End Class
