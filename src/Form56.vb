Public Class Form56

    Private Sub Form56_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' While suPerson2 is True every badge read goes to TextBox1 (Form1.LettoreNFC.vb), so the flag is
        ' cleared on every close. The dialog is reused, so the last code is cleared too.
        Form1.suPerson2 = False
        TextBox1.Text = ""
        Form1.riparti()
    End Sub

    ''' <summary>
    ''' The code keeps no leave requests anywhere, so they go in DB.s3db [FeriePermessi], created
    ''' here the first time.
    ''' </summary>
    Private Sub Form56_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If GestioneDB.controlla("SELECT * FROM [FeriePermessi]", Form1.destinazione & "\DB.s3db") = False Then
            GestioneDB.Aggiorna("CREATE TABLE [FeriePermessi] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Codice] vARCHAR(6)  NULL, [Nominativo] vARCHAR(26)  NULL, [Tipo] vARCHAR(20)  NULL, [Dal] vARCHAR(10)  NULL, [Al] vARCHAR(10)  NULL, [DataRichiesta] vARCHAR(20)  NULL);", Form1.destinazione & "\DB.s3db", "")
        End If
    End Sub

    ''' <summary>
    ''' Records the request of the badged person (TextBox1 holds the [Elenco] Codice) and closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dal, al As Date
        Dim ds As DataSet = GestioneDB.SelezionaP("SELECT Codice, Nominativo FROM [Elenco] WHERE Codice = @p0", Form1.destinazione & "\DB.s3db", TextBox1.Text.Trim.ToUpper)
        If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
            MsgBox("Avvicinare il badge al lettore")
            Exit Sub
        End If
        If ComboBox1.Text.Trim = "" Then
            MsgBox("Scegliere il tipo di richiesta")
            Exit Sub
        End If
        If Not Date.TryParseExact(MaskedTextBox1.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dal) Or
           Not Date.TryParseExact(MaskedTextBox2.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, al) OrElse al < dal Then
            MsgBox("Inserire le date nel formato gg/mm/aaaa, la seconda non prima della prima")
            Exit Sub
        End If
        Try
            GestioneDB.AggiornaP("INSERT INTO [FeriePermessi] (Codice, Nominativo, Tipo, Dal, Al, DataRichiesta) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", Form1.destinazione & "\DB.s3db",
                ds.Tables(0).Rows(0)(0).ToString, ds.Tables(0).Rows(0)(1).ToString, ComboBox1.Text.Trim, Form1.datacompleta(dal), Form1.datacompleta(al), Now.ToString)
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
            Exit Sub
        End Try
        Me.Close()
    End Sub
End Class
