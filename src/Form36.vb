Public Class Form36

    Private Sub Form36_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    ' To do: DataGridView1 edits DB.s3db Blocchi (Ingresso, Uscita as "HH:mm").

End Class
