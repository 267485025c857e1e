Public Class Form2

    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The typed code is compared upper-cased and handled at 6 characters (with LunCodAlt
        ' below 6 only its first characters are compared), so the password is stored
        ' upper-cased and 6 characters long, as the remote configuration also requires.
        Dim nuova As String = TextBox1.Text.Trim.ToUpper
        If nuova.Length <> 6 Then
            MsgBox("La password deve essere di 6 caratteri")
            Exit Sub
        End If
        If nuova <> TextBox2.Text.Trim.ToUpper Then
            MsgBox("Le due password non coincidono")
            Exit Sub
        End If
        ' Only the first line of PW.txt is read (trovaUscita and esegui).
        Dim scrivi As New Global.System.IO.StreamWriter(Form1.destinazione & Global.System.IO.Path.DirectorySeparatorChar & "PW.txt")
        scrivi.WriteLine(nuova)
        scrivi.Close()
        Form1.Puscita = nuova
        Me.Close()
    End Sub
End Class
