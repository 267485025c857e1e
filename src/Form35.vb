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
        ' To do: the relay timetable DB.s3db OrariRele has no editor yet.
        Me.Close()
    End Sub
End Class
