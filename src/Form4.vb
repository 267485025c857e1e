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
        ' The key is checked as controllaPassword2 checks the sb.txt of that folder at start-up.
        Dim esito As String
        Dim cartella As String
        If TextBox6.Text = "1" Then
            cartella = Form1.destinazione
            esito = controllaPasswordmultipostazione(TextBox2.Text.Trim, cartella)
        Else
            cartella = Application.StartupPath
            esito = controllaPassword(TextBox2.Text.Trim, cartella)
        End If
        If registra(esito, TextBox2.Text.Trim, cartella) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only the existing checks decide: on their "1" (full version) or "2" (limited one) the key
    ''' becomes line 1 of cartella\sb.txt and Form1 is set as controllaPassword2 does; anything
    ''' else is refused. Form65 registers through here too.
    ''' </summary>
    Friend Shared Function registra(ByVal esito As String, ByVal chiave As String, ByVal cartella As String) As Boolean
        If esito = "1" Then
            Form1.Versione = "1"
            Form1.maxComm = 30000
            Form1.DatiCriptatiToolStripMenuItem.Visible = True
        ElseIf esito = "2" Then
            Form1.Versione = "2"
            Form1.DatiCriptatiToolStripMenuItem.Visible = False
        Else
            MsgBox("Codice di attivazione non valido")
            Return False
        End If
        Dim scrivi As New Global.System.IO.StreamWriter(cartella & "\sb.txt")
        scrivi.WriteLine(chiave)
        scrivi.Close()
        ' Form1 closes after ShowDialog while prova is still "1".
        Form1.prova = ""
        Return True
    End Function
End Class
