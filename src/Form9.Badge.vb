Imports System.IO

Partial Public Class Form9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses in this class attach to them;
    ''' Form9_FormClosed and Timer1_Tick change their state.
    ''' </summary>
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button

    ''' <summary>
    ''' Uploads the grid's people to dbo.ElencoPersone on the SQL Server at
    ''' Form1.stringadiconnessione, under the account found from Form1.InOutID. Each row is matched
    ''' by code against the lines of Form1.ellencooriginale. An identical row is skipped. A changed
    ''' row is deleted on the server and inserted again. A row whose code is not in the list is only
    ''' inserted.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        If MsgBox("Attenzione con questa operazione verranno caricati i dati dell'elenco su InOut sovrascrivendo quelli presenti, procedere comunque?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim i As Integer
            Dim selectSQL As String
            Dim selectfoto As String = ""
            Dim stringfoto As String = ""
            Dim stringadiconnessione As String = Form1.stringadiconnessione
            Dim objectconnection As New System.Data.SqlClient.SqlConnection()
            objectconnection.ConnectionString = stringadiconnessione

            Dim uu As String = ""
            Dim Username As String = ""
            Username = Form1.InOutID
            Dim username2 As String = ""
            selectSQL = "SELECT * FROM dbo.ElencoPersone WHERE Username = '" & username2 & "'"
            selectSQL = "SELECT * FROM dbo.DatiAzienda WHERE Cookie = @Cookie"
            Dim objectadapter As New System.Data.SqlClient.SqlDataAdapter(selectSQL, objectconnection)
            ' If(Username, "") sends an empty string when Form1.InOutID is Nothing, so the query
            ' still runs and simply finds no account.
            objectadapter.SelectCommand.Parameters.AddWithValue("@Cookie", If(Username, ""))

            objectconnection.ConnectionString = stringadiconnessione
            ' The connection is opened before the Try, so a failure to connect leaves the handler
            ' without reaching the message boxes below.
            objectconnection.Open()


            'Recupero Username per Db InOut per ogni operatore
            Try

                Dim userset As New System.Data.DataSet()
                objectadapter.Fill(userset)
                ' The first column of the first matching DatiAzienda row is the account name
                ' written into every row below. With no match, Rows(0) throws, the Catch shows the
                ' error and nothing is written.
                username2 = userset.Tables(0).Rows(0).Item(0).ToString()


                Dim objectcommand2 As System.Data.SqlClient.SqlCommand
                objectcommand2 = New System.Data.SqlClient.SqlCommand()
                Dim nrow As Integer
                For i = 0 To DataGridView1.Rows.Count - 1
                    Dim identico As Boolean = False
                    'A questo punto mi trovo già nella linea e riga sotto esame

                    'Devo trovare l'indice jolly nell'elenco caricato all'avvio
                    For j = 0 To UBound(Form1.ellencooriginale)
                        ' Each line of ellencooriginale is ";"-separated. Field 0 is the code, and
                        ' fields 1 to 5 are compared with grid cells 1 to 5.
                        Dim UltimaLineaElenco As String = Form1.ellencooriginale(j)

                        Dim ULEsplit() As String = UltimaLineaElenco.Split(";")

                        'Se codice uguale confronto il resto, se uno qualunque non coincide aggiorno se erano identici non faccio nulla
                        If DataGridView1.Rows(i).Cells(0).Value.ToString = ULEsplit(0).ToUpper Then
                            'aMMISSO EGUALE controllo se dati uguali
                            Dim nuovaopzionalestr As String = DataGridView1.Rows(i).Cells(1).Value.ToString.ToUpper
                            ' Cell 1 is compared by its first 50 characters only, so a
                            ' 60-character value equals a field holding just those 50.
                            If nuovaopzionalestr.Length > 50 Then
                                nuovaopzionalestr = nuovaopzionalestr.Substring(0, 50)
                            End If
                            Dim nuovacategoria As String = DataGridView1.Rows(i).Cells(5).Value.ToString.ToUpper
                            Dim nuovaotherid As String = DataGridView1.Rows(i).Cells(4).Value.ToString.ToUpper
                            Dim nuovapassword As String = DataGridView1.Rows(i).Cells(3).Value.ToString.ToUpper
                            Dim nuovonominativo As String = DataGridView1.Rows(i).Cells(2).Value.ToString.ToUpper
                            ' The comparison ignores case, and all five fields must be equal for
                            ' the row to be left alone.
                            If nuovaopzionalestr = ULEsplit(1).ToUpper And nuovonominativo = ULEsplit(2).ToUpper And nuovapassword = ULEsplit(3).ToUpper And nuovaotherid = ULEsplit(4).ToUpper And nuovacategoria = ULEsplit(5).ToUpper Then
                                'Tutto identico non faccio nulla
                                identico = True
                                ' The scan stops at the first line with the same code, so any
                                ' later line with that code is never compared.
                                Exit For
                            Else
                                ' cancello e inserisco
                                selectSQL = "DELETE FROM dbo.ElencoPersone WHERE Username = @Username AND Code_ID = @Code_ID"
                                objectcommand2 = New System.Data.SqlClient.SqlCommand(selectSQL, objectconnection)
                                objectcommand2.Parameters.AddWithValue("@Username", username2)
                                objectcommand2.Parameters.AddWithValue("@Code_ID", DataGridView1.Rows(i).Cells(0).Value.ToString)
                                nrow = objectcommand2.ExecuteNonQuery()
                                Exit For

                            End If
                        End If

                    Next

                    'CODICE CHE ESEGUO SE HO ELIMINATO
                    If identico Then Continue For
                    ' The insert runs for changed rows and for codes absent from the list. Values
                    ' go as the cells hold them, neither upper-cased nor cut to 50.
                    selectSQL = "INSERT INTO dbo.ElencoPersone (Username, Code_ID, Full_Name, Personal_Password, Other_Code, Categoria, Opzionale) VALUES (@Username, @Code_ID, @Full_Name, @Personal_Password, @Other_Code, @Categoria, @Opzionale)"
                    objectcommand2 = New System.Data.SqlClient.SqlCommand(selectSQL, objectconnection)
                    objectcommand2.Parameters.AddWithValue("@Username", username2)
                    objectcommand2.Parameters.AddWithValue("@Code_ID", DataGridView1.Rows(i).Cells(0).Value.ToString)
                    objectcommand2.Parameters.AddWithValue("@Full_Name", DataGridView1.Rows(i).Cells(1).Value.ToString)
                    objectcommand2.Parameters.AddWithValue("@Personal_Password", DataGridView1.Rows(i).Cells(2).Value.ToString)
                    objectcommand2.Parameters.AddWithValue("@Other_Code", DataGridView1.Rows(i).Cells(3).Value.ToString)
                    objectcommand2.Parameters.AddWithValue("@Categoria", DataGridView1.Rows(i).Cells(4).Value.ToString)
                    objectcommand2.Parameters.AddWithValue("@Opzionale", DataGridView1.Rows(i).Cells(5).Value.ToString)
                    nrow = objectcommand2.ExecuteNonQuery()

                Next

                ' The first failing row ends the loop through the Catch; rows written before it
                ' stay on the server.
                MsgBox("Dati caricati correttamente")

            Catch ex As Exception
                MsgBox(ex.ToString)

            End Try

            ' Closed after the Try, so the connection is released even when a write failed.
            objectconnection.Close()

        End If

    End Sub

    ''' <summary>
    ''' Returns a new bitmap with image1 at the left and newimage right after it, both at the top.
    ''' Its width is the sum of the widths and its height the larger height: 100x80 and 50x120 give
    ''' 150x120, and the area under the first image stays empty.
    ''' </summary>
    Function CombineImages(ByVal image1 As Image, ByVal newimage As Image) As Image
        Dim ImageWidth, ImageHeight As Integer
        Dim Xpos As Integer = 0, Ypos As Integer = 0
        'Assign height and width to the image
        ImageHeight = IIf(image1.Height > newimage.Height, image1.Height, newimage.Height)
        ImageWidth = image1.Width + newimage.Width
        Dim RetImage As Bitmap = New Bitmap(ImageWidth, ImageHeight)
        'create new graphic object
        Dim g As Graphics = Graphics.FromImage(RetImage)
        'draw the image
        g.DrawImage(image1, 0, 0, image1.Width, image1.Height)
        g.DrawImage(newimage, image1.Width, 0, newimage.Width, newimage.Height)

        ' Only the Graphics is disposed here. The two source images and the returned bitmap belong
        ' to the caller.
        g.Dispose()
        Return RetImage
    End Function

    Private Sub CodiceFiscaleTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodiceFiscaleTextBox.TextChanged

    End Sub

    ''' <summary>
    ''' Empties the person table named by nomeTabella and [ElencoGT] in DB.s3db, then overwrites
    ''' Elenco.csv in the data folder with a single empty line.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        'Elimina Elenco

        If MsgBox("Vuoi veramente cancellare tutto l'elenco?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim selectSQL As String = "DELETE FROM [" & nomeTabella & "]"
            GestioneDB.Aggiorna(selectSQL, Form1.destinazione & "\DB.s3db", "")

            aggiorna()

            Dim selectSQL2 As String = "DELETE FROM [ElencoGT]"
            GestioneDB.Aggiorna(selectSQL2, Form1.destinazione & "\DB.s3db", "")

            ' A StreamWriter on an existing path replaces its content.
            Dim sr As New StreamWriter(Form1.destinazione & "\Elenco.csv")
            sr.WriteLine("")
            sr.Close()

            aggiorna()

        End If

    End Sub
    ''' <summary>
    ''' Uploads each grid person's photo, FotoIdentificativa\&lt;code&gt;.jpg, to dbo.Foto under the
    ''' account found from Form1.InOutID as in Button12. Rows without a file are left unchanged on
    ''' the server. Files that are too large are skipped and reported once at the end.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        If MsgBox("Attenzione con questa operazione verranno caricate Le foto su InOut sovrascrivendo quelle presenti, procedere comunque?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            'Procedo con l'aggiornamento
            Dim i As Integer
            Dim selectSQL As String
            Dim selectfoto As String = ""
            Dim stringfoto As String = ""
            Dim stringadiconnessione As String = Form1.stringadiconnessione
            Dim objectconnection As New System.Data.SqlClient.SqlConnection()
            objectconnection.ConnectionString = stringadiconnessione
            Dim foto As String = ""


            'Rif InOut ID corrispondente al Push Manager
            Dim uu As String = ""
            Dim Username As String = ""
            Username = Form1.InOutID
            Dim username2 As String = ""
            selectSQL = "SELECT * FROM dbo.ElencoPersone WHERE Username = '" & username2 & "'"
            selectSQL = "SELECT * FROM dbo.DatiAzienda WHERE Cookie = @Cookie"
            Dim objectadapter As New System.Data.SqlClient.SqlDataAdapter(selectSQL, objectconnection)
            objectadapter.SelectCommand.Parameters.AddWithValue("@Cookie", If(Username, ""))

            objectconnection.ConnectionString = stringadiconnessione
            objectconnection.Open()

            Dim almenounafotosupera As Boolean = False

            'Recupero Username per Db InOut per ogni operatore
            Try

                Dim userset As New System.Data.DataSet()
                objectadapter.Fill(userset)
                username2 = userset.Tables(0).Rows(0).Item(0).ToString()


                Dim objectcommand2 As System.Data.SqlClient.SqlCommand
                objectcommand2 = New System.Data.SqlClient.SqlCommand()
                Dim nrow As Integer
                For i = 0 To DataGridView1.Rows.Count - 1
                    If System.IO.File.Exists(Form1.destinazione & "\FotoIdentificativa\" & DataGridView1.Rows(i).Cells(0).Value.ToString & ".jpg") Then

                        Dim FILEfTO As New System.IO.FileInfo(Form1.destinazione & "\FotoIdentificativa\" & DataGridView1.Rows(i).Cells(0).Value.ToString & ".jpg")
                        Dim CiSono As Long = FILEfTO.Length

                        ' The limit is in bytes: a 1,023,999-byte photo is uploaded, while a
                        ' 1,100,000-byte one is skipped and raises the warning.
                        If CiSono < 1024000 Then
                            ' The photo of this code and account is removed first, so after the
                            ' insert the server holds one photo per code and account.
                            selectSQL = "DELETE FROM dbo.Foto WHERE Username = @Username AND Codice = @Codice"
                            objectcommand2 = New System.Data.SqlClient.SqlCommand(selectSQL, objectconnection)
                            objectcommand2.Parameters.AddWithValue("@Username", username2)
                            objectcommand2.Parameters.AddWithValue("@Codice", DataGridView1.Rows(i).Cells(0).Value.ToString)
                            nrow = objectcommand2.ExecuteNonQuery()

                            Try
                                selectSQL = ("INSERT INTO dbo.Foto(Cookie, Codice, Username, Foto) VALUES(@Cookie, @Codice, @Username, @Foto)")
                                Dim URLPicture As String = Form1.destinazione & "\FotoIdentificativa\" & DataGridView1.Rows(i).Cells(0).Value.ToString & ".jpg"
                                Using fileStream As FileStream = File.OpenRead(URLPicture)
                                    Dim memoryStream As New MemoryStream()
                                    ' The buffer is sized to the file, and the whole file is read
                                    ' into it in one call. The length fits an Integer because
                                    ' files here are under 1024000 bytes.
                                    memoryStream.SetLength(fileStream.Length)
                                    fileStream.Read(memoryStream.GetBuffer(), 0, CType(fileStream.Length, Integer))

                                    Dim data As [Byte]() = memoryStream.GetBuffer()
                                    objectcommand2 = New System.Data.SqlClient.SqlCommand(selectSQL, objectconnection)
                                    ' The Cookie column receives Form1.InOutID itself, while
                                    ' Username receives the account name looked up from it.
                                    objectcommand2.Parameters.Add("@Cookie", SqlDbType.VarChar).Value = Form1.InOutID
                                    objectcommand2.Parameters.Add("@Codice", SqlDbType.VarChar).Value = DataGridView1.Rows(i).Cells(0).Value.ToString
                                    objectcommand2.Parameters.Add("@Username", SqlDbType.VarChar).Value = username2  'Username InOut
                                    objectcommand2.Parameters.Add("@Foto", SqlDbType.Image).Value = data
                                    nrow = objectcommand2.ExecuteNonQuery()
                                End Using

                            Catch ex As Exception
                                ' The photo on the server is already deleted: the error ends the
                                ' upload and is shown instead of the success message.
                                Throw

                            End Try
                        Else
                            almenounafotosupera = True
                        End If

                    End If

                Next

                ' The size warning comes before the success message, once for however many photos
                ' were skipped.
                If almenounafotosupera = True Then
                    MsgBox("Attenzione: alcune foto sono superiori a 1 MB e non sono state caricate")
                End If

                MsgBox("Dati caricati correttamente")

            Catch ex As Exception

                MsgBox(ex.ToString)
            End Try


            objectconnection.Close()

        End If
    End Sub

    ''' <summary>
    ''' A cancelled dialog empties FileName, so cancelling leads to the "Selezionare un file"
    ''' message.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' Carica dati da CSV

        If OFD1.ShowDialog() <> DialogResult.OK Then OFD1.FileName = ""
        If Not OFD1.FileName = "" Then
            DaCSVaDB3(OFD1.FileName)
            ' The text comes from the language XML, under the node named after this form's Name.
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg20").InnerText.Trim)
            aggiorna()
        Else
            MsgBox("Selezionare un file")
        End If

    End Sub

    ''' <summary>
    ''' Imports people from a CSV file. The first line is dropped as a heading, and each other line
    ''' has its separator picked as ";", then ",", then "|". Fields 2 and 3 make the name:
    ''' upper-cased, spaces turned into "_", joined by one space. Field 17 is the fiscal code and
    ''' field 14 the category. A name already in the table, or a non-blank fiscal code already
    ''' there, is skipped. Each new person gets the next six-digit code.
    ''' </summary>
    Sub DaCSVaDB3(ByVal file As String)
        'Carico da CSV v4 il database preferisco ritornare alla precedente
        If System.IO.File.Exists(file) Then
            Dim Destinazione As String = Form1.destinazione
            Dim Sr As New StreamReader(file)
            Dim riga As String
            Dim codiciset As DataSet = GestioneDB.Seleziona("SELECT * FROM [" & nomeTabella & "] order by Codice DESC", Form1.destinazione & "\DB.s3db", "")
            Dim A As Integer = 1
            For i = 0 To codiciset.Tables(0).Rows.Count - 1
                Try
                    ' A becomes the first code, in the query's order, that parses and stays below
                    ' 999998, plus one. For example, codes "999999" then "000041" give 1000000,
                    ' which is passed over, then 42. If no code parses, A stays 1.
                    A = CInt(codiciset.Tables(0).Rows(i).Item(0)) + 1

                    If A < 999999 Then
                        Exit For
                    End If

                Catch ex As Exception

                End Try
            Next

            Try
                riga = ""
                ' This first line is read and dropped as the heading.
                riga = Sr.ReadLine()
                Do
                    ' The next line is read before the end-of-stream test at Loop Until, so the
                    ' last line is also processed.
                    riga = Sr.ReadLine()

                    Dim separatore As String

                    separatore = ";"
                    ' In Visual Basic, an empty string equals Nothing, so both blank lines and the
                    ' end of the file are skipped here.
                    If riga = Nothing Then
                    Else
                        If riga.IndexOf(separatore) = -1 Then
                            separatore = ","
                            If riga.IndexOf(separatore) = -1 Then
                                separatore = "|"
                                If riga.IndexOf(separatore) = -1 Then
                                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg2").InnerText.Trim)
                                    ' Fuori sits just before Loop Until, so this jump skips only
                                    ' the current line and the import goes on.
                                    GoTo Fuori
                                End If
                            End If

                        End If

                        ' All double quotes are removed, but a separator inside quotes still
                        ' splits the field.
                        riga = riga.Replace(Chr(34), "")
                        If riga = Nothing Then
                        Else
                            ' The condition reads as "not empty and still containing the
                            ' separator" once the quotes are gone.
                            If Not riga = "" And riga.IndexOf(separatore) = -1 = False Then
                                Dim RecordU() As String
                                ' Index 17 is read below, so a line with fewer than 18 fields
                                ' throws. The Catch then ends the whole import, and rows already
                                ' inserted stay.
                                RecordU = riga.Split(separatore)

                                'Verifico se il codice esiste gi
                                anniset = GestioneDB.Seleziona("SELECT * FROM [" & nomeTabella & "] WHERE Nominativo = '" & RecordU(2).ToUpper.Replace("'", "''").Replace(" ", "_") & " " & RecordU(3).ToUpper.Replace("'", "''").Replace(" ", "_") & "'", Form1.destinazione & "\DB.s3db", "")
                                ' The name is matched in the same form it is stored below: upper
                                ' case, with "_" for spaces.
                                If anniset.Tables(0).Rows.Count >= 1 Then

                                Else
                                    'Controllo Se ho Altro Campo Univoco
                                    If Not RecordU(17).Replace(" ", "") = "" Then
                                        'HO un codice Fiscale Verifichiamo che non sia gib occupato
                                        anniset = GestioneDB.Seleziona("SELECT * FROM [" & nomeTabella & "] WHERE CodiceFiscale = '" & RecordU(17).ToUpper.Replace("'", "''").Replace(" ", "") & "'", Form1.destinazione & "\DB.s3db", "")
                                        If anniset.Tables(0).Rows.Count >= 1 Then
                                            ' A fiscal code already in the table skips the line
                                            ' without inserting it.
                                            GoTo Fuori
                                        End If
                                    End If
                                    Dim es As String = CStr(A)
                                    ' The code is left-padded with zeros to six digits: 42 becomes
                                    ' "000042", while a number of six digits or more is left as it
                                    ' is.
                                    If es.Length < 6 Then
                                        Do
                                            es = "0" + es
                                            If es.Length = 6 Then Exit Do
                                        Loop
                                    End If
                                    ' The password is stored empty. Quotes in the fields are
                                    ' doubled so they stay inside the SQL literals.
                                    GestioneDB.Aggiorna("INSERT INTO [" & nomeTabella & "] (Codice, Nominativo, Password, CodiceFiscale, Categoria) VALUES ('" & es & "', '" & RecordU(2).ToUpper.Replace("'", "''").Replace(" ", "_") & " " & RecordU(3).ToUpper.Replace("'", "''").Replace(" ", "_") & "',  '',  '" & RecordU(17).ToUpper.Replace("'", "''") & "', '" & RecordU(14).ToUpper.Replace("'", "''") & "')", Form1.destinazione & "\DB.s3db", "")
                                    ' A advances only after an insert, so skipped lines use no
                                    ' code and the new codes are consecutive.
                                    A = A + 1
                                End If
                            Else

                            End If

                        End If
                    End If
Fuori:
                Loop Until Sr.EndOfStream

            Catch ex As Exception

                MsgBox(ex.ToString)
            Finally
                ' The reader is closed in every case, including after a failed line.
                Sr.Close()
            End Try
        End If
    End Sub


    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Elimina Cliente Selezionato


        For i = 0 To DataGridView1.SelectedRows.Count - 1
            Try
                ' The column name is the grid's first header text, and the value is that cell with
                ' its quotes doubled.
                Dim selectSQL As String = "DELETE FROM [" & nomeTabella & "] WHERE ([" & DataGridView1.Columns(0).HeaderText & "] = '" & DataGridView1.SelectedRows(i).Cells(0).Value.ToString.Replace("'", "''") & "')"
                GestioneDB.Aggiorna(selectSQL, Form1.destinazione & "\DB.s3db", "")

                selectSQL = "DELETE FROM [ElencoGT] WHERE ([" & DataGridView1.Columns(0).HeaderText & "] = '" & DataGridView1.SelectedRows(i).Cells(0).Value.ToString.Replace("'", "''") & "')"
                GestioneDB.Aggiorna(selectSQL, Form1.destinazione & "\DB.s3db", "")
                ' When Form1.InOut is True, Msg3 is shown once for each deleted row; an error on a
                ' row is ignored and the next row is tried.
                If Form1.InOut = True Then
                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Name & "/Msg3").InnerText.Trim)

                End If

            Catch ex As Exception

            End Try
        Next

        aggiorna()

    End Sub

    ''' <summary>
    ''' Restores the buttons and resets Form1.opzioneeliminaelenco to 0 and Form1.suElenco to False
    ''' before Form1.riparti. Any error is ignored so that closing always completes.
    ''' </summary>
    Private Sub Form9_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Button5.Enabled = True
            Button11.Enabled = True
            Button13.Enabled = True
            Button16.Enabled = True
            Form1.opzioneeliminaelenco = 0
            Form1.suElenco = False
            Form1.riparti()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        MsgBox(Label9.Text)
    End Sub

    ''' <summary>
    ''' Button21 closes this form, which runs the close handler above, and then opens Form30.
    ''' </summary>
    Private Sub Button17_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Me.Close()
        Form30.Show()
    End Sub

    ''' <summary>
    ''' Removes the current person's photo from FotoIdentificativa. Any failure, such as the file
    ''' being in use, is ignored, and the hidden picture box is left with a blank image.
    ''' </summary>
    Private Sub Button17_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        'Elimina Foto
        Try


            Dim img As System.Drawing.Bitmap
            PictureBox2.Visible = False
            ' A blank image in place of the photo; New Bitmap(123) read "123" as a file name and
            ' threw, so the photo was never deleted.
            img = New Bitmap(123, 123)
            PictureBox2.Image = img

            System.IO.File.Delete(Form1.destinazione & "\FotoIdentificativa\" & CodiceTextBox.Text & ".jpg")

        Catch ex As Exception


        End Try

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click

        DaDBaCSV()

    End Sub

    ''' <summary>
    ''' The timer is stopped while DaDBaCSV runs so that ticks cannot overlap, and the three buttons
    ''' are hidden meanwhile. If DaDBaCSV throws, the timer is not restarted.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Button4.Visible = False
        Button5.Visible = False
        Button6.Visible = False
        DaDBaCSV()
        Button4.Visible = True
        Button5.Visible = True
        Button6.Visible = True
        Timer1.Start()

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    ''' <summary>
    ''' Removes "_" from CategoriaTextBox and reads the rest as pairs of hexadecimal digits; each
    ''' pair's decimal value is added to OpzionaleTextBox, followed by a space. For example, "0A_FF"
    ''' appends "10 255 ".
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click

        Dim Cof As String = CategoriaTextBox.Text.Replace("_", "")
        Dim byt(Cof.Length / 2 - 1) As Byte

        For i = 0 To byt.Length - 1
            byt(i) = Convert.ToByte(Cof.Substring(i * 2, 2), 16)
            Dim B As Integer = CInt("&H" & Cof.Substring(i * 2, 2))
            ' The numbers are appended to the existing text, so each click adds another series
            ' rather than replacing the last one.
            OpzionaleTextBox.Text = OpzionaleTextBox.Text & B & " "
        Next

    End Sub

End Class
