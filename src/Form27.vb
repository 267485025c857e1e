Public Class Form27

    Private Sub Form27_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    ' To do: fill ComboBox1 from Elenco; Button1 adds the time to the person's line in
    ' destinazione\yyyy-MM\d.csv and a row to InOut.s3db Timbrature.

End Class
