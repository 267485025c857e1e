Public Class Form52

    Private Sub Form52_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' esegui stopped the main timer before opening this window.
        Form1.riparti()
    End Sub

    Private Sub Form52_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' esegui leaves the employee's name and code and the day's file in Form1.form52nome,
        ' form52codice and form52testo before it opens this window.
        Label1.Text = Form1.form52nome
        ' The person's row "CODE;t1;t2;..." of the day file: each entry with the exit after it
        ' is one period of the day. A period given a job at an earlier exit is left out: its entry
        ' is in CommesseInOut with today's date, as aggcommessa2 records it.
        Dim oggi As String = Form1.datacompleta(Today) & " "
        Dim dichiarati = GestioneDB.SelezionaP("SELECT Data FROM [CommesseInOut] WHERE CodDip = @p0 AND Data LIKE @p1", Form1.destinazione & "\InOut.s3db", Form1.form52codice, oggi & "%").Tables.Cast(Of DataTable).SelectMany(Function(t) t.Rows.Cast(Of DataRow)).Select(Function(r) r(0).ToString).ToList
        For Each riga As String In Form1.form52testo.Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
            Dim campi() As String = riga.Split(";"c)
            If campi(0).ToUpper = Form1.form52codice.ToUpper Then
                For i As Integer = 1 To campi.Length - 2 Step 2
                    If campi(i).Trim <> "" And campi(i + 1).Trim <> "" And Not dichiarati.Contains(oggi & campi(i).Trim) Then DataGridView1.Rows.Add(campi(i).Trim, campi(i + 1).Trim, "")
                Next
            End If
        Next
        ' The open jobs, as the job drop-down (comTend) lists them.
        Dim commesse As DataSet = GestioneDB.Seleziona("SELECT Codice, Descrizione FROM [Commesse] WHERE (Terminata IS NULL OR Terminata = '') ORDER BY Descrizione", Form1.destinazione & "\DB.s3db", "")
        If commesse.Tables.Count > 0 Then
            For Each riga As DataRow In commesse.Tables(0).Rows
                ComboBox1.Items.Add(riga(0).ToString & "-" & riga(1).ToString)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Gives the selected period to the chosen job: its entry and exit times go to the job as a
    ''' start and a stop (aggcommessa2), in the job's file and in CommesseInOut. The window closes
    ''' when every period has its job.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If DataGridView1.CurrentRow Is Nothing Or ComboBox1.Text = "" Then Exit Sub
        Dim periodo As DataGridViewRow = DataGridView1.CurrentRow
        If periodo.Cells(2).Value.ToString <> "" Then Exit Sub
        Dim codcom As String = ComboBox1.Text.Split("-"c)(0)
        Dim descr As String = ComboBox1.Text.Substring(codcom.Length + 1)
        Form1.aggcommessa2(codcom, Form1.form52codice, descr, Form1.form52nome, periodo.Cells(0).Value.ToString)
        Form1.aggcommessa2(codcom, Form1.form52codice, descr, Form1.form52nome, periodo.Cells(1).Value.ToString)
        periodo.Cells(2).Value = descr
        If DataGridView1.Rows.Cast(Of DataGridViewRow).All(Function(r) r.Cells(2).Value.ToString <> "") Then Me.Close()
    End Sub
End Class
