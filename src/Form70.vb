Public Class Form70

    Private Sub Form70_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form70_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Text = "No"
        If IO.File.Exists(Application.StartupPath & "\UFR.txt") Then
            Dim leggi As New IO.StreamReader(Application.StartupPath & "\UFR.txt")
            Dim valore As String = leggi.ReadLine
            leggi.Close()
            If valore IsNot Nothing AndAlso valore.ToLower = "si" Then
                ComboBox1.Text = "Si"
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Form1_Load starts the uFR reader when line 1 is "si" (any case); an empty file makes it
        ' throw, so a value is always written. The change is seen at the next start.
        Dim scrivi As New IO.StreamWriter(Application.StartupPath & "\UFR.txt")
        If ComboBox1.Text = "Si" Then
            scrivi.WriteLine("si")
        Else
            scrivi.WriteLine("no")
        End If
        scrivi.Close()
        Me.Close()
    End Sub
End Class
