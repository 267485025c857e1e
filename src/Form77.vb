Public Class Form77

    Private Sub Form77_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' As in Form16: the employee is found from the password left in Form1.TextBox1, which is
        ' cleared here so the next opening needs it typed again.
        Form1.TextBox1.Text = ""
        Form1.riparti()
    End Sub
End Class
