Public Class Form35

    Private Sub Form35_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form35_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Form1 loaded these from LCD.txt at start.
        If Form1.LCDNFC = "Si" Then
            ComboBox1.SelectedIndex = 0
        Else
            ComboBox1.SelectedIndex = 1
        End If
        If Form1.LCD = "Si" Then
            ComboBox2.SelectedIndex = 0
        Else
            ComboBox2.SelectedIndex = 1
        End If
        If Form1.reletink = "Si" Then
            ComboBox3.SelectedIndex = 0
        Else
            ComboBox3.SelectedIndex = 1
        End If
        TextBox1.Text = Form1.HOST
        If Form1.PORT <> 0 Then
            TextBox2.Text = Form1.PORT
        Else
            TextBox2.Text = "4223"
        End If
        aggiornaOrari()
    End Sub

    ' The weekly relay timetable that Form1's Timer12 applies each minute (when the Tinkerforge
    ' relays or the charger are on): Giorno "Lun".."Dom", Ora, Minuto, Rele "1"/"2"/"tutti",
    ' Secondi.
    Sub aggiornaOrari()
        DataGridView1.DataSource = GestioneDB.Seleziona("SELECT * FROM [OrariRele]", Form1.destinazione & "\DB.s3db", "").Tables(0)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim secondi As Integer
        If ComboBox4.Text = "" Or ComboBox5.Text = "" Or ComboBox6.Text = "" Or ComboBox7.Text = "" Or Not Integer.TryParse(TextBox3.Text, secondi) Then
            MsgBox("Indicare giorno, ora, minuto, relè e secondi (numero intero)")
            Exit Sub
        End If
        GestioneDB.AggiornaP("INSERT INTO [OrariRele] ([Giorno], [Ora], [Minuto], [Rele], [Secondi]) VALUES (@p0, @p1, @p2, @p3, @p4)", Form1.destinazione & "\DB.s3db", ComboBox4.Text, CInt(ComboBox5.Text), CInt(ComboBox6.Text), ComboBox7.Text, secondi)
        aggiornaOrari()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        GestioneDB.AggiornaP("DELETE FROM [OrariRele] WHERE [ID] = @p0", Form1.destinazione & "\DB.s3db", DataGridView1.SelectedRows(0).Cells(0).Value)
        aggiornaOrari()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' LCD.txt, 6 lines in the order Form1_Load reads them: LCDNFC, LCD, HOST, PORT, refrescia,
        ' reletink. PORT and refrescia go into Integers there, and a line that does not convert
        ' shifts reletink onto the wrong line, so both are always written as numbers.
        Dim porta As String = TextBox2.Text.Trim
        If Not IsNumeric(porta) Then
            porta = "4223"
        End If
        Dim sw As New Global.System.IO.StreamWriter(Application.StartupPath & "\LCD.txt")
        sw.WriteLine(ComboBox1.Text)
        sw.WriteLine(ComboBox2.Text)
        sw.WriteLine(TextBox1.Text.Trim)
        sw.WriteLine(porta)
        sw.WriteLine(Form1.refrescia)
        sw.WriteLine(ComboBox3.Text)
        sw.Close()
        ' The Tinkerforge connection is made only in Form1_Load: the change applies at restart.
        Me.Close()
    End Sub
End Class
