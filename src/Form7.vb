Public Class Form7
    ' Same key settings as the check in Form6, which reads the first line of Ammin.txt.
    Dim saltValue As String = "saltasimparar"
    Dim hashAlgorithm As String = "SHA1"
    Dim passwordIterations As Integer = 2
    Dim initVector As String = "sePotessiavere10"
    Dim keySize As Integer = 256
    Dim attuale As String = ""

    Private Sub Form7_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without Ammin.txt there is no current password to verify.
        If Global.System.IO.File.Exists(Application.StartupPath & "\Ammin.txt") Then
            Dim leggi As New Global.System.IO.StreamReader(Application.StartupPath & "\Ammin.txt")
            attuale = leggi.ReadLine
            leggi.Close()
        End If
        If attuale = "" Then
            Label1.Enabled = False
            TextBox1.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' This menu is not behind Form6, so the current password is checked here the same way.
        If attuale <> "" Then
            If RijndaelSimple.Decrypt(attuale, TextBox1.Text, saltValue, hashAlgorithm, passwordIterations, initVector, keySize) <> TextBox1.Text Or TextBox1.Text = "" Then
                MsgBox("Password attuale errata")
                Exit Sub
            End If
        End If
        If TextBox2.Text = "" Then
            MsgBox("Inserire la nuova password")
            Exit Sub
        End If
        If TextBox2.Text <> TextBox3.Text Then
            MsgBox("Le due password non coincidono")
            Exit Sub
        End If
        ' The password is its own passphrase, as Form6 expects.
        Dim cifrata As String = RijndaelSimple.Encrypt(TextBox2.Text, TextBox2.Text, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
        Dim scrivi As New Global.System.IO.StreamWriter(Application.StartupPath & "\Ammin.txt")
        scrivi.WriteLine(cifrata)
        scrivi.Close()
        Form1.PWAmmin = cifrata
        ' After a right password Form6 stays loaded, hidden, with the line it read on loading: it
        ' is disposed (Close leaves a hidden form loaded under Mono) so that the gate reads the
        ' new one.
        Form6.Dispose()
        Me.Close()
    End Sub
End Class
