Public Class Form66

    Private Sub Form66_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' esegui writes noteaggiuntive.ToString into Timbrature.Note right after this dialog, so
        ' it is always set, even when the dialog is closed without confirming. The dialog is
        ' reused, so the box is emptied for the next stamp.
        Form1.noteaggiuntive = TextBox1.Text
        TextBox1.Text = ""
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
