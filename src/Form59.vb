Imports System.Data.SqlClient
Imports System.IO

Public Class Form59
    ''' <summary>
    ''' Filled by aggiorna with every ElencoPersone row whose Username starts with eltavex. Load
    ''' reads column 4 (usernames) from it, and Filtriamo builds its DataView over Tables(0); each
    ''' refresh replaces it with a new DataSet.
    ''' </summary>
    Dim anniset As DataSet
    Dim nomeTabella As String
    Public MyVar As String

    Dim pwuscita As String
    ''' <summary>
    ''' Rebuilt on every Filtriamo call, so it only reflects the anniset that existed at that
    ''' moment.
    ''' </summary>
    Dim dv As DataView
    ''' <summary>
    ''' Read from Form1 when this form instance is created; Load and aggiorna copy it into
    ''' connString.
    ''' </summary>
    Dim cstring As String = Form1.stringadiconnessione
    ''' <summary>
    ''' A single connection is shared by every handler: each one opens it before its batch of
    ''' commands and closes it afterwards, and FormClosing disposes it.
    ''' </summary>
    Dim connString As New SqlConnection()
    ''' <summary>
    ''' Semicolon-joined list of the distinct usernames, built in Load to fill TreeView1.
    ''' </summary>
    Dim totaleaccount As String
    Dim usernameDispositivi As String = ""

    Private Sub Form59_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Without the InOut server the devices are not marked, and the form still closes.
        Try
            Dim Selectdispo As String = "SELECT [Cookie] FROM dbo.[DatiAzienda] WHERE Username Like 'eltavex%'"
            Dim cookieDispositivo As String = ""
            ' The connection is still closed here, so Fill opens it and closes it again by itself;
            ' the explicit Open below is needed only for the UPDATE commands.
            Dim daGetTotaledispo As New SqlDataAdapter(selectdispo, connstring)
            Dim dsdispo As Object = New DataSet()
            daGetTotaledispo.Fill(dsdispo)
            connstring.Open()
            Dim sqlcomm As New SqlCommand
            ' One UPDATE per cookie found; if no DatiAzienda row matches, the loop body never runs
            ' and no device is touched.
            For index As Integer = 0 To dsdispo.Tables(0).Rows.Count - 1
                Selectdispo = "UPDATE dbo.Dispositivi SET aggiornato = 'NO' WHERE Cookie = @cookie"
                sqlcomm = New SqlCommand(selectdispo, connstring)
                sqlcomm.Parameters.AddWithValue("@cookie", dsdispo.Tables(0).Rows(index).Item(0).ToString)
                Dim mysqlreader As Short = sqlcomm.ExecuteNonQuery()
            Next
            connstring.Close()
        Catch ex As Exception
        End Try
        ' Dispose sits outside the Try, so it runs whether the marking succeeded or threw.
        connstring.Dispose()

        Form1.riparti()
    End Sub

    Private Sub Form59_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        connString.ConnectionString = cstring

        ' Runs before the timer starts, so the grid is filled immediately instead of after the
        ' first tick.
        aggiorna()
        ' Each tick calls aggiorna again, which reloads the data and rebinds the grid.
        Timer1.Start()
        ' aggiorna has shown why the list could not be read.
        If anniset.Tables.Count = 0 Then Exit Sub

        totaleaccount = ""
        ' Column 4 holds the username (the buttons send Cells(4) as @username). A name is appended
        ' with its trailing ";" only if that text is not already present: rows eltavex1, eltavex2,
        ' eltavex1 give "eltavex1;eltavex2;".
        For index As Integer = 0 To anniset.Tables(0).Rows.Count - 1
            If totaleaccount.IndexOf(anniset.Tables(0).Rows(index).Item(4).ToString & ";") = -1 Then
                totaleaccount = totaleaccount & anniset.Tables(0).Rows(index).Item(4).ToString & ";"
            End If
        Next

        ' Because the list ends with ";", Split returns a trailing empty element ("a;b;" gives
        ' "a", "b", ""), and the test below skips it.
        Dim Strngs() As String = totaleaccount.Split(";")
        ' The node texts are the target usernames that Button4 uses when rows are copied to the
        ' checked nodes.
        TreeView1.Nodes.Clear()
        TreeView1.BeginUpdate()
        For index As Integer = 0 To UBound(Strngs)
            If Strngs(index) <> "" Then TreeView1.Nodes.Add(Strngs(index))
        Next
        TreeView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Called from Load and on every Timer1 tick. It reloads the rows ordered by Username then
    ''' Full_Name, writes the day's CSV backup if none exists yet, looks for adjacent duplicates
    ''' while writing it, and binds the raw table to the grid.
    ''' </summary>
    Sub aggiorna()
        Try
            Dim repeat As String = ""
            Dim lasticod As String = ""
            Dim lastfname As String = ""
            Dim lastotherc As String = ""
            Dim lastcat As String = ""
            Dim Selectzang As String = "SELECT * FROM dbo.ElencoPersone WHERE Username Like 'eltavex%' Order By Username, Full_Name"
            connString.ConnectionString = cstring
            Dim canali As String = ""
            Dim daGetzang As New SqlDataAdapter(selectzang, connstring)
            anniset = New DataSet()
            ' Fill opens and closes the closed connection by itself. If the query throws, anniset
            ' stays as an empty DataSet with no tables, which Load checks for.
            daGetzang.Fill(anniset)
            Dim ripetiCodici As String = ""

            ' The file name uses unpadded year, month and day, so month 3 day 7 ends in
            ' "-3-7.csv". Only the first refresh of a day finds the file missing, so later ticks
            ' on the same day do not overwrite that day's backup.
            If Not (File.Exists(Form1.destinazione & "\EltavexBackup" & Today.Year & "-" & Today.Month & "-" & Today.Day & ".csv")) Then
                Dim escrtofile As New StreamWriter(Form1.destinazione & "\EltavexBackup" & Today.Year & "-" & Today.Month & "-" & Today.Day & ".csv")
                For indexriga As Integer = 0 To anniset.Tables(0).Rows.Count - 1
                    Dim rowintera As String = ""
                    ' Row 0 has no predecessor to compare with. The duplicate check runs only
                    ' inside this backup branch, so the warning below can appear only on the
                    ' refresh that writes the day's file.
                    If indexriga <> 0 Then
                        Try
                            ' Only adjacent rows are compared, which relies on the ORDER BY. With
                            ' the same username, a match in column 3 (sent as Other_Code by the
                            ' buttons) is recorded first. Otherwise a match in column 5
                            ' (Categoria) is recorded. For example, two eltavex1 rows with column
                            ' 3 "A12" set ripetiCodici to "A12". Only the last match found is
                            ' kept.
                            If anniset.Tables(0).Rows(indexriga).Item(4) = anniset.Tables(0).Rows(indexriga - 1).Item(4) Then
                                If anniset.Tables(0).Rows(indexriga).Item(3) = anniset.Tables(0).Rows(indexriga - 1).Item(3) Then
                                    ripetiCodici = anniset.Tables(0).Rows(indexriga).Item(3)
                                Else
                                    If anniset.Tables(0).Rows(indexriga).Item(5) = anniset.Tables(0).Rows(indexriga - 1).Item(5) Then
                                        ripetiCodici = anniset.Tables(0).Rows(indexriga).Item(5)
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Dim dagest As String = ex.ToString
                        End Try

                    End If
                    ' Every field is followed by ";", so each line ends with a separator. Values
                    ' are written exactly as they are, with no quoting.
                    For idxcol As Integer = 0 To anniset.Tables(0).Columns.Count - 1
                        rowintera = rowintera & anniset.Tables(0).Rows(indexriga).Item(idxcol).ToString & ";"
                    Next
                    escrtofile.WriteLine(rowintera)
                Next
                escrtofile.Close()
            End If

            ' Binding the table itself replaces any DataView set by Filtriamo, so each refresh
            ' drops the current filter until the user filters again.
            DataGridView1.DataSource = anniset.Tables(0)
            DataGridView1.AutoResizeColumns()
            If ripetiCodici <> "" Then
                MsgBox("Attenzione sono presenti dati duplicati che potrebbero creare problemi")
                ' The duplicate value is placed in the search box. TextChanged does nothing, so
                ' the grid is filtered only after Button6 is pressed or CheckBox1 changes.
                TextBox1.Text = ripetiCodici
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try



    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

    ''' <summary>
    ''' Filters the loaded rows in memory with no database query. The search text is matched as a
    ''' substring in any of five columns, and CheckBox1 optionally limits the result to eltavex1.
    ''' Called from Button6 and from CheckBox1 changes.
    ''' </summary>
    Public Sub Filtriamo()
        Try
            Dim Comandofiltro As String
            dv = New DataView()
            dv.Table = anniset.Tables(0)
            Dim testo As String = Form30.ProteggiLike(TextBox1.Text)
            ' The text passes through Form30.ProteggiLike before it is placed inside the quotes.
            ' For the text ro, each column becomes a condition like Full_Name like '%ro%', and the
            ' conditions are joined with or.
            Comandofiltro = "(Code_ID like '%" & testo & "%' or Full_Name like '%" & testo & "%' or Other_Code like '%" & testo & "%' or Categoria like '%" & testo & "%' or Opzionale like '%" & testo & "%')"
            If CheckBox1.Checked = True Then
                ' Appended outside the parentheses, so the username condition applies to the whole
                ' OR group.
                Comandofiltro = Comandofiltro & " and username = 'eltavex1'"
            End If
            dv.RowFilter = Comandofiltro
            ' The grid now shows the view, and it stays filtered until the next aggiorna rebinds
            ' the raw table.
            DataGridView1.DataSource = dv
            DataGridView1.AutoResizeRows()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If vbYes = MsgBox("Sei sicuro di voler eliminare i nomi selezionati?", MsgBoxStyle.YesNo) Then
            Dim sqlcomm As New SqlCommand
            connString.Open()
            Dim sqlreader As Short
            Dim Zangolare1 As String
            ' Each selected grid row becomes one DELETE keyed by Code_ID (cell 0). With no rows
            ' selected, nothing runs, but the confirmation message is still shown.
            For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                ' When checked, the Code_ID is removed for every eltavex% username. Otherwise only
                ' the row's own username in cell 4 is affected.
                If CheckBox1.Checked = True Then
                    Zangolare1 = "DELETE FROM dbo.ElencoPersone WHERE Username Like 'eltavex%' AND Code_ID = @codeid"
                    sqlcomm = New SqlCommand(Zangolare1, connstring)
                Else
                    Zangolare1 = "DELETE FROM dbo.ElencoPersone WHERE Username = @username AND Code_ID = @codeid"
                    sqlcomm = New SqlCommand(Zangolare1, connstring)
                    sqlcomm.Parameters.AddWithValue("@username", DataGridView1.SelectedRows(i).Cells(4).Value.ToString)
                End If

                sqlcomm.Parameters.AddWithValue("@codeid", DataGridView1.SelectedRows(i).Cells(0).Value.ToString)
                sqlreader = sqlcomm.ExecuteNonQuery()
            Next
            connString.Close()
            ' Stop followed by Start restarts the countdown, so the next aggiorna comes a full
            ' Timer1 interval after the change. The message states that interval as 10 minutes,
            ' and until then the grid shows the old rows.
            Timer1.Stop()
            Timer1.Start()
            MsgBox("Nomi eliminati la tabella verrà aggiornata tra 10 minuti")
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If vbYes = MsgBox("Sei sicuro di voler BLOCCARE i nomi selezionati?", MsgBoxStyle.YesNo) Then
            Dim sqlcomm As New SqlCommand
            connString.Open()
            Dim sqlreader As Short
            Dim Zangolare1 As String
            For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                ' These branches only decide whether a row is skipped. A row whose cells 3 and 5
                ' are both empty or only spaces jumps to the label and is left unchanged.
                If DataGridView1.SelectedRows(i).Cells(3).Value.ToString.Replace(" ", "") <> "" And DataGridView1.SelectedRows(i).Cells(5).Value.ToString.Replace(" ", "") <> "" Then
                    Zangolare1 = "UPDATE dbo.ElencoPersone SET Other_code = @othercode, Categoria = @categoria WHERE Username = @username AND Code_ID = @codeid"
                ElseIf DataGridView1.SelectedRows(i).Cells(3).Value.ToString.Replace(" ", "") <> "" Then
                    Zangolare1 = "UPDATE dbo.ElencoPersone SET Other_code = @othercode WHERE Username = @username AND Code_ID = @codeid"
                ElseIf DataGridView1.SelectedRows(i).Cells(5).Value.ToString.Replace(" ", "") <> "" Then
                    Zangolare1 = "UPDATE dbo.ElencoPersone SET Categoria = @categoria WHERE Username = @username AND Code_ID = @codeid"
                Else
                    GoTo aggiorna
                End If

                Zangolare1 = "UPDATE dbo.ElencoPersone SET Other_code = @othercode, Categoria = @categoria, Opzionale = @opzionale WHERE Username = @username AND Code_ID = @codeid"
                sqlcomm = New SqlCommand(Zangolare1, connstring)
                ' Blocking prefixes "XXX" to the three fields: Other_Code "A12" becomes "XXXA12",
                ' and an empty Categoria becomes "XXX". The UPDATE in Button5 and in the copy and
                ' import code skip rows whose Other_code or Categoria starts with XXX.
                sqlcomm.Parameters.AddWithValue("@othercode", "XXX" & DataGridView1.SelectedRows(i).Cells(3).Value.ToString)
                sqlcomm.Parameters.AddWithValue("@categoria", "XXX" & DataGridView1.SelectedRows(i).Cells(5).Value.ToString)
                sqlcomm.Parameters.AddWithValue("@opzionale", "XXX" & DataGridView1.SelectedRows(i).Cells(6).Value.ToString)
                sqlcomm.Parameters.AddWithValue("@username", DataGridView1.SelectedRows(i).Cells(4).Value.ToString)
                sqlcomm.Parameters.AddWithValue("@codeid", DataGridView1.SelectedRows(i).Cells(0).Value.ToString)
                sqlreader = sqlcomm.ExecuteNonQuery()
' Reached either by the GoTo for skipped rows or after the UPDATE, so that the For loop moves to
' the next row.
aggiorna:
            Next
            connString.Close()
            Timer1.Stop()
            Timer1.Start()
            MsgBox("Nomi Bloccati la tabella verrà aggiornata tra 10 minuti")
        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If vbYes = MsgBox("Sei sicuro di voler SBLOCCARE i nomi selezionati?", MsgBoxStyle.YesNo) Then
            Dim sqlcomm As New SqlCommand
            connString.Open()
            Dim sqlreader As Short
            Dim Zangolare1 As String
            For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                Zangolare1 = "UPDATE dbo.ElencoPersone SET Other_code = @othercode, Categoria = @categoria, Opzionale = @opzionale WHERE Username = @username AND Code_ID = @codeid"
                sqlcomm = New SqlCommand(Zangolare1, connstring)
                ' Replace removes every occurrence of "XXX", so a row blocked twice ("XXXXXXA12")
                ' still returns to "A12". Any "XXX" that was part of the original value is removed
                ' as well.
                sqlcomm.Parameters.AddWithValue("@othercode", DataGridView1.SelectedRows(i).Cells(3).Value.ToString.Replace("XXX", ""))
                sqlcomm.Parameters.AddWithValue("@categoria", DataGridView1.SelectedRows(i).Cells(5).Value.ToString.Replace("XXX", ""))
                sqlcomm.Parameters.AddWithValue("@opzionale", DataGridView1.SelectedRows(i).Cells(6).Value.ToString.Replace("XXX", ""))
                sqlcomm.Parameters.AddWithValue("@username", DataGridView1.SelectedRows(i).Cells(4).Value.ToString)
                sqlcomm.Parameters.AddWithValue("@codeid", DataGridView1.SelectedRows(i).Cells(0).Value.ToString)
                sqlreader = sqlcomm.ExecuteNonQuery()
            Next
            connString.Close()
            Timer1.Stop()
            Timer1.Start()
            MsgBox("Nomi Sbloccati la tabella verrà aggiornata tra 10 minuti")
        End If
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        If vbYes = MsgBox("Sei sicuro di voler Copiare i nomi selezionati?", MsgBoxStyle.YesNo) Then
            Dim sqlcomm As SqlCommand
            Dim sqlreader As Short
            Dim Zangolare1 As String
            Dim errore As Exception = Nothing
            ' Outer loop over the checked usernames, inner loop over the selected rows. Each
            ' selected row is written once for each checked node, with the node text as the
            ' Username.
            For a As Integer = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(a).Checked = True Then
                    sqlcomm = New SqlCommand()
                    ' Opened once per checked node and closed after that node's rows are done.
                    connString.Open()
                    For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                        ' The delete and the insert form one transaction, so a failed insert keeps the old row.
                        Dim transazione As SqlTransaction = connString.BeginTransaction()
                        Try
                            Zangolare1 = "DELETE FROM dbo.ElencoPersone WHERE Username = @username AND Code_ID = @codeid"
                            sqlcomm = New SqlCommand(Zangolare1, connstring, transazione)
                            sqlcomm.Parameters.AddWithValue("@username", TreeView1.Nodes(a).Text.ToString)
                            sqlcomm.Parameters.AddWithValue("@codeid", DataGridView1.SelectedRows(i).Cells(0).Value.ToString)
                            ' A delete failure is swallowed, so the transaction continues and the
                            ' insert is still attempted.
                            sqlreader = sqlcomm.ExecuteNonQuery()
                        Catch ex As Exception
                            Dim stringazang = ex
                        End Try
                        Try
                            Zangolare1 = "INSERT INTO dbo.ElencoPersone (Username, Code_ID, Full_Name, Personal_Password, Other_Code, Categoria, Opzionale) VALUES (@username, @codeid, @fullname, @password, @othercode, @categoria, @opzionale)"
                            sqlcomm = New SqlCommand(Zangolare1, connstring, transazione)
                            sqlcomm.Parameters.AddWithValue("@username", TreeView1.Nodes(a).Text.ToString)
                            sqlcomm.Parameters.AddWithValue("@codeid", DataGridView1.SelectedRows(i).Cells(0).Value.ToString)
                            sqlcomm.Parameters.AddWithValue("@fullname", DataGridView1.SelectedRows(i).Cells(1).Value.ToString)
                            sqlcomm.Parameters.AddWithValue("@password", DataGridView1.SelectedRows(i).Cells(2).Value.ToString)
                            sqlcomm.Parameters.AddWithValue("@othercode", DataGridView1.SelectedRows(i).Cells(3).Value.ToString)
                            sqlcomm.Parameters.AddWithValue("@categoria", DataGridView1.SelectedRows(i).Cells(5).Value.ToString)
                            sqlcomm.Parameters.AddWithValue("@opzionale", DataGridView1.SelectedRows(i).Cells(6).Value.ToString)
                            sqlreader = sqlcomm.ExecuteNonQuery()
                            transazione.Commit()
                        Catch ex As Exception
                            transazione.Rollback()
                            ' Only the last insert failure is kept, and it is shown after all
                            ' nodes are processed; successful rows stay committed.
                            errore = ex
                        End Try
                        ' Copying to eltavex1 also pushes the row's values to every eltavex% user
                        ' with the same Code_ID, except rows blocked with the XXX prefix, which
                        ' keep their values.
                        If TreeView1.Nodes(a).Text = "eltavex1" Then
                            Zangolare1 = "UPDATE dbo.ElencoPersone SET Full_Name = @fullname, Other_code = @othercode, Categoria = @categoria, Opzionale = @opzionale WHERE Username Like 'eltavex%' AND Code_ID = @codeid AND Other_code NOT LIKE 'XXX%' AND Categoria NOT LIKE 'XXX%'"
                            ' Built without the transaction, which is already committed or rolled
                            ' back at this point.
                            sqlcomm = New SqlCommand(Zangolare1, connstring)
                            sqlcomm.Parameters.AddWithValue("@fullname", DataGridView1.SelectedRows(i).Cells(1).Value.ToString)
                            sqlcomm.Parameters.AddWithValue("@othercode", DataGridView1.SelectedRows(i).Cells(3).Value.ToString)
                            sqlcomm.Parameters.AddWithValue("@categoria", DataGridView1.SelectedRows(i).Cells(5).Value.ToString)
                            sqlcomm.Parameters.AddWithValue("@opzionale", DataGridView1.SelectedRows(i).Cells(6).Value.ToString)
                            sqlcomm.Parameters.AddWithValue("@codeid", DataGridView1.SelectedRows(i).Cells(0).Value.ToString)
                            sqlreader = sqlcomm.ExecuteNonQuery()
                        End If
                    Next
                    connString.Close()
                End If

            Next
            Timer1.Stop()
            Timer1.Start()
            If errore IsNot Nothing Then
                MsgBox(errore.ToString)
            Else
                MsgBox("Nomi Copiati la tabella verrà aggiornata tra 10 minuti")
            End If
            ' Unchecks every node so that the next copy starts with no target usernames.
            For a As Integer = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(a).Checked = True Then
                    TreeView1.Nodes(a).Checked = False
                End If
            Next

        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Filtriamo()
    End Sub



    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' The update is allowed only while CheckBox1 is checked, so the values come from eltavex1
        ' rows.
        If CheckBox1.Checked = True Then
            If vbYes = MsgBox("Sei sicuro di voler aggiornare i nomi selezionati?", MsgBoxStyle.YesNo) Then
                Dim sqlcomm As New SqlCommand
                connString.Open()
                Dim sqlreader As Short
                Dim Zangolare1 As String
                For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                    ' Each selected row's Full_Name, Other_Code, Categoria and Opzionale are
                    ' copied to all eltavex% rows with the same Code_ID. Rows whose Other_code or
                    ' Categoria starts with XXX are left untouched.
                    Zangolare1 = "UPDATE dbo.ElencoPersone SET Full_Name = @fullname, Other_code = @othercode, Categoria = @categoria, Opzionale = @opzionale WHERE Username Like 'eltavex%' AND Code_ID = @codeid AND Other_code NOT LIKE 'XXX%' AND Categoria NOT LIKE 'XXX%'"
                    sqlcomm = New SqlCommand(Zangolare1, connstring)
                    sqlcomm.Parameters.AddWithValue("@fullname", DataGridView1.SelectedRows(i).Cells(1).Value.ToString)
                    sqlcomm.Parameters.AddWithValue("@othercode", DataGridView1.SelectedRows(i).Cells(3).Value.ToString)
                    sqlcomm.Parameters.AddWithValue("@categoria", DataGridView1.SelectedRows(i).Cells(5).Value.ToString)
                    sqlcomm.Parameters.AddWithValue("@opzionale", DataGridView1.SelectedRows(i).Cells(6).Value.ToString)
                    sqlcomm.Parameters.AddWithValue("@codeid", DataGridView1.SelectedRows(i).Cells(0).Value.ToString)
                    sqlreader = sqlcomm.ExecuteNonQuery()
                Next
                connString.Close()
                Timer1.Stop()
                Timer1.Start()
                MsgBox("Nomi Aggiornati la tabella verrà aggiornata tra 10 minuti")
            End If
        Else
            MsgBox("Attenzione la funzione di aggiornamento può essere usata solo se è spuntato il checkbox relativo a eltavex1")
        End If
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Filtriamo()
    End Sub



    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' A cancelled dialog clears FileName, so it takes the "Selezionare un file" branch below.
        If OFD1.ShowDialog() <> DialogResult.OK Then OFD1.FileName = ""
        Dim stringafile As String
        If OFD1.FileName <> "" Then
            stringafile = DaCSVaDB3(OFD1.FileName)
            ' Any result other than exactly "OK" is error text produced by DaCSVaDB3.
            If stringafile = "OK" Then
                Timer1.Stop()
                Timer1.Start()
                MsgBox("Importazione eseguita correttamente, la tabella verrà aggiornata tra 10 minuti")
            Else
                MsgBox("Errore di importazione file")
                ' Overwrites the previous error file each time, then opens it with the application
                ' associated with .txt files.
                Dim scritt As New StreamWriter(Form1.destinazione & "\ErroriDiImportazione.txt")
                scritt.Write(stringafile)
                scritt.Close()
                Process.Start(Form1.destinazione & "\ErroriDiImportazione.txt")
            End If

        Else
            MsgBox("Selezionare un file")
        End If
    End Sub

    ''' <summary>
    ''' Imports a semicolon-separated file into eltavex1. Each line is read as Code_ID, Full_Name,
    ''' password, Other_Code, Categoria, Opzionale. Returns "OK" or the accumulated error text; if
    ''' the file does not exist, it returns "OK" without doing anything.
    ''' </summary>
    Function DaCSVaDB3(ByVal file As String) As String
        DaCSVaDB3 = "OK"

        Dim stringafinale As String = ""
        If (IO.File.Exists(file)) Then
            Dim pathdatabase As String = Form1.destinazione
            Dim reader As New StreamReader(file)
            Try
                connString.Open()

                Dim temp As String = ""
                ' The loop body runs before EndOfStream is tested, so an empty file still performs
                ' one read and returns "Errore lettura file".
                Do
                    temp = reader.ReadLine
                    Dim separator As String = ";"
                    ' In VB, a string compares equal to Nothing when it is empty, so a blank line
                    ' also sets "Errore lettura file"; that text is replaced if statement errors
                    ' are collected later.
                    If temp = Nothing Then
                        DaCSVaDB3 = "Errore lettura file"
                    Else
                        ' Every double quote is removed before splitting, so a quoted field loses
                        ' its quotes, and a ";" inside quotes still splits the field.
                        temp = temp.Replace(Chr(34), "")
                        If temp = Nothing Then
                        Else
                            ' Lines without any ";" are skipped and do not appear in the result.
                            If temp <> "" And temp.IndexOf(separator) <> -1 Then
                                Dim str As String() = temp.Split(CChar(separator))
                                Dim sqlcomm As New SqlCommand
                                Dim sqlreader As Short
                                Dim sqlscrivi As String
                                Try
                                    ' Deleting first means the following INSERT replaces any
                                    ' existing eltavex1 row with this Code_ID instead of adding a
                                    ' second one.
                                    sqlscrivi = "DELETE FROM dbo.ElencoPersone WHERE Username = 'eltavex1' AND Code_ID = @codeid"
                                    sqlcomm = New SqlCommand(sqlscrivi, connstring)
                                    sqlcomm.Parameters.AddWithValue("@codeid", str(0))
                                    sqlreader = sqlcomm.ExecuteNonQuery()
                                Catch ex As Exception
                                    stringafinale = stringafinale & sqlscrivi & ", " & ex.ToString & vbNewLine
                                End Try
                                ' A line with fewer than six fields throws when a missing index is
                                ' read; the error is logged together with the statement text
                                ' reached so far.
                                Try
                                    sqlscrivi = "INSERT INTO dbo.ElencoPersone (Username, Code_ID, Full_Name, Personal_Password, Other_Code, Categoria, Opzionale) VALUES ('eltavex1', @codeid, @fullname, @password, @othercode, @categoria, @opzionale)"
                                    sqlcomm = New SqlCommand(sqlscrivi, connstring)
                                    sqlcomm.Parameters.AddWithValue("@codeid", str(0).ToString)
                                    sqlcomm.Parameters.AddWithValue("@fullname", str(1).ToString)
                                    sqlcomm.Parameters.AddWithValue("@password", str(2))
                                    sqlcomm.Parameters.AddWithValue("@othercode", str(3))
                                    sqlcomm.Parameters.AddWithValue("@categoria", str(4))
                                    sqlcomm.Parameters.AddWithValue("@opzionale", str(5))
                                    sqlreader = sqlcomm.ExecuteNonQuery()
                                    ' A Categoria containing ELIMINATO in any case (for example
                                    ' "eliminato") updates every eltavex% row with that Code_ID,
                                    ' including blocked ones. Otherwise rows with the XXX prefix
                                    ' are skipped.
                                    If str(4).ToUpper.IndexOf("ELIMINATO") <> -1 Then
                                        sqlscrivi = "UPDATE dbo.ElencoPersone SET Full_Name = @fullname, Other_code = @othercode, Categoria = @categoria, Opzionale = @opzionale WHERE Username Like 'eltavex%' AND Code_ID = @codeid"
                                    Else
                                        sqlscrivi = "UPDATE dbo.ElencoPersone SET Full_Name = @fullname, Other_code = @othercode, Categoria = @categoria, Opzionale = @opzionale WHERE Username Like 'eltavex%' AND Code_ID = @codeid AND Other_code NOT LIKE 'XXX%' AND Categoria NOT LIKE 'XXX%'"
                                    End If
                                    sqlcomm = New SqlCommand(sqlscrivi, connstring)
                                    sqlcomm.Parameters.AddWithValue("@fullname", str(1))
                                    sqlcomm.Parameters.AddWithValue("@othercode", str(3))
                                    sqlcomm.Parameters.AddWithValue("@categoria", str(4))
                                    sqlcomm.Parameters.AddWithValue("@opzionale", str(5))
                                    sqlcomm.Parameters.AddWithValue("@codeid", str(0))
                                    sqlreader = sqlcomm.ExecuteNonQuery()
                                Catch ex As Exception
                                    stringafinale = stringafinale & sqlscrivi & ", " & ex.ToString & vbNewLine
                                End Try
                            End If
                        End If
                    End If
12:
                Loop While Not reader.EndOfStream
                ' Per-statement failures do not stop the import; they are concatenated, one per
                ' line, and returned instead of "OK".
                If stringafinale <> "" Then
                    DaCSVaDB3 = stringafinale
                End If

            Catch ex As Exception
                ' Failures outside the per-line Try blocks, such as the connection failing to
                ' open, return the exception text.
                DaCSVaDB3 = ex.ToString
            Finally
                ' Runs on both the success path and the error path, so the file and the shared
                ' connection are released either way.
                reader.Close()
                connString.Close()
            End Try
        End If
13:     Exit Function

    End Function

    ''' <summary>
    ''' Periodic refresh: the grid and anniset are reloaded every Timer1 interval, and the buttons
    ''' restart this interval after each change.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        aggiorna()
    End Sub

End Class
