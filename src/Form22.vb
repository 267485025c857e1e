Public Class Form22

    ''' <summary>
    ''' Called by Form1 on every accepted or duplicate stamp, before it shows the name and starts
    ''' Timer9. The reader command it sends is not known yet.
    ''' </summary>
    Public Sub rosso()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Started after an error message in Label3.
        Timer2.Stop()
        Label3.Text = ""
    End Sub

    Private Sub Timer9_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer9.Tick
        ' Started after a stamp (name or duplicate message in Label3).
        Timer9.Stop()
        Label3.Text = ""
    End Sub
End Class
