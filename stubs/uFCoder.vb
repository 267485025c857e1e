' Stand-in for the D-Logic uFR NFC reader's vendor module (uFCoder, over the native uFCoder
' library). No uFR reader can be had here: the stand-in's reader and the card on it are files that a
' run gives.
'
' Input: uFCoder-lettore.txt beside the program (Application.StartupPath) attaches the reader; its
' first line names the card's UID file. While that file exists a card lies on the reader, its UID
' being the file's bytes in decimal separated by spaces ("4 171 32 9"). Without uFCoder-lettore.txt
' the reader does not open.
' Output: uFCoder.log beside the program, one line for each light and beep signal the program
' gives on the open reader, e.g. "ReaderUISignal(1, 4)".
' Written from the program's callers only (Form1.Timbratura.vb, Form1.Regole.vb). DL_OK is 0 as in Procedures.vb;
' the other status codes are placeholders.

Public Class uFCoder
    Private Const DL_OK As UInteger = 0
    Private Const ReaderNotOpened As UInteger = 1
    Private Const NoCard As UInteger = 2

    Private Shared aperto As Boolean

    ' The card's UID file named by uFCoder-lettore.txt, or Nothing without a reader.
    Private Shared Function FileCarta() As String
        Dim lettore = IO.Path.Combine(Application.StartupPath, "uFCoder-lettore.txt")
        If Not IO.File.Exists(lettore) Then Return Nothing
        Dim righe = IO.File.ReadAllLines(lettore)
        If righe.Length = 0 Then Return ""
        Return righe(0).Trim
    End Function

    ' The UID of the card on the reader, or Nothing.
    Private Shared Function Uid() As Byte()
        Dim file = FileCarta()
        If file = "" OrElse Not IO.File.Exists(file) Then Return Nothing
        Try
            Dim numeri = IO.File.ReadAllText(file).Split(New Char() {" "c, vbTab, vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If numeri.Length = 0 Then Return Nothing
            Return Array.ConvertAll(numeri, Function(n) CByte(n))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function ReaderUISignal(ByVal lightSignalMode As Byte, ByVal beepSignalMode As Byte) As UInteger
        If Not aperto Then Return ReaderNotOpened
        IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "uFCoder.log"), Now.ToString("HH:mm:ss.fff") & " ReaderUISignal(" & lightSignalMode & ", " & beepSignalMode & ")" & vbCrLf)
        Return DL_OK
    End Function

    Public Shared Function ReaderOpen() As UInteger
        aperto = FileCarta() IsNot Nothing
        Return If(aperto, DL_OK, ReaderNotOpened)
    End Function

    Public Shared Function GetDlogicCardType(ByRef lpucCardType As Byte) As UInteger
        If Not aperto Then Return ReaderNotOpened
        If Uid() Is Nothing Then Return NoCard
        lpucCardType = 0
        Return DL_OK
    End Function

    Public Shared Function GetCardIdEx(ByRef lpuSak As Byte, ByVal aucUid() As Byte, ByRef lpucUidSize As Byte) As UInteger
        If Not aperto Then Return ReaderNotOpened
        Dim carta = Uid()
        If carta Is Nothing Then Return NoCard
        lpuSak = 0
        lpucUidSize = CByte(Math.Min(carta.Length, aucUid.Length))
        Array.Copy(carta, aucUid, lpucUidSize)
        Return DL_OK
    End Function
End Class
