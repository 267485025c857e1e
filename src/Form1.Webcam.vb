' Captures webcam frames, shows them and scans them for barcodes, and also loads account data from
' SQL Server and copies part of it into a local database file. The camera's frame event shares the
' field currentBitmapForDecoding with the endless loop in DecodeBarcode: a frame is stored only
' when the field is empty, and the loop clears it after each decode. Decoded text reaches the UI
' through Invoke and ShowResult, which sends it to one of three text boxes. nuovoagg runs its
' query groups in a fixed order, and the first group produces the string it returns.
Imports System.IO
Imports System.Threading
Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub IdentificaCam()

        ' Detaches the handler and signals the old camera to stop before another is chosen, so
        ' frames from two devices never reach Current_NewFrame.
        If Not camDevices.Current Is Nothing Then

            RemoveHandler camDevices.Current.NewFrame, AddressOf Current_NewFrame
            If camDevices.Current.IsRunning Then
                camDevices.Current.SignalToStop()
            End If

        End If

        Dim camok As Boolean
        camok = False
        ' The loop does not exit on a match, so if several devices share the name CamScelta, the
        ' last one is selected.
        For i = 0 To camDevices.Devices.Count - 1
            If camDevices.Devices.Item(i).Name = CamScelta Then
                camDevices.SelectCamera(i)
                camok = True
            End If
        Next

        ' When nothing matches, the previous camera stays stopped and no handler is attached.
        If camok = False Then
            MsgBox("Web cam non trovata")
            Exit Sub
        End If

        AddHandler camDevices.Current.NewFrame, AddressOf Current_NewFrame
        camDevices.Current.Start()

    End Sub

    ''' <summary>
    ''' Runs on the camera's thread for each frame. Any frame is cloned because the event's bitmap
    ''' is not kept once the handler returns.
    ''' </summary>
    Private Sub Current_NewFrame(ByVal sender As Object, ByVal eventArgs As AForge.Video.NewFrameEventArgs)

        If IsDisposed Then
            Return
        End If

        Try
            ' A frame is stored only when DecodeBarcode has consumed the previous one, so at most
            ' one bitmap waits for decoding. Frames that arrive in between are only displayed.
            If currentBitmapForDecoding Is Nothing Then

                currentBitmapForDecoding = CType(eventArgs.Frame.Clone(), Bitmap)

            End If

            ' Invoke blocks the camera thread until the UI thread has shown the clone. It throws
            ' ObjectDisposedException while the form is closing, which the Catch below absorbs.
            Invoke(New Action(Of Bitmap)(AddressOf ShowFrame), eventArgs.Frame.Clone())

        Catch ex As ObjectDisposedException
            'Do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the picture before disposing the old image, so the PictureBox never paints a
    ''' disposed bitmap.
    ''' </summary>
    Private Sub ShowFrame(ByVal frame As Bitmap)

        Dim vecchia As Image = PictureBox3.Image
        PictureBox3.Image = frame
        If Not vecchia Is Nothing Then
            vecchia.Dispose()
        End If

    End Sub

    Private Sub DecodeBarcode()

        ' Declared As Object, so Decode below is late-bound.
        Dim reader As Object = New ZXing.BarcodeReader

        ' Never returns; it polls every 200 ms, so it must run off the UI thread.
        While True

            If Not currentBitmapForDecoding Is Nothing Then

                Dim dec = reader.Decode(currentBitmapForDecoding)
                If Not dec Is Nothing Then
                    Try
                        Invoke(New Action(Of ZXing.Result)(AddressOf ShowResult), dec)
                    Catch ex As Exception
                        'Do nothing
                    End Try
                End If
                ' Disposing and clearing the shared field is what lets Current_NewFrame store the
                ' next frame.
                currentBitmapForDecoding.Dispose()
                currentBitmapForDecoding = Nothing

            End If

            Thread.Sleep(200)

        End While

    End Sub

    Private Sub ThreadProcSafe(ByVal risultato As String)
        RichTextBox1.Text = risultato
    End Sub

    ''' <summary>
    ''' Strips the excluded text, then routes the code: to Form9 when suElenco is set, otherwise to
    ''' Form14 or TextBox1 depending on commessiamo.
    ''' </summary>
    Private Sub ShowResult(ByVal result As ZXing.Result)

        Dim valore As String = result.Text

        Try

            If Not QRescludi = "" Then
                valore = valore.Replace(QRescludi, "")
            End If
        Catch ex As Exception

        End Try

        ' Hour and minute are joined without padding, so 9:05 gives "95", and 1:15 and 11:05 both
        ' give "115".
        Dim ultimarileviQR As String = Now.Hour & Now.Minute

        ' List mode bypasses the repeat check below and always overwrites the field.
        If suElenco = True Then
            Dim SistuFile As String = valore
            Form9.CodiceFiscaleTextBox.Text = SistuFile
            Exit Sub
        End If

        ' A new code is always accepted. The same code is accepted again only when the stored
        ' hour-minute string differs from the current one. For example, scanning X twice at 10:30
        ' fills the box once, and a third scan at 10:31 fills it again.
        If Not UltimoCodice = valore Then
            UltimoCodice = valore
            Me.ultimatimbr = Now.Hour & Now.Minute
            If commessiamo = True Then
                Form14.TextBox1.Text = valore
            Else
                TextBox1.Text = valore
            End If
        Else
            If Not ultimatimbr = ultimarileviQR Then
                UltimoCodice = valore
                Me.ultimatimbr = Now.Hour & Now.Minute
                If commessiamo = True Then
                    Form14.TextBox1.Text = valore
                Else
                    TextBox1.Text = valore
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Follows the same routing and repeat rules as ShowResult, but also shows the raw decoded text
    ''' in RichTextBox1 and strips QRescludi at each use.
    ''' </summary>
    Private Sub ShowResult2(ByVal result As ZXing.Result)

        RichTextBox1.Text = result.Text
        Dim ultimarileviQR As String = Now.Hour & Now.Minute
        If suElenco = True Then
            Dim SistuFile As String = result.Text.Replace(QRescludi, "")
            Form9.CodiceFiscaleTextBox.Text = SistuFile
            Exit Sub
        End If
        If Not UltimoCodice = result.Text.Replace(QRescludi, "") Then
            UltimoCodice = result.Text.Replace(QRescludi, "")
            Me.ultimatimbr = Now.Hour & Now.Minute
            If commessiamo = True Then
                Form14.TextBox1.Text = result.Text.Replace(QRescludi, "")
            Else
                TextBox1.Text = result.Text.Replace(QRescludi, "")
            End If
        Else
            If Not ultimatimbr = ultimarileviQR Then
                UltimoCodice = result.Text.Replace(QRescludi, "")
                Me.ultimatimbr = Now.Hour & Now.Minute
                If commessiamo = True Then
                    Form14.TextBox1.Text = result.Text.Replace(QRescludi, "")
                Else
                    TextBox1.Text = result.Text.Replace(QRescludi, "")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the ciphertext to RijndaelSimple.Decrypt together with fixed key-derivation settings.
    ''' Text can only be decrypted with exactly these values.
    ''' </summary>
    Function decriptaaa(ByVal testocrip As String) As String
        Dim risultatodec As String

        Dim passPhrase As String = "<PASSPHRASE>"        ' can be any string
        Dim saltValue As String = "<SALT>"        ' can be any string
        Dim hashAlgorithm As String = "SHA1"             ' can be "MD5"
        Dim passwordIterations As Integer = 2                  ' can be any number
        Dim initVector As String = "<INIT_VECTOR16B>" ' must be 16 bytes
        Dim keySize As Integer = 256                ' can be 192 or 128

        risultatodec = Module1.RijndaelSimple.Decrypt(testocrip, passPhrase, saltValue, hashAlgorithm,
                                                     passwordIterations, initVector, keySize)

        Return risultatodec
    End Function

    ''' <summary>
    ''' Returns "*", then one "col0;col1;col2;col3;col5;col6+" group per person row, then "*". For
    ''' example, two rows give "*a;b;c;d;f;g+h;i;j;k;m;n+*". If the company lookup fails, the result
    ''' stays "".
    ''' </summary>
    Function nuovoagg() As String

        Dim da As SqlDataAdapter
        Dim dt As DataSet
        Dim aggiorna As String = ""
        Dim stringa1 As String = ""

        Dim SQLConnection1 As SqlConnection
        Dim stringaconnessione As String

        stringaconnessione = stringadiconnessione

        SQLConnection1 = New SqlConnection()
        SQLConnection1.ConnectionString = stringaconnessione


        Dim Query As String
        Dim riga As Integer

        Dim risultatoagg As String

        Dim calcolo As String = ""
        ' InOutID is the cookie for every lookup; If(..., "") passes an empty string when it is
        ' Nothing.
        aggiorna = InOutID
        Dim cook As String = ""
        Query = "SELECT * FROM dbo.ElencoPersone WHERE Username = @Username"
        Query = "SELECT * FROM dbo.DatiAzienda WHERE Cookie = @Cookie"

        SQLConnection1.ConnectionString = stringaconnessione

        risultatoagg = ""

        da = New SqlDataAdapter(Query, SQLConnection1)
        da.SelectCommand.Parameters.AddWithValue("@Cookie", If(aggiorna, ""))

        Try
            dt = New DataSet()
            da.Fill(dt)

            ' The first column of the first DatiAzienda row is the username used to select people.
            ' With no rows this throws, and the rest of the block is skipped.
            cook = dt.Tables(0).Rows(0).Item(0).ToString
            Query = "SELECT * FROM dbo.ElencoPersone WHERE Username = @Username ORDER by Code_ID"

            da = New SqlDataAdapter(Query, SQLConnection1)
            da.SelectCommand.Parameters.AddWithValue("@Username", cook)
            dt = New DataSet()
            da.Fill(dt)
            stringa1 = "*"
            Try
                ' An exception in the loop keeps the groups built so far, and the closing "*" is
                ' still appended.
                For riga = 0 To dt.Tables(0).Rows.Count - 1


                    stringa1 = stringa1 & dt.Tables(0).Rows(riga).Item(0).ToString & ";" & dt.Tables(0).Rows(riga).Item(1).ToString & ";" & dt.Tables(0).Rows(riga).Item(2).ToString & ";" & dt.Tables(0).Rows(riga).Item(3).ToString & ";" & dt.Tables(0).Rows(riga).Item(5).ToString & ";" & dt.Tables(0).Rows(riga).Item(6).ToString & "+"

                Next
            Catch ex As Exception

            End Try
            stringa1 = stringa1 & "*"

            Query = "SELECT * FROM dbo.TimeTrack WHERE Cookie = @Cookie"

            da = New SqlDataAdapter(Query, SQLConnection1)
            da.SelectCommand.Parameters.AddWithValue("@Cookie", If(InOutID, ""))
            dsInOutCommesse = New DataSet()

            da.Fill(dsInOutCommesse)

            ' When there are no TimeTrack rows, dsInOutCommesse is refilled from Causali instead,
            ' so the caller sees one table or the other.
            If dsInOutCommesse.Tables(0).Rows.Count = 0 Then
                Query = "SELECT * FROM dbo.Causali WHERE Cookie = @Cookie"
                da = New SqlDataAdapter(Query, SQLConnection1)
                da.SelectCommand.Parameters.AddWithValue("@Cookie", If(InOutID, ""))
                dsInOutCommesse = New DataSet()
                da.Fill(dsInOutCommesse)

            End If
        Catch ex As Exception
            risultatoagg = risultatoagg & ex.ToString & "*"

        End Try

        Try

            Try
                Dim sql10s As String
                sql10s = "SELECT * FROM dbo.Comunicazioni WHERE Cookie = @Cookie"
                da = New SqlDataAdapter(sql10s, SQLConnection1)
                da.SelectCommand.Parameters.AddWithValue("@Cookie", If(InOutID, ""))
                Dim ds10aa As New DataSet()
                da.Fill(ds10aa)

                ' A notice is read only when exactly one Comunicazioni row exists.
                If ds10aa.Tables(0).Rows.Count = 1 Then

                    Me.avvisonline = ds10aa.Tables(0).Rows(0)(1)

                    ' Form "message#list": the part after the first "#" is stored with a trailing
                    ' "-".
                    If Not avvisonline.IndexOf("#") = -1 Then
                        Dim avvisodopo() As String = avvisonline.Split("#")
                        avvisonline = avvisodopo(0)
                        Me.dirigentiautorizzati = avvisodopo(1) + "-"
                    Else
                        ' Form "from;to;message": the message is kept only when today falls within
                        ' the two dates, both ends inclusive. The dates are parsed by VB's
                        ' implicit string-to-Date conversion, which uses the current culture.
                        If Not avvisonline.IndexOf(";") = -1 Then
                            Dim avvisodopo() As String = avvisonline.Split(";")
                            avvisonline = avvisodopo(2)

                            Dim dadata As Date = avvisodopo(0)
                            Dim adata As Date = avvisodopo(1)

                            If Date.Compare(Today.Date, dadata) >= 0 And Date.Compare(Today.Date, adata) <= 0 Then
                            Else
                                avvisonline = ""
                            End If
                        End If
                    End If

                End If

                ' Deadlines from elencoscadenze are appended under a heading when present.
                If Not elencoscadenze = "" Then
                    Me.RichTextBox1.Text = avvisonline & vbCrLf & vbCrLf & "SCADENZE" & vbCrLf & elencoscadenze
                Else
                    Me.RichTextBox1.Text = avvisonline
                End If
            Catch ex As Exception

            End Try


        Catch ex As Exception
            risultatoagg = risultatoagg & ex.ToString & "*"

        End Try

        Try

            Try
                Dim sql10s2 As String
                sql10s2 = "SELECT * FROM dbo.Foto WHERE Cookie = @Cookie"
                da = New SqlDataAdapter(sql10s2, SQLConnection1)
                da.SelectCommand.Parameters.AddWithValue("@Cookie", If(InOutID, ""))

                Dim dsfoto As New DataSet()
                da.Fill(dsfoto)

                ' Writes each photo's bytes (column 3) to FotoIdentificativa under the install
                ' folder, named after column 1. An existing file with the same name is
                ' overwritten.
                For riga = 0 To dsfoto.Tables(0).Rows.Count - 1

                    Dim b1() As Byte = dsfoto.Tables(0).Rows(riga).Item(3)
                    System.IO.File.WriteAllBytes(destinazione & "\FotoIdentificativa\" & dsfoto.Tables(0).Rows(riga).Item(1) & ".jpg", b1)

                Next
            Catch ex As Exception

            End Try

        Catch ex As Exception
            risultatoagg = risultatoagg & ex.ToString & "*"


        End Try

        Try
            Query = "SELECT * FROM dbo.ElencoGT WHERE Cookie = @Cookie"
            da = New SqlDataAdapter(Query, SQLConnection1)
            da.SelectCommand.Parameters.AddWithValue("@Cookie", If(aggiorna, ""))
            dt = New DataSet()
            da.Fill(dt)


            ' Syncs each remote ElencoGT row into the local DB.s3db by code. Single quotes are
            ' doubled so the values stay inside the SQL literals.
            If dt.Tables(0).Rows.Count > 0 Then
                For riga = 0 To dt.Tables(0).Rows.Count - 1

                    Query = "SELECT * FROM ElencoGT WHERE Codice = '" & dt.Tables(0).Rows(riga).Item(1).ToString.Replace("'", "''") & "'"

                    Dim dsinout As DataSet
                    dsinout = GestioneDB.Seleziona(Query, destinazione & "\DB.s3db", "")

                    ' With exactly one local match, DataLimite is updated only when the local
                    ' column 2 differs from the remote column 3. With zero or several matches, a
                    ' new row is inserted.
                    If dsinout.Tables(0).Rows.Count = 1 Then
                        If dsinout.Tables(0).Rows(0).Item(2).ToString = dt.Tables(0).Rows(riga).Item(3).ToString Then
                        Else
                            Query = "UPDATE ElencoGT SET DataLimite = '" & dt.Tables(0).Rows(riga).Item(3).ToString.Replace("'", "''") & "' WHERE Codice = '" & dt.Tables(0).Rows(riga).Item(1).ToString.Replace("'", "''") & "'"
                            GestioneDB.Aggiorna(Query, destinazione & "\DB.s3db", "")
                        End If

                    Else
                        'per inserisco in locale
                        Query = "INSERT INTO ElencoGT (Codice, Nominativo, DataLimite) VALUES ('" & dt.Tables(0).Rows(riga).Item(1).ToString.Replace("'", "''") & "', '" & dt.Tables(0).Rows(riga).Item(2).ToString.Replace("'", "''") & "', '" & dt.Tables(0).Rows(riga).Item(3).ToString.Replace("'", "''") & "')"
                        GestioneDB.Aggiorna(Query, destinazione & "\DB.s3db", "")
                    End If



                Next
            End If


        Catch ex As Exception
            risultatoagg = risultatoagg & ex.ToString & "*"


        End Try


        ' Every block has finished by this point, so the connection can be released.
        SQLConnection1.Dispose()
        SQLConnection1 = Nothing


        If Not risultatoagg = "" Then

        End If

        Return stringa1

    End Function

End Class
