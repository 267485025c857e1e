' Turns rows of anniset.Tables(0), shown in DataGridView1, into barcode or QR images, and also
' exports the table to delimited text, imports one, stores an identification photo and filters the
' grid. Typing in TextBox4 calls Filtriamo, which binds the grid to a new filtered DataView, so
' the image buttons read only rows that pass the filter. Button7 and Button10 use the selected
' rows and Button8 uses every grid row; all three take the format from ComboBox2, and the first
' two also take the size from TextBox2 and TextBox3, which ComboBox2's change handler presets.
' Images go to the folder typed in TextBox1 and can be joined with the photo that Button20 copies
' under Form1.destinazione. User messages are read from XmlDoc under the node named after the
' form.
Partial Public Class Form9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Current filtered view, replaced by a new DataView on every Filtriamo call and bound to
    ''' DataGridView1.
    ''' </summary>
    Private dv As DataView

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Asks for the target file of the delimited export in Button9.
    ''' </summary>
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' OFD1 picks the CSV to import and OFD2 picks the photo to copy.
    ''' </summary>
    Friend WithEvents OFD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OFD2 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' CheckBox1, CheckBox3 and CheckBox4 add columns 0, 4 and 5 to the caption; CheckBox2 adds
    ''' column 1.
    ''' </summary>
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' TextBox3 holds the barcode width and TextBox2 the height, both read as integers by the
    ''' writer.
    ''' </summary>
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' CheckBox5 encodes column 3 instead of column 0, CheckBox7 encodes column 5, and CheckBox6
    ''' joins the stored photo to each image.
    ''' </summary>
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Builds one captioned image per selected row: barcode from the chosen column, an optional top
    ''' line from column 1, a bottom caption from the ticked columns, and optionally the row's
    ''' photo.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click

        ' With nothing selected it shows the message and clears any red warning left from an
        ' earlier click.
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg16").InnerText.Trim)
            CheckBox5.BackColor = Color.White
            CheckBox7.BackColor = Color.White
        Else

            ' Both alternate-value boxes cannot apply at once, so the click is refused and both
            ' are painted red until a valid click resets them.
            If CheckBox5.Checked = True And CheckBox7.Checked = True Then
                MsgBox("Selezionare solo una delle due opzioni di creazione codici a barre / Qr code." & vbCrLf &
                "Codice alternativo o codice opzionale")
                CheckBox5.BackColor = Color.Red
                CheckBox7.BackColor = Color.Red
            Else
                CheckBox5.BackColor = Color.White
                CheckBox7.BackColor = Color.White

                Try
                    Dim writer As New ZXing.BarcodeWriter
                    ' Any other ComboBox2 text leaves the writer's format unchanged.
                    Select Case ComboBox2.Text
                        Case "Code_128"
                            writer.Format = ZXing.BarcodeFormat.CODE_128
                        Case "Code_39"
                            writer.Format = ZXing.BarcodeFormat.CODE_39
                        Case "QR_code"
                            writer.Format = ZXing.BarcodeFormat.QR_CODE
                    End Select
                    'Lo spazio bianco bordo non piace
                    writer.Options.PureBarcode = True

                    'Altezza barcode
                    writer.Options.Height = TextBox2.Text

                    'Larghezza barcode
                    writer.Options.Width = TextBox3.Text

                    ' The Height and Width lines above convert the box text to integers, so text
                    ' that is not a number ends in the Catch before this check; an empty folder
                    ' exits here without the success message.
                    If TextBox1.Text = "" Then
                        MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg17").InnerText.Trim)
                        Exit Sub
                    End If


                    Dim i As Integer = 0
                    ' A DataGridView's SelectedRows collection is in selection order, not grid
                    ' order, though that only affects which file is written first.
                    For i = 0 To DataGridView1.SelectedRows.Count - 1


                        ' Column 0 is the default value; a ticked CheckBox5 or CheckBox7 replaces
                        ' it with column 3 or 5.
                        Dim valoreqrcode As String = DataGridView1.SelectedRows(i).Cells(0).Value.ToString

                        If CheckBox5.Checked Then
                            valoreqrcode = DataGridView1.SelectedRows(i).Cells(3).Value.ToString
                        End If

                        If CheckBox7.Checked Then
                            valoreqrcode = DataGridView1.SelectedRows(i).Cells(5).Value.ToString
                        End If

                        valoreqrcode = valoreqrcode

                        Dim myimg = writer.Write(valoreqrcode)
                        PictureBox1.Image = myimg
                        ' The file name is value-column1, for example ab/1 and Rossi give
                        ' AB-1-ROSSI after the next two lines, as a slash would otherwise act as a
                        ' folder separator in the path.
                        Dim nomeBarcode As String = valoreqrcode & "-" & DataGridView1.SelectedRows(i).Cells(1).Value.ToString

                        nomeBarcode = nomeBarcode.ToUpper
                        nomeBarcode = nomeBarcode.Replace("\", "-").Replace("/", "-")
                        'Aggiunta testo

                        'Inizialzzazione classi
                        Dim myBitmap As New Bitmap(PictureBox1.Image.Width + 20, PictureBox1.Image.Height + 50)
                        ' The canvas is 20 pixels wider and 50 taller than the barcode, e.g.
                        ' 200x200 gives 220x250, and the barcode is drawn 25 pixels down to leave
                        ' a top band for testoStr.
                        Dim g As Graphics = Graphics.FromImage(myBitmap)

                        'Scrittura immagine qr code
                        g.DrawImageUnscaled(PictureBox1.Image, 0, 25)
                        'Creazione stringa
                        Dim empty As String = ""
                        ' empty collects the bottom caption and testoStr the top line; only
                        ' CheckBox2 writes to the top line.
                        Dim testoStr As String = ""
                        If CheckBox1.Checked Then
                            empty = empty & DataGridView1.SelectedRows(i).Cells(0).Value.ToString & "-"
                        End If

                        If CheckBox2.Checked Then
                            testoStr = testoStr & DataGridView1.SelectedRows(i).Cells(1).Value.ToString
                        End If

                        If CheckBox3.Checked Then
                            empty = empty & DataGridView1.SelectedRows(i).Cells(4).Value.ToString & "-"
                        End If

                        If CheckBox4.Checked Then
                            empty = empty & DataGridView1.SelectedRows(i).Cells(5).Value.ToString & "-"
                        End If
                        ' Each part was added with a trailing dash, so one character is cut: A12-
                        ' then CAT- gives A12-CAT.
                        If empty <> "" Then
                            empty = empty.Substring(0, empty.Length - 1)
                        End If

                        'Stringformat per il centraggio della stringa
                        Dim formatoStringa As New StringFormat()
                        formatoStringa.Alignment = StringAlignment.Center
                        formatoStringa.LineAlignment = StringAlignment.Center

                        Dim fontTesto As Font = SystemFonts.DefaultFont
                        fontTesto = New Font("Verdana", 12, SystemFonts.DefaultFont.Style)

                        ' Captions over ten characters switch from Verdana 12 to Arial 8, so both
                        ' lines use the smaller font.
                        If empty.Length > 10 Then
                            fontTesto = New Font("Arial", 8, SystemFonts.DefaultFont.Style)
                        End If

                        'Scruttura testo
                        Dim rectf As New Rectangle(0, PictureBox1.Image.Height, PictureBox1.Image.Width, 80)
                        g.DrawString(empty, fontTesto, Brushes.Black, rectf, formatoStringa)

                        ' The top band is the 25 pixels left free above the barcode, with text
                        ' centered in it.
                        Dim testoRect As New Rectangle(0, 0, PictureBox1.Image.Width, 25)
                        g.DrawString(testoStr, fontTesto, Brushes.Black, testoRect, formatoStringa)

                        'Salvataggio immagine qr code
                        ' GDI+ opens and saves images by the path as given, which MONO_IOMAP does not map,
                        ' so these paths use the system separator.
                        If CheckBox6.Checked And IO.File.Exists(Form1.destinazione & "\FotoIdentificativa\" & DataGridView1.SelectedRows(i).Cells(0).Value.ToString & ".jpg") Then
                            Dim barcodeimg1 = New Bitmap(Form1.destinazione & IO.Path.DirectorySeparatorChar & "FotoIdentificativa" & IO.Path.DirectorySeparatorChar & DataGridView1.SelectedRows(i).Cells(0).Value.ToString & ".jpg")
                            Dim myimgXX = CombineImages(myBitmap, barcodeimg1)
                            myimgXX.Save(TextBox1.Text & IO.Path.DirectorySeparatorChar & nomeBarcode & ".jpg")
                        Else
                            myBitmap.Save(TextBox1.Text & IO.Path.DirectorySeparatorChar & nomeBarcode & ".jpg")
                        End If

                    Next
                    ' Shown only after every row is saved; an exception stops the loop and keeps
                    ' the files already written.
                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg18").InnerText.Trim)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same as Button7 but over every row the grid shows, which is the filtered view, with one
    ''' caption line below and no top line.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click

        If DataGridView1.Rows.Count = 0 Then
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg16").InnerText.Trim)
            CheckBox5.BackColor = Color.White
            CheckBox7.BackColor = Color.White
        Else

            If CheckBox5.Checked = True And CheckBox7.Checked = True Then
                MsgBox("Selezionare solo una delle due opzioni di creazione codici a barre / Qr code." & vbCrLf &
                "Codice alternativo o codice opzionale")
                CheckBox5.BackColor = Color.Red
                CheckBox7.BackColor = Color.Red
            Else
                CheckBox5.BackColor = Color.White
                CheckBox7.BackColor = Color.White

                Try
                    Dim writer As New ZXing.BarcodeWriter
                    Select Case ComboBox2.Text
                        Case "Code_128"
                            writer.Format = ZXing.BarcodeFormat.CODE_128
                        Case "Code_39"
                            writer.Format = ZXing.BarcodeFormat.CODE_39
                        Case "QR_code"
                            writer.Format = ZXing.BarcodeFormat.QR_CODE
                    End Select
                    'Lo spazio bianco bordo non piace
                    writer.Options.PureBarcode = True

                    'Altezza barcode
                    writer.Options.Height = TextBox2.Text

                    'Larghezza barcode
                    writer.Options.Width = TextBox3.Text

                    If TextBox1.Text = "" Then
                        MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg17").InnerText.Trim)
                        Exit Sub
                    End If


                    Dim i As Integer = 0
                    ' Rows of a grid bound to dv are only the rows passing the current filter.
                    For i = 0 To DataGridView1.Rows.Count - 1


                        Dim valoreqrcode As String = DataGridView1.Rows(i).Cells(0).Value.ToString

                        If CheckBox5.Checked Then
                            valoreqrcode = DataGridView1.Rows(i).Cells(3).Value.ToString
                        End If

                        If CheckBox7.Checked Then
                            valoreqrcode = DataGridView1.Rows(i).Cells(5).Value.ToString
                        End If

                        ' Uppercasing here changes the encoded content as well as the file name.
                        valoreqrcode = valoreqrcode.ToUpper

                        Dim myimg = writer.Write(valoreqrcode)
                        PictureBox1.Image = myimg
                        Dim nomeBarcode As String = valoreqrcode & "-" & DataGridView1.Rows(i).Cells(1).Value.ToString

                        nomeBarcode = nomeBarcode.ToUpper
                        nomeBarcode = nomeBarcode.Replace("\", "-").Replace("/", "-")
                        'Aggiunta testo

                        'Inizialzzazione classi
                        Dim myBitmap As New Bitmap(PictureBox1.Image.Width + 20, PictureBox1.Image.Height + 50)
                        ' The barcode sits at the top, leaving a 50-pixel band below for the
                        ' caption.
                        Dim g As Graphics = Graphics.FromImage(myBitmap)

                        'Scrittura immagine qr code
                        g.DrawImageUnscaled(PictureBox1.Image, 0, 0)
                        'Creazione stringa
                        Dim empty As String = ""
                        ' Here column 1 joins the same dash-separated caption instead of a
                        ' separate top line.
                        If CheckBox1.Checked Then
                            empty = empty & DataGridView1.Rows(i).Cells(0).Value.ToString & "-"
                        End If

                        If CheckBox2.Checked Then
                            empty = empty & DataGridView1.Rows(i).Cells(1).Value.ToString & "-"
                        End If

                        If CheckBox3.Checked Then
                            empty = empty & DataGridView1.Rows(i).Cells(4).Value.ToString & "-"
                        End If

                        If CheckBox4.Checked Then
                            empty = empty & DataGridView1.Rows(i).Cells(5).Value.ToString & "-"
                        End If
                        If empty <> "" Then
                            empty = empty.Substring(0, empty.Length - 1)
                        End If

                        'Stringformat per il centraggio della stringa
                        Dim formatoStringa As New StringFormat()
                        formatoStringa.Alignment = StringAlignment.Center
                        formatoStringa.LineAlignment = StringAlignment.Center

                        Dim fontTesto As Font = SystemFonts.DefaultFont
                        ' The font stays Verdana 12 whatever the caption length.
                        fontTesto = New Font("Verdana", 12, SystemFonts.DefaultFont.Style)

                        'Scruttura testo
                        Dim rectf As New Rectangle(0, PictureBox1.Image.Height, PictureBox1.Image.Width, 50)
                        g.DrawString(empty, fontTesto, Brushes.Black, rectf, formatoStringa)


                        'Salvataggio immagine qr code
                        If CheckBox6.Checked And IO.File.Exists(Form1.destinazione & "\FotoIdentificativa\" & DataGridView1.Rows(i).Cells(0).Value.ToString & ".jpg") Then
                            Dim barcodeimg1 = New Bitmap(Form1.destinazione & IO.Path.DirectorySeparatorChar & "FotoIdentificativa" & IO.Path.DirectorySeparatorChar & DataGridView1.Rows(i).Cells(0).Value.ToString & ".jpg")
                            Dim myimgXX = CombineImages(myBitmap, barcodeimg1)
                            myimgXX.Save(TextBox1.Text & IO.Path.DirectorySeparatorChar & nomeBarcode & ".jpg")
                        Else
                            myBitmap.Save(TextBox1.Text & IO.Path.DirectorySeparatorChar & nomeBarcode & ".jpg")
                        End If

                    Next
                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg18").InnerText.Trim)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the whole table, not the filtered view, as text with the ComboBox1 character between
    ''' fields; an empty separator shows the message instead.
    ''' </summary>
    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        If ComboBox1.Text <> "" Then
            If SFD.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            Dim filefinale As String = SFD.FileName
            Dim sw As New IO.StreamWriter(filefinale)

            Dim separatore As String = ComboBox1.Text

            ' The header names the eleven columns in the same order as the items 0 to 10 written
            ' per row.
            sw.WriteLine("Codice" & separatore & "Nominativo" & separatore & "Password" & separatore & "CodiceFiscale" & separatore & "Categoria" & separatore & "Opzionale" & separatore & "Opzionale2" & separatore & "Opzionale3" & separatore & "Opzionale4" & separatore & "Opzionale5" & separatore & "Opzionale6")
            Dim i As Integer = 0
            For i = 0 To anniset.Tables(0).Rows.Count - 1
                ' Values are joined as they are, without quoting, so each line has exactly ten
                ' separators only when no value contains the separator.
                sw.WriteLine(anniset.Tables(0).Rows(i).Item(0) & separatore & anniset.Tables(0).Rows(i).Item(1) & separatore & anniset.Tables(0).Rows(i).Item(2) & separatore & anniset.Tables(0).Rows(i).Item(3) & separatore & anniset.Tables(0).Rows(i).Item(4) & separatore & anniset.Tables(0).Rows(i).Item(5) & separatore & anniset.Tables(0).Rows(i).Item(6) & separatore & anniset.Tables(0).Rows(i).Item(7) & separatore & anniset.Tables(0).Rows(i).Item(8) & separatore & anniset.Tables(0).Rows(i).Item(9) & separatore & anniset.Tables(0).Rows(i).Item(10))
            Next
            ' Close flushes the buffered text; an exception before it leaves the file incomplete.
            sw.Close()
        Else
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg19").InnerText.Trim)
        End If
    End Sub

    ''' <summary>
    ''' Saves the bare barcode of each selected row with no caption, photo or size options, in the
    ''' format chosen in ComboBox2.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim writer As New ZXing.BarcodeWriter
        Select Case ComboBox2.Text
            Case "Code_128"
                writer.Format = ZXing.BarcodeFormat.CODE_128
            Case "Code_39"
                writer.Format = ZXing.BarcodeFormat.CODE_39
            Case "QR_code"
                writer.Format = ZXing.BarcodeFormat.QR_CODE

        End Select

        If TextBox1.Text = "" Then
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg17").InnerText.Trim)
            Exit Sub
        End If

        Dim i As Integer = 0
        ' With no selection the loop does not run and nothing is saved or reported.
        For i = 0 To DataGridView1.SelectedRows.Count - 1
            Dim valoreqrcode As String = DataGridView1.SelectedRows(i).Cells(0).Value.ToString
            valoreqrcode = valoreqrcode.ToUpper
            Dim myimg = writer.Write(valoreqrcode)
            PictureBox1.Image = myimg
            Dim nomeBarcode As String = valoreqrcode & "-" & DataGridView1.SelectedRows(i).Cells(1).Value.ToString

            PictureBox1.Image.Save(TextBox1.Text & IO.Path.DirectorySeparatorChar & nomeBarcode & ".jpg")
        Next

    End Sub

    ''' <summary>
    ''' Imports the chosen file through one of two routines chosen by Form1.opzioneX, then reports
    ''' and calls aggiorna.
    ''' </summary>
    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click

        ' After a cancel FileName would keep the file of an earlier import, so it is cleared.
        If OFD1.ShowDialog() <> DialogResult.OK Then OFD1.FileName = ""
        If OFD1.FileName <> "" Then

            ' Only the exact text calnero selects DaCSVaDB2.
            If Form1.opzioneX = "calnero" Then
                DaCSVaDB2(OFD1.FileName)
            Else
                DaCSVaDB(OFD1.FileName)
            End If
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg20").InnerText.Trim)
            aggiorna()
        Else
            MsgBox("Selezionare un file")
        End If

    End Sub

    ''' <summary>
    ''' Copies the chosen image as &lt;CodiceTextBox&gt;.jpg into the FotoIdentificativa folder and
    ''' shows it in PictureBox2; Button7 and Button8 look for this same name.
    ''' </summary>
    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs) Handles Button20.Click
        Try
            If OFD2.ShowDialog() <> DialogResult.OK Then OFD2.FileName = ""

            ' The folder is created before the file choice is checked, so it exists even after a
            ' cancel.
            If IO.Directory.Exists(Form1.destinazione & "\FotoIdentificativa") Then
            Else
                IO.Directory.CreateDirectory(Form1.destinazione & "\FotoIdentificativa")
            End If

            If OFD2.FileName <> "" Then
                ' A code is needed because it becomes the photo's file name.
                If CodiceTextBox.Text = "" Then
                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg21").InnerText.Trim)
                Else
                    ' True overwrites a photo already stored for the same code; the copy keeps the
                    ' .jpg name whatever the source format.
                    IO.File.Copy(OFD2.FileName, Form1.destinazione & "\FotoIdentificativa\" & CodiceTextBox.Text & ".jpg", True)
                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg22").InnerText.Trim)
                    PictureBox2.Visible = True
                    PictureBox2.Image = New Bitmap(Form1.destinazione & IO.Path.DirectorySeparatorChar & "FotoIdentificativa" & IO.Path.DirectorySeparatorChar & CodiceTextBox.Text & ".jpg")
                End If

            End If
        Catch ex As Exception
            ' Any failure of the dialog, folder, copy or bitmap load ends here with the same fixed
            ' text.
            MsgBox("Errore Caricamento - Provare a cancellare la foto se già presente o cambiare foto")
        End Try

    End Sub

    ''' <summary>
    ''' Presets the width for each format; only QR also sets the height, so the linear formats keep
    ''' the height already typed.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox2.Text = "Code_128" Then
            ' The integer is turned into text, so TextBox3 shows 180.
            TextBox3.Text = 180
        ElseIf ComboBox2.Text = "Code_39" Then
            TextBox3.Text = 300
        ElseIf ComboBox2.Text = "QR_code" Then
            TextBox3.Text = 200
            TextBox2.Text = 200

        End If
    End Sub

    ''' <summary>
    ''' Filtering runs again on every change, so each keystroke rebuilds the view.
    ''' </summary>
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        Filtriamo()
    End Sub

    Public Sub Filtriamo()
        Try


            ' A new view each time drops the previous filter and the grid's current selection with
            ' it.
            dv = New DataView
            dv.Table = anniset.Tables(0)

            ' Single quotes are doubled so the text stays inside the RowFilter string literal:
            ' D'Amico becomes D''Amico. A typed *, %, [ or ] is matched as itself.
            Dim testoFiltro As String = Form30.ProteggiLike(TextBox4.Text)

            ' Empty text gives '%%', which matches every row with a non-null value in one of
            ' the four columns.
            Dim datawise As String = "Nominativo like '%" & testoFiltro & "%' or Codice like '%" & testoFiltro & "%' or Categoria like '%" & testoFiltro & "%' or Opzionale like '%" & testoFiltro & "%'"

            ' An invalid filter expression throws here and is shown by the Catch with the full
            ' exception text.
            dv.RowFilter = datawise
            DataGridView1.DataSource = dv
            ' Rows are resized after binding because the new view can hold rows of different
            ' content.
            DataGridView1.AutoResizeRows()
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
    End Sub


End Class
