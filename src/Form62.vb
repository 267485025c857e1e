Public Class Form62

    Private Sub Form62_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Every close calls Form1.riparti, whichever way the window is closed.
        Form1.riparti()
    End Sub

    Private Sub Form62_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Text = "No"
        If IO.File.Exists(Form1.destinazione & "\SelezioneNominativi.txt") Then
            Dim leggi As New IO.StreamReader(Form1.destinazione & "\SelezioneNominativi.txt")
            If leggi.ReadLine = "Si" Then
                ComboBox1.Text = "Si"
            End If
            leggi.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Form1_Load shows Button26 "Seleziona Nominativo" when line 1 is "Si"; the button is
        ' shown or hidden here the same way, so the change holds at once.
        Dim scrivi As New IO.StreamWriter(Form1.destinazione & "\SelezioneNominativi.txt")
        If ComboBox1.Text = "Si" Then
            scrivi.WriteLine("Si")
            Form1.Button26.Visible = True
            ' The button keeps its x, is moved to y 255, and then Form1.centra is applied to it.
            Form1.Button26.Location = New Drawing.Point(Form1.Button26.Location.X, 255)
            Form1.centra(Form1.Button26)
        Else
            scrivi.WriteLine("No")
            Form1.Button26.Visible = False
        End If
        scrivi.Close()
        Me.Close()
    End Sub
End Class
