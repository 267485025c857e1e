Public Class Form8
    ' Impostazioni.txt holds three lines, each encrypted with its own passphrase and these
    ' settings, in the order PrimoPiano, PassUscita, VisuPers (see gardenia2).
    Dim passPhrases() As String = {"PASSPHRASE_PLACEHOLDER_1", "PASSPHRASE_PLACEHOLDER_2", "PASSPHRASE_PLACEHOLDER_3"}
    Dim saltValue As String = "SALT_PLACEHOLDER"
    Dim hashAlgorithm As String = "SHA1"
    Dim passwordIterations As Integer = 2
    Dim initVector As String = "IV_PLACEHOLDER16"
    Dim keySize As Integer = 256

    Private Sub Form8_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The stored values are read from the file, because Form1 forces PrimoPiano and PassUscita
        ' to "No" while the administrator has the menu open. Missing values default to "Si", as at
        ' start-up.
        Dim valori() As String = {"Si", "Si", ""}
        If Global.System.IO.File.Exists(Application.StartupPath & "\Impostazioni.txt") Then
            Dim leggi As New Global.System.IO.StreamReader(Application.StartupPath & "\Impostazioni.txt")
            For i As Integer = 0 To 2
                Dim riga As String = leggi.ReadLine
                If riga <> "" Then
                    Dim valore As String = RijndaelSimple.Decrypt(riga, passPhrases(i), saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                    If valore <> "" Then valori(i) = valore
                End If
            Next
            leggi.Close()
        End If
        ComboBox1.SelectedItem = If(valori(0) = "Si", "Si", "No")
        ComboBox2.SelectedItem = If(valori(1) = "Si", "Si", "No")
        ' Any value not in the list hides the list of people.
        If ComboBox3.Items.Contains(valori(2)) Then
            ComboBox3.SelectedItem = valori(2)
        Else
            ComboBox3.SelectedItem = "No"
        End If
        ComboBox4.SelectedItem = If(Form1.menuNascosto = "Si", "Si", "No")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim valori() As String = {ComboBox1.Text, ComboBox2.Text, ComboBox3.Text}
        Dim scrivi As New Global.System.IO.StreamWriter(Application.StartupPath & "\Impostazioni.txt")
        For i As Integer = 0 To 2
            scrivi.WriteLine(RijndaelSimple.Encrypt(valori(i), passPhrases(i), saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
        Next
        scrivi.Close()

        ' MN row '01': "Si" hides the menu at start-up.
        Dim conn As New Global.System.Data.SQLite.SQLiteConnection("Data Source=" & Form1.destinazione & "\DB.s3db")
        Dim cmd As New Global.System.Data.SQLite.SQLiteCommand("UPDATE [MN] SET Val = @val WHERE Codice = '01'", conn)
        cmd.Parameters.AddWithValue("@val", ComboBox4.Text)
        conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
        Form1.menuNascosto = ComboBox4.Text

        MsgBox("Le impostazioni saranno applicate al prossimo avvio del programma")
        Me.Close()
    End Sub
End Class
