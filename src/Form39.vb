Public Class Form39

    Private Sub Form39_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    ' To do: DataGridView1 edits DB.s3db Consentiti (Data, Ingresso, Uscita, Codice,
    ' UscitaBloccata); ComboBox3 saves ConsentitiSempre.

End Class
