' Uploads attendance punches from the local InOut.s3db database to a remote HTTP endpoint in the
' background. vaiDiKaron copies its settings from Form1 into the module fields and then starts
' aggTimbKaron on a thread-pool thread. aggTimbKaron loads the rows that have not been uploaded
' yet and matches each one to a person in DB.s3db. It then posts a JSON body with Basic
' authentication and marks the row's Caricato column from the outcome. The fields are shared
' state, so they must be set before the background call reads them, and a later call overwrites
' them.
Imports System.IO
Imports System.Net

Module Module4
    ''' <summary>
    ''' Written only by vaiDiKaron and read by aggTimbKaron on the background thread.
    ''' </summary>
    Dim cartella, urlmodulo, scuola, timbratore, macinvio As String


    Public Sub vaiDiKaron(ByVal macc As String)
        cartella = Form1.destinazione
        urlmodulo = Form1.urlKaron
        scuola = Form1.scuola_IDKaron
        timbratore = Form1.timbratore_IDKaron
        macinvio = macc
        Dim kc As New MyDelegate(AddressOf aggTimbKaron)
        ' BeginInvoke returns at once. With no callback, the string that aggTimbKaron returns is
        ' never read, and the "hello world" argument is ignored.
        kc.BeginInvoke("hello world", Nothing, Nothing)
    End Sub

    Function aggTimbKaron(ByVal parametro As String) As String
        Dim datas As String
        Dim scodici As String
        Dim data As String
        Dim i As Short
        Dim urldati As String = ""
        Dim errore As String

        Dim contaread As Integer = 0
        errore = ""
        ' Only rows with a null or empty Caricato are picked up. Rows marked 'S' or 'N' are never
        ' sent again by this method.
        Dim Timbrature As DataSet = GestioneDB.Seleziona("SELECT * FROM [Timbrature] WHERE Caricato IS NULL OR Caricato = ''", cartella & "\InOut.s3db", "")

        If Not (Timbrature.Tables.Count = 0) Then
            If Not (Timbrature.Tables(0).Rows.Count = 0) Then
                ' The separators in the culture-formatted current time are normalised to "/" and
                ' ":" so the value can be split the same way as stored times.
                data = Now().ToString()
                data = data.Replace(".", ":")
                data = data.Replace("-", "/")

                ' Stamps rows whose DataOra is '0' with the current time. This changes the
                ' database file only; the rows already loaded above keep their old values.
                Dim errore22 As String = GestioneDB.Aggiorna22("UPDATE [Timbrature] SET DataOra = '" & data & "' WHERE DataOra = '0'", cartella & "\InOut.s3db", "")
                ' An empty result from Aggiorna22 means the update succeeded.
                If errore22 = "" Then
                Else
                    errore = "0 aggInOut Module2"
                    Dim writer As StreamWriter
                    ' The error is appended to ErroreIO.txt, and the jump to vai then skips every
                    ' upload for this run.
                    writer = New StreamWriter(Form1.destinazione & Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                    errore = Now & " - Errore WEB - " & errore22 & vbCrLf
                    writer.WriteLine(errore)
                    writer.Close()
                    GoTo vai
                End If

                If Not (Timbrature.Tables(0).Rows.Count = 0) Then
                    For i = 0 To Timbrature.Tables(0).Rows.Count - 1
                        ' Each row has its own Try, so one failed post or lookup does not stop the
                        ' remaining rows.
                        Try
                            Dim sredato As String
                            sredato = "{ """"data"""": {""""codice_badge"""": """"KCODFISC"""",""""codice_regel"""": """"KCATEGORIA"""",""""orario"""": """"KORARIO"""",""""nominativo"""": """"KNOMINATIVO"""",""""MACADDRESS"""": """"KMAC"""",""""scuola_id"""": """"KIDSCUOLA"""",""""timbratore_id"""": """"KSEDE"""",}}"
                            ' The K... tokens are placeholders that are replaced below with values
                            ' from the row and the settings.
                            sredato = "{ ""data"": {""codice_badge"": ""KCODFISC"",""codice_regel"": ""KCATEGORIA"",""orario"": ""KORARIO"",""nominativo"": ""KNOMINATIVO"",""MACADDRESS"": ""KMAC"",""scuola_id"": ""KIDSCUOLA"",""timbratore_id"": ""KSEDE"",""evento_id"": ""KEVENTO""}}"

                            Dim macinvio_Kar As String = macinvio

                            Dim idrec As String = Timbrature.Tables(0).Rows(i).Item(1)
                            Dim dtKaron As DataSet
                            dtKaron = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & idrec.Replace("'", "''") & "'", cartella & "\DB.s3db", "")
                            ' Only an exact single match in Elenco is sent. Zero or several
                            ' matches mark the row 'N' instead.
                            If dtKaron.Tables(0).Rows.Count = 1 Then
                                ' Backslashes are escaped before quotes so that the backslashes
                                ' added for quotes are not doubled. For example, a"b becomes a\"b.
                                sredato = sredato.Replace("KCODFISC", dtKaron.Tables(0).Rows(0).Item(3).ToString.Replace("\", "\\").Replace("""", "\"""))
                                sredato = sredato.Replace("KCATEGORIA", dtKaron.Tables(0).Rows(0).Item(4).ToString.Replace("\", "\\").Replace("""", "\"""))

                                Dim OraSpezzarizz() As String = Timbrature.Tables(0).Rows(i).Item(6).ToString.Split(" ")
                                Dim dataspezzarizz() As String = OraSpezzarizz(0).Split("/")

                                ' Day/month/year is reordered to year-month-day. For example,
                                ' "dd/MM/yyyy HH:mm:ss" becomes "yyyy-MM-dd HH:mm:ss".
                                Dim PARTEA As String = dataspezzarizz(2) & "-" & dataspezzarizz(1) & "-" & dataspezzarizz(0) & " " & OraSpezzarizz(1)

                                sredato = sredato.Replace("KORARIO", PARTEA)
                                sredato = sredato.Replace("KNOMINATIVO", dtKaron.Tables(0).Rows(0).Item(1).ToString.Replace("\", "\\").Replace("""", "\"""))
                                sredato = sredato.Replace("KMAC", macinvio_Kar)
                                sredato = sredato.Replace("KIDSCUOLA", scuola)
                                sredato = sredato.Replace("KSEDE", timbratore)

                                Dim evento As String = Timbrature.Tables(0).Rows(i).Item(7).ToString
                                ' An empty event or the literal text "NULL" is sent as event 0.
                                If evento = "" Or evento = "NULL" Then
                                    sredato = sredato.Replace("KEVENTO", "0")
                                Else
                                    sredato = sredato.Replace("KEVENTO", evento)
                                End If

                                Dim rc As String
                                Dim URLs As String
                                URLs = urlmodulo & "/api/v1/timbrature?id=" & macinvio_Kar
                                ' Sends the body without waiting for a 100-Continue reply. This is
                                ' a process-wide ServicePointManager setting.
                                ServicePointManager.Expect100Continue = False
                                Dim req4 As WebRequest
                                req4 = WebRequest.Create(URLs)
                                req4.Method = "POST"
                                req4.PreAuthenticate = True

                                Dim username4 As String = macinvio_Kar
                                Dim password4 As String = Form1.pwKaron
                                Dim auth As String
                                ' The Basic credential is the MAC and the password joined as
                                ' "user:password", encoded as ISO-8859-1 and then Base64. It is
                                ' added by hand so that it goes out on the first request.
                                auth = Convert.ToBase64String(System.Text.Encoding.GetEncoding("ISO-8859-1").GetBytes(username4 + ":" + password4))
                                req4.Headers.Add("Authorization", "Basic " + auth)

                                ' The body uses the same encoding as the credential. ContentLength
                                ' must equal the number of bytes written below.
                                Dim bytes4 As Byte() = System.Text.Encoding.GetEncoding("ISO-8859-1").GetBytes(sredato)
                                req4.ContentType = "application/x-www-form-urlencoded"
                                req4.ContentLength = bytes4.Length
                                Dim os4 As Stream = req4.GetRequestStream()
                                os4.Write(bytes4, 0, bytes4.Length)
                                os4.Close()

                                ' A non-success HTTP status makes GetResponse throw a
                                ' WebException, which is handled in the Catch block.
                                Dim resp4 As WebResponse = req4.GetResponse()
                                os4 = resp4.GetResponseStream()
                                Dim sr4 As StreamReader = New StreamReader(os4)
                                rc = sr4.ReadToEnd()
                                sr4.Close()
                                os4.Close()
                                resp4.Close()

                                ' Success is detected by a substring of the lowercased reply. Any
                                ' other reply leaves Caricato empty, so the row is tried again on
                                ' the next call.
                                Dim minusco As String = rc.ToLower
12:                             If Not (minusco.IndexOf("caricamento avvenuto con successo") = -1) Then
                                    GestioneDB.Aggiorna2("UPDATE [Timbrature] SET Caricato = 'S' WHERE ID = " & Timbrature.Tables(0).Rows(i).Item(0), cartella & "\InOut.s3db", "")
                                ElseIf Not (minusco.IndexOf("(409) conflitto") = -1) Then
                                    ' A conflict reply is treated as an upload that already
                                    ' happened.
                                    GestioneDB.Aggiorna2("UPDATE [Timbrature] SET Caricato = 'S' WHERE ID = " & Timbrature.Tables(0).Rows(i).Item(0), cartella & "\InOut.s3db", "")
                                End If

                            Else
                                GestioneDB.Aggiorna2("UPDATE [Timbrature] SET Caricato = 'N' WHERE ID = " & Timbrature.Tables(0).Rows(i).Item(0), cartella & "\InOut.s3db", "")
                            End If

                            ' Pauses 100 ms between posts.
                            Threading.Thread.Sleep(100)

                        Catch ex As Exception
                            If TypeOf ex Is WebException AndAlso DirectCast(ex, WebException).Response IsNot Nothing Then
                                ' Closes the error response so its connection is released.
                                DirectCast(ex, WebException).Response.Close()
                            End If
                            Dim query As String
                            Dim tipo As String = "ErroreKaronCaricamento"
                            ' A 409 text in the exception marks the row uploaded, just as the
                            ' success path does. Other errors are logged in Errori.s3db in the
                            ' application folder, and the row stays pending.
                            If Not (ex.ToString.ToLower.IndexOf("(409) conflitto") = -1) Then
                                GestioneDB.Aggiorna2("UPDATE [Timbrature] SET Caricato = 'S' WHERE ID = " & Timbrature.Tables(0).Rows(i).Item(0), cartella & "\InOut.s3db", "")
                            Else
                                query = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now().ToString() & "', '" & tipo.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                                GestioneDB.Aggiorna2(query, Application.StartupPath & "\Errori.s3db", "")
                            End If

                        End Try

                    Next

                End If

            End If

        End If

vai:
13:
        ' The method always returns an empty string, whether or not the upload succeeded.
        Return ""


    End Function
End Module
