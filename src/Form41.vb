Public Class Form41

    Private Sub Form41_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    ' To do: TabPage1 edits DB.s3db OrariMensili, TabPage2 edits AssegnaTurni.

End Class
