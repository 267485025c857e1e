Public Class Form71

    Private Sub Form71_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form71_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IO.File.Exists(Application.StartupPath & "\IndirizzoLorrano.txt") Then
            Dim leggi As New IO.StreamReader(Application.StartupPath & "\IndirizzoLorrano.txt")
            TextBox1.Text = leggi.ReadLine
            leggi.Close()
        End If
        If IO.File.Exists(Application.StartupPath & "\OggettoLorrano.txt") Then
            Dim leggi As New IO.StreamReader(Application.StartupPath & "\OggettoLorrano.txt")
            TextBox2.Text = leggi.ReadLine
            leggi.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Form1_Load (lorrano) reads line 1 of each file: the addresses, which Mailtelica splits on
        ' ";" and stops at an empty entry, and the mail text. The change is seen at the next start.
        Dim scrivi As New IO.StreamWriter(Application.StartupPath & "\IndirizzoLorrano.txt")
        scrivi.WriteLine(TextBox1.Text.Replace(" ", "").Trim(";"c))
        scrivi.Close()
        scrivi = New IO.StreamWriter(Application.StartupPath & "\OggettoLorrano.txt")
        scrivi.WriteLine(TextBox2.Text)
        scrivi.Close()
        Me.Close()
    End Sub
End Class
