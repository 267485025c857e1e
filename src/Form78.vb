''' <summary>
''' Submits the text typed into TextBox1 to a local HTTP service, then polls a second endpoint on
''' Timer2 until the reply is a comma-separated record. The fifth field of that record decides
''' whether Label1 shows a green success message or a red failure message. Only on success is
''' Button2 shown; it looks up a code taken from TextBox1 in a local SQLite file and passes the
''' result back to Form1. Timer1 keeps pulling focus back to TextBox1 so typed input keeps landing
''' there.
''' </summary>
Public Class Form78
    ''' <summary>
    ''' Refocusing on every tick returns keyboard input to TextBox1 even after another control takes
    ''' focus.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        TextBox1.Focus()
    End Sub

    Private Sub Form78_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Focus()
        Timer1.Start()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Empty input sends nothing and leaves Button1 visible.
        If TextBox1.Text = "" Then Exit Sub
        Dim testo_inviato As String = ""
        Dim scapingsito As String
        Dim url As String = "http://localhost:8082/dammigreen"
        Dim qual As String = ""


        Try
            ' Hiding the button blocks a second submission while a request or polling is in
            ' progress; it comes back only through an exception here or in controlla.
            Button1.Visible = False

            ' With this off, the POST body is sent at once instead of waiting for an HTTP
            ' 100-Continue reply.
            System.Net.ServicePointManager.[Expect100Continue] = False
            Dim request As System.Net.WebRequest =
              System.Net.WebRequest.Create(url)
            ' Impostazione metodo POST.
            request.Method = "POST"
            ' 7000 ms; on expiry GetResponse throws and the Catch below restores Button1.
            request.Timeout = 7000
            ' Creazione stringa da inviare al server web.
            testo_inviato = TextBox1.Text

            ' Codifica stringa
            Dim byte2() As Byte = System.Text.
              Encoding.UTF8.GetBytes(testo_inviato)

            ' Configurazione dell'intestazione (header).
            request.ContentType =
              "application/x-www-form-urlencoded"
            ' Byte count of the UTF-8 text, not its character count: "è" is one character but two
            ' bytes.
            request.ContentLength = byte2.Length
            ' Scrittura dei dati nello Stream.
            Dim dataStream As System.IO.Stream =
              request.GetRequestStream()
            dataStream.Write(byte2, 0, byte2.Length)
            dataStream.Close()
            ' Lettura della risposta del server web.
            Dim response As System.Net.WebResponse =
              request.GetResponse()
            dataStream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            reader.Close()
            dataStream.Close()
            response.Close()
            ' This first reply is not used further; the result arrives through the polling started
            ' next.
            scapingsito = responseFromServer
            ' From here each Timer2 tick calls controlla until a usable reply or an error stops
            ' it.
            Timer2.Start()

        Catch ex As Exception
            Button1.Visible = True
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        controlla()

    End Sub
    Public Sub centra(controllo As Control)
        Dim larghezza As Integer = controllo.Width
        ' Example: form width 800 and control width 200 give 300. Assigning the Double quotient to
        ' an Integer rounds it.
        Dim center As Integer = (Me.Width - larghezza) / 2
        ' Left edge never goes below 232: form width 500 and control width 200 give 150, which is
        ' raised to 232.
        If center < 232 Then center = 232
        controllo.Location = New Point(center, controllo.Location.Y)
    End Sub
    Sub controlla()
        '''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim testo_inviato As String = ""
        Dim scapingsito As String
        Dim url As String = "http://localhost:8082/dammigreen2"
        Dim qual As String = ""
        Try

            System.Net.ServicePointManager.[Expect100Continue] = False
            Dim request As System.Net.WebRequest =
              System.Net.WebRequest.Create(url)
            ' Impostazione metodo POST.
            request.Method = "POST"
            request.Timeout = 7000

            ' Codifica stringa
            Dim byte2() As Byte = System.Text.
              Encoding.UTF8.GetBytes(testo_inviato)


            ' Configurazione dell'intestazione (header).
            request.ContentType =
              "application/x-www-form-urlencoded"
            request.ContentLength = byte2.Length

            ' Scrittura dei dati nello Stream.
            Dim dataStream As System.IO.Stream =
              request.GetRequestStream()
            dataStream.Write(byte2, 0, byte2.Length)
            dataStream.Close()

            ' Lettura della risposta del server web.
            Dim response As System.Net.WebResponse =
              request.GetResponse()
            dataStream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            reader.Close()
            dataStream.Close()
            response.Close()
            scapingsito = responseFromServer
            ' An empty or comma-less reply leaves Timer2 running, so the next tick polls again.
            If scapingsito <> "" Then
                If scapingsito.IndexOf(",") <> -1 Then
                    ' Polling stops as soon as a record arrives, whatever its verdict.
                    Timer2.Stop()
                    TextBox1.Text = ""
                    Dim riga() As String = scapingsito.Split(","c)
                    ' Field index 4 is the fifth comma field, compared case-insensitively against
                    ' "si". A reply with fewer than five fields throws, and the Catch stops
                    ' polling.
                    If riga(4).ToLower = "si" Then
                        Label1.Text = "Green pass corretto"
                        Label1.ForeColor = Color.Green
                        centra(Label1)
                        Label1.Visible = True
                        Button2.Visible = True
                    Else
                        Label1.Text = "Green pass non valido"
                        Label1.ForeColor = Color.Red
                        centra(Label1)
                        Label1.Visible = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure ends polling and makes Button1 visible again for a new attempt.
            Timer2.Stop()
            Button1.Visible = True
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        procedi()

    End Sub
    Sub procedi()
        ' Does nothing unless Form1.opzioneX is "CP".
        If Form1.opzioneX = "CP" Then
            Dim dsx As New DataSet
            ' Uses the last 16 characters in uppercase, with single quotes doubled for the SQL
            ' literal.
            Dim codiceCF As String = TextBox1.Text.Substring(TextBox1.Text.Length - 16).ToUpper.Replace("'", "''")
            ' Matches the same value against four columns. LIMIT 2 is enough to tell a unique
            ' match from an ambiguous one.
            Dim query2 As String = "SELECT CodiceFiscale FROM [Elenco] WHERE Codice = 'QQQ" +
codiceCF.ToUpper + "' or CodiceFiscale = 'QQQ" + codiceCF.ToUpper +
"' or Opzionale = 'QQQ" + codiceCF + "' or Categoria = 'QQQ" + codiceCF + "' LIMIT 2"
            dsx = GestioneDB.Seleziona(query2, Form1.destinazione + "\DB.s3db", "")

            ' Requires exactly one row; zero or two rows both end in the not-found message.
            If dsx.Tables(0).Rows.Count = 1 Then
                If dsx.Tables(0).Rows(0)(0).ToString <> "" Then Form1.TextBox1.Text = dsx.Tables(0).Rows(0)(0).ToString
                ' Form1.TextBox1 is set before riparti runs, then this form closes.
                Form1.riparti()
                Close()
            Else
                MsgBox("ATTENZIONE: Codice non trovato")
            End If
        End If
    End Sub
End Class
