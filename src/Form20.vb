Public Class Form20
    ' The window has no close box: Form1's Button2 opens and closes it and keeps its own flag,
    ' which is cleared here also when Form6 closes it.

    Private Sub Form20_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.tastierinoChiuso()
    End Sub

    Private Sub Cifra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click
        ' Types into Form1's code box like a keyboard: Form1 runs the stamp on its own once the
        ' code is complete, and the box is read-only while a stamp is being processed.
        If Form1.TextBox1.ReadOnly = False Then
            Form1.TextBox1.Text = Form1.TextBox1.Text & CType(sender, Button).Text
        End If
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' Deletes the last character.
        If Form1.TextBox1.ReadOnly = False And Form1.TextBox1.Text.Length > 0 Then
            Form1.TextBox1.Text = Form1.TextBox1.Text.Substring(0, Form1.TextBox1.Text.Length - 1)
        End If
    End Sub
End Class
