Public Class Form58

    Private Sub Form58_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The "Corsi" menu stopped the main timer before opening this window.
        Form1.riparti()
    End Sub
End Class
