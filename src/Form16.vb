' Shows one person's time stamps for the previous and the current month in a grid. On load the
' captions come from the shared XmlDoc. Then elencone finds the Elenco row whose Password matches
' the text typed in Form1.TextBox1, reads every daily CSV file of both months, and adds one grid
' row for each line whose first field is that row's code. calcola, trasforma, trasforma2 and
' ritrasforma convert between "hh:mm:ss" text and seconds to build each day's total. When
' Form1.opzioneX is "perxim", stamps are rounded to five-minute steps and the Note column gets
' text from InOut.s3db. Any non-arrow key starts Timer1, whose tick closes the form; closing
' clears the typed password and calls Form1.riparti.
Imports System.IO
Public Class Form16
    ''' <summary>
    ''' Runs however the form closes: by Button1, by Timer1 or by the window. Clearing
    ''' Form1.TextBox1 removes the password that elencone read, so the next listing needs a new
    ''' entry.
    ''' </summary>
    Private Sub Form16_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Form1.TextBox1.Text = ""
        Form1.riparti()
    End Sub

    ''' <summary>
    ''' The grid and the button are listed as well as the form, so keys still reach this handler
    ''' when either of them has focus. Arrow keys return early so the user can scroll the grid. Any
    ''' other key starts Timer1, and its first tick closes the form.
    ''' </summary>
    Private Sub Form16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown, DataGridView1.KeyDown, Button1.KeyDown

        If e.KeyCode = Keys.Up Then
            Return
        End If
        If e.KeyCode = Keys.Left Then
            Return
        End If
        If e.KeyCode = Keys.Right Then
            Return
        End If
        If e.KeyCode = Keys.Down Then
            Return
        End If
        Timer1.Start()

    End Sub
    
    ''' <summary>
    ''' Reads the nodes //root/&lt;form name&gt;/Me and /Button1. If a node is missing,
    ''' SelectSingleNode gives Nothing and InnerText throws. Nothing here catches that, so the error
    ''' reaches Form16_Load before elencone runs.
    ''' </summary>
    Private Sub GetLanguage()

        Me.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Me").InnerText.Trim()
        Button1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Button1").InnerText.Trim()

    End Sub

    ''' <summary>
    ''' Captions are set first, then the grid is filled. Focus goes to the grid last so the arrow
    ''' keys scroll it at once.
    ''' </summary>
    Private Sub Form16_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetLanguage()
        elencone()
        DataGridView1.Focus()
    End Sub
   
    ''' <summary>
    ''' Builds a DataTable row by row and binds it only at the end. An exception anywhere before the
    ''' binding shows the full exception text in a message box and leaves the grid without data.
    ''' </summary>
    Sub elencone()
        Try
            Dim e As DataSet
            Dim i As Short
            Dim j As String
            Dim k As String
            Dim ext As String
            Dim k1 As String
            Dim k2 As String
            Dim k4 As String
            Dim uscita As String
            Dim file As System.IO.StreamReader
            Dim line As String
            Dim arrA() As String
            Dim ni As Short
            Dim arrX() As String
            Dim cnt As Integer
            Dim p2 As DataSet
            Dim currentRowx As Integer
            'variabile usata x valorizzare le variabili di appoggio rSQL e rRic
            Dim vCN As Integer
            Dim stringasql As String
            Dim stringa As String
            Dim pathfile As String
            Dim pathfile1 As String
            Dim ni2 As Integer
            Dim cod As String
            Dim data As String
            Dim timb As String
            Dim xk As Integer
            Dim xk2 As Integer
            Dim xfm As Long
            Dim dekk1 As String
            Dim dekk2 As Boolean
            Dim stringa3 As String
            Dim ex2 As Exception
            Dim pathfile3 As String
            Dim file1 As System.IO.StreamReader
            Dim line1 As String
            Dim ni3 As Short
            Dim arrX1() As String
            Dim cnt1 As Integer
            Dim p3 As DataSet
            Dim currentRowx1 As Integer
            Dim stringasql1 As String
            Dim stringa1 As String
            Dim pathfile11 As String
            Dim ni4 As Integer
            Dim cod1 As String
            Dim data1 As String
            Dim timb1 As String
            Dim ex1 As Exception
            Dim destinaz As String = Form1.destinazione
            Dim y As String
            Dim left As String = ""
            Dim kker As Boolean
            Dim ex3 As Exception
            Dim primom As String
            Dim secondom As String
            Dim password As String
            ' primom is last month and secondom is this month, both padded to two digits: in March
            ' they are "02" and "03", and in January they are "12" and "01". Both folder paths
            ' below are built with the current year.
            kker = False
            i = 0
            primom = Today.AddMonths(-1).Month
            secondom = Today.Month()

            If secondom.Length = 1 Then secondom = "0" & secondom
            If primom.Length = 1 Then primom = "0" & primom

            Dim pippo As DataSet
            ' The typed text is upper-cased before the lookup. Single quotes are doubled so the
            ' value stays inside the SQL string literal.
            password = Form1.TextBox1.Text.ToUpper()
            pippo = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Password = '" & password.Replace("'", "''") & "'", Form1.destinazione & "\DB.s3db", "")

            ' Only exactly one matching row goes on. No match or several matches leave the grid
            ' empty and show no message.
            If pippo.Tables(0).Rows.Count = 1 Then
                ' Column 0 (codice) is compared with the first field of each CSV line. Column 1
                ' (coddip) is the value shown in the Nominativo column.
                Dim codice As String = pippo.Tables(0).Rows(0).Item(0).ToString
                Dim coddip As String = pippo.Tables(0).Rows(0).Item(1).ToString
                Dim lastdata As New DataTable
                Dim dst As DataSet = New DataSet

                ' The 15 columns match the 15 slots (0 to 14) of the row arrays built below: name,
                ' day, month, ten stamps, total and note.
                dst.DataSetName = "Elenco"

                dst.Tables.Add("Elenco")

                dst.Tables("Elenco").Columns.Add("Nominativo")
                dst.Tables("Elenco").Columns.Add("Giorno")
                dst.Tables("Elenco").Columns.Add("Mese")
                dst.Tables("Elenco").Columns.Add("Timbr. 1")
                dst.Tables("Elenco").Columns.Add("Timbr. 2")
                dst.Tables("Elenco").Columns.Add("Timbr. 3")
                dst.Tables("Elenco").Columns.Add("Timbr. 4")
                dst.Tables("Elenco").Columns.Add("Timbr. 5")
                dst.Tables("Elenco").Columns.Add("Timbr. 6")
                dst.Tables("Elenco").Columns.Add("Timbr. 7")
                dst.Tables("Elenco").Columns.Add("Timbr. 8")
                dst.Tables("Elenco").Columns.Add("Timbr. 9")
                dst.Tables("Elenco").Columns.Add("Timbr.10")
                dst.Tables("Elenco").Columns.Add("Totale")
                dst.Tables("Elenco").Columns.Add("Note")

                ' Days 1 to 31 are tried for every month, and files that don't exist are skipped.
                ' Short months need no special case. The path is
                ' destinaz\<year>-<month>\<day>.csv.
                i = 1
                Do Until i = 32
                    k = destinaz & System.IO.Path.DirectorySeparatorChar & Today.Year & "-" & primom & System.IO.Path.DirectorySeparatorChar & i & ".csv" 'file excel ricavato

                    If System.IO.File.Exists(k) = True Then

                        file = New System.IO.StreamReader(k)

                        line = ""
                        ' Reading ends at the first empty line or at the end of the stream. An
                        ' empty file makes ReadLine return Nothing, which compares equal to "" in
                        ' VB, so the loop exits before Split.
                        Do
                            line = file.ReadLine
                            If line = "" Then
                                Exit Do
                            End If
                            ' Field 0 is the person's code and fields 1 onward are that day's
                            ' stamps in order.
                            arrA = line.Split(";")
                            If arrA(0) = codice Then
                                ' Slots 3 to 12 are preset to "" so that missing stamps count as
                                ' absent in calcola. Slots 13 and 14 are filled later.
                                ReDim arrX(14)
                                arrX(0) = coddip
                                arrX(1) = i
                                arrX(2) = primom
                                arrX(3) = ""
                                arrX(4) = ""
                                arrX(5) = ""
                                arrX(6) = ""
                                arrX(7) = ""
                                arrX(8) = ""
                                arrX(9) = ""
                                arrX(10) = ""
                                arrX(11) = ""
                                arrX(12) = ""
                                ' Field n goes to slot n+2, so field 1 lands in "Timbr. 1". A line
                                ' with more than 12 fields writes past slot 14. That throws, and
                                ' the outer Catch ends the whole listing.
                                For ni = 1 To UBound(arrA)
                                    arrX(ni + 2) = arrA(ni)

                                Next
                                ' The total uses the stamps exactly as read from the file, seconds
                                ' included.
                                arrX(13) = calcola(False, False, arrX(3), arrX(4), arrX(5), arrX(6), arrX(7), arrX(8), arrX(9), arrX(10), arrX(11), arrX(12))
                                If Form1.opzioneX = "perxim" Then
                                    'XIM
                                    Try
                                        Dim sqlx As String = ""
                                        Dim day As String = ""
                                        Dim mon As String = ""
                                        Dim yea As String
                                        ' Day and month are padded so the LIKE pattern
                                        ' "dd/mm/yyyy%" matches Locale values that begin with that
                                        ' date. Column 7 of each match is joined with a trailing
                                        ' ";" into the Note slot. Any error leaves the note as it
                                        ' was.
                                        day = i
                                        If i = "27" Then
                                            yea = ""
                                        End If
                                        mon = primom
                                        If day.Length = 1 Then day = "0" & day
                                        If mon.Length = 1 Then mon = "0" & mon
                                        sqlx = "Select * from timbrature where coddip = '" & arrA(0).ToString.Replace("'", "''") & "' and Locale Like '" & day & "/" & mon & "/" & Today.Year & "%'"
                                        Dim pippot As New DataSet
                                        pippot = GestioneDB.Seleziona(sqlx, Form1.destinazione & "\InOut.s3db", "")
                                        y = ""
                                        For xk2 = 0 To pippot.Tables(0).Rows.Count - 1
                                            If pippot.Tables(0).Rows(xk2).Item(7).ToString <> "" Then
                                                y = y & pippot.Tables(0).Rows(xk2).Item(7).ToString & ";"
                                            End If

                                        Next
                                        arrX(14) = y
                                    Catch

                                    End Try

                                    ' arrZ is the rounded copy that is shown instead of arrX. Its
                                    ' stamp slots are preset to "" for the same reason as in arrX.
                                    Dim arrZ(14) As String
                                    arrZ(3) = ""
                                    arrZ(4) = ""
                                    arrZ(5) = ""
                                    arrZ(6) = ""
                                    arrZ(7) = ""
                                    arrZ(8) = ""
                                    arrZ(9) = ""
                                    arrZ(10) = ""
                                    arrZ(11) = ""
                                    arrZ(12) = ""
                                    Try
                                        arrZ(0) = arrX(0)
                                        arrZ(1) = arrX(1)
                                        arrZ(2) = arrX(2)
                                        ' Seconds are dropped before rounding: "08:03:41" becomes
                                        ' "08:03:00". The first stamp too short for Substring
                                        ' throws. That stamp and all later slots stay "" and slot
                                        ' 14 is not copied, which is why it is set again after the
                                        ' rounding loop.
                                        arrZ(3) = arrX(3).Substring(0, 5) & ":00"
                                        arrZ(4) = arrX(4).Substring(0, 5) & ":00"
                                        arrZ(5) = arrX(5).Substring(0, 5) & ":00"
                                        arrZ(6) = arrX(6).Substring(0, 5) & ":00"
                                        arrZ(7) = arrX(7).Substring(0, 5) & ":00"
                                        arrZ(8) = arrX(8).Substring(0, 5) & ":00"
                                        arrZ(9) = arrX(9).Substring(0, 5) & ":00"
                                        arrZ(10) = arrX(10).Substring(0, 5) & ":00"
                                        arrZ(11) = arrX(11).Substring(0, 5) & ":00"
                                        arrZ(12) = arrX(12).Substring(0, 5) & ":00"
                                        arrZ(14) = arrX(14)
                                    Catch ex As Exception

                                    End Try

                                    ' glit runs from 0 to 9 over slots 3 to 12. Even positions
                                    ' (the entries, which calcola subtracts) round up, and odd
                                    ' positions (the exits) round down. Example: entry 08:03:00 is
                                    ' 28980 s, 28980/300 = 96.6, rounded up to 97, giving 29100 or
                                    ' "08:05:00". Exit 17:04:00 is 61440 s, 204.8, rounded down to
                                    ' 204, giving "17:00:00". An empty slot makes trasforma2
                                    ' throw, and the Catch leaves it "".
                                    For xft = 3 To 12
                                        Try
                                            Dim glit = xft - 3
                                            Dim dek1 As String
                                            Dim dektor As Boolean
                                            Dim int1 As Short
                                            Dim goku As Long
                                            dek1 = OddOrEven(glit) 'verificare se pari o dispari
                                            dektor = True
                                            If dek1 <> "pari" Then dektor = False
                                            ' The rounding step is 5 minutes, so trasforma2 works
                                            ' in multiples of 300 seconds.
                                            int1 = CInt("05")
                                            goku = trasforma2(arrZ(xft), dektor, int1)
                                            arrZ(xft) = ritrasforma(goku)
                                        Catch s As Exception
                                            Dim ss As String
                                            ss = s.ToString()
                                        End Try
                                    Next
                                    
                                    ' The total is recomputed from the rounded stamps, so the
                                    ' shown total agrees with the shown stamps.
                                    arrZ(13) = calcola(False, False, arrZ(3), arrZ(4), arrZ(5), arrZ(6), arrZ(7), arrZ(8), arrZ(9), arrZ(10), arrZ(11), arrZ(12))
                                    arrZ(14) = arrX(14)
                                    ' The 15 strings fill the 15 columns in order.
                                    dst.Tables("Elenco").Rows.Add(arrZ)

                                Else
                                    dst.Tables("Elenco").Rows.Add(arrX)
                                End If

                            End If
                        Loop While file.EndOfStream = False
                        file.Close()
                    End If
                    i += 1
                Loop
                ' Same pass over the current month's folder, with secondom as the month.
                i = 1
                Do Until i = 32
                    k1 = destinaz & System.IO.Path.DirectorySeparatorChar & Today.Year & "-" & secondom & System.IO.Path.DirectorySeparatorChar & i & ".csv" 'file excel ricavato

                    If System.IO.File.Exists(k1) = True Then

                        Dim file2 As System.IO.StreamReader = New StreamReader(k1)
                        Dim line2 As String = ""
                        Do
                            line2 = file2.ReadLine
                            If line2 = "" Then
                                Exit Do
                            End If
                            Dim arrA2() As String = line2.Split(";")
                            If arrA2(0) = codice Then
                                Dim arrX2(14) As String
                                arrX2(0) = coddip
                                arrX2(1) = i
                                arrX2(2) = secondom
                                arrX2(3) = ""
                                arrX2(4) = ""
                                arrX2(5) = ""
                                arrX2(6) = ""
                                arrX2(7) = ""
                                arrX2(8) = ""
                                arrX2(9) = ""
                                arrX2(10) = ""
                                arrX2(11) = ""
                                arrX2(12) = ""
                                For ni3 = 1 To UBound(arrA2)
                                    arrX2(ni3 + 2) = arrA2(ni3)

                                Next
                                arrX2(13) = calcola(False, False, arrX2(3), arrX2(4), arrX2(5), arrX2(6), arrX2(7), arrX2(8), arrX2(9), arrX2(10), arrX2(11), arrX2(12))
                                ' calcola returns "" only when parsing a stamp throws. For this
                                ' month's rows that empty total is shown as "Errore".
                                If arrX2(13) = "" Then arrX2(13) = "Errore"
                                If Form1.opzioneX = "perxim" Then
                                    If arrX2(13).ToString <> "" Then
                                        Dim step1() As String = arrX2(13).Split(":")
                                        Dim min As String = "00"
                                        Dim ore As String
                                        Dim minu As String
                                        minu = step1(1).ToString
                                        ore = step1(0).ToString
                                        If CDbl(minu.Substring(1).ToString) < 5 And CDbl(minu.Substring(1).ToString) > 0 Then
                                            minu = minu.Substring(0, 1) & "0"
                                        ElseIf CDbl(minu.Substring(1).ToString) > 5 Then
                                            Dim minu1 As String
                                            minu1 = minu.Substring(0, 1)
                                            minu1 = minu1 + 1
                                            If minu1 >= 6 Then
                                                minu = "00"
                                                ore = ore + 1
                                            Else
                                                minu = minu1 & "0"
                                            End If
                                        End If
                                        Dim result As String = ore & ":" & minu & ":00"
                                        arrX2(13) = result
                                    End If
                                    Try
                                        Dim sqlx1 As String = ""
                                        Dim day2 As String = ""
                                        Dim mon2 As String = ""
                                        Dim y1 As String
                                        day2 = i
                                        mon2 = secondom
                                        If day2.Length = 1 Then day2 = "0" & day2
                                        If mon2.Length = 1 Then mon2 = "0" & mon2
                                        ' Same Note lookup as for last month, using this month's
                                        ' padded date.
                                        sqlx1 = "Select * from timbrature where coddip = '" & arrA2(0).ToString.Replace("'", "''") & "' and Locale Like '" & day2 & "/" & mon2 & "/" & Today.Year & "%'"
                                        Dim pippo2 As New DataSet
                                        pippo2 = GestioneDB.Seleziona(sqlx1, Form1.destinazione & "\InOut.s3db", "")
                                        y1 = ""
                                        For xk = 0 To pippo2.Tables(0).Rows.Count - 1
                                            If pippo2.Tables(0).Rows(xk).Item(7).ToString <> "" Then
                                                y1 = y1 & pippo2.Tables(0).Rows(xk).Item(7).ToString & ";"
                                            End If

                                        Next
                                        arrX2(14) = y1
                                    Catch

                                    End Try
                                    Dim arrZ1(14) As String
                                    arrZ1(3) = ""
                                    arrZ1(4) = ""
                                    arrZ1(5) = ""
                                    arrZ1(6) = ""
                                    arrZ1(7) = ""
                                    arrZ1(8) = ""
                                    arrZ1(9) = ""
                                    arrZ1(10) = ""
                                    arrZ1(11) = ""
                                    arrZ1(12) = ""
                                    ' Unlike the first loop, slot 14 is not copied in this Try; it
                                    ' is set from arrX2 after rounding.
                                    Try
                                        arrZ1(0) = arrX2(0)
                                        arrZ1(1) = arrX2(1)
                                        arrZ1(2) = arrX2(2)
                                        arrZ1(3) = arrX2(3).Substring(0, 5) & ":00"
                                        arrZ1(4) = arrX2(4).Substring(0, 5) & ":00"
                                        arrZ1(5) = arrX2(5).Substring(0, 5) & ":00"
                                        arrZ1(6) = arrX2(6).Substring(0, 5) & ":00"
                                        arrZ1(7) = arrX2(7).Substring(0, 5) & ":00"
                                        arrZ1(8) = arrX2(8).Substring(0, 5) & ":00"
                                        arrZ1(9) = arrX2(9).Substring(0, 5) & ":00"
                                        arrZ1(10) = arrX2(10).Substring(0, 5) & ":00"
                                        arrZ1(11) = arrX2(11).Substring(0, 5) & ":00"
                                        arrZ1(12) = arrX2(12).Substring(0, 5) & ":00"
                                    Catch ex As Exception

                                    End Try

                                    ' Same five-minute rounding as above: up for entries and down
                                    ' for exits, with empty slots left as "".
                                    For xft1 = 3 To 12
                                        Try
                                            Dim glit1 = xft1 - 3
                                            Dim dek3 As String
                                            Dim dektor1 As Boolean
                                            Dim int2 As Short
                                            Dim goku1 As Long
                                            dek3 = OddOrEven(glit1) 'verificare se pari o dispari
                                            dektor1 = True
                                            If dek3 <> "pari" Then dektor1 = False
                                            ''''calcolo
                                            int2 = CInt("05")
                                            goku1 = trasforma2(arrZ1(xft1), dektor1, int2)
                                            arrZ1(xft1) = ritrasforma(goku1)
                                        Catch s As Exception
                                            Dim ss As String
                                            ss = s.ToString()
                                        End Try
                                    Next
                                   
                                    ' As in the first loop, the shown total comes from the rounded
                                    ' stamps.
                                    arrZ1(13) = calcola(False, False, arrZ1(3), arrZ1(4), arrZ1(5), arrZ1(6), arrZ1(7), arrZ1(8), arrZ1(9), arrZ1(10), arrZ1(11), arrZ1(12))
                                    arrZ1(14) = arrX2(14)
                                    dst.Tables("Elenco").Rows.Add(arrZ1)
                                Else
                                    dst.Tables("Elenco").Rows.Add(arrX2)
                                End If

                            End If
                        Loop While file2.EndOfStream = False
                        file2.Close()

                    End If
                    i += 1
                Loop
                ' Columns 11 and 12 are "Timbr. 9" and "Timbr.10". With "perxim", only the first
                ' eight stamps are visible. Their values still count in the total.
                DataGridView1.DataSource = dst.Tables(0)
                If Form1.opzioneX = "perxim" Then
                    DataGridView1.Columns(11).Visible = False
                    DataGridView1.Columns(12).Visible = False
                End If
                ' Resizing after binding fits each column to its longest stamp or note.
                DataGridView1.AutoResizeColumns()

            End If


        Catch ex As Exception

            MsgBox(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Returns "pari" when TheNumber Mod 2 is 0 and "dispari" otherwise. A negative odd number
    ''' gives -1 from Mod, so it is also "dispari". elencone uses it on the stamp position to choose
    ''' the rounding direction.
    ''' </summary>
    Public Function OddOrEven(ByVal TheNumber As Long) As String

        Try

            If TheNumber Mod 2 = 0 Then
                Return "pari"
            Else
                Return "dispari"
            End If

        Catch ex As Exception
            Return "dispari"
        End Try

    End Function

    ''' <summary>
    ''' Closing here goes through Form16_FormClosing like every other way of closing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping the timer first makes the tick act only once, even if Close is slow.
        Timer1.Stop()
        Me.Close()
    End Sub
    ''' <summary>
    ''' The even stamps (t2, t4, ..., t10) are added and the odd stamps (t1, t3, ..., t9) are
    ''' subtracted, so the result is the sum of each exit minus the entry before it. Example: 08:00,
    ''' 12:00, 13:00 and 17:00 give 43200 - 28800 + 61200 - 46800 = 28800, shown as "08:00:00". With
    ''' no stamps the count is 0 and even, so the result is "00:00:00". A stamp that trasforma can't
    ''' parse makes the result "". The parity test uses Form1.OddOrEven.
    ''' </summary>
    Public Function calcola(ByVal arrTot As Boolean, ByVal arrotonda As Boolean, ByVal t1 As String, ByVal t2 As String, ByVal t3 As String, ByVal t4 As String, ByVal t5 As String, ByVal t6 As String, ByVal t7 As String, ByVal t8 As String, ByVal t9 As String, ByVal t10 As String) As String
        Try
            Dim conta As Short = 0
            Dim tot As Integer = 0
            If t2 <> "" Then
                tot = tot + trasforma(t2)
                conta = conta + 1
            End If
            If t4 <> "" Then
                tot = tot + trasforma(t4)
                conta = conta + 1
            End If
            If t6 <> "" Then
                tot = tot + trasforma(t6)
                conta = conta + 1
            End If
            If t8 <> "" Then
                tot = tot + trasforma(t8)
                conta = conta + 1
            End If
            If t10 <> "" Then
                tot = tot + trasforma(t10)
                conta = conta + 1
            End If
            If t1 <> "" Then
                tot = tot - trasforma(t1)
                conta = conta + 1
            End If
            If t3 <> "" Then
                tot = tot - trasforma(t3)
                conta = conta + 1
            End If
            If t5 <> "" Then
                tot = tot - trasforma(t5)
                conta = conta + 1
            End If
            If t7 <> "" Then
                tot = tot - trasforma(t7)
                conta = conta + 1
            End If
            If t9 <> "" Then
                tot = tot - trasforma(t9)
                conta = conta + 1
            End If
            ' An odd number of stamps leaves one of them unmatched, so the total is "0". This is
            ' checked first, so a day with only an entry never gives a time.
            If Form1.OddOrEven(conta) <> "pari" Then
                Return "0"
            End If
            ' A negative sum is taken as crossing midnight and one day (86400 s) is added. For
            ' example, in at 22:00 and out at 06:00 gives 21600 - 79200 + 86400 = 28800, shown as
            ' "08:00:00".
            If tot < 0 Then
                tot = tot + 86400
            End If
            Return ritrasforma(tot)

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Converts a stamp to seconds since midnight. It splits on ":" when present and on "."
    ''' otherwise, so "08.30.15" works too and gives 28800 + 1800 + 15 = 30615. Exactly three parts
    ''' are needed: "08:30" has no a(2) and throws. Text parts are turned into numbers by implicit
    ''' conversion.
    ''' </summary>
    Public Function trasforma(ByVal ora As String) As Integer
        Dim tot As Integer
        Dim a() As String
        If ora.IndexOf(":") = -1 Then
            a = ora.Split(".")
        Else
            a = ora.Split(":")
        End If
        tot = a(0) * 60 * 60
        tot = tot + a(1) * 60
        tot = tot + a(2)
        Return tot
    End Function
    ''' <summary>
    ''' Parses like trasforma, then divides by the step (minuti * 60 seconds). It takes the ceiling
    ''' when eccesso is True and the floor otherwise, then multiplies back. A time already on a
    ''' step, such as 08:05:00 with step 5, comes back unchanged. The Double result is converted to
    ''' Integer on return.
    ''' </summary>
    Public Function trasforma2(ByVal ora As String, ByVal eccesso As Boolean, ByVal minuti As Short) As Integer
        Dim a() As String
        If ora.IndexOf(":") = -1 Then
            a = ora.Split(".")
        Else
            a = ora.Split(":")
        End If
        Dim nuovormnt As Double
        nuovormnt = a(0) * 60 * 60
        nuovormnt = nuovormnt + (a(1) * 60)
        nuovormnt = nuovormnt + a(2)
        If eccesso = True Then
            nuovormnt = nuovormnt / (minuti * 60)
            nuovormnt = Math.Ceiling(nuovormnt)
        Else
            nuovormnt = nuovormnt / (minuti * 60)
            nuovormnt = Math.Floor(nuovormnt)
        End If


        nuovormnt = nuovormnt * minuti * 60

        Return nuovormnt

    End Function
    ''' <summary>
    ''' Splits a second count into hours, minutes and seconds by truncating division, then pads each
    ''' part to two digits. Example: 28980 gives 8 h, leaving 180 s, which is 3 min and 0 s, so
    ''' "08:03:00". Hours don't wrap at 24: 90000 gives "25:00:00".
    ''' </summary>
    Public Function ritrasforma(ByVal ora As Integer) As String
        Dim ore As String
        Dim minuti As String
        Dim secondi As String
        ore = Math.Truncate(ora / 3600)
        ora = ora - 3600 * CInt(ore)
        minuti = Math.Truncate(ora / 60)
        ora = ora - 60 * CInt(minuti)
        secondi = ora
        If secondi.Length = 1 Then secondi = "0" & secondi
        If minuti.Length = 1 Then minuti = "0" & minuti
        If ore.Length = 1 Then ore = "0" & ore
        Return ore & ":" & minuti & ":" & secondi
    End Function
End Class
