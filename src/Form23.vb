Public Class Form23

    Dim m_FPM As SecuGen.FDxSDKPro.Windows.SGFingerPrintManager
    Dim m_ImageWidth As Integer
    Dim m_ImageHeight As Integer
    ' The two templates of the person, 401 bytes each as Form25 keeps them.
    Dim prima(400) As Byte
    Dim seconda(400) As Byte
    Dim primaPresa As Boolean
    Dim secondaPresa As Boolean

    Private Sub Form23_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        m_FPM.CloseDevice()
        ' The menu closed Form25 (with salvaimpronta set so Form1 stays open) before opening this
        ' form; it is reopened here when fingerprint stamping is on.
        If Form1.FingerOp1 = "Si" Or Form1.FingerOp1 = "Si, mantieni finestra principale sempre aperta" Then
            Form25.Show()
        End If
        Form1.salvaimpronta = False
        Form1.riparti()
    End Sub

    Private Sub Form23_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Finger (ID = Elenco Codice, then the two templates in Base64) is read by position by
        ' Form25 and Form29; ElencoCampi is only named by Form25. No other code creates them.
        If GestioneDB.controlla("SELECT * FROM [Finger]", Form1.destinazione & "\DB.s3db") = False Then
            GestioneDB.Aggiorna("CREATE TABLE [Finger] ([ID] vARCHAR(6)  NULL PRIMARY KEY, [prima] TEXT  NULL, [seconda] TEXT  NULL);", Form1.destinazione & "\DB.s3db", "")
        End If
        If GestioneDB.controlla("SELECT * FROM [ElencoCampi]", Form1.destinazione & "\DB.s3db") = False Then
            GestioneDB.Aggiorna("CREATE TABLE [ElencoCampi] ([tabella] vARCHAR(50)  NULL);", Form1.destinazione & "\DB.s3db", "")
        End If

        ' "Codice-Nominativo", as Form25 splits its list.
        Dim ds As DataSet = GestioneDB.Seleziona("SELECT Codice, Nominativo FROM [Elenco] ORDER BY Nominativo", Form1.destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 Then
            For Each riga As DataRow In ds.Tables(0).Rows
                ComboBox1.Items.Add(riga(0).ToString & "-" & riga(1).ToString)
            Next
        End If

        ' The first reader found, opened as Form25 opens it.
        m_FPM = New SecuGen.FDxSDKPro.Windows.SGFingerPrintManager()
        m_FPM.EnumerateDevice()
        Dim err As Integer = SecuGen.FDxSDKPro.Windows.SGFPMError.ERROR_DEVICE_NOT_FOUND
        If m_FPM.NumberOfDevice > 0 Then
            Dim lettore As New SecuGen.FDxSDKPro.Windows.SGFPMDeviceList()
            m_FPM.GetEnumDeviceInfo(0, lettore)
            m_FPM.Init(lettore.DevName)
            err = m_FPM.OpenDevice(lettore.DevID)
        End If
        If err = SecuGen.FDxSDKPro.Windows.SGFPMError.ERROR_NONE Then
            Dim info As New SecuGen.FDxSDKPro.Windows.SGFPMDeviceInfoParam()
            m_FPM.GetDeviceInfo(info)
            m_ImageWidth = info.ImageWidth
            m_ImageHeight = info.ImageHeight
        Else
            Label2.Text = "Nessun lettore di impronte digitali trovato."
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Captures the finger on the reader into modello and shows it; False, with the error in
    ''' Label2, when no template could be made.
    ''' </summary>
    Private Function cattura(ByVal modello As Byte()) As Boolean
        Dim immagine(m_ImageWidth * m_ImageHeight) As Byte
        Dim err As Integer = m_FPM.GetImage(immagine)
        If err = SecuGen.FDxSDKPro.Windows.SGFPMError.ERROR_NONE Then
            err = m_FPM.CreateTemplate(immagine, modello)
        End If
        If err <> SecuGen.FDxSDKPro.Windows.SGFPMError.ERROR_NONE Then
            Label2.Text = "Impronta non acquisita (errore " & err & "): appoggiare il dito e riprovare."
            Return False
        End If
        ' 8-bit grey, row by row.
        Dim bitmap As New Bitmap(m_ImageWidth, m_ImageHeight)
        For y = 0 To m_ImageHeight - 1
            For x = 0 To m_ImageWidth - 1
                Dim v As Integer = immagine(y * m_ImageWidth + x)
                bitmap.SetPixel(x, y, Color.FromArgb(v, v, v))
            Next
        Next
        PictureBox1.Image = bitmap
        Return True
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        primaPresa = cattura(prima)
        If primaPresa Then Label2.Text = "Prima impronta acquisita: togliere il dito e appoggiarlo di nuovo."
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        secondaPresa = cattura(seconda)
        If secondaPresa Then Label2.Text = "Seconda impronta acquisita."
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ComboBox1.SelectedIndex < 0 Or Not primaPresa Or Not secondaPresa Then
            Label2.Text = "Scegliere il dipendente e acquisire le due impronte."
            Exit Sub
        End If
        ' One row for each person, replaced on every save (DELETE then INSERT, as Form25.salva does).
        Dim id As String = ComboBox1.Text.Split("-")(0)
        Try
            GestioneDB.AggiornaP("DELETE FROM [Finger] WHERE ID = @p0", Form1.destinazione & "\DB.s3db", id)
            GestioneDB.AggiornaP("INSERT INTO [Finger] (ID, prima, seconda) VALUES (@p0, @p1, @p2)", Form1.destinazione & "\DB.s3db", id, Convert.ToBase64String(prima), Convert.ToBase64String(seconda))
        Catch ex As Exception
            Label2.Text = "Errore nel salvataggio: " & ex.Message
            Exit Sub
        End Try
        Label2.Text = "Impronte salvate per " & ComboBox1.Text
        primaPresa = False
        secondaPresa = False
        PictureBox1.Image = Nothing
    End Sub
End Class
