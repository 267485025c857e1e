Public Class Form55

    Private Sub Form55_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' esegui stopped the main timer before opening this dialog. The dialog is reused, so the
        ' picture is cleared for the next employee.
        PictureBox1.Image = Nothing
        Form1.riparti()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The frame comes from the webcam shown in the main window, as in faifoto.
        Try
            PictureBox1.Image = Form1.VideoSourcePlayer1.GetCurrentVideoFrame()
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try
        If PictureBox1.Image Is Nothing Then
            MsgBox("Webcam non disponibile")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' A copy is shown so the chosen file is not left locked.
            Using immagine As New Bitmap(OpenFileDialog1.FileName)
                PictureBox1.Image = New Bitmap(immagine)
            End Using
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If PictureBox1.Image Is Nothing Then
            Exit Sub
        End If
        ' esegui shows destinazione\FotoIdentificativa\<code>.jpg at each entry; fototrovata holds
        ' the code that had none.
        If Not IO.Directory.Exists(Form1.destinazione & "\FotoIdentificativa") Then
            IO.Directory.CreateDirectory(Form1.destinazione & "\FotoIdentificativa")
        End If
        ' Written through a stream, so the path is found as the program's other files are (a
        ' file name given to Image.Save goes to GDI+ as it is, backslashes included).
        Using foto As New IO.FileStream(Form1.destinazione & "\FotoIdentificativa\" & Form1.fototrovata & ".jpg", IO.FileMode.Create)
            PictureBox1.Image.Save(foto, System.Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Me.Close()
    End Sub
End Class
