Public Class Form56

    Private Sub Form56_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' While suPerson2 is True every badge read goes to TextBox1 (Form1.14.vb), so the flag is
        ' cleared on every close. The dialog is reused, so the last code is cleared too.
        Form1.suPerson2 = False
        TextBox1.Text = ""
        Form1.riparti()
    End Sub
End Class
