' Stand-in for the D-Logic uFR NFC reader's vendor module (uFCoder, over the native uFCoder
' library). No uFR reader can be had here: the reader is never opened, so its UI signal (light and
' beep) does nothing and reports that status.
' Written from the program's callers only (Form1.8.vb, Form1.23.vb).

Public Class uFCoder
    ' Placeholder status code for "reader not opened".
    Private Const ReaderNotOpened As UInteger = 1

    Public Shared Function ReaderUISignal(ByVal lightSignalMode As Byte, ByVal beepSignalMode As Byte) As UInteger
        Return ReaderNotOpened
    End Function

    Public Shared Function ReaderOpen() As UInteger
        Return ReaderNotOpened
    End Function

    Public Shared Function GetDlogicCardType(ByRef lpucCardType As Byte) As UInteger
        Return ReaderNotOpened
    End Function

    Public Shared Function GetCardIdEx(ByRef lpuSak As Byte, ByVal aucUid() As Byte, ByRef lpucUidSize As Byte) As UInteger
        Return ReaderNotOpened
    End Function
End Class
