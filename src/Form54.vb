Public Class Form54

    Private Sub Form54_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' While suPerson is True every badge read goes to TextBox1 (Form1.14.vb), so the flag is
        ' cleared on every close. The dialog is reused, so the last code is cleared too.
        Form1.suPerson = False
        TextBox1.Text = ""
        Form1.riparti()
    End Sub
End Class
