Public Class Form65
    ' Multi-station licence registration. While this form is shown, Module1.controllaPassword
    ' checks the key against the multi-station code of the folder (Form65.Visible).

    Private Sub Form65_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form65_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The request code of the shared data folder, as the global licence uses.
        Try
            TextBox1.Text = creaCodicemultipostazione(My.Computer.FileSystem.GetDirectoryInfo(Form1.destinazione).CreationTime.ToString)
        Catch ex As Exception
            TextBox1.Text = ""
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The key goes to the sb.txt of the data folder, shared by the stations.
        If Form4.registra(controllaPassword(TextBox2.Text.Trim, Form1.destinazione), TextBox2.Text.Trim, Form1.destinazione) Then
            Me.Close()
        End If
    End Sub
End Class
