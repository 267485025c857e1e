' Maintains a staff table in the SQLite file DB.s3db under Form1.destinazione: it shows the table
' in a grid, imports rows from delimited text files, exports code and name pairs to Elenco.csv,
' and deletes selected codes. Form9_Load must set nomeTabella before aggiorna runs, because every
' query splices that name into its SQL. anniset is shared state: aggiorna fills it with the whole
' table and DaDBaCSV writes it out, but DaCSVaDB also overwrites it with its single-code lookups.
' All SQL is built as text with apostrophes doubled and goes through GestioneDB.Seleziona for
' reads and GestioneDB.Aggiorna for writes.
Imports System.Data
Imports System.Data.SQLite
Imports System.Windows.Forms
Partial Public Class Form9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delete code reads the staff code from cell 0 of each selected row, so the grid's first
    ''' column must stay Codice.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CodiceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NominativoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CodiceFiscaleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CategoriaTextBox As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Holds the last query result. After aggiorna it is the whole table. After an import it may be
    ''' only the result of DaCSVaDB's last lookup by code.
    ''' </summary>
    Dim anniset As DataSet
    ''' <summary>
    ''' Table name spliced into every query. It stays Nothing until Form9_Load sets it.
    ''' </summary>
    Dim nomeTabella As String

    Public Sub DaCSVaDB(ByVal file As String)
        'Per leggere file di testo CSV e caricarli in DB
        If IO.File.Exists(file) Then
            Dim destinazione As String = Form1.destinazione
            ' The Finally below closes this reader on every path. That includes the end-of-file
            ' exit, which has already closed it once.
            Dim streamReader As New IO.StreamReader(file)
            Try
                Dim str As String = ""
                Dim divis As String
                Do
                    'Leggo la riga
                    str = streamReader.ReadLine()
                    ' The separator is detected again for each line. A file can therefore mix ";",
                    ' "," and "|" lines, and each line is split on its own separator.
                    divis = ";"
                    ' End of file ends the import. A blank line is skipped and later lines are
                    ' still read.
                    If str Is Nothing Then
                        streamReader.Close()
                        Exit Do
                    End If
                    ' GoTo Fine lands just before the loop test, so the EndOfStream check still
                    ' decides whether another line is read.
                    If str = "" Then GoTo Fine
                    ' The separators are tried in order ";", ",", "|". A line like "ROSSI MARIO"
                    ' has none of them, so the message shows and the whole import stops. Rows
                    ' inserted before that line stay in the table.
                    If str.IndexOf(divis) = -1 Then
                        divis = ","
                        If str.IndexOf(divis) = -1 Then
                            divis = "|"
                            If str.IndexOf(divis) = -1 Then
                                ' The message text comes from the XmlDoc node named after this
                                ' form's Name.
                                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg2").InnerText.Trim)
                                Exit Do
                            End If
                        End If
                    End If
                    'Se l'intestazione è standard, vado subito alla nuova riga
                    ' Button9 writes the header with the Opzionale names run together after it.
                    If str.StartsWith("Codice" + divis + "Nominativo" + divis + "Password" + divis + "CodiceFiscale" + divis + "Categoria" + divis + "Opzionale") Then str = streamReader.ReadLine
                    ' Nothing compares equal to "" in Visual Basic, so a header on the last line
                    ' also ends here.
                    If str = vbNullString Then GoTo Fine
                    If str <> "" And str.IndexOf(divis) <> -1 Then
                        ' Empty fields still count. "A;B;" splits into three fields (UBound 2),
                        ' which matches no insert branch, so the line is skipped.
                        Dim arra() As String = str.Split(divis)
                        ' An empty first field means "generate a code". Any other value is used as
                        ' the code as given.
                        If arra(0).ToString = "" Then
                            'INSERT
                            Dim dati As New DataSet
                            Dim datiN As New DataSet
                            Dim testo As String
                            ' The tax code duplicate check runs only when at least 4 fields exist.
                            ' The name check below always runs. Both match the field as it is and,
                            ' in any letter case, as the insert stores it uppercased.
                            If UBound(arra) >= 3 Then
                                ' arra(3) is read only when at least four fields exist. Any
                                ' existing row with this tax code skips the line; the existing row
                                ' is never updated.
                                testo = "SELECT * FROM [" + nomeTabella + "] WHERE CodiceFiscale = '" + arra(3).Replace("'", "''") + "' OR CodiceFiscale = '" + arra(3).ToUpper.Replace("'", "''") + "' COLLATE NOCASE"
                                dati = GestioneDB.Seleziona(testo, Form1.destinazione + "\DB.s3db", "")
                                If dati.Tables(0).Rows.Count <> 0 Then GoTo Fine
                            End If
                            ' The line contains divis, so the split gives at least two fields and
                            ' arra(1) always exists.
                            testo = "SELECT * FROM [" + nomeTabella + "] WHERE Nominativo = '" + arra(1).Replace("'", "''") + "' OR Nominativo = '" + arra(1).ToUpper.Replace("'", "''") + "' COLLATE NOCASE"
                            datiN = GestioneDB.Seleziona(testo, Form1.destinazione + "\DB.s3db", "")
                            ' A name already in the table skips the line, whatever the other
                            ' fields hold.
                            If datiN.Tables(0).Rows.Count <> 0 Then GoTo Fine
                            ' The next code is the first row of this descending order plus 1, e.g.
                            ' 41 becomes 42. On an empty table, the first code is 1.
                            testo = "Select * from [" + nomeTabella + "] order by codice desc"
                            Dim dati2 As New DataSet
                            dati2 = GestioneDB.Seleziona(testo, Form1.destinazione + "\DB.s3db", "")
                            Dim codice As Integer = 0
                            ' The first column is taken as the code. If it does not convert to
                            ' Integer, the outer Catch shows the exception and the rest of the
                            ' file is not read.
                            If dati2.Tables(0).Rows.Count > 0 Then codice = dati2.Tables(0).Rows.Item(0).Item(0).ToString
                            Try
                                codice += 1
                            Catch ex As Exception

                            End Try
                            ' UBound is the field count minus 1. Without a code, 2 or 4 to 11
                            ' fields insert a row. Any other count, e.g. "A;B;C" (UBound 2),
                            ' is skipped silently.
                            If UBound(arra) = 1 Then
                                ' The generated code is stored and arra(0), which is empty here,
                                ' is ignored. Every text field, Password included, is uppercased.
                                testo = "INSERT INTO [" + nomeTabella + "] (Codice, Nominativo) VALUES ('" + CStr(codice) + "', '" + arra(1).ToUpper.Replace("'", "''") + "')"
                                GestioneDB.Aggiorna(testo, Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 3 Then
                                testo = "INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale) VALUES ('" + CStr(codice) + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "')"
                                GestioneDB.Aggiorna(testo, Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 4 Then
                                testo = "INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria) VALUES ('" + CStr(codice) + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "',  '" + arra(4).ToUpper.Replace("'", "''") + "')"
                                GestioneDB.Aggiorna(testo, Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 5 Then
                                testo = "INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale) VALUES ('" + CStr(codice) + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "')"
                                GestioneDB.Aggiorna(testo, Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 6 Then
                                testo = "INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2) VALUES ('" + CStr(codice) + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "', '" + arra(6).ToUpper.Replace("'", "''") + "')"
                                GestioneDB.Aggiorna(testo, Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 7 Then
                                testo = "INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2, Opzionale3) VALUES ('" + CStr(codice) + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "', '" + arra(6).ToUpper.Replace("'", "''") + "', '" + arra(7).ToUpper.Replace("'", "''") + "')"
                                GestioneDB.Aggiorna(testo, Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 8 Then
                                testo = "INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2, Opzionale3, Opzionale4) VALUES ('" + CStr(codice) + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "', '" + arra(6).ToUpper.Replace("'", "''") + "', '" + arra(7).ToUpper.Replace("'", "''") + "', '" + arra(8).ToUpper.Replace("'", "''") + "')"
                                GestioneDB.Aggiorna(testo, Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 9 Then
                                testo = "INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2, Opzionale3, Opzionale4, Opzionale5) VALUES ('" + CStr(codice) + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "', '" + arra(6).ToUpper.Replace("'", "''") + "', '" + arra(7).ToUpper.Replace("'", "''") + "', '" + arra(8).ToUpper.Replace("'", "''") + "', '" + arra(9).ToUpper.Replace("'", "''") + "')"
                                GestioneDB.Aggiorna(testo, Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 10 Then
                                'Salvataggio alunno
                                testo = "INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2, Opzionale3, Opzionale4, Opzionale5, Opzionale6) VALUES ('" + CStr(codice) + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "', '" + arra(6).ToUpper.Replace("'", "''") + "', '" + arra(7).ToUpper.Replace("'", "''") + "', '" + arra(8).ToUpper.Replace("'", "''") + "', '" + arra(9).ToUpper.Replace("'", "''") + "', '" + arra(10).ToUpper.Replace("'", "''") + "')"
                                GestioneDB.Aggiorna(testo, Form1.destinazione + "\DB.s3db", "")
                            End If
                        Else
                            'se il codice è già presente nel db
                            anniset = GestioneDB.Seleziona("SELECT * FROM [" + nomeTabella + "] WHERE Codice = '" + arra(0).Replace("'", "''") + "'", Form1.destinazione + "\DB.s3db", "")
                            ' If the code is already present once, the line is skipped. Otherwise
                            ' the same field-count branches insert the row with arra(0) as its
                            ' code, uppercased.
                            If anniset.Tables(0).Rows.Count = 1 Then
                                GoTo Fine
                            ElseIf UBound(arra) = 1 Then
                                GestioneDB.Aggiorna("INSERT INTO [" + nomeTabella + "] (Codice, Nominativo) VALUES ('" + arra(0).ToUpper.Replace("'", "''") + "', '" + arra(1).ToUpper.Replace("'", "''") + "')", Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 3 Then
                                GestioneDB.Aggiorna("INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale) VALUES ('" + arra(0).ToUpper.Replace("'", "''") + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "')", Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 4 Then
                                GestioneDB.Aggiorna("INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria) VALUES ('" + arra(0).ToUpper.Replace("'", "''") + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "',  '" + arra(4).ToUpper.Replace("'", "''") + "')", Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 5 Then
                                GestioneDB.Aggiorna("INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale) VALUES ('" + arra(0).ToUpper.Replace("'", "''") + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "')", Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 6 Then
                                GestioneDB.Aggiorna("INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2) VALUES ('" + arra(0).ToUpper.Replace("'", "''") + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "', '" + arra(6).ToUpper.Replace("'", "''") + "')", Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 7 Then
                                GestioneDB.Aggiorna("INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2, Opzionale3) VALUES ('" + arra(0).ToUpper.Replace("'", "''") + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "', '" + arra(6).ToUpper.Replace("'", "''") + "', '" + arra(7).ToUpper.Replace("'", "''") + "')", Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 8 Then
                                GestioneDB.Aggiorna("INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2, Opzionale3, Opzionale4) VALUES ('" + arra(0).ToUpper.Replace("'", "''") + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "', '" + arra(6).ToUpper.Replace("'", "''") + "', '" + arra(7).ToUpper.Replace("'", "''") + "', '" + arra(8).ToUpper.Replace("'", "''") + "')", Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 9 Then
                                GestioneDB.Aggiorna("INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2, Opzionale3, Opzionale4, Opzionale5) VALUES ('" + arra(0).ToUpper.Replace("'", "''") + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "', '" + arra(6).ToUpper.Replace("'", "''") + "', '" + arra(7).ToUpper.Replace("'", "''") + "', '" + arra(8).ToUpper.Replace("'", "''") + "', '" + arra(9).ToUpper.Replace("'", "''") + "')", Form1.destinazione + "\DB.s3db", "")
                            ElseIf UBound(arra) = 10 Then
                                'Salvataggio alunno
                                GestioneDB.Aggiorna("INSERT INTO [" + nomeTabella + "] (Codice, Nominativo, Password, CodiceFiscale, Categoria, Opzionale, Opzionale2, Opzionale3, Opzionale4, Opzionale5, Opzionale6) VALUES ('" + arra(0).ToUpper.Replace("'", "''") + "', '" + arra(1).ToUpper.Replace("'", "''") + "',  '" + arra(2).ToUpper.Replace("'", "''") + "',  '" + arra(3).ToUpper.Replace("'", "''") + "', '" + arra(4).ToUpper.Replace("'", "''") + "', '" + arra(5).ToUpper.Replace("'", "''") + "', '" + arra(6).ToUpper.Replace("'", "''") + "', '" + arra(7).ToUpper.Replace("'", "''") + "', '" + arra(8).ToUpper.Replace("'", "''") + "', '" + arra(9).ToUpper.Replace("'", "''") + "', '" + arra(10).ToUpper.Replace("'", "''") + "')", Form1.destinazione + "\DB.s3db", "")
                            End If
                        End If
                    End If
' Blank lines, duplicates and field counts with no insert branch all arrive here, then the loop
' tests for end of stream.
Fine:
                Loop Until streamReader.EndOfStream
            Catch ex As Exception
                ' The full exception text is shown and the import stops after the failing line.
                ' Earlier inserts are kept.
                MsgBox(ex.ToString)
            Finally
                streamReader.Close()
            End Try
        End If
Fine2:
    End Sub

    Public Sub DaDBaCSV()
        Try
            ' Opening the StreamWriter with only a path replaces any existing Elenco.csv instead
            ' of appending to it.
            Using path As New IO.StreamWriter(Form1.destinazione + "\Elenco.csv")
            ' If aggiorna has not filled anniset, the NullReferenceException is caught below and
            ' logged instead of shown.
            For i As Integer = 0 To anniset.Tables.Item(0).Rows.Count - 1
                ' Columns are taken by position, not by name. A row with code 42 and name ROSSI
                ' MARIO is written as "42;ROSSI MARIO".
                path.WriteLine(anniset.Tables.Item(0).Rows.Item(i).Item(0) & ";" & anniset.Tables.Item(0).Rows.Item(i).Item(1))
            Next
            path.Close()
            End Using
        Catch ex As Exception
            Dim est As String
            Dim sqldati As String
            est = "form9. DaDBaCSV"
            ' Apostrophes in the exception text are doubled so the INSERT string stays valid SQL.
            ' Now.ToString uses the current culture's date format.
            sqldati = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" + Now.ToString + "', '" + est.Replace("'", "''") + "', '" & ex.ToString.Replace("'", "''") & "');"
            ' The same error row is written to the log next to the executable and to the log in
            ' the data folder.
            GestioneDB.Aggiorna(sqldati, Application.StartupPath + "\Errori.s3db", "")
            GestioneDB.Aggiorna(sqldati, Form1.destinazione + "\Errori.s3db", "")
        End Try
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The text boxes are cleared first, so in other modes the code stays empty.
        nuovo()
        If Form1.opzioneX = "corsiInOut" Then
            Dim insegna As New DataSet
            ' Like the import, the next code is the first row of a descending sort plus 1.
            insegna = GestioneDB.Seleziona("SELECT * FROM [" + nomeTabella + "] Order By Codice DESC", Form1.destinazione + "\DB.s3db", "")
            Try
                ' On an empty table Rows(0) throws. The empty Catch leaves the box blank, as nuovo
                ' left it. A code of 41 suggests 42.
                Dim codice As Integer = insegna.Tables(0).Rows(0).Item(0)
                codice += 1
                CodiceTextBox.Text = codice
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Clears only the five edit boxes. The grid and its selection are unchanged.
    ''' </summary>
    Public Sub nuovo()
        CodiceTextBox.Text = ""
        NominativoTextBox.Text = ""
        PasswordTextBox.Text = ""
        CodiceFiscaleTextBox.Text = ""
        CategoriaTextBox.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' A confirmation is asked only when Confermacancellazione.txt exists next to the
        ' executable. Otherwise the selected rows are deleted at once.
        If IO.File.Exists(Application.StartupPath + "\Confermacancellazione.txt") Then
            If MsgBox("Sei sicuro di voler eliminare il nominativo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Each row has its own Try, so a row whose delete fails is skipped and the loop
                ' goes on with the next selected row.
                For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                    Try
                        ' The table name Elenco is fixed here and not taken from nomeTabella. The
                        ' same code is also removed from ElencoGT.
                        Dim sqldati As String = "DELETE FROM [Elenco] WHERE ([Codice] = '" + DataGridView1.SelectedRows.Item(i).Cells(0).Value.ToString.Replace("'", "''") + "')"
                        GestioneDB.Aggiorna(sqldati, Form1.destinazione + "\DB.s3db", "")
                        sqldati = "DELETE FROM [ElencoGT] WHERE ([Codice] = '" + DataGridView1.SelectedRows.Item(i).Cells(0).Value.ToString.Replace("'", "''") + "')"
                        GestioneDB.Aggiorna(sqldati, Form1.destinazione + "\DB.s3db", "")
                        ' With InOut on, Msg3 is shown once for each deleted row.
                        If Form1.InOut Then MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg3").InnerText.Trim)
                    Catch ex As Exception
                    End Try
                Next
                ' Reloading after the loop keeps SelectedRows stable while rows are read by index.
                ' Rebinding the grid inside the loop would change that collection.
                aggiorna()
            End If
        Else
            ' Same deletion as above, without a confirmation prompt.
            For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                Try
                    Dim sqldati As String = "DELETE FROM [Elenco] WHERE ([Codice] = '" + DataGridView1.SelectedRows.Item(i).Cells(0).Value.ToString.Replace("'", "''") + "')"
                    GestioneDB.Aggiorna(sqldati, Form1.destinazione + "\DB.s3db", "")
                    sqldati = "DELETE FROM [ElencoGT] WHERE ([Codice] = '" + DataGridView1.SelectedRows.Item(i).Cells(0).Value.ToString.Replace("'", "''") + "')"
                    GestioneDB.Aggiorna(sqldati, Form1.destinazione + "\DB.s3db", "")
                    If Form1.InOut Then MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg3").InnerText.Trim)
                Catch ex As Exception
                End Try
            Next
            aggiorna()
        End If
    End Sub

    ''' <summary>
    ''' The staff table is Elenco in destinazione\DB.s3db. While the form is open, badge, NFC and QR
    ''' reads only fill CodiceFiscaleTextBox (suElenco); Form9_FormClosed clears the flag again.
    ''' </summary>
    Private Sub Form9_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This must come before aggiorna below, which interpolates nomeTabella into its SELECT.
        nomeTabella = "Elenco"
        Form1.suElenco = True

        ' Button4_Click refuses a code or password equal to the exit password. A missing PW.txt
        ' leaves pwuscita as Nothing, as in Form30.
        Try
            ' Only the first line of PW.txt is read. A missing or unreadable file is ignored by
            ' the empty Catch.
            Dim objReader As New System.IO.StreamReader(Form1.destinazione + System.IO.Path.DirectorySeparatorChar + "PW.txt")
            pwuscita = objReader.ReadLine
            objReader.Close()
        Catch ex As Exception

        End Try

        ' Form9_FormClosed enables these buttons again and resets opzioneeliminaelenco.
        If Form1.opzioneeliminaelenco <> 0 Then
            Button5.Enabled = False
            Button11.Enabled = False
            Button13.Enabled = False
            Button16.Enabled = False
        End If

        ' The list and photo uploads go to the InOut server.
        Button12.Visible = Form1.InOut
        Button15.Visible = Form1.InOut

        ' Selecting index 0 needs at least one item in each combo box, or it throws.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0

        ' Runs after nomeTabella and the button states are set, so the first grid load uses the
        ' staff table.
        aggiorna()

        ' Timer1 rewrites Elenco.csv, which the terminal reads, from the list while the form is
        ' open; in PririTor mode Button4_Click restarts it after a save.
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Reloads the whole table into anniset, which the save and export code scan, and shows it; an
    ''' active filter in TextBox4 is applied again.
    ''' </summary>
    Public Sub aggiorna()
        Try
            ' The whole table is reloaded every time. No paging or column list is used, so grid
            ' columns follow the table's column order.
            anniset = GestioneDB.Seleziona("SELECT * FROM [" & nomeTabella & "]", Form1.destinazione & "\DB.s3db", "")
            If TextBox4.Text <> "" Then
                ' With a filter active, binding the grid is left to Filtriamo and the grid is not
                ' rebound here.
                Filtriamo()
            Else
                DataGridView1.DataSource = anniset.Tables(0)
                ' Columns are resized only on the unfiltered path.
                DataGridView1.AutoResizeColumns()
            End If
        Catch ex As Exception
            ' Any failure to read or bind shows Msg1 and leaves the grid as it was.
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg1").InnerText.Trim)
        End Try
    End Sub

    ''' <summary>
    ''' Same as Form30.Rimpiazza: doubles apostrophes, turns backticks and typographic quotes into a
    ''' doubled apostrophe, "^" into a double quote, and removes " &lt; " and " &gt; ".
    ''' </summary>
    Public Function Rimpiazza(ByVal newtesto As String) As String
        Dim Myritorno As String
        ' Apostrophes are doubled first so the "''" produced by the later replacements is not
        ' doubled again. For example, l’uomo becomes l''uomo, not l''''uomo.
        Myritorno = Replace(newtesto, "'", "''")
        Myritorno = Replace(Myritorno, "`", "''")
        Myritorno = Replace(Myritorno, "ˆ", "''")
        Myritorno = Replace(Myritorno, "‘", "''")
        Myritorno = Replace(Myritorno, "’", "''")


        ' A caret becomes a double quote: ^Roma^ gives "Roma".
        Myritorno = Replace(Myritorno, "^", Chr(34))
        ' Only the sign with a space on each side is removed. "3 < 5" becomes "35", while "3<5" is
        ' unchanged.
        Myritorno = Replace(Myritorno, " < ", "", 1, -1, CompareMethod.Text)
        Myritorno = Replace(Myritorno, " > ", "", 1, -1, CompareMethod.Text)
        Return Myritorno
    End Function

    ''' <summary>
    ''' CSV import for opzioneX "calnero" (Button11). It reads the customer's personnel export with
    ''' the layout DaCSVaDB3 handles (header line, surname and name in fields 2 and 3, category 14,
    ''' tax code 17, new six-digit codes).
    ''' </summary>
    Public Sub DaCSVaDB2(ByVal file As String)
        ' The path is passed on unchanged, so the reading and inserting happen in DaCSVaDB3.
        DaCSVaDB3(file)
    End Sub

End Class
