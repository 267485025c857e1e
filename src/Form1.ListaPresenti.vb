' Builds two views from the SQLite files under Me.destinazione: a per-job table of budget, worked
' and remaining hours shown in DataGridView2, and a semicolon-separated list of people still
' clocked in, stored in Me.listatotinout. Both walk a sorted result set row by row and act only on
' the last row of each group, found when the next row's key differs or the list ends.
' popolalistacommesse reads DB.s3db after inseriscicommessereport has run. aggLista2 reads
' timbrature and CommesseInOut in inout.s3db, and with Turni set also reads yesterday's stamps,
' using commesseDiOggiOIeri for the job lookup.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True on every path because the Try catches any exception; after a failure
    ''' DataGridView2 keeps whatever it showed before.
    ''' </summary>
    Public Function popolalistacommesse() As Boolean

        Try
            ' Runs before the select, so whatever it writes to commessereport is part of this
            ' read.
            inseriscicommessereport()

            ' The loop groups by column 11, so the ORDER BY must keep rows with equal column 11
            ' adjacent; otherwise one job would be split into several output rows.
            Dim query As String = "Select * from commessereport order by codicecommessa asc, coddip asc"
            Dim ds As New DataSet
            ds = GestioneDB.Seleziona(query, Me.destinazione & "\DB.s3db", "", True)
            Dim ds2 As New DataSet
            ' Output table bound to the grid; the Rows.Add calls below fill its five columns in
            ' this order.
            ds2.Tables.Add("Elenco")
            ds2.Tables("Elenco").Columns.Add("Codice")
            ds2.Tables("Elenco").Columns.Add("Commessa")
            ds2.Tables("Elenco").Columns.Add("Budget")
            ds2.Tables("Elenco").Columns.Add("Lavorato")
            ds2.Tables("Elenco").Columns.Add("Restante")
            Dim cont As Integer
            Dim totale2 As Integer
            Dim utenza, orario, orariosfori As String
            Dim dsc2 As DataSet
            Dim query4 As String
            Dim restante As Double
            ' cont sums one job's time across rows and is reset after that job's row is written.
            ' Example with job codes A, A, B: i=0 matches the next row and only adds its time; i=1
            ' differs from the next row, adds its time, then writes A; i=2 is the last row and
            ' writes B with its own time.
            For i = 0 To ds.Tables(0).Rows.Count - 1
                If ds.Tables(0).Rows(i).Item(11).ToString = "062004" Then
                    orario = ""
                End If
                ' The last row has no successor to compare with, so it always closes the current
                ' job here.
                If ds.Tables(0).Rows.Count - 1 = i Then
                    ' Quotes in the code are doubled so the value stays inside the SQL string
                    ' literal.
                    query4 = "Select * from commesse where codice = '" & ds.Tables(0).Rows(i).Item(11).ToString.Replace("'", "''") & "'"
                    dsc2 = New DataSet
                    dsc2 = GestioneDB.Seleziona(query4, Me.destinazione & "\DB.s3db", "", True)
                    ' With no matching commesse row, or with column 5 equal to "x", no output row
                    ' is written, and cont is still reset below, so that job's time is dropped.
                    If dsc2.Tables(0).Rows.Count = 0 Then
                        'commessa con codice vuoto
                    Else
                        If dsc2.Tables(0).Rows(0).Item(5).ToString = "x" Then
                            'commessa chiusa 
                        Else
                            ' An empty column 4 budget becomes "00", so the budget string still
                            ' takes the hours:minutes:seconds form built just below.
                            If dsc2.Tables(0).Rows(0).Item(4).ToString = "" Or dsc2.Tables(0).Rows(0).Item(4) Is Nothing Then
                                orario = "00"
                            Else
                                orario = dsc2.Tables(0).Rows(0).Item(4).ToString
                            End If
                            If ds.Tables(0).Rows(i).Item(9).ToString <> "" Then
                                ' Column 9 gets ":00" seconds appended before trasforma, e.g.
                                ' 02:30 becomes 02:30:00; an empty value adds nothing.
                                cont = cont + trasforma(ds.Tables(0).Rows(i).Item(9).ToString & ":00")

                            End If
                            ' Column 4 holds whole hours: a budget of 8 becomes 8:00:00, which is
                            ' both shown in the Budget column and passed to trasforma.
                            orario = orario & ":00:00"
                            ' restante goes negative when the summed time exceeds the budget, and
                            ' it is passed to ritrasforma as is.
                            restante = trasforma(orario) - cont


                            ' Codice takes column 11 and Commessa column 6 of the report row,
                            ' followed by budget, worked time and remaining time.
                            ds2.Tables("Elenco").Rows.Add(ds.Tables(0).Rows(i).Item(11).ToString, ds.Tables(0).Rows(i).Item(6).ToString, orario, ritrasforma(cont), ritrasforma(restante))
                        End If
                    End If
                    totale2 = 12222 ''sono arrivato alla fine dell'elenco 
                    cont = 0
                Else

                    ' Same job as the next row: only add this row's time and defer the output.
                    If ds.Tables(0).Rows(i).Item(11).ToString = ds.Tables(0).Rows(i + 1).Item(11).ToString Then


                        If ds.Tables(0).Rows(i).Item(9).ToString <> "" Then
                            cont = cont + trasforma(ds.Tables(0).Rows(i).Item(9).ToString & ":00")

                        End If
                    Else
                        ' Here the time is added before the lookup, whereas in the last-row branch
                        ' it is added only for an open job; either way it reaches restante.
                        If ds.Tables(0).Rows(i).Item(9).ToString <> "" Then
                            cont = cont + trasforma(ds.Tables(0).Rows(i).Item(9).ToString & ":00")

                        End If
                        query4 = "Select * from commesse where codice = '" & ds.Tables(0).Rows(i).Item(11).ToString.Replace("'", "''") & "'"
                        dsc2 = New DataSet
                        dsc2 = GestioneDB.Seleziona(query4, Me.destinazione & "\DB.s3db", "", True)
                        If dsc2.Tables(0).Rows.Count = 0 Then
                            'commessa con codice vuoto
                        Else
                            If dsc2.Tables(0).Rows(0).Item(5).ToString = "x" Then
                                'commessa chiusa 
                            Else

                                If dsc2.Tables(0).Rows(0).Item(4).ToString = "" Or dsc2.Tables(0).Rows(0).Item(4) Is Nothing Then
                                    orario = "00"
                                Else
                                    orario = dsc2.Tables(0).Rows(0).Item(4).ToString
                                End If

                                orario = orario & ":00:00"
                                restante = trasforma(orario) - cont


                                ds2.Tables("Elenco").Rows.Add(ds.Tables(0).Rows(i).Item(11).ToString, ds.Tables(0).Rows(i).Item(6).ToString, orario, ritrasforma(cont), ritrasforma(restante))
                            End If
                        End If



                        totale2 = 12223 ' sto passando ad un'altra commessa 
                        ' Starts the next job's sum from zero; without this each job would include
                        ' the hours of all earlier jobs.
                        cont = 0
                    End If
                End If

            Next


            ' Widths are set after AutoResizeColumns, so these fixed values replace the automatic
            ' sizing for all five columns.
            Me.DataGridView2.DataSource = ds2.Tables(0)
            Me.DataGridView2.AutoResizeColumns()
            Me.DataGridView2.Columns(0).Width = 60
            Me.DataGridView2.Columns(1).Width = 110
            Me.DataGridView2.Columns(2).Width = 80
            Me.DataGridView2.Columns(3).Width = 80
            Me.DataGridView2.Columns(4).Width = 80


        Catch ex As Exception

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Fills Me.listatotinout with one ";"-terminated entry per person whose latest stamp is "I".
    ''' Each entry is the name from column 2, then either " | " and the open job from CommesseInOut
    ''' column 2, or, with contimbratura set and no job event, "|" and the stamp time.
    ''' </summary>
    Function aggLista2(parametro As String) As String
        ' Today's date as dd/MM/yyyy, zero-padded by hand, with the day in questomese and the
        ' month in orademo; the LIKE prefix matches on locale and Data only find rows stored in
        ' this same format.
        Dim questomese As String = Now.Day
        Dim anno, datof As String

        Dim orademo As String = Now.Month
        Dim dataa, meseultimogiorno As String
        anno = Now.Year
        If questomese.Length = 1 Then questomese = "0" & questomese
        If orademo.Length = 1 Then orademo = "0" & orademo
        dataa = questomese & "/" & orademo & "/" & anno
        ' datof uses the same format for yesterday; taking month and year from Now.AddDays(-1)
        ' keeps it right on the first day of a month or year.
        Dim datao As Date = Now.AddDays(-1)
        Dim ultimogiornoprec As String = datao.Day
        meseultimogiorno = Now.AddDays(-1).Month
        Dim annoiersera As String = Now.AddDays(-1).Year

        If ultimogiornoprec.Length = 1 Then ultimogiornoprec = "0" & ultimogiornoprec
        If meseultimogiorno.Length = 1 Then meseultimogiorno = "0" & meseultimogiorno
        datof = ultimogiornoprec & "/" & meseultimogiorno & "/" & annoiersera
        Dim destinazione As String = Me.destinazione

        ' ORDER BY nome, locale puts a person's stamps in time order, so the last row before
        ' column 1 changes is taken as their latest stamp.
        Dim query4 As String = "Select * from timbrature where locale like '" & dataa & "%' order by nome asc, locale asc"
        Dim dsclienti As New DataSet

        dsclienti = GestioneDB.Seleziona(query4, destinazione & "\" & "inout.s3db", "")

        Dim stato2, statoprecedente, stringaJson, statocommessa As String
        Dim x As Int16
        stringaJson = ""
        Dim listatotinout As String = ""

        ' Only the last row of each person is examined; earlier rows of the same person only add
        ' their code to stringaJson.
        For x = 0 To dsclienti.Tables(0).Rows.Count - 1

            ' Every row's column 1 is added, duplicates included; the Turni pass searches this
            ' string to skip anyone with a stamp today.
            stringaJson = stringaJson & dsclienti.Tables(0).Rows(x).Item(1).ToString & ";"


            If x = dsclienti.Tables(0).Rows.Count - 1 Then

                If dsclienti.Tables(0).Rows(x).Item(4).ToString = "I" Then 'l'ultimo della lista si è messo in ingresso ed è ancora dentro
                    Dim dsCOM As New DataSet
                    ' Newest of today's job events first, so Rows(0) tells whether the person is
                    ' still inside a job.
                    dsCOM = GestioneDB.Seleziona("Select * from CommesseInOut where coddip = '" & dsclienti.Tables(0).Rows(x).Item(1).ToString.Replace("'", "''") & "' and Data like '" & dataa & "%' order by data desc", destinazione & "\" & "Inout.s3db", "")
                    If dsCOM.Tables(0).Rows.Count = 0 Then
                        If contimbratura Then
                            ' Substring(11) drops the "dd/MM/yyyy " prefix of column 6 and keeps
                            ' the time, e.g. "dd/MM/yyyy hh:mm:ss" gives "hh:mm:ss"; a value
                            ' shorter than 11 characters throws.
                            listatotinout = listatotinout & dsclienti.Tables(0).Rows(x).Item(2).ToString & "|" & dsclienti.Tables(0).Rows(x).Item(6).ToString.Substring(11) & ";"
                        Else
                            listatotinout = listatotinout & dsclienti.Tables(0).Rows(x).Item(2).ToString & ";"
                        End If

                    Else

                        ' Column 5 equal to "I" on the newest event means an open job, so its
                        ' column 2 is appended after " | "; otherwise the name is added alone.
                        If dsCOM.Tables(0).Rows(0).Item(5).ToString = "I" Then 'è entrato, senza uscire, in una commessa, lo mettiamo nella lista

                            listatotinout = listatotinout & dsclienti.Tables(0).Rows(x).Item(2).ToString & " | " & dsCOM.Tables(0).Rows(0).Item(2).ToString & ";"
                        Else


                            listatotinout = listatotinout & dsclienti.Tables(0).Rows(x).Item(2).ToString & ";"
                        End If
                    End If
                End If

            Else


                ' Comparing with the next row's code finds the person's last stamp; the final row
                ' has no successor and is handled in the branch above.
                stato2 = dsclienti.Tables(0).Rows(x + 1).Item(1).ToString

                If stato2 <> dsclienti.Tables(0).Rows(x).Item(1).ToString Then


                    'legge tutte le lista fino a che non trova un differente valore nel vettore



                    If dsclienti.Tables(0).Rows(x).Item(4).ToString = "I" Then 'si è messo in ingresso ed è ancora dentro
                        Dim dsCOM As New DataSet

                        dsCOM = GestioneDB.Seleziona("Select * from CommesseInOut where coddip = '" & dsclienti.Tables(0).Rows(x).Item(1).ToString.Replace("'", "''") & "' and Data like '" & dataa & "%' order by data desc", destinazione & "\" & "Inout.s3db", "")
                        If dsCOM.Tables(0).Rows.Count = 0 Then
                            If contimbratura Then
                                listatotinout = listatotinout & dsclienti.Tables(0).Rows(x).Item(2).ToString & "|" & dsclienti.Tables(0).Rows(x).Item(6).ToString.Substring(11) & ";"
                            Else
                                listatotinout = listatotinout & dsclienti.Tables(0).Rows(x).Item(2).ToString & ";"
                            End If
                        Else

                            If dsCOM.Tables(0).Rows(0).Item(5).ToString = "I" Then 'è entrato, senza uscire, in una commessa, lo mettiamo nella lista

                                listatotinout = listatotinout & dsclienti.Tables(0).Rows(x).Item(2).ToString & " | " & dsCOM.Tables(0).Rows(0).Item(2).ToString & ";"
                            Else


                                listatotinout = listatotinout & dsclienti.Tables(0).Rows(x).Item(2).ToString & ";"
                            End If
                        End If

                    End If
                End If
            End If
        Next

        ' With Turni set, people whose latest stamp is yesterday's "I" are also listed, covering
        ' shifts that cross midnight; anyone with a stamp today was already handled above.
        If Turni Then
            query4 = "Select * from timbrature where locale like '" & datof & "%' order by nome asc, locale asc"
            Dim dsclienti1 As New DataSet

            dsclienti1 = GestioneDB.Seleziona(query4, destinazione & "\" & "inout.s3db", "")

            ' The last-of-person test compares with the next row of dsclienti1, and that includes
            ' rows of people skipped because they are present today.
            For x = 0 To dsclienti1.Tables(0).Rows.Count - 1

                ' Not (... <> -1) means the code was not found. The ";" on both sides matches a
                ' whole entry only.
                If Not (";" & stringaJson).IndexOf(";" & dsclienti1.Tables(0).Rows(x).Item(1).ToString & ";") <> -1 Then 'se non trova la persona nella lista dei clienti in ingresso, vuol dire che  è già uscito

                    If x = dsclienti1.Tables(0).Rows.Count - 1 Then


                        If dsclienti1.Tables(0).Rows(x).Item(4).ToString = "I" Then 'l'ultimo della lista si è messo in ingresso ed è ancora dentro
                            Dim dsCOM As New DataSet
                            ' Unlike today's pass, the job lookup falls back to yesterday's
                            ' events, since the job may have started before midnight.
                            dsCOM = commesseDiOggiOIeri(dsclienti1.Tables(0).Rows(x).Item(1).ToString, dataa, datof)
                            If dsCOM.Tables(0).Rows.Count = 0 Then
                                If contimbratura Then
                                    listatotinout = listatotinout & dsclienti1.Tables(0).Rows(x).Item(2).ToString & "|" & dsclienti1.Tables(0).Rows(x).Item(6).ToString.Substring(11) & ";"
                                Else
                                    listatotinout = listatotinout & dsclienti1.Tables(0).Rows(x).Item(2).ToString & ";"
                                End If

                            Else

                                If dsCOM.Tables(0).Rows(0).Item(5).ToString = "I" Then 'è entrato, senza uscire, in una commessa, lo mettiamo nella lista

                                    listatotinout = listatotinout & dsclienti1.Tables(0).Rows(x).Item(2).ToString & " | " & dsCOM.Tables(0).Rows(0).Item(2).ToString & ";"
                                Else


                                    listatotinout = listatotinout & dsclienti1.Tables(0).Rows(x).Item(2).ToString & ";"
                                End If
                            End If
                        End If

                    Else


                        stato2 = dsclienti1.Tables(0).Rows(x + 1).Item(1).ToString

                        If stato2 <> dsclienti1.Tables(0).Rows(x).Item(1).ToString Then


                            'legge tutte le lista fino a che non trova un differente valore nel vettore


                            If dsclienti1.Tables(0).Rows(x).Item(4).ToString = "I" Then 'si è messo in ingresso ed è ancora dentro
                                Dim dsCOM1 As New DataSet
                                dsCOM1 = commesseDiOggiOIeri(dsclienti1.Tables(0).Rows(x).Item(1).ToString, dataa, datof)
                                If dsCOM1.Tables(0).Rows.Count = 0 Then
                                    If contimbratura Then
                                        listatotinout = listatotinout & dsclienti1.Tables(0).Rows(x).Item(2).ToString & "|" & dsclienti1.Tables(0).Rows(x).Item(6).ToString.Substring(11) & ";"
                                    Else
                                        listatotinout = listatotinout & dsclienti1.Tables(0).Rows(x).Item(2).ToString & ";"
                                    End If
                                Else

                                    If dsCOM1.Tables(0).Rows(0).Item(5).ToString = "I" Then 'è entrato, senza uscire, in una commessa, lo mettiamo nella lista

                                        listatotinout = listatotinout & dsclienti1.Tables(0).Rows(x).Item(2).ToString & " | " & dsCOM1.Tables(0).Rows(0).Item(2).ToString & ";"
                                    Else


                                        listatotinout = listatotinout & dsclienti1.Tables(0).Rows(x).Item(2).ToString & ";"
                                    End If
                                End If

                            End If
                        End If

                    End If
                End If

            Next

        End If

        ' The result goes to the form field; the returned empty string carries nothing.
        Me.listatotinout = listatotinout
        Return ""
    End Function

    ''' <summary>
    ''' The job events of coddip, newest first: today's (dataa), or yesterday's (datof) when today
    ''' has none. A job event holds no date of the stamp it follows, so today's job goes first.
    ''' </summary>
    Private Function commesseDiOggiOIeri(ByVal coddip As String, ByVal dataa As String, ByVal datof As String) As DataSet
        Dim ds As DataSet = Nothing
        For Each giorno In {dataa, datof}
            ' Only coddip is escaped; giorno comes from the numeric date strings built in
            ' aggLista2.
            ds = GestioneDB.Seleziona("Select * from CommesseInOut where coddip = '" & coddip.Replace("'", "''") & "' and Data like '" & giorno & "%' order by data desc", destinazione & "\" & "Inout.s3db", "")
            If ds.Tables(0).Rows.Count > 0 Then Exit For
        Next
        ' When neither day has events, the empty DataSet from yesterday's query is returned, so
        ' callers can test Rows.Count without a Nothing check.
        Return ds
    End Function


End Class
