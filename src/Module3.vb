' Sends the program's alert and report e-mails over SMTP. MailPresenti, Mailsi and MailMi copy
' sender, server and recipient settings into module fields while holding the one-slot semaphore
' bloccoMail. They then start InviaMailAlert2, InviaMailAlert or InviaMailAMe through a delegate's
' BeginInvoke, and each of those copies the fields into locals and releases the semaphore before
' sending, so a second caller waits only until the previous send has its own copy.
' mailpresentiieri, Mailtelica and mailpresentiieri2 send on the calling thread through one fixed
' relay with fixed credentials, one message per ";"-separated address. Send failures, except in
' InviaMailAMe, become rows in Errori.s3db databases through Aggiorna.
Imports System.Net.Mail
Imports Tinkerforge
Imports AForge.Video.DirectShow
Imports AForge.Video
Imports AForge.Controls
Imports System.IO
Imports SecuGen.FDxSDKPro.Windows
Imports System.Data.SQLite
Imports System.Data.Odbc
Imports System.Net
Imports System.Data.SqlClient
Imports System.Web.HttpUtility
Imports System.Linq
Imports System.Net.Sockets
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Security
Imports System.Net.NetworkInformation
Imports System.Data.Common
Imports System.Text.RegularExpressions.Regex
Imports System.Runtime.Serialization.Formatters.Binary
Imports SmartCard
Imports System.Speech
Imports Phidget21
Imports System.Security.Cryptography
Imports System.Globalization.CultureInfo
Imports System.Web
Imports AForge
Imports System.Net.NetworkInformation.NetworkInterface

Module Module3
    ''' <summary>
    ''' The fields from here to cc are written by the entry subs and read back by the pool-thread
    ''' senders, so they are only valid between a WaitOne and the matching Release.
    ''' </summary>
    Dim denomin As String
    Dim mail As String
    Dim server As String
    Dim autentic As Boolean
    Dim username As String
    Dim password As String
    Dim porta As Short
    Dim ssl As Boolean
    Dim destin As String = ""
    Dim oggetto As String
    Dim tipo As String
    Dim vaidiCC As Boolean = False
    ''' <summary>
    ''' Keeps its value from an earlier call when Form1.CC is empty, but the senders read it only
    ''' when vaidiCC is True.
    ''' </summary>
    Dim cc() As String

    Dim intervallo As Short
    ''' <summary>
    ''' Form1.destinazione taken on the UI thread: on the pool thread that sends, Form1 would be a
    ''' new default instance with no data folder.
    ''' </summary>
    Dim cartella As String
    ''' <summary>
    ''' Built by MailMi and handed whole to InviaMailAMe, which puts a fresh instance in its place.
    ''' </summary>
    Dim AspNetMessage As New MailMessage()
    ' Held from the moment the module fields are set until the pool-thread send has taken its own
    ' copy of them.
    Dim bloccoMail As New System.Threading.Semaphore(1, 1)

    ''' <summary>
    ''' Sends nome unchanged as an HTML body. The semaphore taken here stays held until
    ''' InviaMailAlert2 has copied the fields, so one call's server can never be paired with another
    ''' call's recipients.
    ''' </summary>
    Public Sub MailPresenti(ByVal nome As String, ByVal tipoo As String)
        bloccoMail.WaitOne()
        ' Reset on every call so that a CC list left from an earlier call is not reused when
        ' Form1.CC is now empty.
        vaidiCC = False

        denomin = Form1.denominAlert
        mail = Form1.mailAlert
        server = Form1.serverAlert
        autentic = Form1.autenticAlert
        username = Form1.usernameAlert
        password = Form1.passwordAlert
        porta = Form1.portaAlert
        ssl = Form1.sslAlert
        destin = Form1.destinAlert
        oggetto = Form1.OggettoAlert
        If Form1.CC <> "" Then
            vaidiCC = True
            ' Splitting on ";" can leave empty pieces, for example from a trailing ";". The sender
            ' skips them.
            cc = Form1.CC.Split(";")
        End If
        tipo = tipoo
        cartella = Form1.destinazione
        ' The send runs on a pool thread, and this call waits only until an earlier send has taken its settings. InviaMailAlert2 reads the
        ' module fields above only when it runs, so they must all be set before this line.
        ' Failures end up only in the Errori databases.
        Dim p As New MyDelegate(AddressOf InviaMailAlert2)
        p.BeginInvoke(nome, Nothing, Nothing)

    End Sub


    ''' <summary>
    ''' Same setup as MailPresenti, but InviaMailAlert wraps nome in a plain-text sentence with the
    ''' time and tipo.
    ''' </summary>
    Public Sub Mailsi(ByVal nome As String, ByVal tipoo As String)
        bloccoMail.WaitOne()
        vaidiCC = False

        denomin = Form1.denominAlert
        mail = Form1.mailAlert
        server = Form1.serverAlert
        autentic = Form1.autenticAlert
        username = Form1.usernameAlert
        password = Form1.passwordAlert
        porta = Form1.portaAlert
        ssl = Form1.sslAlert
        destin = Form1.destinAlert
        oggetto = Form1.OggettoAlert
        If Form1.CC <> "" Then
            vaidiCC = True
            cc = Form1.CC.Split(";")
        End If
        tipo = tipoo
        cartella = Form1.destinazione
        ' The send runs on a pool thread, and this call waits only until an earlier send has taken its settings. InviaMailAlert reads the
        ' module fields above only when it runs, so they must all be set before this line.
        Dim p As New MyDelegate(AddressOf InviaMailAlert)
        p.BeginInvoke(nome, Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Runs on the pool thread. The Function returns no value, so callers learn of failures only
    ''' through the Errori rows written below.
    ''' </summary>
    Function InviaMailAlert(ByVal testo As String) As String
        ' This call's settings, taken before the next call may set the module fields again.
        Dim denomin As String = Module3.denomin, mail As String = Module3.mail, destin As String = Module3.destin, oggetto As String = Module3.oggetto, tipo As String = Module3.tipo, vaidiCC As Boolean = Module3.vaidiCC, cc As String() = Module3.cc
        Dim server As String = Module3.server, autentic As Boolean = Module3.autentic, username As String = Module3.username, password As String = Module3.password, porta As Short = Module3.porta, ssl As Boolean = Module3.ssl, cartella As String = Module3.cartella
        ' Released only after every field is copied: an earlier release could let the next caller
        ' overwrite a field before it is read. Releasing before Send keeps a waiting caller from
        ' being held for the whole SMTP exchange.
        bloccoMail.Release()

        Try
            Dim message As New MailMessage()
            Dim contatoreCC As Integer
            Dim minuti As String
            Dim maddress As New MailAddress("info@mittente.example")
            ' From carries the display name only when denomin is not empty. Either branch replaces
            ' the default built above.
            If denomin <> "" Then
                maddress = New MailAddress(mail, denomin)
            Else
                maddress = New MailAddress(mail)
            End If
            message.From = maddress
            ' An empty or malformed destin makes Add throw, so the send is abandoned and logged in
            ' the Catch.
            message.To.Add(destin)
            If vaidiCC Then
                ' If the CC text splits into three pieces, say one address, an empty piece and a
                ' piece with no "@", only the first is added. The other two are skipped instead of
                ' making CC.Add throw.
                For contatoreCC = 0 To UBound(cc)
                    If cc(contatoreCC) <> "" And cc(contatoreCC).IndexOf("@") <> -1 Then
                        message.CC.Add(cc(contatoreCC))
                    End If
                Next
            End If
            message.Subject = oggetto
            minuti = Now.Minute
            ' Pads to two digits: minute 5 gives "5", length 1, so "05". The hour below is not
            ' padded.
            If minuti.Length = 1 Then minuti = "0" & minuti
            Dim secondi As String

            secondi = Now.Second
            If secondi.Length = 1 Then secondi = "0" & secondi

            ' A testo starting with the marker "Uscitimolti-", such as "Uscitimolti-ABC", gives
            ' "L'utente ABC non ha timbrato l'uscita.". Any other testo, such as "ABC", gives "ABC
            ' ha timbrato alle ore 9:05:07 del " followed by today's date, " - " and tipo.
            If testo.IndexOf("Uscitimolti-") <> -1 Then
                message.Body = "L'utente " & testo.Replace("Uscitimolti-", "") & " non ha timbrato l'uscita."
            Else
                message.Body = testo & " ha timbrato alle ore " & Now.Hour & ":" & minuti & ":" & secondi & " del " & Today & " - " & tipo
            End If

            message.IsBodyHtml = False
            ' Asks the receiving servers for a delivery status notification only when delivery
            ' fails.
            message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure

            Dim smtp As New SmtpClient(server)

            ' Without autentic no credentials are put on the client.
            If autentic Then
                Dim credenziali As New NetworkCredential(username, password)
                smtp.UseDefaultCredentials = False
                smtp.Credentials = credenziali
            End If

            smtp.EnableSsl = ssl
            smtp.Port = porta
            ' Blocks the pool thread until the server answers. Any SMTP or address error lands in
            ' the Catch below.
            smtp.Send(message)
        Catch ex As Exception
            Dim categoria As String = "Invio Email"
            ' Single quotes in the category and exception text are doubled so each stays inside
            ' its SQL string literal. Now.ToString follows the current culture.
            Dim mypar As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            ' The same row goes to the database beside the executable and to the one in the data
            ' folder captured for this call.
            Aggiorna(mypar, Application.StartupPath + "\Errori.s3db", "") 'aggiungi errore
            Aggiorna(mypar, cartella & "\Errori.s3db", "") 'aggiungi errore
        End Try

    End Function

    ''' <summary>
    ''' Same flow as InviaMailAlert, except that testo is sent unchanged as an HTML body and tipo is
    ''' not read.
    ''' </summary>
    Public Function InviaMailAlert2(ByVal testo As String) As String
        ' This call's settings, taken before the next call may set the module fields again.
        Dim denomin As String = Module3.denomin, mail As String = Module3.mail, destin As String = Module3.destin, oggetto As String = Module3.oggetto, vaidiCC As Boolean = Module3.vaidiCC, cc As String() = Module3.cc
        Dim server As String = Module3.server, autentic As Boolean = Module3.autentic, username As String = Module3.username, password As String = Module3.password, porta As Short = Module3.porta, ssl As Boolean = Module3.ssl, cartella As String = Module3.cartella
        ' Released only after the copies above, for the same reason as in InviaMailAlert.
        bloccoMail.Release()

        Try
            Dim message As New MailMessage()
            Dim contatoreCC As Integer
            Dim minuti As String
            Dim maddress As New MailAddress("info@mittente.example")
            If denomin <> "" Then
                maddress = New MailAddress(mail, denomin)
            Else
                maddress = New MailAddress(mail)
            End If
            message.From = maddress
            message.To.Add(destin)
            If vaidiCC Then
                For contatoreCC = 0 To UBound(cc)
                    If cc(contatoreCC) <> "" And cc(contatoreCC).IndexOf("@") <> -1 Then
                        message.CC.Add(cc(contatoreCC))
                    End If
                Next
            End If
            message.Subject = oggetto
            minuti = Now.Minute
            If minuti.Length = 1 Then minuti = "0" & minuti
            Dim secondi As String

            secondi = Now.Second
            If secondi.Length = 1 Then secondi = "0" & secondi


            message.Body = testo


            ' The body is HTML here, so any markup in testo is rendered rather than shown as text.
            message.IsBodyHtml = True
            message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure

            Dim smtp As New SmtpClient(server)

            If autentic Then
                Dim credenziali As New NetworkCredential(username, password)
                smtp.UseDefaultCredentials = False
                smtp.Credentials = credenziali
            End If

            smtp.EnableSsl = ssl
            smtp.Port = porta
            smtp.Send(message)
        Catch ex As Exception
            Dim categoria As String = "Invio Email"
            Dim mypar As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(mypar, Application.StartupPath + "\Errori.s3db", "") 'aggiungi errore
            Aggiorna(mypar, cartella & "\Errori.s3db", "") 'aggiungi errore
        End Try

    End Function

    ''' <summary>
    ''' Builds an error report with fixed settings into AspNetMessage. The semaphore taken here is
    ''' released by InviaMailAMe when a send starts, or by the blank-nome branch or the Catch when
    ''' none does.
    ''' </summary>
    Public Sub MailMi(ByVal nome As String)
        Dim riuscito As Boolean
        bloccoMail.WaitOne()
        Try
            ' With vaidiCC False, the CC loop below never runs for this message.
            vaidiCC = False

            denomin = "SonoIo"
            mail = "segnalazioni@posta.example"
            server = "smtp.sendgrid.net"
            autentic = True
            username = "SMTP_USERNAME_PLACEHOLDER"
            password = "SMTP_PASSWORD_PLACEHOLDER"
            ' The string "587" is converted to Short by Visual Basic on assignment.
            porta = "587"
            ssl = True
            destin = "info@mittente.example"
            oggetto = "Segnalazione errore"
            If IO.Directory.Exists(Form1.destinazione & "\axgy1") = True Then
            Else 'se non c'è la cartella la crea in userprofile
                IO.Directory.CreateDirectory(Form1.destinazione & "\axgy1")
            End If
            Dim contatoreCC As Integer
            Dim minuti As String
            Dim maddress As New MailAddress("segnalazioni@posta.example")
            If denomin <> "" Then
                maddress = New MailAddress(mail, denomin)
            Else
                maddress = New MailAddress(mail)
            End If
            AspNetMessage.From = maddress
            ' Cleared because AspNetMessage is still the previous call's object when that call
            ' sent nothing, as with a blank nome.
            AspNetMessage.To.Clear()
            AspNetMessage.To.Add(destin)
            If vaidiCC Then
                For contatoreCC = 0 To UBound(cc)
                    If cc(contatoreCC) <> "" And cc(contatoreCC).IndexOf("@") <> -1 Then
                        AspNetMessage.CC.Add(cc(contatoreCC))
                    End If
                Next
            End If
            AspNetMessage.Subject = oggetto
            minuti = Now.Minute
            If minuti.Length = 1 Then minuti = "0" & minuti
            Dim secondi As String

            secondi = Now.Second
            If secondi.Length = 1 Then secondi = "0" & secondi

            ' A missing Elenco.csv or Errore.txt throws here, so nothing is sent and the Catch
            ' frees the semaphore.
            Dim reader As New System.IO.StreamReader(Form1.destinazione & "\Elenco.csv")
            Dim testo2 As String = reader.ReadToEnd
            reader.Close()
            Dim reader2 As New System.IO.StreamReader(Form1.destinazione & "\Errore.txt")
            Dim Testo3 As String = reader2.ReadToEnd
            reader2.Close()

            ' The Errore.txt text follows "Utente errato" directly, with no separator, and the CSV
            ' contents come after a newline.
            AspNetMessage.Body = "Utente errato" & Testo3 & vbNewLine & testo2
            AspNetMessage.IsBodyHtml = False
            AspNetMessage.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure


            ' nome only decides whether to send. A blank or all-space nome means no pool thread
            ' will release, so the semaphore is released here.
            If nome.Replace(" ", "") <> "" Then
                Dim p As New MyDelegate(AddressOf InviaMailAMe)
                p.BeginInvoke(nome, Nothing, Nothing)
            Else
                bloccoMail.Release()
            End If
            riuscito = True
        Catch ex As Exception
            ' Frees the semaphore after any failure before dispatch, so later callers of the three
            ' entry subs do not block forever.
            bloccoMail.Release()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the pool thread with the message MailMi prepared.
    ''' </summary>
    Public Function InviaMailAMe(ByVal testo As String) As String
        ' This call's settings and message, taken before the next MailMi may change them.
        Dim server As String = Module3.server, autentic As Boolean = Module3.autentic, username As String = Module3.username, password As String = Module3.password, porta As Short = Module3.porta, ssl As Boolean = Module3.ssl
        ' Takes the message object itself and swaps a new one into the field, so the next MailMi
        ' cannot change the message while this one is being sent.
        Dim messaggio As MailMessage = AspNetMessage
        AspNetMessage = New MailMessage()
        ' Released only after the swap, since MailMi writes into whatever object AspNetMessage
        ' holds.
        bloccoMail.Release()
        Try
            Dim smtp As New SmtpClient(server)

            If autentic Then
                Dim credenziali As New NetworkCredential(username, password)
                smtp.UseDefaultCredentials = False
                smtp.Credentials = credenziali
            End If

            smtp.EnableSsl = ssl
            smtp.Port = porta
            ' A failure here is caught and dropped. No Errori row is written for this path.
            smtp.Send(messaggio)
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Sends the file at path allegatino as an attachment to each address in turn.
    ''' </summary>
    Public Function mailpresentiieri(ByVal indirizzo As String, ByVal allegatino As String) As String
        Try
            Dim indi() As String = indirizzo.Split(";")
            ' One message per address, split on ";". An empty entry, as from a trailing ";", makes
            ' To.Add throw. That failure is logged, and the loop goes on to the next address.
            For i = 0 To indi.Length - 1
                Try
                ' Using disposes each message and its attachment before the next address, so the
                ' file is not left open between sends.
                Using message As New MailMessage()
                Dim maddress As New MailAddress("info@mittente.example", "ElraLin")

                message.From = maddress
                message.To.Add(indi(i))

                message.Subject = "Elenco Presenti"
                message.Body = "In allegato è presente un file con indicati i presenti di ieri"

                message.IsBodyHtml = True
                message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
                ' The attachment is opened from the path, so a missing file throws and is logged
                ' once for every address.
                message.Attachments.Add(New Attachment(allegatino.ToString))

                Dim smtp As New SmtpClient("smtp.sendgrid.net")
                Dim credenziali As New NetworkCredential("apikey", "SENDGRID_API_KEY_PLACEHOLDER")
                smtp.UseDefaultCredentials = False
                smtp.Credentials = credenziali
                smtp.EnableSsl = True
                ' The string "587" is converted to the Integer port.
                smtp.Port = "587"
                smtp.Send(message)
                End Using
                Catch ex As Exception
                    Dim categoria As String = "Invio Email"
                    Dim mypar As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                    Aggiorna(mypar, Application.StartupPath + "\Errori.s3db", "") 'aggiungi errore
                    Aggiorna(mypar, Form1.destinazione & "\Errori.s3db", "") 'aggiungi errore
                End Try
            Next

        Catch ex As Exception
            ' Reached when the loop cannot start at all, for example when indirizzo is Nothing and
            ' Split throws.
            Dim categoria As String = "Invio Email"
            Dim mypar As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(mypar, Application.StartupPath + "\Errori.s3db", "") 'aggiungi errore
            Aggiorna(mypar, Form1.destinazione & "\Errori.s3db", "") 'aggiungi errore
        End Try
    End Function
    ''' <summary>
    ''' Sends testo as an HTML body to each address, with the same per-address logging as
    ''' mailpresentiieri.
    ''' </summary>
    Public Function Mailtelica(ByVal indirizzo As String, ByVal testo As String) As String
        Try
            Dim indi() As String = indirizzo.Split(";")
            ' One message per address, split on ";". A failing address is logged, and the loop
            ' goes on to the next one.
            For i = 0 To indi.Length - 1
                Try
                Dim message As New MailMessage()
                Dim maddress As New MailAddress("info@mittente.example", "ElraLin")

                message.From = maddress
                message.To.Add(indi(i))

                message.Subject = "Commessa non registrata"
                message.Body = testo.ToString
                message.IsBodyHtml = True
                message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure

                Dim smtp As New SmtpClient("smtp.sendgrid.net")
                Dim credenziali As New NetworkCredential("apikey", "SENDGRID_API_KEY_PLACEHOLDER")
                smtp.UseDefaultCredentials = False
                smtp.Credentials = credenziali
                smtp.EnableSsl = True
                smtp.Port = "587"
                smtp.Send(message)
                Catch ex As Exception
                    Dim categoria As String = "Invio Email"
                    Dim mypar As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                    Aggiorna(mypar, Application.StartupPath + "\Errori.s3db", "") 'aggiungi errore
                    Aggiorna(mypar, Form1.destinazione & "\Errori.s3db", "") 'aggiungi errore
                End Try
            Next

        Catch ex As Exception
            ' Reached when the loop cannot start at all, for example when indirizzo is Nothing.
            Dim categoria As String = "Invio Email"
            Dim mypar As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            Aggiorna(mypar, Application.StartupPath + "\Errori.s3db", "") 'aggiungi errore
            Aggiorna(mypar, Form1.destinazione & "\Errori.s3db", "") 'aggiungi errore
        End Try
    End Function

    ''' <summary>
    ''' Sends testo as an HTML report to each address. A failing address is logged, its text is
    ''' shown in a message box, and the loop continues.
    ''' </summary>
    Public Function mailpresentiieri2(ByVal indirizzo As String, ByVal testo As String) As String
        Try
            Dim indi() As String = indirizzo.Split(";")
            For i = 0 To indi.Length - 1
                Try
                    Dim message As New MailMessage()
                    Dim maddress As New MailAddress("info@mittente.example", "ElraLin")

                    message.From = maddress
                    message.To.Add(indi(i))

                    message.Subject = "Report timbrature giornaliero"
                    message.Body = testo
                    message.IsBodyHtml = True
                    message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure

                    Dim smtp As New SmtpClient("smtp.sendgrid.net")
                    Dim credenziali As New NetworkCredential("apikey", "SENDGRID_API_KEY_PLACEHOLDER")
                    smtp.UseDefaultCredentials = False
                    smtp.Credentials = credenziali
                    smtp.EnableSsl = True
                    smtp.Port = "587"
                    smtp.Send(message)
                Catch ex As Exception
                    Dim categoria As String = "Invio Email"
                    Dim mypar As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                    Aggiorna(mypar, Application.StartupPath + "\Errori.s3db", "") 'aggiungi errore
                    Aggiorna(mypar, Form1.destinazione & "\Errori.s3db", "") 'aggiungi errore
                    ' MsgBox blocks until it is dismissed, so the remaining addresses wait on it.
                    MsgBox(indi(i))
                End Try

            Next
            ' Returned even when every address failed, since per-address failures are caught
            ' inside the loop.
            Return "ok"
        Catch ex As Exception
            ' Returned only when the loop cannot start, for example when indirizzo is Nothing.
            Return "non ok"
        End Try
    End Function
End Module
