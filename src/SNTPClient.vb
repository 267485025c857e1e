Namespace InternetTime

    ' Asks an SNTP server (RFC 4330) for the time and, when asked to, sets the system clock to it.
    Public Class SNTPClient
        Private server As String
        ''' <summary>
        ''' Set by Connect to the server's transmit time, as a UTC Date; it keeps its old value if
        ''' Connect throws before the reply is parsed.
        ''' </summary>
        Public OraRicevuta As Date

        Private Declare Function SetSystemTime Lib "kernel32.dll" (ByRef st As SYSTEMTIME) As Boolean

        Private Structure SYSTEMTIME
            Public wYear As Short
            Public wMonth As Short
            Public wDayOfWeek As Short
            Public wDay As Short
            Public wHour As Short
            Public wMinute As Short
            Public wSecond As Short
            Public wMilliseconds As Short
        End Structure

        Public Sub New(ByVal host As String)
            server = host
        End Sub

        Public Sub Connect(ByVal updateSystemTime As Boolean)
            ' The request is 48 bytes, the SNTP header size; only its first byte is set and the
            ' rest stay zero.
            Dim richiesta(47) As Byte
            richiesta(0) = &H1B ' LI 0, version 3, mode 3 (client)
            Using udp As New System.Net.Sockets.UdpClient()
                ' Receive gives up after 3000 ms with a SocketException that leaves Connect, so no
                ' time is stored and the clock is not touched.
                udp.Client.ReceiveTimeout = 3000
                udp.Connect(server, 123)
                udp.Send(richiesta, richiesta.Length)
                Dim remoto As System.Net.IPEndPoint = Nothing
                Dim risposta As Byte() = udp.Receive(remoto)
                ' Transmit timestamp: seconds and fraction since 1900-01-01, big-endian, at byte 40.
                Dim secondi As ULong = 0, frazione As ULong = 0
                ' Shifts each byte in from the left, so bytes 00 00 00 02 give 2; a reply shorter
                ' than 48 bytes throws here.
                For i = 40 To 43
                    secondi = (secondi << 8) Or risposta(i)
                    frazione = (frazione << 8) Or risposta(i + 4)
                Next
                ' The fraction counts 1/2^32 of a second, so 0x80000000 adds 0.5 s; UTC kind
                ' matches SetSystemTime, which takes UTC fields.
                OraRicevuta = New Date(1900, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(secondi + frazione / 4294967296.0)
            End Using
            If updateSystemTime Then
                Dim st As New SYSTEMTIME With {.wYear = OraRicevuta.Year, .wMonth = OraRicevuta.Month, .wDay = OraRicevuta.Day,
                    .wHour = OraRicevuta.Hour, .wMinute = OraRicevuta.Minute, .wSecond = OraRicevuta.Second, .wMilliseconds = OraRicevuta.Millisecond}
                SetSystemTime(st)
            End If
        End Sub
    End Class

End Namespace
