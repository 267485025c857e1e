Partial Public Class Form1

    ''' <summary>
    ''' Loads the mail settings that Module3 sends the alerts with (Mailsi, MailPresenti) from row
    ''' ID 1 of [MailAlert] in DB.s3db, beside the [Alert] and [AlertPresenti] rows; Form38 edits
    ''' it. The table is made empty on the first start. SSL and Autenticazione hold "Si" or "No".
    ''' OggettoAlert is set by each sender before the call, mailalertritardo by controllaAlert.
    ''' </summary>
    Sub aggMailAlert()
        Try
            If GestioneDB.controlla("SELECT * FROM [MailAlert]", destinazione & "\DB.s3db") = False Then
                GestioneDB.Aggiorna("CREATE TABLE [MailAlert] ([ID] INTEGER  PRIMARY KEY NOT NULL, [Server] vARCHAR(100)  NULL, [Porta] INTEGER  NULL, [SSL] vARCHAR(2)  NULL, [Autenticazione] vARCHAR(2)  NULL, [Username] vARCHAR(100)  NULL, [Password] vARCHAR(100)  NULL, [Mittente] vARCHAR(100)  NULL, [Denominazione] vARCHAR(100)  NULL, [Destinatario] vARCHAR(200)  NULL, [CC] vARCHAR(500)  NULL);", destinazione & "\DB.s3db", "")
                GestioneDB.Aggiorna("INSERT INTO [MailAlert] ([ID], [Porta], [SSL], [Autenticazione]) VALUES (1, 25, 'No', 'No');", destinazione & "\DB.s3db", "")
            End If
            Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [MailAlert] WHERE ID = 1", destinazione & "\DB.s3db", "")
            If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Exit Sub
            Dim riga As DataRow = ds.Tables(0).Rows(0)
            serverAlert = riga("Server").ToString
            portaAlert = Val(riga("Porta").ToString)
            sslAlert = riga("SSL").ToString = "Si"
            autenticAlert = riga("Autenticazione").ToString = "Si"
            usernameAlert = riga("Username").ToString
            passwordAlert = riga("Password").ToString
            mailAlert = riga("Mittente").ToString
            denominAlert = riga("Denominazione").ToString
            destinAlert = riga("Destinatario").ToString
            CC = riga("CC").ToString
        Catch ex As Exception
            annotaErrore("aggMailAlert", ex)
        End Try
    End Sub

End Class
