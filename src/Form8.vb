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

        ' The one-row tables that Form1_Load creates and reads (row 0, the value column), read
        ' from the database because Form1 may change its copies while it runs.
        Dim direzione As String = leggi("SELECT Descrizione FROM [Direzione] WHERE ID = 1", "Tutte")
        ComboBox5.SelectedItem = If(ComboBox5.Items.Contains(direzione), direzione, "Tutte")
        TextBox1.Text = leggi("SELECT Descrizione FROM [InUso] WHERE ID = 1", "")
        ComboBox6.SelectedItem = If(leggi("SELECT * FROM [AgOr]", "No") = "Si", "Si", "No")
        ComboBox7.SelectedItem = If(leggi("SELECT * FROM [AgEl]", "No") = "Si", "Si", "No")
        ComboBox8.SelectedItem = If(leggi("SELECT * FROM [SincroEl]", "No") = "Si", "Si", "No")
        ComboBox9.SelectedItem = If(leggi("SELECT * FROM [ConfermaVocale]", "Si").ToUpper = "SI", "Si", "No")
        ComboBox10.SelectedItem = If(leggi("SELECT Codice FROM [FinPri]", "No").ToLower = "si", "Si", "No")
    End Sub

    ''' <summary>
    ''' The last column of the first row of the query on DB.s3db, or predefinito without one.
    ''' </summary>
    Private Function leggi(ByVal sql As String, ByVal predefinito As String) As String
        Dim ds As DataSet = GestioneDB.SelezionaP(sql, Form1.destinazione & "\DB.s3db")
        If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return predefinito
        Return ds.Tables(0).Rows(0)(ds.Tables(0).Columns.Count - 1).ToString
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim valori() As String = {ComboBox1.Text, ComboBox2.Text, ComboBox3.Text}
        Dim scrivi As New Global.System.IO.StreamWriter(Application.StartupPath & "\Impostazioni.txt")
        For i As Integer = 0 To 2
            scrivi.WriteLine(RijndaelSimple.Encrypt(valori(i), passPhrases(i), saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
        Next
        scrivi.Close()

        Dim db As String = Form1.destinazione & "\DB.s3db"
        ' MN row '01': "Si" hides the menu at start-up.
        GestioneDB.AggiornaP("UPDATE [MN] SET Val = @p0 WHERE Codice = '01'", db, ComboBox4.Text)
        Form1.menuNascosto = ComboBox4.Text
        GestioneDB.AggiornaP("UPDATE [Direzione] SET Descrizione = @p0 WHERE ID = 1", db, ComboBox5.Text)
        ' Without a row Label4 keeps the text of the language file.
        GestioneDB.AggiornaP("DELETE FROM [InUso]", db)
        If TextBox1.Text.Trim <> "" Then
            GestioneDB.AggiornaP("INSERT INTO [InUso] ([ID], [Descrizione]) VALUES (1, @p0)", db, TextBox1.Text.Trim)
        End If
        GestioneDB.AggiornaP("UPDATE [AgOr] SET Val = @p0 WHERE Codice = '01'", db, ComboBox6.Text)
        GestioneDB.AggiornaP("UPDATE [AgEl] SET Val = @p0 WHERE Codice = '01'", db, ComboBox7.Text)
        GestioneDB.AggiornaP("UPDATE [SincroEl] SET Val = @p0 WHERE Codice = '01'", db, ComboBox8.Text)
        GestioneDB.AggiornaP("UPDATE [ConfermaVocale] SET Val = @p0 WHERE Codice = '01'", db, ComboBox9.Text)
        GestioneDB.AggiornaP("UPDATE [FinPri] SET Codice = @p0", db, ComboBox10.Text)

        MsgBox("Le impostazioni saranno applicate al prossimo avvio del programma")
        Me.Close()
    End Sub
End Class
