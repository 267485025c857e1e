' Copies people and clock-in/exit records from a MySQL database described by conf_db.txt into the
' local DB.s3db database (through GestioneDB) and into CSV files under destinazione. First, each
' person in the configured MySQL table whose fiscal code is not yet in Elenco gets the next
' six-digit code, a line in Elenco.csv and a placeholder Consentiti row for today. Next, three
' MySQL tables are dumped to datiMysql.csv, datiMysql1.csv and datiMysql2.csv. Last, today's
' clock-in records are followed through the M and O tables to a fiscal code, and matched people
' get Consentiti rows covering their stay. Any exception is logged with the stage marker IndiceErr
' and the last SQL, and Timer19 is restarted only when the whole run completes.
Imports MySql.Data.MySqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the configuration, then runs three phases in order on one MySqlConnection: adding
    ''' people, exporting tables, and turning today's records into Consentiti rows. Every local
    ''' write goes to destinazione\DB.s3db.
    ''' </summary>
    Sub PcNetScarico()
        ' Stage marker, set to values 1 to 14 before risky steps, so the error log shows how far
        ' the run got.
        Dim IndiceErr As Int16
        Dim sql As String = ""
        ' Declared outside the Try so that the Finally block can close the file handles after a
        ' failure.
        Dim objReader As IO.StreamReader = Nothing
        Dim sw As System.IO.StreamWriter = Nothing
        Try
            Dim sqlLocale As String
            Dim mySqlDataAdapater As MySqlDataAdapter
            Dim MySqlConnection As MySqlConnection
            Dim strFile As String
            ' The file is read line by line in a fixed order, so each setting must be on its
            ' expected line. ReadLine returns Nothing past the end, and the call on that Nothing
            ' throws, which lands in the Catch.
            objReader = New IO.StreamReader(Application.StartupPath + "\conf_db.txt")

            Dim nomedb, userdb, passworddb, serverdb, tabella As String
            Dim nome, cf As String
            Dim CodiceFiscale As String
            Dim Codice As String
            Dim DataOutPut As String
            Dim TabellaMYSQL_IN As String
            Dim nomecampoDataTimeIO_In As String
            Dim nomecampoOrarioUscita_In As String
            Dim nomecampoCodice_In As String
            Dim nomecampoCodice_M_Out As String
            Dim nomecampoCodice_O_Out As String
            Dim nomecampoCognome_O_Out As String
            Dim nomecampoCognome_M_Out As String
            Dim TabellaMYSQL_O_Out As String
            Dim TabellaMYSQL_M_Out As String
            Dim dataora1, dataora As String

            Dim arrListStr() As String

            ' The first seven lines drop their key word, spaces, '=', ';' and double quotes,
            ' leaving the value. For example, DB_NAME = "abc"; becomes abc. The same characters
            ' are removed from inside the value too, so a password containing a space or '=' is
            ' altered.
            strFile = objReader.ReadLine.Replace("DB_NAME", "").Replace(" ", "").Replace("=", "").Replace(";", "").Replace("""", "")
            nomedb = strFile

            strFile = objReader.ReadLine.Replace("DB_USER", "").Replace(" ", "").Replace("=", "").Replace(";", "").Replace("""", "")
            userdb = strFile

            strFile = objReader.ReadLine.Replace("DB_PASSWORD", "").Replace(" ", "").Replace("=", "").Replace(";", "").Replace("""", "")
            passworddb = strFile

            strFile = objReader.ReadLine.Replace("DB_HOST", "").Replace(" ", "").Replace("=", "").Replace(";", "").Replace("""", "")
            serverdb = strFile

            strFile = objReader.ReadLine.Replace("TABELLA", "").Replace(" ", "").Replace("=", "").Replace(";", "").Replace("""", "")
            tabella = strFile

            'IN
            strFile = objReader.ReadLine.Replace("NOME", "").Replace(" ", "").Replace("=", "").Replace(";", "").Replace("""", "")
            nome = strFile

            strFile = objReader.ReadLine.Replace("COD_FISC", "").Replace(" ", "").Replace("=", "").Replace(";", "").Replace("""", "")
            cf = strFile

            ' From here the key is ignored and the value is the second piece after splitting on
            ' '='. For example, X = "t"; becomes X=t and then {"X","t"}. A line without '=' makes
            ' arrListStr(1) throw, and a value containing '=' keeps only its part before that
            ' character.
            strFile = objReader.ReadLine.Replace(" ", "").Replace(";", "").Replace("""", "")
            Dim carattere = New Char() {"="c}
            arrListStr = strFile.Split(carattere)

            TabellaMYSQL_IN = arrListStr(1)

            strFile = objReader.ReadLine.Replace(" ", "").Replace(";", "").Replace("""", "")
            carattere = New Char() {"="c}
            arrListStr = strFile.Split(carattere)
            nomecampoCodice_In = arrListStr(1)

            strFile = objReader.ReadLine.Replace(" ", "").Replace(";", "").Replace("""", "")
            carattere = New Char() {"="c}
            arrListStr = strFile.Split(carattere)
            nomecampoDataTimeIO_In = arrListStr(1)

            strFile = objReader.ReadLine.Replace(" ", "").Replace(";", "").Replace("""", "")
            carattere = New Char() {"="c}
            arrListStr = strFile.Split(carattere)
            nomecampoOrarioUscita_In = arrListStr(1)

            strFile = objReader.ReadLine.Replace(" ", "").Replace(";", "").Replace("""", "")
            carattere = New Char() {"="c}
            arrListStr = strFile.Split(carattere)
            TabellaMYSQL_M_Out = arrListStr(1)

            strFile = objReader.ReadLine.Replace(" ", "").Replace(";", "").Replace("""", "")
            carattere = New Char() {"="c}
            arrListStr = strFile.Split(carattere)
            nomecampoCodice_M_Out = arrListStr(1)

            strFile = objReader.ReadLine.Replace(" ", "").Replace(";", "").Replace("""", "")
            carattere = New Char() {"="c}
            arrListStr = strFile.Split(carattere)
            nomecampoCognome_O_Out = arrListStr(1)

            strFile = objReader.ReadLine.Replace(" ", "").Replace(";", "").Replace("""", "")
            carattere = New Char() {"="c}
            arrListStr = strFile.Split(carattere)
            TabellaMYSQL_O_Out = arrListStr(1)

            strFile = objReader.ReadLine.Replace(" ", "").Replace(";", "").Replace("""", "")
            carattere = New Char() {"="c}
            arrListStr = strFile.Split(carattere)
            nomecampoCognome_M_Out = arrListStr(1)

            strFile = objReader.ReadLine.Replace(" ", "").Replace(";", "").Replace("""", "")
            carattere = New Char() {"="c}
            arrListStr = strFile.Split(carattere)
            nomecampoCodice_O_Out = arrListStr(1)

            Dim dt As DataSet
            ' Built from the first four configuration values. Each Fill below opens and closes
            ' this connection by itself.
            MySqlConnection = New MySqlConnection("server=" & serverdb & ";uid=" & userdb & ";pwd=" & passworddb & ";database=" & nomedb + ";")

            ' Item(0) of each row is the name and Item(1) is the fiscal code, because the columns
            ' are listed in that order.
            sql = "SELECT " & nome & ", " & cf & " FROM " & tabella

            mySqlDataAdapater = New MySqlDataAdapter(sql, MySqlConnection)

            dt = New DataSet

            mySqlDataAdapater.Fill(dt)
            Dim index As Integer
            Dim sDisplayName As String

            ' index is an Integer, so it covers the row count of any result.
            For index = 0 To dt.Tables(0).Rows.Count - 1 Step 1
                IndiceErr = 1
                ' Assigning a DBNull field to a String throws, so a person with no name or fiscal
                ' code stops the run at stage 1 or 2.
                sDisplayName = dt.Tables(0).Rows(index).Item(0)

                IndiceErr = 2
                CodiceFiscale = dt.Tables(0).Rows(index).Item(1)
                IndiceErr = 3
                ' Looks the person up in the local Elenco by fiscal code. Quotes are doubled so
                ' that the value stays inside the SQL literal.
                sqlLocale = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & CodiceFiscale.Replace("'", "''") & "'"
                Dim dayRes As DataSet
                'aggiorno anche il commercio con audit esterno

                dayRes = GestioneDB.Seleziona(sqlLocale, destinazione + "\DB.s3db", "")
                ' Only people missing from Elenco are added. Existing entries are never updated,
                ' even if their name changed.
                If dayRes.Tables(0).Rows.Count = 0 Then
                    'cerco il codice max
                    sqlLocale = "SELECT Codice FROM [Elenco] Order by Codice DESC"
                    dayRes = GestioneDB.Seleziona(sqlLocale, destinazione + "\DB.s3db", "")
                    Dim valore As Long = 0
                    IndiceErr = 4
                    If dayRes.Tables(0).Rows.Count > 0 Then
                        valore = CInt(dayRes.Tables(0).Rows(0).Item(0))
                    End If
                    ' For an empty table valore stays 0 and the first code is 1. Otherwise, for
                    ' example, "000041" gives 41 and then 42.
                    valore = valore + 1
                    Codice = valore.ToString
                    IndiceErr = 5
                    ' Left-pads with zeros to six characters, for example 42 becomes "000042". The
                    ' If skips the loop when the code already has six characters, because Do…Loop
                    ' Until runs its body before testing.
                    If Not Codice.Length = 6 Then
                        Do
                            Codice = "0" & Codice
                        Loop Until Codice.Length = 6
                    End If
                    IndiceErr = 6
                    sqlLocale = "INSERT INTO Elenco (Codice, Nominativo, CodiceFiscale) VALUES ('" & Codice & "', '" & sDisplayName.Replace("'", "''") & "', '" & CodiceFiscale.Replace("'", "''") & "')"
                    GestioneDB.Aggiorna(sqlLocale, destinazione + "\DB.s3db", "")
                    ' esegui finds the people in Elenco.csv, so the new person goes there too.
                    Dim csv As New System.IO.StreamWriter(destinazione & "\Elenco.csv", True)
                    ' The file is opened in append mode, and each new person adds one Codice;name
                    ' line.
                    csv.WriteLine(Codice & ";" & sDisplayName)
                    csv.Close()

                    Dim giornoOK As String
                    ' Builds today's date as dd/MM/yyyy by hand. For example, day 5 of month 3
                    ' gives 05/03/ followed by the four-digit year.
                    If Today.Day >= 10 Then
                        giornoOK = Today.Day & "/"
                    Else
                        giornoOK = "0" & Today.Day & "/"
                    End If
                    If Today.Month < 10 Then
                        giornoOK = giornoOK & "0" & Today.Month & "/" & Today.Year
                    Else
                        giornoOK = giornoOK & Today.Month & "/" & Today.Year
                    End If
                    ' Gives the new code a Consentiti row for today with entry 00:00:01 and exit
                    ' 00:00:02.
                    sql = "INSERT INTO Consentiti (Data, Ingresso, Uscita, Codice, UscitaBloccata) VALUES ('" & giornoOK & "', '00:00:01', '00:00:02','" & Codice & "', 'No')"
                    GestioneDB.Aggiorna(sql, destinazione + "\DB.s3db", "")

                End If

            Next


            ' These bounds cover today from 00:00:01 to 23:59:00. Month and day are not
            ' zero-padded, so month 3 is written as 3. They are used in the BETWEEN query further
            ' down.
            dataora1 = Today.Year & "-" & Today.Month & "-" & Today.Day & " 00:00:01"
            dataora = Today.Year & "-" & Today.Month & "-" & Today.Day & " 23:59:00"

            sql = "SELECT " & nomecampoCodice_In & ", " & nomecampoDataTimeIO_In & ", " & nomecampoOrarioUscita_In & " FROM " & TabellaMYSQL_IN & " WHERE " & nomecampoDataTimeIO_In & " > " & dataora1 & " AND " & nomecampoOrarioUscita_In & " < " & dataora

            ' Selects the whole input table with no date filter. It feeds the full export to
            ' datiMysql.csv.
            sql = "SELECT " & nomecampoCodice_In & ", " & nomecampoDataTimeIO_In & ", " & nomecampoOrarioUscita_In & " FROM " & TabellaMYSQL_IN

            mySqlDataAdapater = New MySqlDataAdapter(sql, MySqlConnection)
            dt = New DataSet

            mySqlDataAdapater.Fill(dt)

            'per tutti gli audit inputto e scarico i dati
            sw = New System.IO.StreamWriter(destinazione + "\datiMysql.csv")

            For index = 0 To dt.Tables(0).Rows.Count - 1 Step 1
                sw.WriteLine(dt.Tables(0).Rows(index).Item(0) & ";" & dt.Tables(0).Rows(index).Item(1) & ";" & dt.Tables(0).Rows(index).Item(2))
            Next
            sw.Close()

            ' nomecampoCodice_In is also a column of the M table. It is the link used later to
            ' join an input record to its M row.
            sql = "SELECT " & nomecampoCodice_M_Out & "," & nomecampoCodice_In & " FROM " & TabellaMYSQL_M_Out
            mySqlDataAdapater = New MySqlDataAdapter(sql, MySqlConnection)
            dt = New DataSet

            mySqlDataAdapater.Fill(dt)

            'per tutti gli audit inputto e scarico i dati
            sw = New System.IO.StreamWriter(destinazione + "\datiMysql1.csv")

            For index = 0 To dt.Tables(0).Rows.Count - 1 Step 1
                sw.WriteLine(dt.Tables(0).Rows(index).Item(0) & ";" & dt.Tables(0).Rows(index).Item(1))
            Next
            sw.Close()

            ' Exports the O table's code and the field later matched against the M code.
            sql = "SELECT " & nomecampoCodice_O_Out & "," & nomecampoCognome_M_Out & " FROM " & TabellaMYSQL_O_Out
            mySqlDataAdapater = New MySqlDataAdapter(sql, MySqlConnection)
            dt = New DataSet

            mySqlDataAdapater.Fill(dt)

            'per tutti gli audit inputto e scarico i dati
            sw = New System.IO.StreamWriter(destinazione + "\datiMysql2.csv")

            For index = 0 To dt.Tables(0).Rows.Count - 1 Step 1
                sw.WriteLine(dt.Tables(0).Rows(index).Item(0) & ";" & dt.Tables(0).Rows(index).Item(1))
            Next
            sw.Close()
            ' Today's clock-in records only. These drive the Consentiti updates below.
            sql = "SELECT " & nomecampoCodice_In & ", " & nomecampoDataTimeIO_In & ", " & nomecampoOrarioUscita_In & " FROM " & TabellaMYSQL_IN & " WHERE " & nomecampoDataTimeIO_In & " BETWEEN '" & dataora1 & "' AND '" & dataora & "'"

            mySqlDataAdapater = New MySqlDataAdapter(sql, MySqlConnection)
            dt = New DataSet

            mySqlDataAdapater.Fill(dt)
            Dim dataOra11 As System.DateTime = System.DateTime.Now
            Dim dataOra12 As System.DateTime = dataOra11.ToUniversalTime()
            ' periodo is the local offset from UTC at the moment of the run, e.g. 2 hours at
            ' UTC+2. It is added to every clock-in and exit below, and the same offset
            ' applies to all records of this run.
            Dim periodo As System.TimeSpan = dataOra11.Subtract(dataOra12)
            'per tutti gli audit inputto e scarico i dati
            For index = 0 To dt.Tables(0).Rows.Count - 1 Step 1
                IndiceErr = 7
                sDisplayName = dt.Tables(0).Rows(index).Item(0)
                ' A record without an exit time is skipped, so only completed stays produce rows.
                If IsDBNull(dt.Tables(0).Rows(index).Item(2)) Then Continue For
                ' After shifting by periodo, ToString gives the date and time in the current
                ' culture with a space between them. The code below relies on that space to split
                ' date from time.
                Dim dataora2 As String = CDate(dt.Tables(0).Rows(index).Item(1)).Add(periodo).ToString
                Dim oraOut As String = CDate(dt.Tables(0).Rows(index).Item(2)).Add(periodo).ToString

                ' Start of a lookup chain. The input code finds an M row, whose M code finds an O
                ' row, whose O code is looked up in Elenco as a fiscal code. Each step goes on
                ' only when exactly one row matches, so zero or several matches silently skip the
                ' record.
                sql = "SELECT " & nomecampoCodice_M_Out & " FROM " & TabellaMYSQL_M_Out & " WHERE " & nomecampoCodice_In & " = @valore"

                mySqlDataAdapater = New MySqlDataAdapter(sql, MySqlConnection)
                mySqlDataAdapater.SelectCommand.Parameters.AddWithValue("@valore", sDisplayName)
                Dim dunOutM1 As Object

                dunOutM1 = New DataSet

                mySqlDataAdapater.Fill(dunOutM1)
                IndiceErr = 8

                If dunOutM1.Tables(0).Rows.Count = 1 Then
                    DataOutPut = dunOutM1.Tables(0).Rows(0).Item(0)
                    sql = "SELECT " & nomecampoCodice_O_Out & " FROM " & TabellaMYSQL_O_Out & " WHERE " & nomecampoCognome_M_Out & " = @valore"

                    mySqlDataAdapater = New MySqlDataAdapter(sql, MySqlConnection)
                    mySqlDataAdapater.SelectCommand.Parameters.AddWithValue("@valore", DataOutPut)
                    Dim dunOutM2 As Object

                    dunOutM2 = New DataSet

                    mySqlDataAdapater.Fill(dunOutM2)
                    IndiceErr = 9

                    If dunOutM2.Tables(0).Rows.Count = 1 Then
                        Dim Codiceiniziale As String = dunOutM2.Tables(0).Rows(0).Item(0)

                        'cerco se è un commercio interno

                        sql = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & Codiceiniziale.Replace("'", "''") & "'"

                        Dim ris As DataSet

                        ris = GestioneDB.Seleziona(sql, destinazione + "\DB.s3db", "")
                        If ris.Tables(0).Rows.Count = 1 Then
                            ' The day is written through datacompleta, the same function used for
                            ' the later days, so duplicate checks compare values written the same
                            ' way.
                            Dim giornoOK As String = datacompleta(CDate(dataora2))
                            IndiceErr = 10
                            Dim CFoutTabuf As String = dataora2
                            carattere = New Char() {" "c}
                            Dim ArrStrData1 As String() = CFoutTabuf.Split(carattere)

                            Dim CFouTAB As String = oraOut
                            carattere = New Char() {" "c}
                            Dim ArrStrData2 As String() = CFouTAB.Split(carattere)


                            ' Cultures that write times with dots, such as 08.30.00, become
                            ' 08:30:00, so the split on ':' below works either way.
                            ArrStrData1(1) = ArrStrData1(1).Replace(".", ":")
                            ArrStrData2(1) = ArrStrData2(1).Replace(".", ":")

                            ' When clock-in and exit fall on the same date, a single row covers
                            ' the stay. Otherwise the stay is spread over several days.
                            If ArrStrData1(0) = ArrStrData2(0) Then
                                Dim oraArrivo2 As String = ArrStrData1(1)
                                carattere = New Char() {":"c}
                                Dim listTemp As String() = oraArrivo2.Split(carattere)
                                Dim oraArrivo As Int16
                                Dim oraUscita As Int16
                                Dim oraArrivoFinale As String
                                Dim oraUscitaFinale As String

                                Dim oraUscita2 As String = ArrStrData2(1)
                                carattere = New Char() {":"c}
                                Dim listTemp2 As String() = oraUscita2.Split(carattere)

                                ' The hour is taken as an Int16, the minutes in listTemp(1) are
                                ' copied and the seconds are dropped. Example: "08:30:00" becomes
                                ' "08:30".
                                oraArrivo = CInt(listTemp(0))
                                oraUscita = CInt(listTemp2(0))


                                If oraArrivo < 10 Then
                                    oraArrivoFinale = "0" & oraArrivo & ":" & listTemp(1)
                                Else
                                    oraArrivoFinale = oraArrivo & ":" & listTemp(1)
                                End If

                                If oraUscita < 10 Then
                                    oraUscitaFinale = "0" & oraUscita & ":" & listTemp2(1)
                                Else
                                    oraUscitaFinale = oraUscita & ":" & listTemp2(1)
                                End If

                                ' Checks by code, day and entry time, so that rerunning the import
                                ' the same day does not insert the same row twice. The code
                                ' written is the first column of the matched Elenco row.
                                sql = "SELECT * FROM [Consentiti] WHERE Codice = '" & ris.Tables(0).Rows(0).Item(0).ToString.Replace("'", "''") & "' AND Data = '" & giornoOK & "' And Ingresso = '" & oraArrivoFinale.Replace("'", "''") & "'"
                                Dim mydr As DataSet
                                mydr = GestioneDB.Seleziona(sql, destinazione + "\DB.s3db", "")

                                IndiceErr = 11
                                If mydr.Tables(0).Rows.Count = 0 Then
                                    sql = "INSERT INTO Consentiti (Data, Ingresso, Uscita, Codice, UscitaBloccata) VALUES ('" & giornoOK & "', '" & oraArrivoFinale.Replace("'", "''") & "', '" & oraUscitaFinale.Replace("'", "''") & "','" & ris.Tables(0).Rows(0).Item(0).ToString.Replace("'", "''") & "', 'No')"
                                    GestioneDB.Aggiorna(sql, destinazione + "\DB.s3db", "")
                                End If

                            Else

                                ' Multi-day stay. The entry day gets entry to 22:00, each day in
                                ' between gets 06:00 to 22:00, and the exit day gets 06:00 to the
                                ' exit time.
                                Dim oraArrivo2 As String = ArrStrData1(1)
                                carattere = New Char() {":"c}
                                Dim listTemp As String() = oraArrivo2.Split(carattere)
                                Dim oraArrivo As Int16
                                Dim oraUscita As Int16
                                Dim oraArrivoFinale As String
                                Dim oraUscitaFinale As String

                                Dim oraUscita2 As String = ArrStrData2(1)
                                carattere = New Char() {":"c}
                                Dim listTemp2 As String() = oraUscita2.Split(carattere)

                                oraArrivo = CInt(listTemp(0))
                                oraUscita = CInt(listTemp2(0))

                                If oraArrivo < 10 Then
                                    oraArrivoFinale = "0" & oraArrivo & ":" & listTemp(1)
                                Else
                                    oraArrivoFinale = oraArrivo & ":" & listTemp(1)
                                End If

                                If oraUscita < 10 Then
                                    oraUscitaFinale = "0" & oraUscita & ":" & listTemp2(1)
                                Else
                                    oraUscitaFinale = oraUscita & ":" & listTemp2(1)
                                End If

                                sql = "SELECT * FROM [Consentiti] WHERE Codice = '" & ris.Tables(0).Rows(0).Item(0).ToString.Replace("'", "''") & "' AND Data = '" & giornoOK & "' And Ingresso = '" & oraArrivoFinale.Replace("'", "''") & "'"
                                Dim mydr As DataSet
                                mydr = GestioneDB.Seleziona(sql, destinazione + "\DB.s3db", "")

                                IndiceErr = 12
                                If mydr.Tables(0).Rows.Count = 0 Then
                                    sql = "INSERT INTO Consentiti (Data, Ingresso, Uscita, Codice, UscitaBloccata) VALUES ('" & giornoOK & "', '" & oraArrivoFinale.Replace("'", "''") & "', '22:00','" & ris.Tables(0).Rows(0).Item(0).ToString.Replace("'", "''") & "', 'No')"
                                    GestioneDB.Aggiorna(sql, destinazione + "\DB.s3db", "")
                                End If
                                'ora creo il giorno
                                Dim startDate As Date
                                Dim endDate As Date
                                ' Both dates are parsed from the date parts of the strings using
                                ' the current culture. endDate is written below in the dd/MM/yyyy
                                ' form of giornoOK.
                                startDate = ArrStrData2(0)
                                endDate = ArrStrData1(0)
                                ' startDate holds the exit date and endDate moves forward from the
                                ' entry date. For example, with entry on day D and exit on D+2,
                                ' D+1 gets its rows replaced by 06:00–22:00, then D+2 gets 06:00
                                ' to the exit time, and the loop ends. The loop stops only when
                                ' endDate reaches the exit date, so it relies on the exit date
                                ' being later than the entry date.
                                Do
                                    endDate = endDate.AddDays(1)
                                    If startDate = endDate Then
                                        IndiceErr = 13
                                        ' The exit day's row is inserted only if no 06:00 row
                                        ' exists for that day and code. An earlier run's row for
                                        ' that day is therefore kept.
                                        sql = "SELECT * FROM [Consentiti] WHERE Codice = '" & ris.Tables(0).Rows(0).Item(0).ToString.Replace("'", "''") & "' AND Data = '" & datacompleta(endDate) & "' AND Ingresso = '06:00'"
                                        mydr = New DataSet
                                        mydr = GestioneDB.Seleziona(sql, destinazione + "\DB.s3db", "")
                                        If mydr.Tables(0).Rows.Count = 0 Then
                                            sql = "INSERT INTO Consentiti (Data, Ingresso, Uscita, Codice, UscitaBloccata) VALUES ('" & datacompleta(endDate) & "', '06:00', '" & oraUscitaFinale.Replace("'", "''") & "','" & ris.Tables(0).Rows(0).Item(0).ToString.Replace("'", "''") & "', 'No')"
                                            GestioneDB.Aggiorna(sql, destinazione + "\DB.s3db", "")
                                        End If
                                    Else
                                        IndiceErr = 14
                                        ' This DELETE removes this person's Consentiti rows for
                                        ' that in-between day before adding this person's
                                        ' 06:00–22:00 slot.
                                        sql = "DELETE FROM Consentiti WHERE Data = '" & datacompleta(endDate) & "' AND Codice = '" & ris.Tables(0).Rows(0).Item(0).ToString.Replace("'", "''") & "'"
                                        GestioneDB.Aggiorna(sql, destinazione + "\DB.s3db", "")
                                        sql = "INSERT INTO Consentiti (Data, Ingresso, Uscita, Codice, UscitaBloccata) VALUES ('" & datacompleta(endDate) & "', '06:00', '22:00','" & ris.Tables(0).Rows(0).Item(0).ToString.Replace("'", "''") & "', 'No')"
                                        GestioneDB.Aggiorna(sql, destinazione + "\DB.s3db", "")
                                    End If

                                Loop Until startDate = endDate

                            End If

                        End If
                    End If
                End If


            Next
            ' Disposed after the last query of the run.
            MySqlConnection.Dispose()
            MySqlConnection = Nothing

            ' Reached only when all phases succeed. After an exception Timer19 is not started from
            ' here.
            Timer19.Start()
        Catch ex As Exception
            Dim sErr As String = "Giorno attuale-pcnetscarico"
            ' Appends to ErrorePCNET.txt in destinazione. Each entry holds the time, the IndiceErr
            ' stage, the last SQL built and the full exception text.
            Dim DaveLog As IO.StreamWriter = New IO.StreamWriter(destinazione & IO.Path.DirectorySeparatorChar & "ErrorePCNET.txt", True)
            sErr = Now & " -- " & IndiceErr & "-" & sql & "-" & ex.ToString & vbCrLf
            DaveLog.WriteLine(sErr)
            DaveLog.Close()
        Finally
            ' Runs on success and on failure, so the configuration file and any open CSV writer
            ' are always released.
            If objReader IsNot Nothing Then objReader.Close()
            If sw IsNot Nothing Then sw.Close()
        End Try


    End Sub


End Class
