Public Class Form33

    Private Sub Form33_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    ' To do: DataGridView1 edits DB.s3db Elettrico (Relè, TermineInSecondi, AzioneScatenante);
    ' ComboBox3 saves the port in ComElettrico.

End Class
