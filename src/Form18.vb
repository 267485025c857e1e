Public Class Form18

    Private Sub Form18_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form18_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' aggiustaMonitor uses the compact layout only when line 1 of Display.txt is "800x600".
        ComboBox1.SelectedIndex = 0
        If Global.System.IO.File.Exists(Application.StartupPath & "\Display.txt") Then
            Dim leggi As New Global.System.IO.StreamReader(Application.StartupPath & "\Display.txt")
            If leggi.ReadLine = "800x600" Then ComboBox1.SelectedIndex = 1
            leggi.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboBox1.SelectedIndex = 1 Then
            Dim scrivi As New Global.System.IO.StreamWriter(Application.StartupPath & "\Display.txt")
            scrivi.WriteLine("800x600")
            scrivi.Close()
        ElseIf Global.System.IO.File.Exists(Application.StartupPath & "\Display.txt") Then
            Global.System.IO.File.Delete(Application.StartupPath & "\Display.txt")
        End If
        ' aggiustaMonitor sets the compact layout at once; the standard one is the designer's,
        ' which only a restart brings back.
        Form1.aggiustaMonitor()
        If ComboBox1.SelectedIndex <> 1 And Form1.monitoor = "800x600" Then
            MsgBox("La modifica sarà applicata al prossimo avvio del programma")
        End If
        Me.Close()
    End Sub
End Class
