Public Class Form13

    Private Sub Form13_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form13_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The columns in the order Form1_Load creates them: popolalistacommesse reads Ore and
        ' Terminata as columns 4 and 5, esegui QuantitativoPredefinito as column 3.
        DataGridView1.DataSource = GestioneDB.Seleziona("SELECT Codice, Descrizione, CodiceAlternativo, QuantitativoPredefinito, Ore, Terminata FROM [Commesse] ORDER BY Codice", Form1.destinazione & "\DB.s3db", "").Tables(0)
        DataGridView2.DataSource = GestioneDB.Seleziona("SELECT Codice, Descrizione FROM [CommesseCausali] ORDER BY Codice", Form1.destinazione & "\DB.s3db", "").Tables(0)
        DataGridView1.AutoResizeColumns()

        ' OpCommessa.txt, in the order Form1_Load reads it.
        CheckBox1.Checked = Form1.CommessaLunga
        CheckBox2.Checked = Form1.CommessaTendina
        CheckBox3.Checked = Form1.CommessaInOut
        CheckBox4.Checked = Form1.UnoAUno
        CheckBox5.Checked = Form1.CommessaCodAlt
        CheckBox6.Checked = Form1.ContaCommesse
        CheckBox7.Checked = Form1.CommessealUscita
        CheckBox8.Checked = Form1.mostrariepilogocommesse
    End Sub

    ''' <summary>
    ''' Saves both tables as they are in the grids and the options, which take effect at once.
    ''' A job code must have 6 characters, the length at which Form1 takes a typed code, and be
    ''' unique; codes are kept in capitals as controllacommesse looks them up.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DataGridView1.EndEdit()
        DataGridView2.EndEdit()
        Me.BindingContext(DataGridView1.DataSource).EndCurrentEdit()
        Me.BindingContext(DataGridView2.DataSource).EndCurrentEdit()
        ' A row left empty (the cursor on the new row) is not saved.
        Dim commesse() As DataRow = CType(DataGridView1.DataSource, DataTable).Select().Where(Function(r) r("Codice").ToString.Trim <> "" Or r("Descrizione").ToString.Trim <> "").ToArray
        Dim causali() As DataRow = CType(DataGridView2.DataSource, DataTable).Select().Where(Function(r) r("Codice").ToString.Trim <> "" Or r("Descrizione").ToString.Trim <> "").ToArray

        Dim codici As New List(Of String)
        For Each riga As DataRow In commesse
            Dim codice As String = riga("Codice").ToString.Trim.ToUpper
            If codice.Length <> 6 Or codici.Contains(codice) Then
                MsgBox("Codice commessa non valido o ripetuto: " & codice & " (servono 6 caratteri)")
                Exit Sub
            End If
            codici.Add(codice)
        Next
        For Each riga As DataRow In causali
            If riga("Codice").ToString.Trim = "" Or riga("Descrizione").ToString.Trim = "" Then
                MsgBox("Ogni causale vuole codice e descrizione")
                Exit Sub
            End If
        Next

        GestioneDB.AggiornaP("DELETE FROM [Commesse]", Form1.destinazione & "\DB.s3db")
        For Each riga As DataRow In commesse
            ' Terminata is "x" or empty: the drop-down takes the empty ones, the summary skips "x".
            Dim terminata As String = ""
            If riga("Terminata").ToString.Trim <> "" Then terminata = "x"
            GestioneDB.AggiornaP("INSERT INTO [Commesse] (Codice, Descrizione, CodiceAlternativo, QuantitativoPredefinito, Ore, Terminata) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", Form1.destinazione & "\DB.s3db",
                riga("Codice").ToString.Trim.ToUpper, riga("Descrizione").ToString.Trim, riga("CodiceAlternativo").ToString.Trim.ToUpper, riga("QuantitativoPredefinito"), riga("Ore"), terminata)
        Next
        GestioneDB.AggiornaP("DELETE FROM [CommesseCausali]", Form1.destinazione & "\DB.s3db")
        For Each riga As DataRow In causali
            GestioneDB.AggiornaP("INSERT INTO [CommesseCausali] (Codice, Descrizione) VALUES (@p0, @p1)", Form1.destinazione & "\DB.s3db", riga("Codice").ToString.Trim, riga("Descrizione").ToString.Trim)
        Next

        Dim scrivi As New System.IO.StreamWriter(Application.StartupPath & "\OpCommessa.txt")
        For Each casella As CheckBox In {CheckBox1, CheckBox2, CheckBox3, CheckBox4, CheckBox5, CheckBox6, CheckBox7, CheckBox8}
            scrivi.WriteLine(casella.Checked.ToString)
        Next
        scrivi.Close()

        ' What Form1_Load does with the options, done now.
        Form1.CommessaLunga = CheckBox1.Checked
        Form1.CommessaTendina = CheckBox2.Checked
        Form1.CommessaInOut = CheckBox3.Checked
        Form1.UnoAUno = CheckBox4.Checked
        Form1.CommessaCodAlt = CheckBox5.Checked
        Form1.ContaCommesse = CheckBox6.Checked
        Form1.CommessealUscita = CheckBox7.Checked
        Form1.mostrariepilogocommesse = CheckBox8.Checked
        Form1.Panel2.Visible = False
        If Form1.CommessaTendina = True Then Form1.comTend()
        Form1.TextBox6.Visible = Form1.ContaCommesse
        Form1.GroupBox4.Visible = Form1.mostrariepilogocommesse
        If Form1.mostrariepilogocommesse = True Then
            Form1.popolalistacommesse()
            Form1.Timer51.Start()
        End If
        Me.Close()
    End Sub
End Class
