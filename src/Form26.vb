''' <summary>
''' Edits a set of nine schedule times grouped into three slots. Each slot has two time fields and a
''' pause end. On load, captions and masks come from XmlDoc, any missing UsciteAuto columns are
''' added, the stored times are copied from Form1 into the masked boxes, and two grids are filled:
''' people from Elenco, and the rows already copied into ElencoUA. Button2 and Button3 add selected
''' Elenco rows to ElencoUA or remove ElencoUA rows. Button4 stamps the validated times onto the
''' selected ElencoUA rows. Button1 saves them to Form1 and to the UsciteAuto row with Codice '1',
''' then closes, so FormClosed calls back into Form1.
''' </summary>
Public Class Form26

    ''' <summary>
    ''' Runs on every close, including the Me.Close() after a successful save in Button1_Click, so
    ''' Form1 is called back whether or not anything was saved.
    ''' </summary>
    Private Sub Form26_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
        Form1.cercausciteautom()
    End Sub


#Region "Lingua"
    ''' <summary>
    ''' Each text is read from the node //root/&lt;form name&gt;/&lt;control name&gt;.
    ''' SelectSingleNode returns Nothing for a missing node, so InnerText then throws, and Load
    ''' calls this without a Try. MTB1 to MTb5 get their Mask here, before Load assigns the stored
    ''' times to them.
    ''' </summary>
    Private Sub GetLanguage()
        Me.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Me").InnerText.Trim
        Button1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button1").InnerText.Trim
        GroupBox1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/GroupBox1").InnerText.Trim
        GroupBox2.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/GroupBox2").InnerText.Trim
        Label1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label1").InnerText.Trim
        Label2.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label2").InnerText.Trim
        Label3.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label3").InnerText.Trim
        Label4.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label4").InnerText.Trim
        Label5.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label5").InnerText.Trim
        Label6.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label6").InnerText.Trim
        Label7.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label7").InnerText.Trim
        Label8.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label8").InnerText.Trim
        Label9.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label9").InnerText.Trim
        MTB1.Mask = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/MTB1").InnerText.Trim
        MTB2.Mask = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/MTB2").InnerText.Trim
        MTB3.Mask = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/MTB3").InnerText.Trim
        MTB4.Mask = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/MTB4").InnerText.Trim
        MTb5.Mask = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/MTb5").InnerText.Trim
    End Sub
#End Region

    Private Sub Form26_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetLanguage()
        ' Each controlla probe selects one column. When it returns False, the column is added with
        ' ALTER TABLE, so the UPDATE in Button1_Click finds every column it writes.
        If GestioneDB.controlla("SELECT finepausa FROM [UsciteAuto]", Form1.destinazione + "\db.s3db") Then
        Else
            Dim Query As String = "ALTER TABLE UsciteAuto ADD finepausa vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(Query, Form1.destinazione + "\db.s3db", "")
        End If

        If GestioneDB.controlla("SELECT finepausa2 FROM [UsciteAuto]", Form1.destinazione + "\db.s3db") Then
        Else
            Dim Query As String = "ALTER TABLE UsciteAuto ADD finepausa2 vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(Query, Form1.destinazione + "\db.s3db", "")
        End If

        ' finepausa3 stands for the whole third slot: when it is absent, Ora3, Uscita3 and
        ' finepausa3 are all added, and when it is present none of the three is checked.
        If GestioneDB.controlla("SELECT finepausa3 FROM [UsciteAuto]", Form1.destinazione + "\db.s3db") Then
        Else
            Dim Query As String = "ALTER TABLE UsciteAuto ADD Ora3 vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(Query, Form1.destinazione + "\db.s3db", "")
            Dim Query2 As String = "ALTER TABLE UsciteAuto ADD Uscita3 vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(Query2, Form1.destinazione + "\db.s3db", "")
            Dim Query3 As String = "ALTER TABLE UsciteAuto ADD finepausa3 vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(Query3, Form1.destinazione + "\db.s3db", "")
        End If

        ' Mtb7 and Mtb8 are filled from UA5 and UA6, and Button1_Click writes them back to the
        ' same fields, even though its locals ua6 and ua5 carry crossed names.
        MTB1.Text = Form1.UA1
        MTB2.Text = Form1.UA2
        MTB3.Text = Form1.UA3
        MTB4.Text = Form1.UA4
        MTb5.Text = Form1.UaPausa1
        Mtb6.Text = Form1.UaPausa2
        Mtb7.Text = Form1.UA5
        Mtb8.Text = Form1.UA6
        Mtb9.Text = Form1.UaPausa3
        aggiorna()
        aggiorna2()
    End Sub

    ''' <summary>
    ''' Binds DataGridView2 to Codice and Nominativo from Elenco. The column order matters because
    ''' Button2_Click reads Cells(0) as Codice and Cells(1) as Nominativo. Any failure, including a
    ''' result with no table, shows Msg1.
    ''' </summary>
    Sub aggiorna()
        Try
            Dim DataSet As DataSet
            DataSet = GestioneDB.Seleziona("SELECT Codice, Nominativo FROM [Elenco]", Form1.destinazione + "\DB.s3db", "")
            DataGridView2.DataSource = DataSet.Tables(0)
            DataGridView2.AutoResizeColumns()
        Catch ex As Exception
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads DataGridView1 from all of ElencoUA after each change. Errors are swallowed, so the
    ''' grid keeps its previous source.
    ''' </summary>
    Sub aggiorna2()
        Try
            Dim DataSet As DataSet
            DataSet = GestioneDB.Seleziona("SELECT * FROM [ElencoUA]", Form1.destinazione + "\DB.s3db", "")
            DataGridView1.DataSource = DataSet.Tables(0)
            DataGridView1.AutoResizeColumns()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Reads the nine boxes, validates them, copies them into Form1's fields and writes
            ' them to the settings row.
            Dim ua1 As String = MTB1.Text 'ingresso dalle
            Dim ua2 As String = MTB2.Text 'uscita dalle
            Dim ua3 As String = MTB3.Text 'ingresso alle
            Dim ua4 As String = MTB4.Text 'uscita alle
            Dim Pusc1 As String = MTb5.Text
            Dim Pusc2 As String = Mtb6.Text
            Dim ua6 As String = Mtb7.Text
            Dim ua5 As String = Mtb8.Text
            Dim Pusc3 As String = Mtb9.Text

            Dim msgerrore As String = "Errore negli orari di pausa inserito ingresso dopo l'uscita"

            ' Length picks the case. Five characters, such as "08:30", are converted to Date only
            ' to prove they parse, and a failed conversion throws into the Catch, which shows
            ' Msg1. Three characters count as blank and are stored as empty. Anything else is
            ' rejected. The first field of a pair also needs its partner at length 5, so "08:30"
            ' with a blank MTB2 falls to Else and shows Msg1.
            If ua1.Length = 5 And ua2.Length = 5 Then
                Dim t1 As Date = ua1
            ElseIf ua1.Length = 3 Then
                ua1 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            If ua2.Length = 5 Then
                Dim t1 As Date = ua2
            ElseIf ua2.Length = 3 Then
                ua2 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            If ua3.Length = 5 And ua4.Length = 5 Then
                Dim t1 As Date = ua3
            ElseIf ua3.Length = 3 Then
                ua3 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            If ua4.Length = 5 Then
                Dim t1 As Date = ua4
            ElseIf ua4.Length = 3 Then
                ua4 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            ' A pause end must not come before the time in MTB2: with MTB2 "12:30" and MTb5
            ' "12:00", 12:30 > 12:00 shows msgerrore, while equal times pass. If ua2 was blanked
            ' above, converting "" to Date throws, and the Catch shows Msg1 instead.
            If Pusc1.Length = 5 Then
                Dim p1 As Date = Pusc1
                Dim usc1 As Date = ua2
                If usc1 > p1 Then
                    MsgBox(msgerrore)
                    Exit Sub
                End If
            ElseIf Pusc1.Length = 3 Then
                Pusc1 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            ' Same rule for the second pause end, compared against MTB4.
            If Pusc2.Length = 5 Then
                Dim p1 As Date = Pusc2
                Dim usc1 As Date = ua4
                If usc1 > p1 Then
                    MsgBox(msgerrore)
                    Exit Sub
                End If
            ElseIf Pusc2.Length = 3 Then
                Pusc2 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            ' The third slot repeats the same pairing, with Mtb7 checked first and Mtb8 as its
            ' partner.
            If ua6.Length = 5 And ua5.Length = 5 Then
                Dim t1 As Date = ua6
            ElseIf ua6.Length = 3 Then
                ua6 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            If ua5.Length = 5 Then
                Dim t1 As Date = ua5
            ElseIf ua5.Length = 3 Then
                ua5 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            ' The third pause end is compared against ua5, which holds Mtb8.
            If Pusc3.Length = 5 Then
                Dim p1 As Date = Pusc3
                Dim usc1 As Date = ua5
                If usc1 > p1 Then
                    MsgBox(msgerrore)
                    Exit Sub
                End If
            ElseIf Pusc3.Length = 3 Then
                Pusc3 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If


            ' Form1's fields are assigned before the database write, so they keep the new values
            ' even if the UPDATE below throws and Msg1 is shown.
            Form1.UA1 = ua1
            Form1.UA2 = ua2
            Form1.UA3 = ua3
            Form1.UA4 = ua4
            Form1.UA5 = ua6
            Form1.UA6 = ua5
            Form1.UaPausa1 = Pusc1
            Form1.UaPausa2 = Pusc2
            Form1.UaPausa3 = Pusc3

            ' Only the row with Codice '1' is targeted; if it does not exist, nothing is written.
            ' Blank fields are stored as empty strings rather than NULL.
            Dim query As String = "UPDATE [UsciteAuto] SET Ora1 = '" + ua1 + "', Uscita1 = '" + ua2 + "', Ora2 = '" + ua3 + "', Uscita2 = '" + ua4 + "', finepausa = '" + Pusc1 + "', finepausa2 = '" + Pusc2 + "', Ora3 = '" + ua6 + "', Uscita3 = '" + ua5 + "', finepausa3 = '" + Pusc3 + "'  WHERE Codice = '1'"
            GestioneDB.Aggiorna(query, Form1.destinazione + "\DB.s3db", "")
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg2").InnerText.Trim)
            ' Closing triggers Form26_FormClosed, which calls riparti and cercausciteautom on
            ' Form1.
            Me.Close()
        Catch ex As Exception
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Copies each selected Elenco row into ElencoUA and skips codes already present, so
        ' repeated clicks add no duplicates.
        Dim Selezionato As Boolean = False
        For i As Short = 0 To DataGridView2.SelectedRows.Count - 1
            Dim Codice As String = DataGridView2.SelectedRows(i).Cells(0).Value.ToString
            Dim Nominativo As String = DataGridView2.SelectedRows(i).Cells(1).Value.ToString
            ' Reset for each row, so an existing code does not block the insert of the next one.
            Selezionato = False
            Dim DataSet As DataSet = GestioneDB.Seleziona("SELECT * FROM [ElencoUA] WHERE Codice = '" + Codice.Replace("'", "''") + "'", Form1.destinazione + "\DB.s3db", "")
            ' A result with no tables counts as absent, so the row gets inserted.
            If DataSet.Tables.Count = 0 Then
                Selezionato = False
            Else
                If DataSet.Tables(0).Rows.Count > 0 Then
                    Selezionato = True
                End If
            End If
            ' Single quotes are doubled so a code or name containing an apostrophe stays inside
            ' its SQL literal.
            Dim query As String = "INSERT INTO ElencoUA ([Codice], [Nominativo]) VALUES ('" + Codice.Replace("'", "''") + "', '" + Nominativo.Replace("'", "''") + "');"
            If Selezionato = False Then
                GestioneDB.Aggiorna(query, Form1.destinazione + "\DB.s3db", "")
            End If
        Next
        aggiorna2()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Deletes each ElencoUA row whose Codice matches a selected grid row. Cells(0) is read as
        ' Codice, which with SELECT * in aggiorna2 is the table's first column.
        For i As Short = 0 To DataGridView1.SelectedRows.Count - 1
            Dim CF As String = DataGridView1.SelectedRows(i).Cells(0).Value.ToString
            Dim query As String = "Delete FROM ElencoUA WHERE Codice = '" + CF.Replace("'", "''") + "'"
            GestioneDB.Aggiorna(query, Form1.destinazione + "\DB.s3db", "")
        Next
        aggiorna2()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            ' Applies the same validation as Button1_Click, then writes the times to each selected
            ' ElencoUA row instead of the settings row, and leaves the form open.
            Dim Ua1 As String = MTB1.Text 'ua1 ingresso dalle
            Dim Ua2 As String = MTB2.Text 'ua1 uscita dalle
            Dim Ua3 As String = MTB3.Text 'ua1 ingresso alle
            Dim Ua4 As String = MTB4.Text 'ua1 uscita alle
            Dim UaP1 As String = MTb5.Text
            Dim UaP2 As String = Mtb6.Text
            Dim Ua5 As String = Mtb7.Text
            Dim Ua6 As String = Mtb8.Text
            Dim UaP3 As String = Mtb9.Text

            Dim msgerrore As String = "Errore negli orari di pausa inserito ingresso dopo l'uscita"

            ' Same length rules as above: 5 characters must parse, 3 count as blank, and anything
            ' else shows Msg1.
            If Ua1.Length = 5 And Ua2.Length = 5 Then
                Dim t1 As Date = Ua1
            ElseIf Ua1.Length = 3 Then
                Ua1 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            If Ua2.Length = 5 Then
                Dim t1 As Date = Ua2
            ElseIf Ua2.Length = 3 Then
                Ua2 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            If Ua3.Length = 5 And Ua4.Length = 5 Then
                Dim t1 As Date = Ua3
            ElseIf Ua3.Length = 3 Then
                Ua3 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            If Ua4.Length = 5 Then
                Dim t1 As Date = Ua4
            ElseIf Ua4.Length = 3 Then
                Ua4 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            ' The pause end is compared against Ua2, so a pause earlier than that time shows
            ' msgerrore.
            If UaP1.Length = 5 Then
                Dim p1 As Date = UaP1
                Dim usc1 As Date = Ua2
                If usc1 > p1 Then
                    MsgBox(msgerrore)
                    Exit Sub
                End If
            ElseIf UaP1.Length = 3 Then
                UaP1 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            If UaP2.Length = 5 Then
                Dim p1 As Date = UaP2
                Dim usc1 As Date = Ua4
                If usc1 > p1 Then
                    MsgBox(msgerrore)
                    Exit Sub
                End If
            ElseIf UaP2.Length = 3 Then
                UaP2 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            If Ua5.Length = 5 And Ua6.Length = 5 Then
                Dim t1 As Date = Ua5
            ElseIf Ua5.Length = 3 Then
                Ua5 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            If Ua6.Length = 5 Then
                Dim t1 As Date = Ua6
            ElseIf Ua6.Length = 3 Then
                Ua6 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            ' The third pause end is compared against Ua6, which here holds Mtb8.
            If UaP3.Length = 5 Then
                Dim p1 As Date = UaP3
                Dim usc1 As Date = Ua6
                If usc1 > p1 Then
                    MsgBox(msgerrore)
                    Exit Sub
                End If
            ElseIf UaP3.Length = 3 Then
                UaP3 = ""
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            ' Column mapping for each selected row: Se_Presente1, Uscita1 and Entrata1 take MTB1,
            ' MTB2 and MTb5, while Se_Presente2, Uscita2 and Entrata2 take MTB3, MTB4 and Mtb6.
            ' Blanks are written as empty strings. With no rows selected the loop does nothing,
            ' but Msg2 is still shown.
            For i As Short = 0 To DataGridView1.SelectedRows.Count - 1
                Dim codice As String = DataGridView1.SelectedRows(i).Cells(0).Value.ToString
                Dim query As String = "UPDATE ElencoUA SET Uscita1 = '" + Ua2 + "' ,Entrata1 = '" + UaP1 + "',Se_Presente1 = '" + Ua1 + "',Uscita2 = '" + Ua4 + "',Entrata2 = '" + UaP2 + "',Se_Presente2 = '" + Ua3 + "' WHERE [Codice] = '" + codice.Replace("'", "''") + "';"
                GestioneDB.Aggiorna(query, Form1.destinazione + "\DB.s3db", "")
            Next
            ' Refreshes before the message so the grid already shows the stamped values.
            aggiorna2()
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg2").InnerText.Trim)

        Catch ex As Exception
            ' Any exception in the loop, including a failed Date conversion above, ends here. Rows
            ' updated before the failure keep their new values.
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
        End Try
    End Sub
End Class
