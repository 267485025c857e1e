' Synchronises a member list from a password-protected Access database into the Elenco and
' ElencoGT tables of destinazione\DB.s3db and into Elenco.csv, and sets up the Tinkerforge
' connection. ControllaArtemide reads the source path, the password and two resume ids from
' Artemide.txt. It imports persons whose CliID exceeds the first id and applies payment end dates
' whose ID exceeds the second, then writes both ids back so the next run continues from there.
' Marker files beside the executable (Monti.txt, sassuolo.txt, poweraccessi.txt) choose how codes
' are built and which extra tables are read. tinkerforge replaces the IPConnection and hooks
' ConnectedCB, which re-enumerates devices; on failure, erroretink is set and Timer11 is started.
Imports System.IO
Imports System.Data.OleDb
Imports System.Threading
Imports System.Data
Imports System.Data.SqlClient
Imports Tinkerforge
Partial Public Class Form1
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Runs one incremental import. Artemide.txt must hold four lines in order: database path,
    ''' password, last imported CliID and last applied payment ID. Both ids must be numeric, because
    ''' they go into SQL unquoted and through CInt at the end.
    ''' </summary>
    Sub ControllaArtemide()
        Dim conta As Integer = 0
        Dim indice As Integer = 0
        Dim Artemide As String = ""
        Dim pwd As String = ""
        Dim iduniversale As String = ""
        Dim idmonti As String = ""
        ' Shared counter for every row loop below; as a Short it cannot index past 32767 rows.
        Dim i As Short

        Try

            Dim leggo1 As StreamReader
            leggo1 = New StreamReader(Application.StartupPath & "\Artemide.txt")
            Artemide = leggo1.ReadLine
            pwd = leggo1.ReadLine
            iduniversale = leggo1.ReadLine
            idmonti = leggo1.ReadLine()
            leggo1.Close()

            ' Monti mode rebuilds everything: both resume ids become 0, so every person and every
            ' payment is read again, in step with the table wipe further down.
            If IO.File.Exists(Application.StartupPath & "\Monti.txt") = True Then
                iduniversale = 0
                idmonti = 0
            End If

            Dim MyConnection As OleDbConnection
            Dim MyDataAdapter As OleDbDataAdapter
            Dim MyDataSet As DataSet
            Dim sSql As String
            Dim MyString As String



            MyConnection = New OleDbConnection()

            ' Ordering by CliID makes the last row processed the highest CliID, which is the value
            ' indice ends with.
            sSql = "SELECT * From Persona WHERE CliID > " & iduniversale & " ORDER By CliID"
            MyString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source =" & Artemide & ";Jet OLEDB:Database Password=" & pwd & ";"
            MyConnection.ConnectionString = MyString

            MyDataAdapter = New OleDbDataAdapter(sSql, MyConnection)

            MyDataSet = New DataSet()
            MyDataAdapter.Fill(MyDataSet)

            Dim codice As String
            Dim id As String
            Dim nominativo As String
            Dim aggiuntivo As String
            Dim montisassuolo As Boolean
            montisassuolo = IO.File.Exists(Application.StartupPath & "\Monti.txt")
            If montisassuolo = True Then
                ' The CSV and both tables are emptied first, because generated codes are checked
                ' for uniqueness against Elenco and must start from an empty table.
                IO.File.Delete(destinazione & "\Elenco.csv")
                GestioneDB.Aggiorna("DELETE FROM [Elenco]", destinazione & "\DB.s3db", "")
                GestioneDB.Aggiorna("DELETE FROM [ElencoGT]", destinazione & "\DB.s3db", "")
                For i = 0 To MyDataSet.Tables(0).Rows.Count - 1
                    aggiuntivo = MyDataSet.Tables(0).Rows(i).Item(6).ToString
                    Dim arraytessera() As String
                    Dim a() As String
                    ' Column 6 is taken up to its first space and split on "/". For "12/34/5678 x"
                    ' this gives 12, 34 and 5678, Substring(2) keeps "78", and codice becomes
                    ' "123478". Fewer than three parts, or a third part shorter than two
                    ' characters, throws into the outer Catch.
                    a = aggiuntivo.Split(" ")
                    arraytessera = a(0).Split("/")
                    codice = arraytessera(0) & arraytessera(1) & arraytessera(2).Substring(2)

                    id = MyDataSet.Tables(0).Rows(i).Item(0)
                    nominativo = MyDataSet.Tables(0).Rows(i).Item(1) & " " & MyDataSet.Tables(0).Rows(i).Item(2)

                    Dim flag As Boolean = False
                    ' Probes Elenco until the code is free. If "123478" exists, CInt gives 123478
                    ' and adding 1 gives "123479". A result such as 5001 is padded back to
                    ' "005001", and the probe repeats until no row matches.
                    Do
                        Dim dsnum As DataSet
                        dsnum = GestioneDB.Seleziona("SELECT * FROM [Elenco] Where Codice = '" & codice & "'", destinazione & "\DB.s3db", "")
                        If dsnum.Tables(0).Rows.Count = 0 Then
                            flag = True
                        Else
                            codice = CInt(codice) + 1
                            If codice.Length < 6 Then
                                Do
                                    codice = "0" + codice
                                Loop Until codice.Length = 6
                            End If
                        End If
                    Loop Until flag = True


                    ' The CliID is stored as CodiceFiscale so the payment pass can map a payment's
                    ' person reference back to this generated code.
                    GestioneDB.Aggiorna("INSERT INTO [Elenco] (Codice, Nominativo, CodiceFiscale) VALUES ('" & codice & "', '" & nominativo.ToUpper.Replace("'", "''") & "', '" & id.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                    GestioneDB.Aggiorna("INSERT INTO [ElencoGT] (Codice, Nominativo) VALUES ('" & codice & "', '" & nominativo.ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                    ' The CSV is opened in append mode and closed for each row, adding one
                    ' "codice;NOMINATIVO" line per inserted person.
                    Dim sw As New StreamWriter(destinazione & "\Elenco.csv", True)
                    sw.WriteLine(codice & ";" & nominativo.ToUpper)
                    sw.Close()
                    ' indice takes the CliID of each row in turn.
                    indice = MyDataSet.Tables(0).Rows(i).Item(0)
                Next
            ElseIf IO.File.Exists(Application.StartupPath & "\sassuolo.txt") = True Then
                For i = 0 To MyDataSet.Tables(0).Rows.Count - 1
                    ' Here the code is the CliID itself, left-padded with zeros to six characters:
                    ' 42 becomes "000042", and a value of six or more digits is kept as is. Column
                    ' 39 is stored as CodiceFiscale.
                    codice = MyDataSet.Tables(0).Rows(i).Item(0)
                    id = MyDataSet.Tables(0).Rows(i).Item(39).ToString
                    If codice.Length < 6 Then
                        Do
                            codice = "0" + codice
                        Loop Until codice.Length = 6
                    End If

                    nominativo = MyDataSet.Tables(0).Rows(i).Item(1) & " " & MyDataSet.Tables(0).Rows(i).Item(2)
                    GestioneDB.Aggiorna("INSERT INTO [Elenco] (Codice, Nominativo, CodiceFiscale) VALUES ('" & codice & "', '" & nominativo.ToUpper.Replace("'", "''") & "', '" & id.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                    GestioneDB.Aggiorna("INSERT INTO [ElencoGT] (Codice, Nominativo) VALUES ('" & codice & "', '" & nominativo.ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                    Dim sw As New StreamWriter(destinazione & "\Elenco.csv", True)
                    sw.WriteLine(codice & ";" & nominativo.ToUpper)
                    sw.Close()
                    indice = MyDataSet.Tables(0).Rows(i).Item(0)
                Next
            ElseIf IO.File.Exists(Application.StartupPath & "\poweraccessi.txt") = True Then
                For i = 0 To MyDataSet.Tables(0).Rows.Count - 1
                    codice = MyDataSet.Tables(0).Rows(i).Item(0)
                    If codice.Length < 6 Then
                        Do
                            codice = "0" + codice
                        Loop Until codice.Length = 6
                    End If

                    nominativo = MyDataSet.Tables(0).Rows(i).Item(1) & " " & MyDataSet.Tables(0).Rows(i).Item(2)
                    ' This mode inserts no CodiceFiscale, so Elenco rows carry only code and name.
                    GestioneDB.Aggiorna("INSERT INTO [Elenco] (Codice, Nominativo) VALUES ('" & codice & "', '" & nominativo.ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                    GestioneDB.Aggiorna("INSERT INTO [ElencoGT] (Codice, Nominativo) VALUES ('" & codice & "', '" & nominativo.ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                    Dim sw As New StreamWriter(destinazione & "\Elenco.csv", True)
                    sw.WriteLine(codice & ";" & nominativo.ToUpper)
                    sw.Close()
                    indice = MyDataSet.Tables(0).Rows(i).Item(0)
                Next

                sSql = "SELECT * From ControlloAccessi"

                MyDataAdapter = New OleDbDataAdapter(sSql, MyConnection)

                Dim MyDataSet3 As DataSet = New DataSet()
                MyDataAdapter.Fill(MyDataSet3)


                Dim opzio As String
                ' Row i of ControlloAccessi is paired with row i of the Persona result by
                ' position, not by key. Opzionale gets the third column only when the second reads
                ' "0", otherwise an empty string. More ControlloAccessi rows than Persona rows
                ' make the indexing throw into the outer Catch.
                For i = 0 To MyDataSet3.Tables(0).Rows.Count - 1
                    opzio = ""
                    ' Errors reading the columns are swallowed, leaving opzio empty for that row.
                    Try
                        If MyDataSet3.Tables(0).Rows(i).Item(1).ToString = "0" Then
                            opzio = MyDataSet3.Tables(0).Rows(i).Item(2).ToString
                        End If

                    Catch ex As Exception

                    End Try


                    codice = MyDataSet.Tables(0).Rows(i).Item(0)
                    If codice.Length < 6 Then
                        Do
                            codice = "0" + codice
                        Loop Until codice.Length = 6
                    End If


                    GestioneDB.Aggiorna("UPDATE [Elenco] SET Opzionale = '" & opzio.Replace("'", "''") & "' WHERE Codice = '" & codice & "'", destinazione & "\DB.s3db", "")

                Next

                ' Jumps past the payment pass, the Tessere pass and the RichTextBox1 reset
                ' straight to saving the ids. In this mode conta stays 0, so the stored payment id
                ' is written back unchanged.
                GoTo 12

            Else


                ' Default mode: same padded-CliID code as poweraccessi, without the
                ' ControlloAccessi pass.
                For i = 0 To MyDataSet.Tables(0).Rows.Count - 1
                    codice = MyDataSet.Tables(0).Rows(i).Item(0)
                    If codice.Length < 6 Then
                        Do
                            codice = "0" + codice
                        Loop Until codice.Length = 6
                    End If

                    nominativo = MyDataSet.Tables(0).Rows(i).Item(1) & " " & MyDataSet.Tables(0).Rows(i).Item(2)
                    GestioneDB.Aggiorna("INSERT INTO [Elenco] (Codice, Nominativo) VALUES ('" & codice & "', '" & nominativo.ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                    GestioneDB.Aggiorna("INSERT INTO [ElencoGT] (Codice, Nominativo) VALUES ('" & codice & "', '" & nominativo.ToUpper.Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                    Dim sw As New StreamWriter(destinazione & "\Elenco.csv", True)
                    sw.WriteLine(codice & ";" & nominativo.ToUpper)
                    sw.Close()
                    indice = MyDataSet.Tables(0).Rows(i).Item(0)
                Next
            End If


            Dim myds1 As DataSet
            ' Only payments with an ID above the stored one are read. conta takes the highest ID
            ' among the rows read once all of them are done.
            sSql = "SELECT * From Pagamenti WHERE ID > " & idmonti & " ORDER By datafine"


            myds1 = New DataSet()


            MyDataAdapter = New OleDbDataAdapter(sSql, MyConnection)

            MyDataAdapter.Fill(myds1)

            Dim idPiuAlto As Integer = 0
            ' Rows arrive ordered by datafine, so for a code with several payments, DataLimite
            ' ends with the value of the last such row.
            For i = 0 To myds1.Tables(0).Rows.Count - 1
                ' Column 6 is the person reference and column 3 the end date; only the text before
                ' the first space of the date is kept.
                codice = myds1.Tables(0).Rows(i).Item(6)
                Dim datafine As String = ""
                datafine = myds1.Tables(0).Rows(i).Item(3)
                If datafine.IndexOf(" ") <> -1 Then
                    Dim array() As String
                    array = datafine.Split(" ")
                    datafine = array(0)
                End If
                ' A row with an empty end date updates nothing, but its ID still counts toward the
                ' highest ID.
                If datafine <> "" Then
                    ' In Monti mode the reference is translated through CodiceFiscale; only a
                    ' single matching row replaces it, otherwise the raw reference is used
                    ' unpadded and matches no generated code unless equal to one.
                    If IO.File.Exists(Application.StartupPath & "\Monti.txt") Then
                        Dim ds As DataSet
                        ds = GestioneDB.Seleziona("Select * FROM [Elenco] WHERE CodiceFiscale = '" & codice.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                        If ds.Tables(0).Rows.Count = 1 Then
                            codice = ds.Tables(0).Rows(0).Item(0).ToString
                        End If

                    Else
                        If codice.Length < 6 Then
                            Do
                                codice = "0" + codice
                            Loop Until codice.Length = 6
                        End If
                    End If

                    GestioneDB.Aggiorna("UPDATE [ElencoGT] SET [DataLimite] = '" & datafine.Replace("'", "''") & "' WHERE Codice = '" & codice & "'", destinazione & "\DB.s3db", "")
                End If
                ' Column 0 is the payment ID; tracking the maximum keeps the result independent of
                ' the datafine ordering.
                If CInt(myds1.Tables(0).Rows(i).Item(0)) > idPiuAlto Then
                    idPiuAlto = myds1.Tables(0).Rows(i).Item(0)
                End If
            Next
            conta = idPiuAlto

            ' Tessere is read in full on every run and after the payments, so its dates overwrite
            ' DataLimite for the same code. Column 4 is the code and column 3 the date; empty
            ' dates are written too.
            If IO.File.Exists(Application.StartupPath & "\sassuolo.txt") = True Then
                sSql = "SELECT * From Tessere"
                Dim myds2 As DataSet
                myds2 = New DataSet()


                MyDataAdapter = New OleDbDataAdapter(sSql, MyConnection)

                MyDataAdapter.Fill(myds2)

                For i = 0 To myds2.Tables(0).Rows.Count - 1
                    codice = myds2.Tables(0).Rows(i).Item(4)
                    Dim datafine As String = ""
                    datafine = myds2.Tables(0).Rows(i).Item(3)
                    If datafine.IndexOf(" ") <> -1 Then
                        Dim array() As String
                        array = datafine.Split(" ")
                        datafine = array(0)
                    End If

                    If codice.Length < 6 Then
                        Do
                            codice = "0" + codice
                        Loop Until codice.Length = 6
                    End If

                    GestioneDB.Aggiorna("UPDATE [ElencoGT] SET [DataLimite] = '" & datafine.Replace("'", "''") & "' WHERE Codice = '" & codice & "'", destinazione & "\DB.s3db", "")
                Next
            End If
            ' The log box is cleared only when every step above completed without an exception.
            RichTextBox1.Text = ""
        Catch ex As Exception
            ' The stored ids are still written below after a failure, and never fall below the
            ' values read at start.
            Dim sw As New StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)
            sw.WriteLine("Errore in sub EnumerateCB - " & Now.ToString & "-" & ex.ToString)
            sw.Close()
        End Try

12:
        ' With no new persons, indice is still 0 and is raised to the old value: stored 120 and no
        ' rows means 120 is written back.
        If indice < CInt(iduniversale) Then
            indice = CInt(iduniversale)
        End If

        If conta < CInt(idmonti) Then
            conta = CInt(idmonti)
        End If

        ' Artemide.txt is overwritten, not appended, in the same four-line layout it was read in.
        Dim sw1 As New StreamWriter(Application.StartupPath & "\Artemide.txt")
        sw1.WriteLine(Artemide)
        sw1.WriteLine(pwd)
        sw1.WriteLine(indice)
        sw1.WriteLine(conta)
        sw1.Close()


    End Sub
    Public Sub tinkerforge()

        Try
            ' Drops any previous connection. A failure here, for example when ipcon was never
            ' created, is ignored so a fresh connection can still be made.
            ipcon.Disconnect()

        Catch ex As Exception

        End Try

        Try
            ' Create IP connection
            ipcon = New IPConnection
            ' Register enumerate callback
            AddHandler ipcon.EnumerateCallback, AddressOf EnumerateCB
            ' Register connected callback
            AddHandler ipcon.Connected, AddressOf ConnectedCB
            centra(Panel5)
            ' Connect throws if brickd cannot be reached, which sends control to the Catch before
            ' Enumerate runs.
            ipcon.Connect(HOST, PORT) ' Connect to brickd
            ' Don't use device before ipcon is connected
            ' Enumerate connected devices
            ipcon.Enumerate()
        Catch ex As Exception
            ' The time and the full exception go into erroretink, and Timer11 is started.
            erroretink = "Tentativo di connessione, Errore in sub tinkerforge" & Now.ToString & "-" & ex.ToString & vbCrLf
            Timer11.Start()
        End Try

    End Sub

    ''' <summary>
    ''' Handler for IPConnection.Connected, which the library raises after each successful connect,
    ''' including automatic reconnects; connectReason is not used.
    ''' </summary>
    Public Sub ConnectedCB(ByVal sender As IPConnection, ByVal connectReason As Short)
        Try
            ' Best-effort LCD reset: any error, such as lcdT not yet assigned, is ignored so the
            ' rest of the handler still runs.
            lcdT.ClearDisplay()
            lcdT.BacklightOff()

        Catch ex As Exception

        End Try


        Try
            ' UIDNFC and UIDNFCnew are cleared before enumerating again, so EnumerateCB sees the
            ' devices of the new connection.
            UIDNFC = ""
            UIDNFCnew = ""

            ipcon.Enumerate()
            If cèstatounerrore = True Then


            End If
        Catch ex As Exception

            Dim prova1 As String = ""

            ' Pings HOST so its status, such as Success or TimedOut, is added to the error text.
            ' If the ping itself throws, prova1 stays empty.
            Try
                Dim apri As New System.Net.NetworkInformation.Ping

                Dim rispostaping As System.Net.NetworkInformation.PingReply
                rispostaping = apri.Send(HOST)
                prova1 = rispostaping.Status.ToString
            Catch exc As Exception

            End Try

            erroretink = "Tentativo di connessione, risultato=" & prova1 & vbCrLf & "Errore in sub ConnectedCB - " & Now.ToString & "-" & ex.ToString & vbCrLf
            ' The flag and erroretink remain set after this handler returns, and Timer11 is
            ' started.
            cèstatounerrore = True
            Timer11.Start()

        End Try
    End Sub

End Class
