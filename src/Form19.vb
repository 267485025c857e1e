Public Class Form19

    Private Sub Form19_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' RFID.txt: line 1 "Si" turns the reader on (Form1 reads it), line 2 is its serial port.
        Dim porta As String = ""
        Dim leggi As New Global.System.IO.StreamReader(Application.StartupPath & "\RFID.txt")
        leggi.ReadLine()
        porta = leggi.ReadLine
        leggi.Close()
        If Not ascolta(porta, Me) Then Label3.Text = "Porta del lettore non disponibile: " & porta
    End Sub

    Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Form1 starts Timer3 after writing an error in Label3; the message is cleared once.
        Timer3.Stop()
        Label3.Text = ""
    End Sub

    ''' <summary>
    ''' Opens the reader's serial port (9600 8N1) and reads its badges on a thread of their own: each
    ''' code ends with CR, LF or ETX, and the control characters around it are dropped. The code goes
    ''' to Form1.TextBox1 on the station window's thread, as if typed. False when the port cannot
    ''' be opened.
    ''' </summary>
    Friend Shared Function ascolta(ByVal porta As String, ByVal stazione As Form) As Boolean
        Dim flusso As Global.System.IO.Stream
        Try
            Dim seriale As New Global.System.IO.Ports.SerialPort(porta, 9600, Global.System.IO.Ports.Parity.None, 8, Global.System.IO.Ports.StopBits.One)
            Try
                seriale.Open()
                flusso = seriale.BaseStream
            Catch ex As Global.System.IO.IOException When Global.System.IO.File.Exists(porta)
                ' Under Mono a pseudo-terminal (the socat pair that stands for the reader in a run)
                ' refuses the modem-line ioctl of SerialPort.Open: it is read as a file.
                flusso = New Global.System.IO.FileStream(porta, Global.System.IO.FileMode.Open, Global.System.IO.FileAccess.Read)
            End Try
        Catch ex As Exception
            Return False
        End Try
        Dim terminale As Form1 = Form1
        Dim filo As New Global.System.Threading.Thread(
            Sub()
                Dim codice As String = ""
                Dim buffer(255) As Byte
                Do
                    Dim letti As Integer
                    Try
                        letti = flusso.Read(buffer, 0, buffer.Length)
                    Catch ex As Exception
                        letti = 0
                    End Try
                    If letti = 0 Then Exit Do
                    For i = 0 To letti - 1
                        If buffer(i) = 13 Or buffer(i) = 10 Or buffer(i) = 3 Then
                            If codice <> "" Then
                                Dim letto As String = codice
                                stazione.BeginInvoke(New MethodInvoker(Sub() terminale.TextBox1.Text = letto))
                            End If
                            codice = ""
                        ElseIf buffer(i) >= 32 Then
                            codice &= ChrW(buffer(i))
                        End If
                    Next
                Loop
            End Sub)
        filo.IsBackground = True
        filo.Start()
        Return True
    End Function
End Class
