''' <summary>
''' Lets the user choose the data folder. It shows Form1.destinazione, browses from the typed path,
''' and on saving checks that the folder exists, writes it encrypted to Percorso.txt and closes.
''' </summary>
Public Class Form5

    Private Sub Form5_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = Form1.destinazione
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The browser opens at the path currently typed.
        FolderBrowserDialog1.SelectedPath = TextBox1.Text
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Only the trimmed text is checked and saved, so spaces around a typed path do no harm;
        ' nothing is written when the folder is missing.
        If Not Global.System.IO.Directory.Exists(TextBox1.Text.Trim) Then
            MsgBox("La cartella indicata non esiste")
            Exit Sub
        End If
        ' Line 1 of Percorso.txt, encrypted with the values that Form1_Load gives decripta.
        Dim scrivi As New Global.System.IO.StreamWriter(Application.StartupPath & "\Percorso.txt")
        scrivi.WriteLine(RijndaelSimple.Encrypt(TextBox1.Text.Trim, "PASS_PHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256))
        scrivi.Close()
        ' Form1_Load prepares the tables and files of the folder, so the change needs a restart.
        MsgBox("Il nuovo percorso sarà usato al prossimo avvio del programma")
        Me.Close()
    End Sub
End Class
