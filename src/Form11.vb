Public Class Form11
    ' Its only opener, Form1.Button1_Click_1 (Form1.MenuImpostazioni.vb), has no Handles clause and no caller, so
    ' this form is never shown; nothing in the code says what it held.

    Private Sub Form11_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub
End Class
