Public Class Form38

    Private Sub Form38_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    ' To do: DataGridView1 edits DB.s3db Alert (Inizio, Fine, Messaggio, TipoTimbratura, InvioMail).

End Class
