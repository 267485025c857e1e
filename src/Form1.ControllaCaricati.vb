' Finds clock-in records kept in the local InOut.s3db database that are missing from the
' Timbrature table on SQL Server and sends them again, and refreshes a grid of who is currently in
' and on which job. ControlliamoBene reads the date of the last complete run from contollodati.txt
' and loads the server records for this device's InOutID from that date to yesterday. It then
' checks recent local rows one by one against them through DataView filters. Missing rows are
' appended to ElencoNoncaricate.csv and joined into one payload, which is passed to
' NuovoCaricamento and also posted as a form to a web page. Errors go to Errori.s3db under both
' the application folder and destinazione. AggiornaGridview2 reads the people list from db.s3db
' and today's punches and job entries from inout.s3db.
Imports Tinkerforge
Imports System.IO
Imports System.Text
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports System.Net
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports System.Drawing
Imports System.CodeDom.Compiler
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.Data
Imports System.Speech
Imports System.Speech.Synthesis
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compares local punches with the server copy and re-sends the ones the server lacks; the
    ''' returned string is always empty, and the value is Nothing when the block file makes it exit
    ''' early.
    ''' </summary>
    Function ControlliamoBene(ByVal parametro As String) As String
        'SE esiste file con nome bloccaricarica.txt esce
        If File.Exists(Application.StartupPath & "\bloccaricarica.txt") Then
            ' Exit Function with no value set makes the function return Nothing, and the run date
            ' is not touched.
            Exit Function
        End If
        Dim conn As New Data.SqlClient.SqlConnection
        Dim StringaConnessione As String = stringadiconnessione
        conn.ConnectionString = StringaConnessione
        Dim Pubblicazioni As String
        Pubblicazioni = ""
        Dim stringadipubb As String = ""
        Dim salvaData As Boolean = False


        Try
            conn.Open()
            Dim Cookie As String = ""
            Dim Identificativo As String = ""
            ' InOutID serves as the Cookie filter on the server query, as the Cookie in every row
            ' filter, and as the company ID in both uploads.
            Cookie = InOutID
            Pubblicazioni = Cookie
            Dim command As New Data.SqlClient.SqlCommand
            Dim datatemp As Date = Today.Date.AddDays(-1)

            Dim datatempultima As Date = Today.Date.AddDays(-1)
            Dim datatempprimo As Date = Today.Date.AddDays(-31)
            ' This file holds the date of the last complete run. If it already holds today's
            ' date, the check and the upload are skipped for the rest of the day. CDate runs
            ' before that test, so content that is not a date goes to the Catch below and the
            ' file is not rewritten. Today's date is written at the end, only once the server
            ' was read and the missing records, if any, were sent.
            If File.Exists(destinazione & "\contollodati.txt") Then
                Dim a As StreamReader = New StreamReader(destinazione & "\contollodati.txt")

                Dim pippo As String
                pippo = a.ReadLine
                a.Close()
                datatempprimo = CDate(pippo)
                If pippo = Today.Date.ToString Then
                    Exit Try
                Else
                    salvaData = True
                End If
            Else

                salvaData = True
                ' With no run file, the range starts at a fixed earliest date, and salvaData is
                ' set so the date is saved after a successful run.
                datatempprimo = "01/01/2014"
            End If

            Dim annofine As String = datatempprimo.Year
            Dim annoultima As String = datatempultima.Year
            Dim meseinizio As String = datatempprimo.Month
            Dim meseultima As String = datatempultima.Month

            Dim GiornoInizio As String = datatempprimo.Day
            Dim GiornoFinale As String = datatempultima.Day
            ' Day and month are padded to two digits so the parts form yyyyMMdd; for example month
            ' 3 and day 5 give "0305".
            If GiornoInizio.Length() = 1 Then
                GiornoInizio = "0" & GiornoInizio
            End If
            If GiornoFinale.Length() = 1 Then
                GiornoFinale = "0" & GiornoFinale
            End If
            If meseinizio.Length() = 1 Then
                meseinizio = "0" & meseinizio
            End If

            If meseultima.Length() = 1 Then
                meseultima = "0" & meseultima
            End If

            Dim DataPartenza As String = annofine & meseinizio & GiornoInizio & " 00:00:00.111"
            ' The range runs from the saved date to the end of yesterday; .997 is the last value a
            ' SQL Server datetime can hold within a second, so the whole last day is covered.
            Dim datafine As String = annoultima & meseultima & GiornoFinale & " 23:59:59.997"
            Dim query As String = "SELECT * FROM dbo.Timbrature WHERE Cookie = @Cookie And Date BETWEEN @DataPartenza AND @DataFine order by date"
            Dim cmd As New System.Data.SqlClient.SqlDataAdapter(query, conn)
            cmd.SelectCommand.Parameters.AddWithValue("@Cookie", If(Cookie, ""))
            cmd.SelectCommand.Parameters.AddWithValue("@DataPartenza", DataPartenza)
            cmd.SelectCommand.Parameters.AddWithValue("@DataFine", datafine)
            Dim Ds As New DataSet
            cmd.Fill(Ds)
            Dim QUERYLocale As String = ""
            ' datatemp and datatempultima are both set to yesterday, so this branch, which limits
            ' the local read, is the one normally taken.
            If datatemp = datatempultima Then
                QUERYLocale = "SELECT ID FROM Timbrature Order by ID DESC"
                Dim ultimoIDScaricato As Integer = 0
                Try
                    Dim RISULTATO As DataSet = GestioneDB.Seleziona(QUERYLocale, destinazione & "\InOut.s3db", "", True)

                    ultimoIDScaricato = RISULTATO.Tables(0).Rows(0).Item(0)
                    ' Only roughly the last 3000 local IDs are read: a top ID of 5200 reads from
                    ' 2200, and a top ID of 2500 gives 0, so every row is read. An empty table
                    ' throws on Rows(0) and the Catch leaves 0.
                    If ultimoIDScaricato > 3000 Then
                        ultimoIDScaricato = ultimoIDScaricato - 3000
                    Else
                        ultimoIDScaricato = 0
                    End If
                Catch ex As Exception

                End Try
                QUERYLocale = "SELECT * FROM Timbrature WHERE ID >= " & ultimoIDScaricato & " Order by ID"
            Else
                QUERYLocale = "SELECT * FROM Timbrature Order by ID"
            End If


            Dim RISULTATOLocale As DataSet = GestioneDB.Seleziona(QUERYLocale, destinazione & "\InOut.s3db", "", True)


            Dim ID As Integer
            Dim IDLoc As Integer
            ' Finds the index of the first local row dated on or after the range start; later rows
            ' are the only ones compared with the server.
            For IDLoc = 0 To RISULTATOLocale.Tables(0).Rows.Count - 1
                Try
                    Dim strLocale As String = RISULTATOLocale.Tables(0).Rows(IDLoc).Item(6).ToString
                    Dim SiamoaPostoData() As String = strLocale.Split(" ")
                    ' Item 6 is read as day/month/year text; parts "3", "7" and a year become year
                    ' & "07" & "03", a yyyyMMdd number that can be compared with the start.
                    Dim SiamoaPostoData2() As String = SiamoaPostoData(0).Split("/")
                    Dim strData As String = SiamoaPostoData2(2)
                    If SiamoaPostoData2(1).Length = 1 Then
                        strData &= "0" & SiamoaPostoData2(1)
                    Else
                        strData &= SiamoaPostoData2(1)
                    End If
                    If SiamoaPostoData2(0).Length = 1 Then
                        strData &= "0" & SiamoaPostoData2(0)
                    Else
                        strData &= SiamoaPostoData2(0)
                    End If
                    ' ID is set before the test, so the loop leaves it at the first row that
                    ' passes. A row whose date text fails to parse is skipped by the empty Catch.
                    ID = IDLoc
                    If CInt(strData) >= CInt(annofine & meseinizio & GiornoInizio) Then
                        Exit For
                    End If
                Catch
                End Try

            Next

            ' The file is opened in append mode, and each run first writes a line with today's
            ' date so its entries can be told apart from earlier runs.
            Dim ScriviFileBackup As New IO.StreamWriter(destinazione & "\ElencoNoncaricate.csv", True)
            ScriviFileBackup.WriteLine(Date.Today.Date.ToString)
            Dim erroreRegistrato As Boolean = False
            Try

            For valore As Integer = ID To RISULTATOLocale.Tables(0).Rows.Count - 1
                Dim datausatime As Date = RISULTATOLocale.Tables(0).Rows(valore).Item(6)

                ' Single quotes in the code and name are doubled so the DataView filter expression
                ' stays valid; Item 1 is matched to Code_ID, Item 2 to Full_Name and Item 6 to
                ' Date.
                Dim strFiltro As String = "Code_ID = '" & RISULTATOLocale.Tables(0).Rows(valore).Item(1).ToString.Replace("'", "''") & "' And Full_Name = '" & RISULTATOLocale.Tables(0).Rows(valore).Item(2).Replace("'", "''") & "' And Date = '" & RISULTATOLocale.Tables(0).Rows(valore).Item(6) & "' And Cookie ='" & Cookie & "'"
                Dim objRowView As New DataView
                objRowView.Table = Ds.Tables(0)
                objRowView.RowFilter = strFiltro
                Try
                    ' Exactly one server match means the record is present; zero or several
                    ' matches lead to a second try with the Item 5 date before the row counts as
                    ' missing.
                    If objRowView.Count = 1 Then
                    Else
                        strFiltro = "Code_ID = '" & RISULTATOLocale.Tables(0).Rows(valore).Item(1).ToString.Replace("'", "''") & "' And Full_Name = '" & RISULTATOLocale.Tables(0).Rows(valore).Item(2).Replace("'", "''") & "' And Date = '" & RISULTATOLocale.Tables(0).Rows(valore).Item(5) & "' And Cookie ='" & Cookie & "'"
                        objRowView = New DataView
                        objRowView.Table = Ds.Tables(0)
                        objRowView.RowFilter = strFiltro
                        If objRowView.Count = 1 Then
                        Else
                            ' Each missing record becomes semicolon-separated fields ending in a
                            ' comma, with dots in the time turned into colons and the site from
                            ' sedeinoutsalvata inserted as the sixth field.
                            stringadipubb = stringadipubb & RISULTATOLocale.Tables(0).Rows(valore).Item(1) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(2) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(3) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(4) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(6).ToString().Replace(".", ":") & ";" & sedeinoutsalvata & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(7).ToString() & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(8).ToString() & ","
                            ScriviFileBackup.WriteLine(RISULTATOLocale.Tables(0).Rows(valore).Item(0) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(1) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(2) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(3) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(4) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(6) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(7) & ";" & RISULTATOLocale.Tables(0).Rows(valore).Item(8))
                        End If
                    End If

                Catch ex As Exception
                    Dim errore1 As String = ex.ToString
                    ' Only the first failing record of a run is logged.
                    If Not erroreRegistrato Then
                        erroreRegistrato = True
                        Dim rigaSqlRecord As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', 'Errore sub controlliamobene', '" & errore1.Replace("'", "''") & "');"
                        GestioneDB.Aggiorna(rigaSqlRecord, Application.StartupPath & "\Errori.s3db", "")
                        GestioneDB.Aggiorna(rigaSqlRecord, destinazione & "\Errori.s3db", "")
                    End If
                End Try
            Next
            Finally
                ScriviFileBackup.Close()
            End Try
            command.Dispose()
        Catch ex As Exception
            ' Any failure in the read or compare stage clears salvaData, so the run date is not
            ' moved on and the next call scans the same range again.
            salvaData = False
            Dim Data As String = "Errore sub controlliamobene"
            Dim Categoria As String = "Errore sub controlliamobene"
            Dim rigaSql As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & Categoria.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
            GestioneDB.Aggiorna(rigaSql, Application.StartupPath & "\Errori.s3db", "")
            GestioneDB.Aggiorna(rigaSql, destinazione & "\Errori.s3db", "")
        End Try
        Try
            conn.Close()
        Catch ex As Exception
        End Try
        conn = Nothing
        ' Uploads happen only when at least one missing record was collected.
        If Not stringadipubb = "" Then

            ' The "*" marks the end of the record list in both uploads.
            stringadipubb = stringadipubb & "*"


            Dim quality As String = ""
            ' The reply from NuovoCaricamento is kept in quality and split into lines at the end
            ' of this block.
            quality = NuovoCaricamento(InOutID, stringadipubb)
            Try
                Dim enroll As String() = quality.Split(vbCrLf)
            Catch
            End Try

            ' The payload is passed through CampoDelModulo before it is placed in the timbrature
            ' form field next to IDAzienda.
            stringadipubb = "IDAzienda=" & InOutID & "&timbrature=" & CampoDelModulo(stringadipubb)
            Dim url As String = "https://www.timbrature-online.example/it/RilVirTest2.aspx"
            ' Turning off Expect100Continue makes the POST send its body without first waiting for
            ' a 100-Continue reply.
            ServicePointManager.Expect100Continue = False
            Dim req As WebRequest = WebRequest.Create(url)
            req.Method = "POST"
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(stringadipubb)
            req.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength is the UTF-8 byte count, which can exceed the character count when
            ' names hold accented letters.
            req.ContentLength = bytes.Length
            Try
                Dim os As Stream = req.GetRequestStream()
                os.Write(bytes, 0, bytes.Length)
                os.Close()
            Catch ex As Exception
                Dim trace As New StackTrace(ex, True)
                req.Abort()
                Dim errore As String = "2 Aggiornamento controlliamobene"
                Dim rigaSql As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & errore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                GestioneDB.Aggiorna(rigaSql, Application.StartupPath & "\Errori.s3db", "")
                GestioneDB.Aggiorna(rigaSql, destinazione & "\Errori.s3db", "")
                ' The CSV is already written at this point. Records still missing are found again
                ' on the next run, because the stored run date is not moved on.
                Exit Function
            End Try
            Dim resp As System.Net.WebResponse
            Try
                resp = req.GetResponse()
            Catch ex As WebException
                ' Closing the error response frees its connection before the failure is logged and
                ' the function exits without saving the run date.
                If ex.Response IsNot Nothing Then ex.Response.Close()
                Dim trace As New StackTrace(ex, True)
                Dim errore As String = "3 Aggiornamento controlliamobene"
                Dim rigaSql As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & errore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                GestioneDB.Aggiorna(rigaSql, Application.StartupPath & "\Errori.s3db", "")
                GestioneDB.Aggiorna(rigaSql, destinazione & "\Errori.s3db", "")
                Exit Function
            End Try
            Dim rp As String
            Try
                Dim os As Stream = resp.GetResponseStream()
                Dim ostr As New StreamReader(os)
                Dim swa As String = ostr.ReadToEnd()
                Dim enroll As String() = quality.Split(vbCrLf)
                ostr.Close()
                os.Close()
                resp.Close()
                rp = swa
            Catch ex As Exception
                ' If reading the reply fails, salvaData is cleared, but the code still goes on to
                ' parse quality below.
                salvaData = False
                Dim trace As New StackTrace(ex, True)
                Dim errore As String = "4 Aggiornamento controlliamobene"
                Dim rigaSql As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & errore.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
                GestioneDB.Aggiorna(rigaSql, Application.StartupPath & "\Errori.s3db", "")
                GestioneDB.Aggiorna(rigaSql, destinazione & "\Errori.s3db", "")
            Finally
                resp.Close()
            End Try

            ' In the first line of the NuovoCaricamento reply, each comma-separated entry after
            ' the first is split on semicolons, and the scan stops at the first entry that has no
            ' semicolon.
            Dim linee As String() = quality.Split(vbCrLf)

            Dim lineaelenco As String() = linee(0).Split(",")
            For IDelenco As Int16 = 1 To UBound(lineaelenco)
                If lineaelenco(IDelenco).IndexOf(";") = -1 Then
                    Exit For
                End If
                Dim datilinea As String = lineaelenco(IDelenco)
                Dim linedata() As String = datilinea.Split(";")
            Next
        End If

        ' The run date is rewritten only if no stage cleared salvaData and the early same-day exit
        ' was not taken.
        If salvaData Then
            Dim ScriviFileContatore As New IO.StreamWriter(destinazione & "\contollodati.txt", False)
            ScriviFileContatore.WriteLine(Date.Today.Date.ToString)
            ScriviFileContatore.Close()
        End If
        Return ""
    End Function
    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        ' suPerson2 stays set after the dialog closes, since nothing here resets it.
        suPerson2 = True
        Form56.ShowDialog()
    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView1 with one row per person whose latest punch today is an entry, showing
    ''' the count of their latest consecutive job entries and that job.
    ''' </summary>
    Sub AggiornaGridview2()
        Try

        Dim DataTable2 As New DataTable
        Dim DS3 As New DataSet
        DS3.DataSetName = "Elenco"
        DS3.Tables.Add("Elenco")
        DS3.Tables("Elenco").Columns.Add("QTA")
        DS3.Tables("Elenco").Columns.Add("Nominativo")
        DS3.Tables("Elenco").Columns.Add("Commessa")
        Dim arrayDaInserire(2) As String
        Dim DataPartenza As String = ""
        ' datacompleta of today is used as a LIKE prefix, so only rows whose Locale or Data text
        ' begins with today's value match.
        DataPartenza = datacompleta(Today())
        Dim DS2 As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] order by Nominativo", destinazione & "\db.s3db", "")
        Dim DataPartenzaPreRow As String = ""
        DataPartenzaPreRow = datacompleta(Today().AddDays(-1))
        Dim RigaElencociclo As Int16
        For RigaElencociclo = 0 To DS2.Tables(0).Rows.Count() - 1
            Dim nominativo As String
            nominativo = DS2.Tables(0).Rows(RigaElencociclo).Item(1)
            Dim VaccaRapina As Int16 = 0
            Dim Commessa As String = ""
            ' Punches are sorted newest first, so row 0 is the person's latest punch today and its
            ' Item 4 tells entry ("I") from exit.
            Dim DS As DataSet = GestioneDB.Seleziona("SELECT * FROM [Timbrature] WHERE Locale like '" & DataPartenza & "%' AND CodDip = '" & DS2.Tables(0).Rows(RigaElencociclo).Item(0).ToString.Replace("'", "''") & "' order by locale DESC", destinazione & "\inout.s3db", "")
            Try
                If DS.Tables(0).Rows.Count > 0 Then
                    If DS.Tables(0).Rows(0).Item(4).ToString = "I" Then
                        Dim DS22 As DataSet = GestioneDB.Seleziona("SELECT * FROM [CommesseInOut] WHERE Data like '" & DataPartenza & "%' AND CodDip = '" & DS2.Tables(0).Rows(RigaElencociclo).Item(0).ToString.Replace("'", "''") & "' AND IO = 'I' order by Data DESC", destinazione & "\inout.s3db", "")
                        If DS22.Tables(0).Rows.Count > 0 Then
                            Commessa = DS22.Tables(0).Rows(0).Item(2).ToString
                            VaccaRapina = 1
                            ' Counts how many of the newest job entries share the latest job: jobs
                            ' A, A, B newest first give QTA 2 and job A. The count stops at the
                            ' first different job.
                            For RigaElencociclo2 As Integer = 1 To DS22.Tables(0).Rows.Count() - 1
                                If Commessa = DS22.Tables(0).Rows(RigaElencociclo2).Item(2).ToString Then
                                    VaccaRapina = VaccaRapina + 1
                                Else
                                    Exit For
                                End If
                            Next
                        End If
                        ' A person who is in but has no job entry today is still listed, with QTA
                        ' 0 and an empty job.
                        arrayDaInserire(0) = VaccaRapina
                        arrayDaInserire(1) = nominativo
                        arrayDaInserire(2) = Commessa
                        DS3.Tables("Elenco").Rows.Add(arrayDaInserire)
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
        ' The rows are re-sorted by name through a DataView and copied into a new table bound to
        ' the grid.
        Dim dv As New DataView(DS3.Tables("Elenco"))
        dv.Sort = "Nominativo ASC"
        DataTable2 = dv.ToTable

        DataGridView1.DataSource = DataTable2
        DataGridView1.AutoResizeColumns()

        For CiclaItem As Int16 = 0 To DataGridView1.Rows.Count() - 1
            If Not DataGridView1.Rows(CiclaItem).Cells(2).Value.ToString = "" Then

                ' Only people with a job are shown in red.
                DataGridView1.Rows(CiclaItem).Cells(2).Style.ForeColor = Color.Red
            End If
        Next
        ' With an empty grid Rows(0) throws and the outer Catch ends the sub silently, but the
        ' grid is already bound by then.
        DataGridView1.Rows(0).Selected = False
        Catch ex As Exception

        End Try
    End Sub

End Class
