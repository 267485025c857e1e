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
        ' Form1_Load creates the table with row ID 1 and places Button8 from op1; the button is
        ' shown or hidden here the same way, so the change holds at once.
        Try
            GestioneDB.AggiornaP("UPDATE [Ospite] SET [op1] = @p0 WHERE [ID] = (SELECT MAX([ID]) FROM [Ospite])", Form1.destinazione & "\DB.s3db", ComboBox1.Text)
        Catch ex As Exception
            MsgBox("Errore nel salvataggio: " & ex.Message)
            Exit Sub
        End Try
        If ComboBox1.Text = "Si" Then
            Form1.Button8.Visible = True
            Form1.Button8.Location = New Drawing.Point(Form1.Button8.Location.X, 220)
            Form1.centra(Form1.Button8)
        Else
            Form1.Button8.Visible = False
        End If
        Me.Close()
    End Sub
End Class
