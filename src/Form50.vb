''' <summary>
''' Registers a new person by fiscal code. After checking that the code is 16 characters and not
''' already in the Elenco table, it finds the lowest free numeric code, inserts the record, and
''' appends the code and name to Elenco.csv. It then hands the new code back to Form1 and closes.
''' Any close calls Form1's ChiudiOsk and riparti, and Load caps the fiscal-code box at
''' Form1.LunCodAlt characters.
''' </summary>
Public Class Form50
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text.Length = 16 Then
            ' Single quotes are doubled so that a quote in the input stays inside the SQL string
            ' literal.
            Dim selezione As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" + TextBox1.Text.Replace("'", "''") + "'"
            Dim dt As DataSet = GestioneDB.Seleziona(selezione, Form1.destinazione + "\DB.s3db", "")
            If dt.Tables(0).Rows.Count = 1 Then
                'già esiste
                MsgBox("Codice Fiscale già presente")
            Else
                Dim uscitaCiclo As Boolean = False
                Dim incrementale As String = "0"
                ' Tries codes in ascending order and stops at the first one with no row in Elenco,
                ' so the lowest free code is reused.
                For i As Short = 0 To 10000
                    incrementale = i.ToString
                    ' Pads to six digits, so i = 7 gives "000007" and i = 123 gives "000123".
                    If incrementale.Length = 1 Then
                        incrementale = "00000" & i
                    ElseIf incrementale.Length = 2 Then
                        incrementale = "0000" & i
                    ElseIf incrementale.Length = 3 Then
                        incrementale = "000" & i
                    ElseIf incrementale.Length = 4 Then
                        incrementale = "00" & i
                    End If
                    selezione = "SELECT codice FROM [Elenco] WHERE Codice = '" + incrementale + "'"
                    dt = New DataSet
                    dt = GestioneDB.Seleziona(selezione, Form1.destinazione + "\DB.s3db", "")
                    If dt.Tables(0).Rows.Count = 0 Then
                        uscitaCiclo = True
                        Exit For
                    End If
                Next
                If Not uscitaCiclo Then
                    MsgBox("Nessun codice disponibile")
                    Exit Sub
                End If
                ' When no name is typed in TextBox2, the fiscal code is stored as the name.
                Dim nome As String = TextBox1.Text
                If TextBox2.Text <> "" Then
                    nome = TextBox2.Text
                End If
                GestioneDB.Aggiorna("INSERT INTO [Elenco] (Codice, Nominativo, password, CodiceFiscale, Categoria, Opzionale) VALUES ('" + incrementale + "', '" + Form1.Rimpiazza(nome) + "', '', '" + TextBox1.Text.Replace("'", "''") + "','" + TextBox4.Text.ToString.Replace("'", "''") + "','" + TextBox3.Text.ToString.Replace("'", "''") + "')", Form1.destinazione + "\DB.s3db", "")
                ' The writer below overwrites the file, so the existing content is read first and
                ' written back before the new "code;name" line is added.
                Dim stremosso As New IO.StreamReader(Form1.destinazione + IO.Path.DirectorySeparatorChar + "Elenco.csv")
                Dim contenuto As String = stremosso.ReadToEnd
                stremosso.Close()
                Threading.Thread.Sleep(50)
                Dim stremoscritto As New IO.StreamWriter(Form1.destinazione + "\Elenco.csv")
                stremoscritto.Write(contenuto)
                stremoscritto.WriteLine(incrementale + ";" + nome)
                stremoscritto.Close()
                Threading.Thread.Sleep(50)
                Form1.riparti()
                Form1.TextBox1.Text = incrementale
                Me.Close()
            End If
        Else
            MsgBox("Lunghezza codice fisc. non corretta")
        End If
    End Sub
    Private Sub Form50_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Form1.ChiudiOsk()
        Form1.riparti()
    End Sub
    Private Sub Form50_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.MaxLength = Form1.LunCodAlt
    End Sub
End Class
