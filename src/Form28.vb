Public Class Form28

    Private Sub Form28_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    ' To do: DataGridView1 lists today's rows of InOut.s3db Timbrature (Button1 reloads).

End Class
