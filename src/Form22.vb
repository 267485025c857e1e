Public Class Form22

    Private Sub Form22_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The idtronics reader's serial port is PortaIDT.txt, read by Form1 at start.
        If Not Form19.ascolta(Form1.PortaIDT, Me) Then Label3.Text = "Porta del lettore non disponibile: " & Form1.PortaIDT
    End Sub

    ''' <summary>
    ''' Called by Form1 on every accepted or duplicate stamp, before it shows the name and starts
    ''' Timer9: the station window turns red until Timer9 clears the message.
    ''' </summary>
    Public Sub rosso()
        Me.BackColor = Color.Red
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
        Me.BackColor = SystemColors.Control
    End Sub
End Class
