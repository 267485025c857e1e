''' <summary>
''' Closing this window calls Form1.riparti; the class does nothing else.
''' </summary>
Public Class Form48

    Private Sub Form48_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub
End Class
