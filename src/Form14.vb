Public Class Form14

    Private Sub Form14_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' controllacommesse locks Form1's input and routes every code here while commessiamo is
        ' True; nothing else clears them.
        Form1.commessiamo = False
        Form1.TextBox1.ReadOnly = False
        Form1.TextBox1.Text = ""
        Form1.riparti()
        ' The list shows "name | job" for the people on a job, and the summary the hours.
        Form1.popolalista("")
        If Form1.mostrariepilogocommesse = True Then Form1.popolalistacommesse()
    End Sub

    Private Sub Form14_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim commessa As DataRow = commessaScelta()
        Label1.Text = "Commessa " & Form1.primaCommessa
        If commessa IsNot Nothing Then Label1.Text &= " - " & commessa("Descrizione").ToString
        If commessa IsNot Nothing AndAlso commessa("Terminata").ToString = "x" Then Label2.Text = "Commessa terminata: non si registra"

        ' With CommessaLunga the job goes with the person's stamp, which esegui writes with the
        ' reason and the quantity chosen here.
        If Form1.CommessaLunga = True Then
            Panel1.Visible = True
            ComboBox1.Items.Add("")
            Dim causali As DataSet = GestioneDB.Seleziona("SELECT Codice, Descrizione FROM [CommesseCausali] ORDER BY Descrizione", Form1.destinazione & "\DB.s3db", "")
            If causali.Tables.Count > 0 Then
                For Each riga As DataRow In causali.Tables(0).Rows
                    ComboBox1.Items.Add(riga(0).ToString & "-" & riga(1).ToString)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The [Commesse] row of Form1.primaCommessa, Nothing when it is not there.
    ''' </summary>
    Private Function commessaScelta() As DataRow
        Dim ds As DataSet = GestioneDB.SelezionaP("SELECT Codice, Descrizione, Terminata FROM [Commesse] WHERE Codice = @p0", Form1.destinazione & "\DB.s3db", Form1.primaCommessa)
        If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Return ds.Tables(0).Rows(0)
    End Function

    ''' <summary>
    ''' A person's Codice or CodiceFiscale, typed or put here by the QR, NFC, fingerprint and
    ''' smart-card readers, starts or stops the person on the job; a closed job ("x") records
    ''' nothing. With UnoAUno the window closes after each person.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text.Length <> 6 And TextBox1.Text.Length <> Form1.LunCodAlt Then Exit Sub
        Dim codice As String = TextBox1.Text.ToUpper
        TextBox1.Text = ""

        Dim commessa As DataRow = commessaScelta()
        If commessa Is Nothing OrElse commessa("Terminata").ToString = "x" Then
            Label2.Text = "Commessa terminata: non si registra"
            Exit Sub
        End If
        Dim persona As DataSet = GestioneDB.SelezionaP("SELECT Codice, Nominativo FROM [Elenco] WHERE Codice = @p0 OR CodiceFiscale = @p0", Form1.destinazione & "\DB.s3db", codice)
        If persona.Tables.Count = 0 OrElse persona.Tables(0).Rows.Count <> 1 Then
            Label2.Text = "Codice non riconosciuto: " & codice
            Exit Sub
        End If
        Dim coddip As String = persona.Tables(0).Rows(0)(0).ToString
        Dim nome As String = persona.Tables(0).Rows(0)(1).ToString

        If Form1.CommessaLunga = True Then
            ' esegui reads these for the stamp it makes: the job by its description, the reason
            ' code, and the quantity ("0" keeps the job's QuantitativoPredefinito).
            Form1.NotaCommessa = commessa("Descrizione").ToString
            Form1.causalecommessa = ComboBox1.Text.Split("-"c)(0)
            Form1.qtacommessaa = TextBox2.Text.Trim
            If Form1.qtacommessaa = "" Then Form1.qtacommessaa = "0"
            Me.Close()
            Form1.TextBox1.Text = coddip
            Exit Sub
        End If

        If aggcommessa(Form1.primaCommessa, coddip, nome, commessa("Descrizione").ToString) = "I" Then
            Label2.Text = nome & ": inizio commessa"
        Else
            Label2.Text = nome & ": fine commessa"
        End If
        If Form1.UnoAUno = True Then Me.Close()
    End Sub

    ''' <summary>
    ''' Records a stamp of the person on the job: it closes the job ("O") when the person's last
    ''' record for it today is an entry, otherwise it opens it ("I"), and gives that letter.
    ''' TerminaCommessa calls this on an exit to close a running job.
    ''' </summary>
    Public Function aggcommessa(ByVal codcom As String, ByVal coddip As String, ByVal nome As String, ByVal descr As String) As String
        Dim ioio As String = "I"
        ' Data starts with "dd/MM/yyyy", as Form1.aggcommessa writes it.
        Dim oggi As String = Today.ToString("dd") & "/" & Today.ToString("MM") & "/" & Today.Year & "%"
        Dim ultimo As DataSet = GestioneDB.SelezionaP("SELECT IO FROM [CommesseInOut] WHERE Codice = @p0 AND CodDip = @p1 AND Data LIKE @p2 ORDER BY ID DESC LIMIT 1", Form1.destinazione & "\InOut.s3db", codcom, coddip, oggi)
        If ultimo.Tables.Count > 0 AndAlso ultimo.Tables(0).Rows.Count > 0 AndAlso ultimo.Tables(0).Rows(0)(0).ToString = "I" Then ioio = "O"
        Form1.aggcommessa(codcom, coddip, descr, nome, ioio)
        Return ioio
    End Function
End Class
