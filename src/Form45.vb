Public Class Form45

    Private Sub Form45_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form45_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' destinazione\qrcode.txt: line 1 "Si" to read QR codes, line 2 the prefix stripped from
        ' them (QRescludi). StartupPath\Camma.txt: line 1 the camera name (CamScelta).
        Dim attivo As String = ""
        Dim escludi As String = ""
        Dim camera As String = ""
        If Global.System.IO.File.Exists(Form1.destinazione & "\qrcode.txt") Then
            Dim sr As New Global.System.IO.StreamReader(Form1.destinazione & "\qrcode.txt")
            attivo = sr.ReadLine
            escludi = sr.ReadLine
            sr.Close()
        End If
        If Global.System.IO.File.Exists(Application.StartupPath & "\Camma.txt") Then
            Dim sr As New Global.System.IO.StreamReader(Application.StartupPath & "\Camma.txt")
            camera = sr.ReadLine
            sr.Close()
        End If
        If attivo = "Si" Then
            ComboBox1.SelectedIndex = 0
        Else
            ComboBox1.SelectedIndex = 1
        End If
        TextBox1.Text = escludi
        ' The camera names come from LoadDevicesToCombobox in Form1_Load.
        If Form1.elencoCam IsNot Nothing Then
            ComboBox2.Items.AddRange(Form1.elencoCam)
        End If
        If camera <> "" Then
            ' A camera that is not connected now keeps its stored name.
            If Not ComboBox2.Items.Contains(camera) Then
                ComboBox2.Items.Add(camera)
            End If
            ComboBox2.SelectedIndex = ComboBox2.Items.IndexOf(camera)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sw As New Global.System.IO.StreamWriter(Form1.destinazione & "\qrcode.txt")
        sw.WriteLine(ComboBox1.Text)
        sw.WriteLine(TextBox1.Text)
        sw.Close()
        ' An empty camera name is allowed: Form1_Load then skips the camera selection.
        Dim sw2 As New Global.System.IO.StreamWriter(Application.StartupPath & "\Camma.txt")
        sw2.WriteLine(ComboBox2.Text)
        sw2.Close()
        ' The camera is started only in Form1_Load: the change applies at restart.
        Me.Close()
    End Sub
End Class
