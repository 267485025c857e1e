Public Class Form61

    Private Sub Form61_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form61_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IO.File.Exists(Application.StartupPath & "\MailAddress.txt") Then
            Dim leggi As New IO.StreamReader(Application.StartupPath & "\MailAddress.txt")
            TextBox1.Text = leggi.ReadLine
            leggi.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The summary mail is on while MailAddress.txt exists (Form1_Load then starts Timer43).
        ' Line 1 holds the addresses; the mail senders split it on ";" and stop at an empty
        ' entry, so spaces and outer ";" are removed.
        Dim indirizzi As String = TextBox1.Text.Replace(" ", "").Trim(";"c)
        If indirizzi = "" Then
            If IO.File.Exists(Application.StartupPath & "\MailAddress.txt") Then
                IO.File.Delete(Application.StartupPath & "\MailAddress.txt")
            End If
            Form1.Timer43.Stop()
        Else
            Dim scrivi As New IO.StreamWriter(Application.StartupPath & "\MailAddress.txt")
            scrivi.WriteLine(indirizzi)
            scrivi.Close()
            Form1.Timer43.Start()
        End If
        Me.Close()
    End Sub
End Class
