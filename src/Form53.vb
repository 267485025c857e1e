Public Class Form53

    Private Sub Form53_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form53_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Form1_Load reads Rem.txt into these fields; any value other than "Si" is shown as no.
        If Form1.remoto = "Si" Then
            ComboBox1.Text = "Si"
        Else
            ComboBox1.Text = "No"
        End If
        TextBox1.Text = Form1.remotohouse
        TextBox2.Text = Form1.remotoreceiver
        TextBox3.Text = Form1.remotomin
        TextBox4.Text = Form1.remotomax
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Form1 keeps the two percentages in Short fields, so only whole numbers are saved.
        Dim minimo, massimo As Short
        If Not Short.TryParse(TextBox3.Text, minimo) Or Not Short.TryParse(TextBox4.Text, massimo) Then
            MsgBox("Inserire le percentuali come numeri interi")
            Exit Sub
        End If
        ' Five lines in the order Form1_Load reads them: on/off, house code, receiver code (both
        ' binary strings), switch-on percentage, switch-off percentage. The socket itself is set up
        ' at start-up, so the new values take full effect after a restart.
        Dim scrivi As New IO.StreamWriter(Application.StartupPath & "\Rem.txt")
        If ComboBox1.Text = "Si" Then
            scrivi.WriteLine("Si")
            Form1.remoto = "Si"
        Else
            scrivi.WriteLine("No")
            Form1.remoto = "No"
        End If
        scrivi.WriteLine(TextBox1.Text)
        scrivi.WriteLine(TextBox2.Text)
        scrivi.WriteLine(minimo)
        scrivi.WriteLine(massimo)
        scrivi.Close()
        Form1.remotohouse = TextBox1.Text
        Form1.remotoreceiver = TextBox2.Text
        Form1.remotomin = minimo
        Form1.remotomax = massimo
        Me.Close()
    End Sub
End Class
