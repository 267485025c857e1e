Public Class Form47

    Private Sub Form47_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form47_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = Form1.backupAuto
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' AutoBackup.txt line 1 is the folder that receives BackupRilevatoreVirtuale. Form1_Load
        ' reads it after escludi.txt, so an empty line turns the backup off.
        Dim sw As New Global.System.IO.StreamWriter(Application.StartupPath & "\AutoBackup.txt")
        sw.WriteLine(TextBox1.Text.Trim)
        sw.Close()
        ' Timer5 tests backupAuto on every tick, so the change applies at once.
        Form1.backupAuto = TextBox1.Text.Trim
        Me.Close()
    End Sub
End Class
