Public Class Form29

    Dim m_FPM As SecuGen.FDxSDKPro.Windows.SGFingerPrintManager
    Dim m_ImageWidth As Integer
    Dim m_ImageHeight As Integer

    Private Sub Form29_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' esegui reads Form1.ImprontaOK after ShowDialog and Form1 never resets it, so every
        ' opening starts from "not verified".
        Form1.ImprontaOK = False
        ' The first reader found, opened as Form25 opens it; the finger on it arrives in WndProc.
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
            m_FPM.EnableAutoOnEvent(True, Handle.ToInt32)
        Else
            Label1.Text = "Nessun lettore di impronte digitali trovato."
        End If
    End Sub

    Private Sub Form29_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        m_FPM.CloseDevice()
    End Sub

    Protected Overrides Sub WndProc(ByRef msg As Message)
        ' The reader's finger-on message, as in Form25.
        If msg.Msg = &H8100 AndAlso msg.WParam.ToInt32() = 1 Then
            verifica()
        End If
        MyBase.WndProc(msg)
    End Sub

    ''' <summary>
    ''' Compares the finger on the reader with the Finger row of the code being stamped
    ''' (Form1.TextBox1), both stored templates with FingerOp4 "AND", either with "OR", at the
    ''' OpFinger security level, as Form25.verifica does; ImprontaOK is the result.
    ''' </summary>
    Private Sub verifica()
        Dim immagine(m_ImageWidth * m_ImageHeight) As Byte
        Dim catturato(400) As Byte
        If m_FPM.GetImage(immagine) <> SecuGen.FDxSDKPro.Windows.SGFPMError.ERROR_NONE OrElse m_FPM.CreateTemplate(immagine, catturato) <> SecuGen.FDxSDKPro.Windows.SGFPMError.ERROR_NONE Then
            Label1.Text = "Impronta non acquisita: appoggiare di nuovo il dito"
            Exit Sub
        End If
        ' Same fallback as Form25: index 4 (NORMAL) when nothing valid is stored.
        Dim livello As Integer = 4
        Try
            livello = GestioneDB.Seleziona("SELECT * FROM [OpFinger]", Form1.destinazione & "\DB.s3db", "").Tables(0).Rows(0).Item(2)
        Catch ex As Exception
        End Try
        Dim ds As DataSet = GestioneDB.SelezionaP("SELECT * FROM [Finger] WHERE ID = @p0", Form1.destinazione & "\DB.s3db", Form1.TextBox1.Text)
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            Dim matched1, matched2 As Boolean
            m_FPM.MatchTemplate(Convert.FromBase64String(ds.Tables(0).Rows(0).Item(1)), catturato, livello, matched1)
            m_FPM.MatchTemplate(Convert.FromBase64String(ds.Tables(0).Rows(0).Item(2)), catturato, livello, matched2)
            If Form1.FingerOp4 = "AND" Then
                Form1.ImprontaOK = matched1 And matched2
            Else
                Form1.ImprontaOK = matched1 Or matched2
            End If
        End If
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
