Public Class Form4

    Private Sub Form4_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' At start-up Form1 opens this form with ShowDialog from its Load, before its own timer is
        ' started, so only the menu openers (Show) need the restart.
        If Not Me.Modal Then
            Form1.riparti()
        End If
    End Sub

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mostraCodice()
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        ' The "Globale" menu sets TextBox6 to "1" after Show, so the request code is rebuilt here.
        mostraCodice()
    End Sub

    Private Sub mostraCodice()
        ' The request code is the one the licence checks compare against: the start-up folder for
        ' a single station, the shared data folder for the global licence.
        Try
            If TextBox6.Text = "1" Then
                TextBox1.Text = creaCodicemultipostazione(My.Computer.FileSystem.GetDirectoryInfo(Form1.destinazione).CreationTime.ToString)
            Else
                TextBox1.Text = creaCodice(My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath).CreationTime.ToString)
            End If
        Catch ex As Exception
            TextBox1.Text = ""
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only the existing checks decide: "1" is the full version, "2" the limited one.
        Dim esito As String
        If TextBox6.Text = "1" Then
            esito = controllaPasswordmultipostazione(TextBox2.Text.Trim, Form1.destinazione)
        Else
            esito = controllaPassword(TextBox2.Text.Trim, Application.StartupPath)
        End If
        If esito = "1" Then
            Form1.Versione = "1"
            Form1.maxComm = 30000
            Form1.DatiCriptatiToolStripMenuItem.Visible = True
        ElseIf esito = "2" Then
            Form1.Versione = "2"
            Form1.DatiCriptatiToolStripMenuItem.Visible = False
        Else
            MsgBox("Codice di attivazione non valido")
            Exit Sub
        End If
        ' Form1 closes after ShowDialog while prova is still "1".
        Form1.prova = ""
        Me.Close()
    End Sub
End Class
