Public Class Form19

    Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Form1 starts Timer3 after writing an error in Label3; the message is cleared once.
        Timer3.Stop()
        Label3.Text = ""
    End Sub
End Class
