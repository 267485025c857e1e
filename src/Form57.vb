Public Class Form57

    Private Sub Form57_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Form6 opens this window after the menu stopped the main timer, so every close restarts it.
        Form1.riparti()
    End Sub
End Class
