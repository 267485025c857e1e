Public Class Form67
    ' Set by esegui on every stamp: the name as the staff list has it.
    Public nominativo As String
    Public codice As String

    Private Sub Form67_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' The dialog is reused for every exit, so the name is set each time it is shown.
        If Me.Visible Then
            Label1.Text = nominativo
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
