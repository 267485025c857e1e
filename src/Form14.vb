Public Class Form14

    Private Sub Form14_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' controllacommesse locks Form1's input and routes every code here while commessiamo is
        ' True; nothing else clears them.
        Form1.commessiamo = False
        Form1.TextBox1.ReadOnly = False
        Form1.TextBox1.Text = ""
        Form1.riparti()
    End Sub

    Private Sub Form14_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "Commessa " & Form1.primaCommessa
    End Sub

    ''' <summary>
    ''' Records a stamp of the person on the job: it closes the job ("O") when the person's last
    ''' record for it today is an entry, otherwise it opens it ("I"). TerminaCommessa calls this
    ''' on an exit to close a running job.
    ''' </summary>
    Public Sub aggcommessa(ByVal codcom As String, ByVal coddip As String, ByVal nome As String, ByVal descr As String)
        Dim ioio As String = "I"
        ' Data starts with "dd/MM/yyyy", as Form1.aggcommessa writes it.
        Dim oggi As String = Today.ToString("dd") & "/" & Today.ToString("MM") & "/" & Today.Year & "%"
        Dim conn As New Global.System.Data.SQLite.SQLiteConnection("Data Source=" & Form1.destinazione & "\InOut.s3db")
        Dim cmd As New Global.System.Data.SQLite.SQLiteCommand("SELECT IO FROM [CommesseInOut] WHERE Codice = @codcom AND CodDip = @coddip AND Data LIKE @oggi ORDER BY Data DESC LIMIT 1", conn)
        cmd.Parameters.AddWithValue("@codcom", codcom)
        cmd.Parameters.AddWithValue("@coddip", coddip)
        cmd.Parameters.AddWithValue("@oggi", oggi)
        Try
            conn.Open()
            If Convert.ToString(cmd.ExecuteScalar()) = "I" Then ioio = "O"
        Catch ex As Exception
        End Try
        conn.Close()
        Form1.aggcommessa(codcom, coddip, descr, nome, ioio)
    End Sub
End Class
