Public Class Form72

    Private Sub Form72_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form72_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Form1.gestionecrediti = "Attiva" Then
            ComboBox1.Text = "Si"
        Else
            ComboBox1.Text = "No"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Credits are on while GestioneCrediti.txt exists (Form1_Load); its content is not read.
        If ComboBox1.Text = "Si" Then
            Dim scrivi As New IO.StreamWriter(Application.StartupPath & "\GestioneCrediti.txt")
            scrivi.WriteLine("Si")
            scrivi.Close()
            Form1.gestionecrediti = "Attiva"
        Else
            If IO.File.Exists(Application.StartupPath & "\GestioneCrediti.txt") Then
                IO.File.Delete(Application.StartupPath & "\GestioneCrediti.txt")
            End If
            Form1.gestionecrediti = "Disattiva"
        End If
    End Sub
End Class
