Public Class Form3

    Private Sub Form3_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' VersioneProgramma has no writer in the code; the assembly version stands in for it.
        Label1.Text = "Rilevatore Virtuale " & If(Form1.VersioneProgramma <> "", Form1.VersioneProgramma, My.Application.Info.Version.ToString)
        ' Versione is "1" for the full licence and "2" for the limited one (controllaPassword2).
        If Form1.Versione = "1" Then
            Label2.Text = "Versione completa"
        Else
            Label2.Text = "Versione limitata"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
