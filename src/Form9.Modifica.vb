' Edits the records shown in DataGridView1. Selecting a row copies each cell into the box named
' after its column header plus "TextBox", and the save button checks those boxes and writes them
' back. stringaInsert, stringaUpdate, ins1 and TrovaText all match columns to boxes by header
' name, and TrovaText yields an empty string for a column with no box. With several rows selected,
' saving can instead write only Categoria and the Opzionale fields to each one. Every write goes
' through GestioneDB to DB.s3db in Form1.destinazione, and each completed save calls aggiorna.
Partial Public Class Form9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared with the code and password on save. When it is empty, the check that rejects a code
    ''' or password equal to it is skipped.
    ''' </summary>
    Dim pwuscita As String

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Button3 shows this dialog and copies the chosen folder into TextBox1.
    ''' </summary>
    Friend WithEvents FBD1 As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' OpzionaleTextBox through Opzionale6TextBox, together with CategoriaTextBox, are the only
    ''' fields the multi-row save writes to each selected row.
    ''' </summary>
    Friend WithEvents OpzionaleTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shown only when a photo file exists for the code of the selected row.
    ''' </summary>
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Opzionale6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Opzionale5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Opzionale4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Opzionale2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Opzionale3TextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Stopped and started again at the end of every save when Form1.opzioneX is "PririTor", which
    ''' begins its interval afresh.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer


    ''' <summary>
    ''' Saves the form. The single-record path runs its checks in order and stops at the first
    ''' failure with a message, so nothing is written unless every check passes. Texts come from
    ''' XmlDoc under //root/&lt;form name&gt;/MsgN.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            ' With one selected row, or none, control goes straight to the single-record checks at
            ' label 8.
            If DataGridView1.SelectedRows.Count > 1 Then
                If MsgBox("Sono state selzionate più righe, salvare i dati 'Categoria' e 'Opzionale' per tutte queste righe?", vbYesNo) = MsgBoxResult.Yes Then
                    For i2 As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                        ' Single quotes are doubled in every value and in the key, so O'Neil is
                        ' sent as O''Neil. The key is cell 0 of each selected row, matched against
                        ' [Codice].
                        Dim stria As String = "UPDATE [Elenco] SET Categoria = '" & CategoriaTextBox.Text.Replace("'", "''") & "', Opzionale = '" & OpzionaleTextBox.Text.Replace("'", "''") & "', Opzionale2 = '" & Opzionale2TextBox.Text.Replace("'", "''") & "', Opzionale3 = '" & Opzionale3TextBox.Text.Replace("'", "''") & "', Opzionale4 = '" & Opzionale4TextBox.Text.Replace("'", "''") & "', Opzionale5 = '" & Opzionale5TextBox.Text.Replace("'", "''") & "', Opzionale6 = '" & Opzionale6TextBox.Text.Replace("'", "''") & "'  WHERE ([Codice] = '" & DataGridView1.SelectedRows(i2).Cells(0).Value.ToString.Replace("'", "''") & "')"
                        GestioneDB.Aggiorna(stria, Form1.destinazione & "\DB.s3db", "")
                    Next
                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg12").InnerText.Trim)
                    aggiorna()
                Else
                    ' Answering No saves only the form's own fields as one record, even though
                    ' several rows are selected.
                    GoTo 8
                End If
            Else
8:
                ' The code must be exactly 6 characters long: "AB12" fails with Msg4 and nothing
                ' is saved.
                If CodiceTextBox.Text.Length <> 6 Then
                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg4").InnerText.Trim)
                    Exit Try
                End If
                If CodiceFiscaleTextBox.Text <> "" Then
                    ' If any of these four Form1 settings is on, the tax code's length is not
                    ' checked. Otherwise it must be exactly Form1.LunCodAlt characters long.
                    If Form1.LCDNFC = "Si" Or Form1.Smartcard = "Si" Or Form1.QRcode Or Form1.CodAltVariabile Then
                    Else
                        If CodiceFiscaleTextBox.Text.Length <> Form1.LunCodAlt Then
                            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg5").InnerText.Trim & " " & Form1.LunCodAlt & " " & XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg5.1").InnerText.Trim)
                            Exit Try
                        End If
                    End If
                End If
                If pwuscita <> "" And (PasswordTextBox.Text = pwuscita Or CodiceTextBox.Text = pwuscita) Then
                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg6").InnerText.Trim & " " & pwuscita)
                    Exit Try
                End If
                ' A non-empty password must be Form1.LunCodAlt characters long when that value is
                ' below 6, and otherwise exactly 6. With LunCodAlt 4, "1234" passes; with
                ' LunCodAlt 8, the password still needs 6 characters.
                If PasswordTextBox.Text <> "" Then
                    If Form1.LunCodAlt < 6 Then
                        If PasswordTextBox.Text.Length <> Form1.LunCodAlt Then
                            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg7").InnerText.Trim & " " & Form1.LunCodAlt & " " & XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg7.1").InnerText.Trim)
                            Exit Try
                        End If
                    Else
                        If PasswordTextBox.Text.Length <> 6 Then
                            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg8").InnerText.Trim)
                            Exit Try
                        End If
                    End If
                End If
                ' Upper-casing happens before the checks below, so a password "ab12cd" with code
                ' "AB12CD" is caught as equal, and the database comparisons use the upper-case
                ' text.
                CodiceTextBox.Text = CodiceTextBox.Text.ToUpper
                PasswordTextBox.Text = PasswordTextBox.Text.ToUpper
                CodiceFiscaleTextBox.Text = CodiceFiscaleTextBox.Text.ToUpper
                CategoriaTextBox.Text = CategoriaTextBox.Text.ToUpper
                Dim ds1 As DataSet
                If PasswordTextBox.Text <> "" Then
                    If PasswordTextBox.Text = CodiceTextBox.Text Then
                        MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg9").InnerText.Trim)
                        Exit Try
                    End If
                End If
                ' Only another code with the same name blocks the save. Editing a record without
                ' changing its name finds no rows here.
                ds1 = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Nominativo = '" _
                & NominativoTextBox.Text.Replace("'", "''") & "' AND Codice <> '" & CodiceTextBox.Text.Replace("'", "''") & "'",
                Form1.destinazione & "\DB.s3db", "")
                If ds1.Tables(0).Rows.Count >= 1 Then
                    MsgBox("Attenzione il nominativo è già presente con un altro codice")
                    Exit Try
                End If
                Dim modifica As Boolean = False
                Dim conCFT As Short = 0
                ' A row whose column 0 equals the code marks this save as an update. A row with
                ' the same tax code under a different code sets conCFT to 1 and ends the scan, so
                ' conCFT never exceeds 1.
                For i As Short = 0 To anniset.Tables(0).Rows.Count - 1
                    If anniset.Tables(0).Rows(i).Item(0) = CodiceTextBox.Text Then
                        modifica = True
                    End If
                    ' A row whose column 3 cannot be compared is skipped for the tax code test
                    ' only; modifica has already been set for it.
                    Try ' controllo se è presente il codice fiscale
                        If anniset.Tables(0).Rows(i).Item(3) = CodiceFiscaleTextBox.Text And CodiceFiscaleTextBox.Text <> "" Then
                            If anniset.Tables(0).Rows(i).Item(0) <> CodiceTextBox.Text Then
                                conCFT += 1
                                Exit For
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next
                ' Confirming deletes the other records with this tax code from both tables, and
                ' then saves the form: an update when its code is already there, else a new record.
                If conCFT >= 1 Then
                    If MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg10").InnerText.Trim, vbYesNo) = MsgBoxResult.Yes Then
                        Dim strD As String = "DELETE FROM [" & nomeTabella & "] WHERE ([CodiceFiscale] = '" & CodiceFiscaleTextBox.Text.Replace("'", "''") & "' AND [Codice] <> '" & CodiceTextBox.Text.Replace("'", "''") & "')"
                        GestioneDB.Aggiorna(strD, Form1.destinazione & "\DB.s3db", "")
                        strD = "DELETE FROM [ElencoGT] WHERE ([CodiceFiscale] = '" & CodiceFiscaleTextBox.Text.Replace("'", "''") & "' AND [Codice] <> '" & CodiceTextBox.Text.Replace("'", "''") & "')"
                        GestioneDB.Aggiorna(strD, Form1.destinazione & "\DB.s3db", "")
                    Else
                        Exit Try
                    End If
                End If
                If Form1.opzioneX = "corsiInOut" Then
                End If
                If modifica Then
                    If PasswordTextBox.Text <> "" Then
                        Dim ds2 As New DataSet
                        ' An existing record may keep its own password. Any other record with the
                        ' same password blocks the save.
                        ds2 = GestioneDB.Seleziona("Select * From Elenco WHERE Password = '" & PasswordTextBox.Text.Replace("'", "''") & "'", Form1.destinazione & "\DB.s3db", "")
                        Try
                            Dim ps1 As Boolean = False
                            For i As Short = 0 To ds2.Tables(0).Rows.Count - 1
                                If ds2.Tables(0).Rows(i).Item(0) <> CodiceTextBox.Text Then
                                    ps1 = True
                                    Exit For
                                End If
                            Next
                            If ps1 Then
                                MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg11").InnerText.Trim)
                                ' The jump leaves the Try, so nuovo is skipped and the form keeps
                                ' its values, while the timer restart still runs.
                                GoTo 13
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                    ' Answering No leaves the Try without writing anything, and nuovo is not
                    ' called.
                    If MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg23").InnerText.Trim, vbYesNo) = MsgBoxResult.Yes Then
                        GestioneDB.Aggiorna(stringaUpdate, Form1.destinazione & "\DB.s3db", "")
                        MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg12").InnerText.Trim)
                        aggiorna()
                    Else
                        Exit Try
                    End If
                Else
                    If PasswordTextBox.Text <> "" Then
                        Dim ds2 As New DataSet
                        ds2 = GestioneDB.Seleziona("Select * From Elenco WHERE Password = '" & PasswordTextBox.Text.Replace("'", "''") & "'", Form1.destinazione & "\DB.s3db", "")
                        Try
                            ' For a new record, no existing row can be this one, so any match on
                            ' the password blocks the insert.
                            If ds2.Tables(0).Rows.Count >= 1 Then
                                MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg11").InnerText.Trim)
                                GoTo 13
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                    Dim annolimit As Short
                    annolimit = anniset.Tables(0).Rows.Count
                    Dim maxlim As Short
                    maxlim = Form1.maxDip
                    ' The insert is refused once anniset already holds Form1.maxDip rows. With
                    ' maxDip 50 and 50 rows, Msg13 is shown.
                    If anniset.Tables(0).Rows.Count >= Form1.maxDip Then
                        MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg13").InnerText.Trim)
                        Exit Try
                    End If
                    GestioneDB.Aggiorna(stringaInsert, Form1.destinazione & "\DB.s3db", "")
                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg12").InnerText.Trim)
                    aggiorna()
                End If
                ' Reached only when the single-record path finishes without leaving early; the
                ' multi-row save never calls nuovo.
                nuovo()
            End If

        Catch ex As Exception
            ' Any exception shows its full text, then control continues to label 13.
            MsgBox(ex.ToString)
        End Try
13:
        ' Label 13 is reached on every path, including after an error, so the timer is always
        ' restarted in PririTor mode.
        If Form1.opzioneX = "PririTor" Then
            Timer1.Stop() : Timer1.Start()
        End If

    End Sub



    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        inserisci3()
        Try
            ' inserisci3 must run first so that CodiceTextBox holds the selected row's code, which
            ' names the photo file. GDI+ loads it by the path as given (not mapped by MONO_IOMAP),
            ' hence the system separator.
            If IO.File.Exists(Form1.destinazione & "\FotoIdentificativa\" & CodiceTextBox.Text & ".jpg") Then
                ' Visible is set before the load, so if loading fails, the picture box stays
                ' visible with its previous image.
                PictureBox2.Visible = True
                Dim bmp As New Bitmap(Form1.destinazione & IO.Path.DirectorySeparatorChar & "FotoIdentificativa" & IO.Path.DirectorySeparatorChar & CodiceTextBox.Text & ".jpg")
                Me.PictureBox2.Image = bmp

            Else
                PictureBox2.Visible = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Copies the first selected row into the form, one column at a time, through ins1. With no
    ''' selection, SelectedRows(0) throws on the first column and no box changes. A DBNull cell
    ''' becomes an empty string, while a cell whose Value is Nothing stops the copy at that column.
    ''' </summary>
    Public Sub inserisci3()
        Try
            For i As Short = 0 To DataGridView1.ColumnCount - 1
                ins1(DataGridView1.Columns(i).HeaderText, DataGridView1.SelectedRows(0).Cells(i).Value.ToString)
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only direct children of the form are searched, and the first TextBox or MaskedTextBox named
    ''' nome plus "TextBox" gets the text. For example, header "Codice" fills CodiceTextBox. With no
    ''' match, nothing changes.
    ''' </summary>
    Public Sub ins1(ByVal nome As String, ByVal testo As String)
        For Each ctrl As Control In Me.Controls

            If TypeOf ctrl Is TextBox And ctrl.Name = nome & "TextBox" Then
                ctrl.Text = testo : Exit For
            ElseIf TypeOf ctrl Is MaskedTextBox And ctrl.Name = nome & "TextBox" Then
                ctrl.Text = testo : Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Builds the column list and then the value list, both in grid column order, so they line up.
    ''' Headers Codice and Nominativo give INSERT INTO [t] ([Codice], [Nominativo]) VALUES ('X',
    ''' 'Y').
    ''' </summary>
    Public Function stringaInsert() As String
        Dim stringa As String = "INSERT INTO [" & nomeTabella & "] ("
        For i As Short = 0 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                stringa &= "[" & DataGridView1.Columns(i).HeaderText & "]) VALUES ("
            Else
                stringa &= "[" & DataGridView1.Columns(i).HeaderText & "], "
            End If

        Next
        For i As Short = 0 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                stringa &= "'" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "') "
            Else
                stringa &= "'" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "', "
            End If

        Next
        Return stringa
    End Function

    ''' <summary>
    ''' Mirrors ins1: it reads the first matching box among the form's direct children, or returns
    ''' "" if none matches.
    ''' </summary>
    Public Function TrovaText(ByVal testo As String) As String
        Dim ritornoTesto As String = ""
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox And ctrl.Name = testo & "TextBox" Then
                ritornoTesto = ctrl.Text : Exit For
            ElseIf TypeOf ctrl Is MaskedTextBox And ctrl.Name = testo & "TextBox" Then
                ritornoTesto = ctrl.Text : Exit For
            End If
        Next
        Return ritornoTesto
    End Function
    ''' <summary>
    ''' Sets every column except column 0, which becomes the key in the WHERE clause. The last pass
    ''' of the loop opens "WHERE [", so at least two columns are needed. Headers Codice, Nominativo
    ''' and Password give UPDATE [t] SET [Nominativo] = 'a', [Password] = 'b' WHERE [Codice] = 'X'.
    ''' </summary>
    Public Function stringaUpdate() As String
        Dim stringa As String = "UPDATE [" & nomeTabella & "] SET"
        For i As Short = 1 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                stringa = stringa & " [" & DataGridView1.Columns(i).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "' WHERE ["
            Else
                stringa = stringa & " [" & DataGridView1.Columns(i).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "', "
            End If
        Next
        ' Closes the bracket that the loop opened. The key's value has its single quotes doubled
        ' here, instead of going through Rimpiazza.
        stringa = stringa & DataGridView1.Columns(0).HeaderText & "] = '" & TrovaText(DataGridView1.Columns(0).HeaderText).Replace("'", "''") & "'"

        Return stringa
    End Function

    ''' <summary>
    ''' Button1 and Button2 only show fixed messages from XmlDoc.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg14").InnerText.Trim)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg15").InnerText.Trim)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' A cancelled dialog leaves TextBox1 unchanged.
        If FBD1.ShowDialog() = DialogResult.OK Then
            TextBox1.Text = FBD1.SelectedPath
        End If
    End Sub


End Class
