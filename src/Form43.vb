Public Class Form43

    Private Sub Form43_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    ' To do: where absences are stored is not known yet.

End Class
