' Helper for the program's SQLite files (DB.s3db, InOut.s3db, Errori.s3db, ...).
' Every call opens its own connection, so it can be used from the worker threads too.
Module GestioneDB

    ' The callers build the paths with backslashes; SQLite opens the file natively,
    ' so on a system whose separator is "/" they are turned into that.
    Private Function connessione(ByVal percorsoDb As String, ByVal password As String) As System.Data.SQLite.SQLiteConnection
        If System.IO.Path.DirectorySeparatorChar <> "\"c Then percorsoDb = percorsoDb.Replace("\", "/")
        Dim stringa As String = "Data Source=" & percorsoDb & ";Version=3;"
        If password <> "" Then stringa &= "Password=" & password & ";"
        Return New System.Data.SQLite.SQLiteConnection(stringa)
    End Function

    ' Runs a query and gives its rows in Tables(0); on any error an empty DataSet (no tables).
    Public Function Seleziona(ByVal sql As String, ByVal percorsoDb As String, ByVal password As String, Optional ByVal opzione As Boolean = False) As DataSet
        Dim ds As New DataSet
        Try
            Using conn = connessione(percorsoDb, password)
                conn.Open()
                Using da As New System.Data.SQLite.SQLiteDataAdapter(sql, conn)
                    da.Fill(ds)
                End Using
            End Using
        Catch ex As Exception
            ds = New DataSet
        End Try
        Return ds
    End Function

    ' Runs a command; errors are swallowed (the callers log their own).
    Public Sub Aggiorna(ByVal sql As String, ByVal percorsoDb As String, ByVal password As String)
        Try
            Aggiorna2(sql, percorsoDb, password)
        Catch ex As Exception
        End Try
    End Sub

    ' Runs a command and lets the error reach the caller's Try.
    Public Sub Aggiorna2(ByVal sql As String, ByVal percorsoDb As String, ByVal password As String)
        Using conn = connessione(percorsoDb, password)
            conn.Open()
            Using cmd As New System.Data.SQLite.SQLiteCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' Runs a command: "" when it went through, otherwise the error text.
    Public Function Aggiorna22(ByVal sql As String, ByVal percorsoDb As String, ByVal password As String) As String
        Try
            Aggiorna2(sql, percorsoDb, password)
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ' True when the query runs (the table and columns it names exist).
    Public Function controlla(ByVal sql As String, ByVal percorsoDb As String) As Boolean
        Try
            Using conn = connessione(percorsoDb, "")
                conn.Open()
                Using cmd As New System.Data.SQLite.SQLiteCommand(sql, conn)
                    Using r = cmd.ExecuteReader()
                    End Using
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
