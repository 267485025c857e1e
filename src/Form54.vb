Public Class Form54

    Private Sub Form54_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' While suPerson is True every badge read goes to TextBox1 (Form1.LettoreNFC.vb), so the flag is
        ' cleared on every close. The dialog is reused, so the last code is cleared too.
        Form1.suPerson = False
        TextBox1.Text = ""
        Form1.riparti()
    End Sub

    ''' <summary>
    ''' The badge arrives as the person's [Elenco] Codice (Form1.TextBox3_TextChanged): it is
    ''' stamped as Form1 stamps a badge read, through its TextBox1, and the dialog closes.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text = "" Then Exit Sub
        Dim codice As String = TextBox1.Text
        Me.Close()
        Form1.timbraturaautorizzatadabadge = True
        Form1.TextBox1.Text = codice
    End Sub
End Class
