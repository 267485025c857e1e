' Reads a location name and a fixed set of punch records from a local .s3db database. It joins
' them into one delimited batch and uploads it through NuovoCaricamento, then repeats the upload
' as a form POST only when that first reply's first line contains ",Errore:". The first line of
' the final reply is matched against the records, and the IDs of accepted records are stored in
' the Salvati table. Error replies are appended to ErroreIO.txt, and exceptions at each stage are
' logged to the Errori table in both the startup folder and the destination folder.
' ControllaIDatiCaricati starts ControlliamoBene asynchronously.
Partial Public Class Form1
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Control moves by GoTo: with no rows it jumps straight to SonoFuoriIF, and when the first reply
  ''' has no error it jumps to the no label, skipping the POST.
  ''' </summary>
  Public Sub carica2122()

    Dim strPerPost As String = ""
    Dim request As System.Net.WebRequest
    Dim response As System.Net.WebResponse
    Dim ContatoreTentativi As Integer = 0
    Dim risposta As String
    Dim BufferRisposta As String = ""
    Dim dbCn As Data.DataSet
    Dim sede As String = ""

    Try
      ' Any failure here is swallowed and sede stays empty, so every record is then sent with an
      ' empty location field.
      dbCn = GestioneDB.Seleziona("SELECT * FROM [Sede]", destinazione & "\InOut.s3db", "")
      sede = dbCn.Tables(0).Rows(0)(0)
    Catch ex As Exception

    End Try

    Dim dbt As Data.DataSet = GestioneDB.Seleziona("SELECT * FROM [Timbrature] WHERE Locale Like '21/02/2017%' Or Locale Like '22/02/2017%'", destinazione & "\InOut.s3db", "")
    ' With no table or no rows nothing is uploaded, and only the final Form2 cleanup runs.
    If dbt.Tables.Count = 0 Then GoTo SonoFuoriIF
    If dbt.Tables(0).Rows.Count = 0 Then GoTo SonoFuoriIF

    Dim data As String
    Dim Rec As Short
    Dim Dati As String
    Dim dataCorretta As String

    ' This value is overwritten inside the Try below before it is used.
    data = Now.ToString
    data = data.Replace(".", ":")
    data = data.Replace("-", "/")

1:

    Dim strURI As String = "https://www.timbrature.example/RilVirTest2.aspx"
    Dim Salvati As String = ""
    Dim NonCaricare As Boolean = False



    Try
      ' Rec is still 0 at this point, so this reads column 5 of the first row.
      data = dbt.Tables(0).Rows(Rec)(5).ToString.Replace(".", ":")
      data = data.Replace("-", "/")

      For Rec = 0 To dbt.Tables(0).Rows.Count - 1
        ' Column 6 is expected as "date time". A value with no space makes OraSplit(1) throw,
        ' which ends the batch at that row and logs the error.
        Dim OraSplit As String() = dbt.Tables(0).Rows(Rec)(6).ToString.Replace(".", ":").Split(Chr(32))
        Dim Ora As String() = OraSplit(1).Split(":")
        dataCorretta = OraSplit(0) & " " & OraSplit(1)

25:
        ' Each record has eight ';'-separated fields: columns 1–4, the date-time, sede, and
        ' columns 7 and 8. Each record ends with ',', so two rows give
        ' "a;b;c;d;dt;s;x;y,a;b;c;d;dt;s;x;y,".
        strPerPost = strPerPost & dbt.Tables(0).Rows(Rec)(1) & ";" & dbt.Tables(0).Rows(Rec)(2) & ";" & dbt.Tables(0).Rows(Rec)(3) & ";" & dbt.Tables(0).Rows(Rec)(4) & ";" & dataCorretta & ";" & sede & ";" & dbt.Tables(0).Rows(Rec)(7).ToString & ";" & dbt.Tables(0).Rows(Rec)(8).ToString & ","
        ' Row IDs (column 0) are collected here, separated by '*'.
        Salvati = Salvati & dbt.Tables(0).Rows(Rec)(0) & "*"
      Next

    Catch ex As Exception
      Dim trace = New StackTrace(ex, True)
      Dim msgError As String = "1 aggInOut Module2"
      ' Single quotes are doubled so the message and the exception text can sit inside SQL string
      ' literals.
      Dim strSQL1 = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & msgError.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
      GestioneDB.Aggiorna(strSQL1, Application.StartupPath & "\Errori.s3db", "")
      GestioneDB.Aggiorna(strSQL1, destinazione & "\Errori.s3db", "")
    End Try


    ' The '*' closes the batch, and it is added even when no record was built.
    strPerPost = strPerPost & "*"


    Risposta = ""
    If Not NonCaricare Then Risposta = NuovoCaricamento(InOutID, strPerPost)

    Try
      ' The check reads the reply only up to the first carriage return. If Risposta is Nothing,
      ' the Split throws, the exception is swallowed and execution falls through to the POST.
      If Risposta.Split(Chr(13))(0).IndexOf(",Errore:") = -1 Then GoTo no
    Catch ex As Exception
    End Try

7:

    ' The batch goes through CampoDelModulo before it is sent as the timbrature field, next to
    ' IDAzienda.
    strPerPost = "IDAzienda=" & InOutID & "&timbrature=" & CampoDelModulo(strPerPost)
    ' Turning off the Expect: 100-continue handshake makes the body go out together with the
    ' headers.
    System.Net.ServicePointManager.Expect100Continue = False
    ' Creo la richiesta
    request = System.Net.WebRequest.Create(strURI)
    request.Method = "POST"

    Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(strPerPost)

    request.ContentType = "application/x-www-form-urlencoded"
    ' ContentLength must be the UTF-8 byte count, because multibyte characters make it larger than
    ' the string length.
    request.ContentLength = byteArray.Length
    Dim dataStream As IO.Stream
    Try
      dataStream = request.GetRequestStream()
      dataStream.Write(byteArray, 0, byteArray.Length)
      dataStream.Close()
    Catch ex As Exception
      Dim trace = New StackTrace(ex, True)
      request.Abort()
      Dim msgError As String = "2 Aggiornamento InOut"
      Dim strSQL1 = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & msgError.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
      GestioneDB.Aggiorna(strSQL1, Application.StartupPath & "\Errori.s3db", "")
      GestioneDB.Aggiorna(strSQL1, destinazione & "\Errori.s3db", "")
      ' When the request stream fails, the request is aborted and the reply checks are skipped.
      GoTo SonoFuoriIF
    End Try

    Try
      response = request.GetResponse()
      BufferRisposta = BufferRisposta & Salvati
    Catch ex As System.Net.WebException
      ' Closing the error response frees its connection.
      If ex.Response IsNot Nothing Then ex.Response.Close()
      Dim Errore As String = "Errore di rete"
      Dim trace = New StackTrace(ex, True)
      Dim msgError As String = "3 Aggiornamento InOut"
      Dim strSQL1 = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & msgError.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
      GestioneDB.Aggiorna(strSQL1, Application.StartupPath & "\Errori.s3db", "")
      GestioneDB.Aggiorna(strSQL1, destinazione & "\Errori.s3db", "")
      GoTo SonoFuoriIF
    End Try
    Try
      dataStream = response.GetResponseStream()
      Dim reader As IO.StreamReader = New IO.StreamReader(dataStream)
      Dim responseFromServer As String = reader.ReadToEnd()
      reader.Close()
      dataStream.Close()
      response.Close()
      Dim Errore As String = responseFromServer
      ' The POST reply replaces the NuovoCaricamento reply for the checks below. If reading fails,
      ' the earlier reply is kept.
      risposta = Errore
    Catch ex As Exception
      Dim Errore As String = "Errore di rete"
      Dim trace = New StackTrace(ex, True)
      response.Close()
      Dim msgError As String = "4 Aggiornamento InOut"
      Dim strSQL1 = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & msgError.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
      GestioneDB.Aggiorna(strSQL1, Application.StartupPath & "\Errori.s3db", "")
      GestioneDB.Aggiorna(strSQL1, destinazione & "\Errori.s3db", "")
    End Try
no:
43:

    Try
      ' The reply's first line decides the branch. With no ",Errore:" the batch counts as
      ' accepted, ",Errore:" at position 0 is a full failure that is only logged, and any other
      ' position is a partial result that is compared entry by entry.
      If Risposta.Split(Chr(13))(0).IndexOf(",Errore:") = -1 Then
        For Rec = 0 To dbt.Tables(0).Rows.Count - 1
          Dim OraSplit As String = dbt.Tables(0).Rows(Rec)(6).Replace(".", ":")
          Dim NomeImmagine As String = dbt.Tables(0).Rows(Rec)(1)
          Dim Data2 As String = Risposta.Split(Chr(13))(0).Replace(".", ":")
          ' A record matches when the line contains ",<column1>;<column6 with ':'>;1". The first
          ' record that does not match ends the loop, so the records after it stay unsaved.
          If Data2.IndexOf("," & NomeImmagine & ";" & OraSplit & ";1") <> -1 Then

            Dim dbsalvati As Data.DataSet = GestioneDB.Seleziona("SELECT * FROM [Salvati] WHERE ID = " & dbt.Tables(0).Rows(Rec)(0), destinazione & "\Salvati.s3db", "")
            ' The ID is inserted only when it is absent, so repeated runs leave no duplicate IDs
            ' in Salvati.
            If dbsalvati.Tables(0).Rows.Count = 0 Then GestioneDB.Aggiorna("INSERT INTO [Salvati] (ID) VALUES (" & dbt.Tables(0).Rows(Rec)(0) & ")", destinazione & "\Salvati.s3db", "")
          Else
            Exit For
          End If
        Next
        GoTo SonoFuoriIF
      ElseIf Risposta.Split(Chr(13))(0).IndexOf(",Errore:") = 0 Then
        Dim sw2 As New IO.StreamWriter(Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
        Dim TestoScritto As String = Now & " - Errore WEB2 - " & risposta.Split(Chr(13))(0) & vbNewLine
        sw2.WriteLine(TestoScritto)
        sw2.Close()
      Else
        ' Scanning starts at index 1, after the token before the first comma, and stops at the
        ' first token that has no ';'.
        For y As Short = 1 To UBound(risposta.Split(Chr(13))(0).Split(","))
          If risposta.Split(Chr(13))(0).Split(",")(y).IndexOf(";") = -1 Then Exit For
          Dim a2() As String = risposta.Split(Chr(13))(0).Split(",")(y).Split(";")
          For Rec = 0 To dbt.Tables(0).Rows.Count - 1
            Dim dbsalvati As Data.DataSet = GestioneDB.Seleziona("SELECT * FROM [Salvati] WHERE ID = " & dbt.Tables(0).Rows(Rec)(0), destinazione & "\Salvati.s3db", "")
            If dbsalvati.Tables(0).Rows.Count = 0 Then
              ' An entry that does not have exactly three ';' parts stops all comparison and jumps
              ' to the WEB3 log.
              If UBound(a2) <> 2 Then GoTo FineConfronto
              data = dbt.Tables(0).Rows(Rec)(5).Replace(".", ":")
              data = data.Replace("-", "/")
              Dim hhmm() As String = dbt.Tables(0).Rows(Rec)(5).ToString.Replace(".", ":").Split(Chr(32))
              Dim datasplit As String() = hhmm(1).Split(":")
              Dim richiediuscita As Boolean = False
              Dim hhmm2() As String
              Dim datasplit2() As String
              If dbt.Tables(0).Rows(Rec)(6).ToString.IndexOf("/") <> -1 Then
                hhmm2 = dbt.Tables(0).Rows(Rec)(6).ToString.Split(Chr(32))
                datasplit2 = hhmm2(1).Split(":")
                richiediuscita = True
              Else
                datasplit2 = dbt.Tables(0).Rows(Rec)(6).ToString.Split(":")
              End If
              ' Times become minutes since midnight, for example "08:15" gives 8*60+15 = 495.
              Dim DifferenzaMinuti As Double = (datasplit(0) * 60) + datasplit(1)
              Dim DifferenzaMinuti2 As Double = 0
              If datasplit2.Length > 1 Then
                DifferenzaMinuti2 = (datasplit2(0) * 60) + datasplit2(1)
              Else
                DifferenzaMinuti2 = DifferenzaMinuti
              End If
              Dim dataDaRimpiazzare As String = dbt.Tables(0).Rows(Rec)(5).ToString.Replace(".", ":")
              ' When column 6 is a full date-time on a different day from column 5, column 6's
              ' value is used as it stands.
              If richiediuscita Then
                If hhmm(0) <> hhmm2(0) Then
                  dataDaRimpiazzare = hhmm2(0) & " " & hhmm2(1)
                  GoTo no23
                End If
              End If
              ' When the times differ by more than 3 minutes, for example 495 against 500, column
              ' 6's time (it needs seconds) is put on column 5's date. Within 3 minutes, column
              ' 5's value is kept.
              If DifferenzaMinuti - DifferenzaMinuti2 > 3 Or DifferenzaMinuti - DifferenzaMinuti2 < -3 Then
                dataDaRimpiazzare = hhmm(0) & " " & datasplit2(0) & ":" & datasplit2(1) & ":" & datasplit2(2)
              End If
no23:
26:
              ' A record is marked saved when the name matches, the dates are equal when compared
              ' with CDate, and the flag is 1. Only records that are not yet in Salvati reach this
              ' comparison.
              If (a2(0) = dbt.Tables(0).Rows(Rec)(1)) And (CDate(a2(1)) = CDate(dataDaRimpiazzare)) And (a2(2) = 1) Then GestioneDB.Aggiorna("INSERT INTO [Salvati] (ID) VALUES (" & dbt.Tables(0).Rows(Rec)(0) & ")", destinazione & "\Salvati.s3db", "")
            End If
          Next
        Next
FineConfronto:
12:
        ' The reply line is still appended to ErroreIO.txt as WEB3, even after partial matches
        ' have been saved.
        Dim sw3 As New IO.StreamWriter(Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
        Dim TestoScritto3 As String = Now & " - Errore WEB3 - " & risposta.Split(Chr(13))(0) & vbNewLine
        sw3.WriteLine(TestoScritto3)
        sw3.Close()
      End If

    Catch ex As Exception
      Dim Errore As String = "Errore di rete"
      Dim trace = New StackTrace(ex, True)
      Dim msgError As String = "6 agginout module2"
      Dim strSQL1 = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & msgError.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
      GestioneDB.Aggiorna(strSQL1, Application.StartupPath & "\Errori.s3db", "")
      GestioneDB.Aggiorna(strSQL1, destinazione & "\Errori.s3db", "")
    End Try

SonoFuoriIF:
13:
    Try
      ' Form2 is closed only when mostra is True, and any error from closing it is ignored.
      If mostra = True Then Form2.Close()
    Catch ex As Exception

    End Try
  End Sub

  Public Sub ControllaIDatiCaricati()

    Dim e As New MyDelegate(AddressOf ControlliamoBene)
    ' BeginInvoke runs ControlliamoBene on a thread-pool thread without a callback, so this method
    ' returns at once and the result is never collected.
    e.BeginInvoke("hello world", Nothing, Nothing)


  End Sub
End Class
