' Keeps per-code entry limits in the ElencoGT table of DB.s3db under Form1.destinazione, where
' each code has a limit date (DataLimite) and a count (EntrateLimite), and also stores two Si/No
' switches in GestioneLimite. On load, aggiornatot copies Elenco into ElencoGT, aggiorna loads
' ElencoGT into anniset and the grid, and the two switches are read. Selecting a grid row copies
' each cell into the text box named after the column header plus "TextBox". The buttons then write
' the date and count from those boxes to one code, to codes listed in a file, to every code, or to
' the selected rows. anniset is shared state that the existence checks read, so aggiorna runs
' after each write to keep it current.
Imports System.IO


Public Class Form30

    ''' <summary>
    ''' Last full load of ElencoGT made by aggiorna. DaCSVaDB overwrites it with a single-code
    ''' lookup, which lasts until aggiorna runs again.
    ''' </summary>
    Dim anniset As DataSet
    ''' <summary>
    ''' Set to "ElencoGT" in Load. Every dynamic statement puts it inside square brackets.
    ''' </summary>
    Dim nomeTabella As String
    Public MyVar As String

    ''' <summary>
    ''' First line of PW.txt, read in Load. It stays Nothing when the file can't be read.
    ''' </summary>
    Dim pwuscita As String

    ''' <summary>
    ''' Localized texts of the two ComboBox1 items. Salva_Click compares ComboBox1.Text with
    ''' ValoreSi to turn the shown text back into the stored 'Si' or 'No'.
    ''' </summary>
    Dim ValoreSi As String
    Dim ValoreNo As String

    ''' <summary>
    ''' View that Filtriamo rebuilds over anniset.Tables(0) on each call.
    ''' </summary>
    Dim dv As DataView

    Private Sub Form30_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    ''' <summary>
    ''' Every node read here must exist under //root/&lt;form name&gt;/, because SelectSingleNode
    ''' returns Nothing for a missing node and .InnerText on it throws.
    ''' </summary>
    Private Sub GetLanguage()
        Me.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Me").InnerText.Trim()
        Label6.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/AlLabel").InnerText.Trim()
        Button3.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button3").InnerText.Trim()
        Button4.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button4").InnerText.Trim()
        Button5.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button5").InnerText.Trim()
        Button6.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button6").InnerText.Trim()
        Label5.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/CodiceLabel").InnerText.Trim()
        ValoreSi = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/ComboBox1.Items0").InnerText.Trim()
        ValoreNo = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/ComboBox1.Items1").InnerText.Trim()
        ComboBox1.Items.Clear()
        ComboBox1.Items.AddRange(New Object() {XmlDoc.SelectSingleNode("//root/" + Me.Name + "/ComboBox1.Items0").InnerText.Trim(), XmlDoc.SelectSingleNode("//root/" + Me.Name + "/ComboBox1.Items1").InnerText.Trim()})
        ' The date mask comes from the language file. Button4 still splits the date on "/" and
        ' reads day, month and year from positions 0, 1 and 2.
        DataLimiteTextBox.Mask = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/DataLimiteTextBox").InnerText.Trim()
        Label1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label1").InnerText.Trim()
        Label2.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label2").InnerText.Trim()
        Label3.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label3").InnerText.Trim()
        Label4.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label4").InnerText.Trim()
        OFD1.Filter = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/OFD1").InnerText.Trim()
        Salva.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Salva").InnerText.Trim()
    End Sub

    ''' <summary>
    ''' For each Elenco row, looks up ElencoGT by Codice (column 0). With exactly one match it
    ''' updates the row only when a field differs. With any other count, duplicates included, it
    ''' inserts. DataLimite and EntrateLimite are never written here, so limits survive the sync.
    ''' ElencoGT rows whose code has left Elenco are kept.
    ''' </summary>
    Public Sub aggiornatot()

        Dim Ec As Integer

        Dim anniAny As DataSet
        Dim ss1 As String
        ss1 = "Select * from Elenco"
        anniAny = GestioneDB.Seleziona(ss1, Form1.destinazione + "\DB.s3db", "")

        For Ec = 0 To anniAny.Tables(0).Rows.Count - 1

            ' Doubling single quotes keeps the value inside the SQL literal: a code O'K becomes
            ' 'O''K'.
            ss1 = "Select * from ElencoGT WHERE Codice = '" & anniAny.Tables(0).Rows(Ec).Item(0).ToString.Replace("'", "''") & "'"
            Dim anniAnyG As DataSet
            anniAnyG = GestioneDB.Seleziona(ss1, Form1.destinazione + "\DB.s3db", "")

            If anniAnyG.Tables(0).Rows.Count = 1 Then
                ' Columns are matched by position. Elenco columns 1, 4, 5 and 3 are compared with
                ' ElencoGT columns 1, 4, 5 and 6, which the UPDATE below names Nominativo,
                ' Categoria, Opzionale and CodiceFiscale. The empty Then branch means the two rows
                ' already agree.
                If anniAny.Tables(0).Rows(Ec).Item(1).ToString = anniAnyG.Tables(0).Rows(0).Item(1).ToString And anniAny.Tables(0).Rows(Ec).Item(4).ToString = anniAnyG.Tables(0).Rows(0).Item(4).ToString And anniAny.Tables(0).Rows(Ec).Item(5).ToString = anniAnyG.Tables(0).Rows(0).Item(5).ToString And anniAny.Tables(0).Rows(Ec).Item(3).ToString = anniAnyG.Tables(0).Rows(0).Item(6).ToString Then


                Else
                    ss1 = "UPDATE ElencoGT Set Nominativo = '" & anniAny.Tables(0).Rows(Ec).Item(1).ToString.Replace("'", "''") & "', Categoria = '" & anniAny.Tables(0).Rows(Ec).Item(4).ToString.Replace("'", "''") & "', Opzionale = '" & anniAny.Tables(0).Rows(Ec).Item(5).ToString.Replace("'", "''") & "', CodiceFiscale = '" & anniAny.Tables(0).Rows(Ec).Item(3).ToString.Replace("'", "''") & "' WHERE Codice = '" & anniAny.Tables(0).Rows(Ec).Item(0).ToString.Replace("'", "''") & "';"
                    GestioneDB.Aggiorna(ss1, Form1.destinazione + "\DB.s3db", "")
                End If

            Else
                ss1 = "INSERT INTO ElencoGT (Codice, Nominativo, Categoria, Opzionale, CodiceFiscale) VALUES ('" & anniAny.Tables(0).Rows(Ec).Item(0).ToString.Replace("'", "''") & "', '" & anniAny.Tables(0).Rows(Ec).Item(1).ToString.Replace("'", "''") & "', '" & anniAny.Tables(0).Rows(Ec).Item(4).ToString.Replace("'", "''") & "', '" & anniAny.Tables(0).Rows(Ec).Item(5).ToString.Replace("'", "''") & "', '" & anniAny.Tables(0).Rows(Ec).Item(3).ToString.Replace("'", "''") & "')"
                GestioneDB.Aggiorna(ss1, Form1.destinazione + "\DB.s3db", "")
            End If

        Next
    End Sub

    Private Sub Form30_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must run first: it fills the ComboBox1 items and ValoreSi/ValoreNo that the selection
        ' below depends on.
        GetLanguage()

        nomeTabella = "ElencoGT"
        Form1.suElenco = True

        ' Button10 shows only for one specific Form1.opzioneX value. It lets the user run the
        ' Elenco sync again by hand.
        If Form1.opzioneX = "FenleraMarsiglia" Then
            Button10.Visible = True
        Else
            Button10.Visible = False
        End If

        ' PW.txt is optional. Any read error is swallowed and pwuscita is left as it was.
        Try

            Dim objReader As New System.IO.StreamReader(Form1.destinazione + System.IO.Path.DirectorySeparatorChar + "PW.txt")
            pwuscita = objReader.ReadLine
            objReader.Close()

        Catch ex As Exception

        End Try

        EntrateLimiteTextBox.MaxLength = Form1.LunCodAlt


        ' The sync runs before the load so the grid already shows codes just added to Elenco.
        aggiornatot()

        aggiorna()

        Dim ss As String
        ss = "SELECT * FROM [GestioneLimite]"

        Dim anniset1 As DataSet
        anniset1 = GestioneDB.Seleziona(ss, Form1.destinazione + "\DB.s3db", "")

        ' Reads column 1 of the first row GestioneLimite returns. Only "Si" picks the first item,
        ' and any other value picks the second. An empty table throws here, and Load doesn't catch
        ' it.
        If anniset1.Tables(0).Rows(0).Item(1) = "Si" Then
            ComboBox1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/ComboBox1.Items0").InnerText.Trim()
        Else
            ComboBox1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/ComboBox1.Items1").InnerText.Trim()
        End If

        ' ComboBox2 uses the literal texts Si and No, not the localized ones. Its value comes from
        ' the Form1 flag, not from the table.
        If Form1.GestioneLimiteIngressiBlocco = True Then
            ComboBox2.Text = "Si"
        Else
            ComboBox2.Text = "No"
        End If


    End Sub

    ''' <summary>
    ''' Reloads the whole table into anniset. When filter text is present, the filter is applied
    ''' again so the view stays filtered after each write. On error Msg1 is shown and the previous
    ''' anniset stays in place.
    ''' </summary>
    Public Sub aggiorna()

        Try

            anniset = GestioneDB.Seleziona("SELECT * FROM [" & nomeTabella & "]", Form1.destinazione + "\DB.s3db", "")
            If TextBox4.Text <> "" Then
                Filtriamo()
            Else
                DataGridView1.DataSource = anniset.Tables(0)
                DataGridView1.AutoResizeColumns()
            End If
        Catch ex As Exception
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim())
        End Try

    End Sub

    ''' <summary>
    ''' Turns apostrophe-like characters into an escaped SQL apostrophe. The plain apostrophe is
    ''' doubled first, so the '' pairs made from the others aren't doubled again: "D’Amico" becomes
    ''' "D''Amico", which is stored as D'Amico. Next, ^ becomes a double quote, and " &lt; " or "
    ''' &gt; " are removed together with their spaces, so "a &lt; b" becomes "ab".
    ''' </summary>
    Public Function Rimpiazza(ByVal newtesto As String) As String
        Dim Myritorno As String
        Myritorno = Replace(newtesto, "'", "''")
        Myritorno = Replace(Myritorno, "`", "''")
        Myritorno = Replace(Myritorno, "ˆ", "''")
        Myritorno = Replace(Myritorno, "‘", "''")
        Myritorno = Replace(Myritorno, "’", "''")


        Myritorno = Replace(Myritorno, "^", Chr(34))
        Myritorno = Replace(Myritorno, " < ", "", 1, -1, CompareMethod.Text)
        Myritorno = Replace(Myritorno, " > ", "", 1, -1, CompareMethod.Text)
        Return Myritorno
    End Function

    ''' <summary>
    ''' Imports Elenco.csv from Form1.destinazione, one code;name pair per line. Lines that are
    ''' empty or have no ';' are skipped. A line that contains ';' always splits into at least two
    ''' fields, so a(1) exists. A row is inserted unless exactly one row with that code is found.
    ''' Any error shows the full exception text.
    ''' </summary>
    Public Sub DaCSVaDB()

        Try

            Dim descriz, a(), percorso As String
            percorso = Form1.destinazione
            Using objReader As New System.IO.StreamReader(percorso & System.IO.Path.DirectorySeparatorChar + "Elenco.csv")
            ' The test is at the bottom, so an empty file still runs one pass. ReadLine then
            ' returns Nothing and the pass is skipped.
            Do
                descriz = objReader.ReadLine()
                If (Not descriz Is Nothing) Then
                    If Not descriz = "" Then
                        If Not descriz.IndexOf(";") = -1 Then


                            a = descriz.Split(";")


                            anniset = GestioneDB.Seleziona("SELECT * FROM [" & nomeTabella & "] WHERE Codice = '" & a(0).Replace("'", "''") & "'", Form1.destinazione + "\DB.s3db", "")

                            If anniset.Tables(0).Rows.Count = 1 Then
                            Else
                                GestioneDB.Aggiorna("INSERT INTO [" & nomeTabella & "] (Codice, Nominativo) VALUES ('" & a(0).Replace("'", "''") & "', '" & a(1).Replace("'", "''") & "')", Form1.destinazione + "\DB.s3db", "")
                            End If
                        End If

                    End If
                End If
            Loop While Not objReader.EndOfStream
            End Using
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try


    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        nuovo()
    End Sub

    ''' <summary>
    ''' Clears the four edit boxes used by the save buttons.
    ''' </summary>
    Public Sub nuovo()
        CodiceTextBox.Text = ""
        NominativoTextBox.Text = ""
        DataLimiteTextBox.Text = ""
        EntrateLimiteTextBox.Text = ""


    End Sub

    ''' <summary>
    ''' Deletes by the column shown first in the grid, using the value in its matching text box.
    ''' When no box matches, TrovaText returns "" and the WHERE then targets rows whose key is
    ''' empty. Msg2 appears only when Form1.InOut is set.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim sstringa As String

        Try

            sstringa = "DELETE FROM [" & nomeTabella & "] WHERE ([" & DataGridView1.Columns.Item(0).HeaderText & "] = '" & TrovaText(DataGridView1.Columns.Item(0).HeaderText).Replace("'", "''") & "')"

            GestioneDB.Aggiorna2(sstringa, Form1.destinazione + "\DB.s3db", "")


            aggiorna()

            If Form1.InOut Then
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg2").InnerText.Trim())
            End If

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Saves the date and count for the code in CodiceTextBox. The date must pass IsDate or be
    ''' exactly the blank text "  /  /", and the count must be numeric or empty. If the code isn't
    ''' in anniset, nothing is written and no message is shown.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim Xs As Boolean, t As Int16, t1 As String

        t1 = DataLimiteTextBox.Text

        If Not IsDate(DataLimiteTextBox.Text) Then

            If DataLimiteTextBox.Text <> "  /  /" Then

                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg3").InnerText.Trim())
                Exit Sub
            End If


        End If

        If Not IsNumeric(EntrateLimiteTextBox.Text) Then

            If EntrateLimiteTextBox.Text <> "" Then

                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg4").InnerText.Trim())
                Exit Sub
            End If

        End If


        ' The code is upper-cased before the anniset check and before the WHERE, so lowercase
        ' input reaches upper-case codes.
        CodiceTextBox.Text = CodiceTextBox.Text.ToUpper

        Xs = False

        Dim Nriga As Int16
        Nriga = 0

        For t = 0 To anniset.Tables(0).Rows.Count - 1
            If anniset.Tables(0).Rows(t).Item(0) = CodiceTextBox.Text Then
                Xs = True
            End If
        Next


        If Xs = True Then

            ' An empty count is stored as NULL. A blank date becomes an empty string because "  /
            ' /" is replaced with "".
            If EntrateLimiteTextBox.Text <> "" Then

                GestioneDB.Aggiorna("UPDATE [" & nomeTabella & "] SET [DataLimite] = '" & DataLimiteTextBox.Text.Replace("  /  /", "") & "', [EntrateLimite] = '" & EntrateLimiteTextBox.Text & "' WHERE [Codice] = '" & CodiceTextBox.Text.Replace("'", "''") & "'", Form1.destinazione + "\DB.s3db", "")

            Else

                GestioneDB.Aggiorna("UPDATE [" & nomeTabella & "] SET [DataLimite] = '" & DataLimiteTextBox.Text.Replace("  /  /", "") & "', [EntrateLimite] = NULL WHERE [Codice] = '" & CodiceTextBox.Text.Replace("'", "''") & "'", Form1.destinazione + "\DB.s3db", "")
            End If

            ' When a date is set, the reminder for this person in Scadenze is replaced. This
            ' happens only if Scadenze already has at least one row. The local anniset shadows the
            ' field, so the grid data isn't touched.
            If DataLimiteTextBox.Text.Replace("  /  /", "") <> "" Then

                Try
                    Dim anniset As DataSet
                    anniset = GestioneDB.Seleziona("SELECT * FROM [Scadenze]", Form1.destinazione + "\DB.s3db", "")

                    If anniset.Tables(0).Rows.Count > 0 Then

                        Dim sstringa As String
                        sstringa = "DELETE FROM [Scadenze] WHERE Nominativo = '" & NominativoTextBox.Text.Replace("'", "''") & "'"
                        GestioneDB.Aggiorna2(sstringa, Form1.destinazione + "\DB.s3db", "")

                        Dim data() As String
                        ' For dd/mm/yyyy text, Split gives day, month and year at indexes 0, 1 and
                        ' 2. They go into giorno, mese and anno without quotes, with a lead time
                        ' (Preavviso) of 5.
                        data = DataLimiteTextBox.Text.Split("/")
                        sstringa = "INSERT INTO [Scadenze] (Nominativo, Descrizione, anno, mese, giorno, Preavviso, avviso) VALUES ('" & NominativoTextBox.Text.Replace("'", "''") & "', 'Scadenza abbonamento', " & data(2) & ", " & data(1) & ", " & data(0) & ", 5, 'Scade abbonamento')"
                        GestioneDB.Aggiorna2(sstringa, Form1.destinazione + "\DB.s3db", "")
                    End If


                Catch ex As Exception
                    ' The ElencoGT update above has already run, so on this path only the
                    ' confirmation message is skipped.
                    MsgBox(ex.ToString())
                    aggiorna()
                    Exit Sub
                End Try


            End If

            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg5").InnerText.Trim())
            aggiorna()

        End If

    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        inserisci3()
    End Sub

    ''' <summary>
    ''' Copies the first selected row into the edit boxes, one column at a time. Any exception, such
    ''' as when nothing is selected, is swallowed and stops the copy at that column.
    ''' </summary>
    Public Sub inserisci3()
        Try

            For x As Int16 = 0 To DataGridView1.ColumnCount - 1

                ins1(DataGridView1.Columns.Item(x).HeaderText, DataGridView1.SelectedRows(0).Cells(x).Value.ToString)
            Next

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Searches only the form's direct Controls, so boxes inside panels or group boxes are not
    ''' found. The first TextBox or MaskedTextBox with the matching name wins.
    ''' </summary>
    Sub ins1(ByVal nome As String, ByVal testo As String)
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is TextBox And ctrl.Name = nome & "TextBox" Then
                ctrl.Text = testo
                Exit For
            ElseIf TypeOf ctrl Is MaskedTextBox And ctrl.Name = nome & "TextBox" Then
                ctrl.Text = testo
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds an INSERT over every grid column in display order, taking values from the matching
    ''' boxes through Rimpiazza. With columns Codice and Nominativo it gives INSERT INTO [ElencoGT]
    ''' ([Codice], [Nominativo]) VALUES ('A1', 'Rossi'). A column with no matching box gets ''.
    ''' </summary>
    Public Function stringaInsert() As String
        Dim sStringa As String

        sStringa = "INSERT INTO [" & nomeTabella & "] ("

        For x As Int16 = 0 To DataGridView1.ColumnCount - 1
            If x = DataGridView1.ColumnCount - 1 Then
                sStringa = sStringa & "[" & DataGridView1.Columns.Item(x).HeaderText & "]) VALUES ("

            Else
                sStringa = sStringa & "[" & DataGridView1.Columns.Item(x).HeaderText & "], "
            End If

        Next

        For x As Int16 = 0 To DataGridView1.ColumnCount - 1
            If x = DataGridView1.ColumnCount - 1 Then
                sStringa = sStringa & "'" & Rimpiazza(TrovaText(DataGridView1.Columns.Item(x).HeaderText)) & "') "

            Else
                sStringa = sStringa & "'" & Rimpiazza(TrovaText(DataGridView1.Columns.Item(x).HeaderText)) & "', "
            End If

        Next

        Return sStringa
    End Function

    ''' <summary>
    ''' Same name lookup as ins1, but it reads the box. It returns "" when no box matches.
    ''' </summary>
    Public Function TrovaText(ByVal testo As String) As String
        Dim testoRitorno As String
        testoRitorno = ""
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is TextBox And ctrl.Name = testo & "TextBox" Then
                testoRitorno = ctrl.Text
                Exit For
            ElseIf TypeOf ctrl Is MaskedTextBox And ctrl.Name = testo & "TextBox" Then
                testoRitorno = ctrl.Text
                Exit For

            End If
        Next
        Return testoRitorno
    End Function

    ''' <summary>
    ''' Builds an UPDATE that sets columns 1 to the last from the boxes and keys on column 0. With
    ''' Codice, Nominativo and Categoria it gives UPDATE [ElencoGT] SET [Nominativo] = 'x',
    ''' [Categoria] = 'y' WHERE [Codice] = 'A1'.
    ''' </summary>
    Public Function stringaUpdate() As String

        Dim sStringa As String

        sStringa = "UPDATE [" & nomeTabella & "] SET"

        For x As Int16 = 1 To DataGridView1.ColumnCount - 1
            If x = DataGridView1.ColumnCount - 1 Then
                sStringa = sStringa & " [" & DataGridView1.Columns.Item(x).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns.Item(x).HeaderText)) & "' WHERE ["
            Else
                sStringa = sStringa & " [" & DataGridView1.Columns.Item(x).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns.Item(x).HeaderText)) & "', "
            End If

        Next

        ' The key value only has quotes doubled, not passed through Rimpiazza, so it must match
        ' the stored code character for character.
        sStringa = sStringa & DataGridView1.Columns.Item(0).HeaderText & "] = '" & TrovaText(DataGridView1.Columns.Item(0).HeaderText).Replace("'", "''") & "'"

        Return sStringa

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg6").InnerText.Trim())
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg7").InnerText.Trim())
    End Sub

    ''' <summary>
    ''' Applies the date and count to codes listed in a text file, one entry per line. Unlike
    ''' Button4, an empty count is written as an empty string rather than NULL.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim t1 As String
        Dim r As String
        Dim objReader As StreamReader

        t1 = DataLimiteTextBox.Text

        If Not IsDate(DataLimiteTextBox.Text) Then

            If DataLimiteTextBox.Text <> "  /  /" Then

                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg3").InnerText.Trim())
                Exit Sub
            End If


        End If

        If Not IsNumeric(EntrateLimiteTextBox.Text) Then

            If EntrateLimiteTextBox.Text <> "" Then

                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg4").InnerText.Trim())
                Exit Sub
            End If

        End If


        ' An empty file name means no file was chosen and the import stops. A cancel empties it.
        If OFD1.ShowDialog() <> DialogResult.OK Then OFD1.FileName = ""
        If OFD1.FileName = "" Then
            Exit Sub
        End If

        Dim largetto As String = OFD1.FileName
        ' The Finally closes the reader even when an update throws. The exception still leaves the
        ' handler, so the success message and reload are skipped.
        objReader = New StreamReader(largetto)

        Try
        Do
            r = objReader.ReadLine()
            If r Is Nothing Then
                Exit Do
            End If

            Dim esiste As Boolean
            Dim x, y As Int16
            esiste = False
            x = 0
            Dim CodRitorno As String

            CodRitorno = ""

            For y = 0 To anniset.Tables(0).Rows.Count - 1
                ' A line matches a row by exact code (column 0) or by name (column 1) ignoring
                ' case, and the first match wins. A blank line therefore matches the first row
                ' with an empty name.
                If anniset.Tables(0).Rows(y).Item(0) = r Or anniset.Tables(0).Rows(y).Item(1).ToString.ToLower = r.ToLower Then
                    esiste = True
                    CodRitorno = anniset.Tables(0).Rows(y).Item(0)
                    Exit For
                End If
            Next

            If Not esiste Then
                Dim Ristmp As DataSet

                ' Falls back to Elenco by CodiceFiscale and uses the code only when exactly one
                ' row matches. Lines that still don't match are skipped without notice.
                Ristmp = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE CodiceFiscale='" & r.Replace("'", "''") & "'", Form1.destinazione + "\DB.s3db", "")
                Try
                    If Ristmp.Tables(0).Rows.Count = 1 Then
                        CodRitorno = Ristmp.Tables(0).Rows(0).Item(0)
                        esiste = True
                    End If
                Catch ex As Exception

                End Try


            End If

            If esiste Then
                GestioneDB.Aggiorna("UPDATE [" & nomeTabella & "] SET [DataLimite] = '" & DataLimiteTextBox.Text.Replace("  /  /", "") & "', [EntrateLimite] = '" & EntrateLimiteTextBox.Text & "' WHERE [Codice] = '" & CodRitorno.Replace("'", "''") & "'", Form1.destinazione + "\DB.s3db", "")
            End If


        Loop While Not objReader.EndOfStream

        Finally
            objReader.Close()
        End Try
        MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg5").InnerText.Trim())
        aggiorna()

    End Sub

    ''' <summary>
    ''' After confirmation and the same checks as Button4, the code in CodiceTextBox must exist in
    ''' anniset. That code only unlocks the update, which then writes every row whose Codice is
    ''' non-empty; NULL codes don't satisfy &lt;&gt; '' in SQL either.
    ''' </summary>
    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If MsgBox("Sei sicuro di voler modificare tutto l'elenco con i dati inseriti?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

        Else
            Exit Sub
        End If

        Dim Xs As Boolean, Ys As Int16, t1 As String

        t1 = DataLimiteTextBox.Text

        If Not IsDate(DataLimiteTextBox.Text) Then

            If DataLimiteTextBox.Text <> "  /  /" Then

                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg3").InnerText.Trim())
                Exit Sub
            End If


        End If

        If Not IsNumeric(EntrateLimiteTextBox.Text) Then

            If EntrateLimiteTextBox.Text <> "" Then

                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg4").InnerText.Trim())
                Exit Sub
            End If

        End If


        CodiceTextBox.Text = CodiceTextBox.Text.ToUpper

        Xs = False

        Dim Nriga As Int16
        Nriga = 0

        For Ys = 0 To anniset.Tables(0).Rows.Count - 1
            If anniset.Tables(0).Rows(Ys).Item(0) = CodiceTextBox.Text Then
                Xs = True
            End If
        Next

        If Xs = True Then

            GestioneDB.Aggiorna("UPDATE [" & nomeTabella & "] SET [DataLimite] = '" & DataLimiteTextBox.Text.Replace("  /  /", "") & "', [EntrateLimite] = '" & EntrateLimiteTextBox.Text & "' WHERE [Codice] <> ''", Form1.destinazione + "\DB.s3db", "")

            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg5").InnerText.Trim())
            aggiorna()

        End If
    End Sub

    ''' <summary>
    ''' Any text other than ValoreSi, including text typed into the box, stores 'No' in row '01'.
    ''' Form1.GestioneLimiteIngressi is updated to match.
    ''' </summary>
    Private Sub Salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salva.Click
        If ComboBox1.Text = ValoreSi Then
            GestioneDB.Aggiorna("UPDATE [GestioneLimite] SET [Val] = 'Si' WHERE [Codice] = '01'", Form1.destinazione + "\DB.s3db", "")
            Form1.GestioneLimiteIngressi = True
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg5").InnerText.Trim())
        Else
            GestioneDB.Aggiorna("UPDATE [GestioneLimite] SET [Val] = 'No' WHERE [Codice] = '01'", Form1.destinazione + "\DB.s3db", "")
            Form1.GestioneLimiteIngressi = False
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg5").InnerText.Trim())
        End If

    End Sub

    ''' <summary>
    ''' Writes the block switch to row '02' and to Form1.GestioneLimiteIngressiBlocco. Only the
    ''' exact text "Si" turns it on. No message is shown.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If ComboBox2.Text = "Si" Then
            Form1.GestioneLimiteIngressiBlocco = True
            GestioneDB.Aggiorna("UPDATE [GestioneLimite] SET [Val] = 'Si' WHERE [Codice] = '02'", Form1.destinazione + "\DB.s3db", "")
        Else
            Form1.GestioneLimiteIngressiBlocco = False
            GestioneDB.Aggiorna("UPDATE [GestioneLimite] SET [Val] = 'No' WHERE [Codice] = '02'", Form1.destinazione + "\DB.s3db", "")
        End If
    End Sub

    ''' <summary>
    ''' Filters the in-memory anniset on each keystroke, without going back to the database.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        Filtriamo()
    End Sub

    ''' <summary>
    ''' Shows rows whose Nominativo, Categoria or Opzionale contains the search text. Typing 50%
    ''' gives the filter Nominativo like '%50[%]%' and so on, which matches a literal 50%. If
    ''' anniset was never loaded, the exception text is shown.
    ''' </summary>
    Public Sub Filtriamo()
        Try
            dv = New DataView()

            dv.Table = anniset.Tables(0)


            Dim strExpr2 As String
            Dim cerca As String = ProteggiLike(TextBox4.Text)
            strExpr2 = "Nominativo like '%" & cerca & "%' or Categoria like '%" & cerca & "%' or Opzionale like '%" & cerca & "%'"

            dv.RowFilter = strExpr2
            DataGridView1.DataSource = dv
            DataGridView1.AutoResizeRows()
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Puts the wildcard characters * and % and the brackets in brackets so they match literally,
    ''' and doubles apostrophes. For example, O'Brien [x] becomes O''Brien [[]x[]].
    ''' </summary>
    Friend Shared Function ProteggiLike(ByVal testo As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In testo
            If c = "*"c Or c = "%"c Or c = "["c Or c = "]"c Then
                sb.Append("[").Append(c).Append("]")
            ElseIf c = "'"c Then
                sb.Append("''")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        ' Clearing the text raises TextChanged, so Filtriamo runs once with an empty pattern.
        ' aggiorna then binds the grid straight to the table.
        TextBox4.Text = ""
        aggiorna()

    End Sub

    ''' <summary>
    ''' Writes the date and count to each selected grid row, keyed by that row's first cell. It
    ''' works on filtered rows too and needs no anniset check. An empty count is written as an empty
    ''' string.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If MsgBox("Sei sicuro di voler modificare tutte le righe selezionate con i dati inseriti?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

        Else
            Exit Sub
        End If

        Dim Xs As Boolean, Ys As Int16, t1 As String

        t1 = DataLimiteTextBox.Text

        If Not IsDate(DataLimiteTextBox.Text) Then

            If DataLimiteTextBox.Text <> "  /  /" Then

                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg3").InnerText.Trim())
                Exit Sub
            End If


        End If

        If Not IsNumeric(EntrateLimiteTextBox.Text) Then

            If EntrateLimiteTextBox.Text <> "" Then

                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg4").InnerText.Trim())
                Exit Sub
            End If

        End If


        CodiceTextBox.Text = CodiceTextBox.Text.ToUpper

        Xs = False

        Dim Nriga As Int16
        Nriga = 0

        For Ys = 0 To DataGridView1.SelectedRows.Count - 1

            GestioneDB.Aggiorna("UPDATE [" & nomeTabella & "] SET [DataLimite] = '" & DataLimiteTextBox.Text.Replace("  /  /", "") & "', [EntrateLimite] = '" & EntrateLimiteTextBox.Text & "' WHERE [Codice] = '" & DataGridView1.SelectedRows(Ys).Cells(0).Value.ToString.Replace("'", "''") & "'", Form1.destinazione + "\DB.s3db", "")

        Next

        MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg5").InnerText.Trim())
        aggiorna()

    End Sub

    Private Sub Form30_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Form9 may not be open, so any exception from closing it is ignored.
            Form9.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' The same sync and reload as at load time, for rows added to Elenco while the form is
        ' open.
        aggiornatot()
        aggiorna()
    End Sub
End Class
