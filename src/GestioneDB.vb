' Helper for the program's SQLite files (DB.s3db, InOut.s3db, Errori.s3db, ...).
' Every call opens its own connection, so it can be used from the worker threads too.
Module GestioneDB

    ' The callers build the paths with backslashes and write the file names in either case
    ' (DB.s3db, db.s3db); SQLite opens the file natively, so on a system whose separator is "/"
    ' the path is turned into that and an existing file is found whatever its case.
    Public Function percorsoLocale(ByVal percorsoDb As String) As String
        If System.IO.Path.DirectorySeparatorChar = "\"c Then Return percorsoDb
        percorsoDb = percorsoDb.Replace("\", "/")
        Dim cartella As String = System.IO.Path.GetDirectoryName(percorsoDb)
        If Not System.IO.File.Exists(percorsoDb) AndAlso System.IO.Directory.Exists(cartella) Then
            For Each f In System.IO.Directory.GetFiles(cartella)
                If String.Equals(System.IO.Path.GetFileName(f), System.IO.Path.GetFileName(percorsoDb), StringComparison.OrdinalIgnoreCase) Then Return f
            Next
        End If
        Return percorsoDb
    End Function

    ' A data file that does not exist yet is created with the tables of Schema\<name>.sql, the
    ' ones that the program reads and no code creates.
    Private Function connessione(ByVal percorsoDb As String, ByVal password As String) As System.Data.SQLite.SQLiteConnection
        Dim percorso As String = percorsoLocale(percorsoDb)
        Dim nuovo As Boolean = Not System.IO.File.Exists(percorso)
        Dim stringa As String = "Data Source=" & percorso & ";Version=3;"
        If password <> "" Then stringa &= "Password=" & password & ";"
        Dim conn As New System.Data.SQLite.SQLiteConnection(stringa)
        conn.Open()
        Dim schema As String = Application.StartupPath & "\Schema\" & System.IO.Path.GetFileNameWithoutExtension(percorso) & ".sql"
        If nuovo AndAlso System.IO.File.Exists(schema) Then
            Using cmd As New System.Data.SQLite.SQLiteCommand(System.IO.File.ReadAllText(schema), conn)
                cmd.ExecuteNonQuery()
            End Using
        End If
        Return conn
    End Function

    ' Values, where given, go in as the parameters @p0, @p1, ... in their order.
    Private Function comando(ByVal sql As String, ByVal conn As System.Data.SQLite.SQLiteConnection, ByVal valori() As Object) As System.Data.SQLite.SQLiteCommand
        Dim cmd As New System.Data.SQLite.SQLiteCommand(sql, conn)
        For i = 0 To valori.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valori(i))
        Next
        Return cmd
    End Function

    Private Function riempi(ByVal sql As String, ByVal percorsoDb As String, ByVal password As String, ByVal valori() As Object) As DataSet
        Dim ds As New DataSet
        Try
            Using conn = connessione(percorsoDb, password)
                Using da As New System.Data.SQLite.SQLiteDataAdapter(comando(sql, conn, valori))
                    da.Fill(ds)
                End Using
            End Using
        Catch ex As Exception
            ds = New DataSet
        End Try
        Return ds
    End Function

    ' Gives the rows changed.
    Private Function esegui(ByVal sql As String, ByVal percorsoDb As String, ByVal password As String, ByVal valori() As Object) As Integer
        Using conn = connessione(percorsoDb, password)
            Using cmd = comando(sql, conn, valori)
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    ' Runs a query and gives its rows in Tables(0); on any error an empty DataSet (no tables).
    Public Function Seleziona(ByVal sql As String, ByVal percorsoDb As String, ByVal password As String, Optional ByVal opzione As Boolean = False) As DataSet
        Return riempi(sql, percorsoDb, password, New Object() {})
    End Function

    Public Function SelezionaP(ByVal sql As String, ByVal percorsoDb As String, ByVal ParamArray valori() As Object) As DataSet
        Return riempi(sql, percorsoDb, "", valori)
    End Function

    ' Runs a command; errors are swallowed (the callers log their own).
    Public Sub Aggiorna(ByVal sql As String, ByVal percorsoDb As String, ByVal password As String)
        Try
            esegui(sql, percorsoDb, password, New Object() {})
        Catch ex As Exception
        End Try
    End Sub

    ' Runs a command and lets the error reach the caller's Try.
    Public Sub Aggiorna2(ByVal sql As String, ByVal percorsoDb As String, ByVal password As String)
        esegui(sql, percorsoDb, password, New Object() {})
    End Sub

    Public Function AggiornaP(ByVal sql As String, ByVal percorsoDb As String, ByVal ParamArray valori() As Object) As Integer
        Return esegui(sql, percorsoDb, "", valori)
    End Function

    ' Runs a command: "" when it went through, otherwise the error text.
    Public Function Aggiorna22(ByVal sql As String, ByVal percorsoDb As String, ByVal password As String) As String
        Try
            esegui(sql, percorsoDb, password, New Object() {})
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ' True when the query runs (the table and columns it names exist).
    Public Function controlla(ByVal sql As String, ByVal percorsoDb As String) As Boolean
        Try
            Using conn = connessione(percorsoDb, "")
                Using cmd As New System.Data.SQLite.SQLiteCommand(sql, conn)
                    cmd.ExecuteReader().Close()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
