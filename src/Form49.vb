Public Class Form49

    Private Sub Form49_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form49_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Form1_Load reads op1 of the Ospite row with the highest ID: "Si" shows Button8.
        Try
            Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [Ospite] order by ID DESC", Form1.destinazione & "\DB.s3db", "")
            If ds.Tables(0).Rows(0)(1).ToString() = "Si" Then
                ComboBox1.SelectedIndex = 0
            Else
                ComboBox1.SelectedIndex = 1
            End If
        Catch ex As Exception
            ComboBox1.SelectedIndex = 1
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Form1_Load creates the table with row ID 1. Button8 is placed only in Form1_Load, so
        ' the change applies at restart.
        Try
            ' SQLite opens the file natively, so the path gets the system's separator (as in GestioneDB).
            Dim db As String = Form1.destinazione & "\DB.s3db"
            If System.IO.Path.DirectorySeparatorChar <> "\"c Then db = db.Replace("\", "/")
            Using con As New System.Data.SQLite.SQLiteConnection("Data Source=" & db & ";Version=3;")
                con.Open()
                Using cmd As New System.Data.SQLite.SQLiteCommand("UPDATE [Ospite] SET [op1] = @op1 WHERE [ID] = (SELECT MAX([ID]) FROM [Ospite])", con)
                    cmd.Parameters.AddWithValue("@op1", ComboBox1.Text)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
            Exit Sub
        End Try
        Me.Close()
    End Sub
End Class
