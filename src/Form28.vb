Public Class Form28

    Private Sub Form28_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form28_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        carica()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        carica()
    End Sub

    ''' <summary>
    ''' Lists today's rows of InOut.s3db Timbrature. For an InOut account (several sites), RiPresenti2
    ''' first brings in today's stamps of the other sites from the server; "*" means it could not
    ''' be reached, and the rows of this station are shown.
    ''' </summary>
    Private Sub carica()
        If Form1.InOutID <> "" Then
            If Form1.RiPresenti2(Form1.InOutID) = "*" Then MsgBox("Server InOut non raggiungibile: sono mostrate le timbrature di questa postazione.")
        End If
        Label1.Text = "Timbrature di oggi" & If(Form1.sedeinoutsalvata <> "", " - Sede " & Form1.sedeinoutsalvata, "")
        Dim ds As DataSet = GestioneDB.SelezionaP("SELECT CodDip AS Codice, Nome AS Nominativo, IO, locale AS Ora FROM [Timbrature] WHERE locale LIKE @p0 ORDER BY locale", Form1.destinazione & "\InOut.s3db", Form1.datacompleta(Today) & " %")
        If ds.Tables.Count > 0 Then DataGridView1.DataSource = ds.Tables(0)
    End Sub
End Class
