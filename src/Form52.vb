Public Class Form52

    Private Sub Form52_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' esegui stopped the main timer before opening this window.
        Form1.riparti()
    End Sub

    Private Sub Form52_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' esegui leaves the employee's name and code and the day's file in Form1.form52nome,
        ' form52codice and form52testo before it opens this window.
        Label1.Text = Form1.form52nome
    End Sub
End Class
