' Stand-in for Subsembly SmartCard (Subsembly.SmartCard), the PC/SC card-terminal library over
' winscard.dll. No card terminal can be had here: the stand-in's terminal and the card in it are
' files that a run gives.
'
' Input: Subsembly-lettore.txt beside the program (Application.StartupPath) attaches one terminal;
' its first line names the card's data file. While that file exists a card is in the terminal:
' CardInsertedEvent is raised when it appears and CardRemovedEvent when it goes (on a thread of the
' stand-in, as the real library raises them on its own). The card answers every SELECT, and READ
' BINARY gives the data file's bytes. Without Subsembly-lettore.txt no terminal is found.
' Written from the program's callers only (HelloCardForm.vb). Enum values are placeholders.

Namespace Subsembly.SmartCard

    <Flags()>
    Public Enum CardTypes
        T0 = 1
        T1 = 2
    End Enum

    Public Enum CardActivationResult
        Success = 0
        NoCard = 1
        UnresponsiveCard = 2
        InUse = 3
    End Enum

    Public Delegate Sub CardTerminalEventHandler(ByVal aSender As Object, ByVal aEventArgs As CardTerminalEventArgs)

    Public Class CardTerminalEventArgs
        Inherits EventArgs
        Private ReadOnly terminalSlot As CardTerminalSlot

        Public Sub New(ByVal slot As CardTerminalSlot)
            terminalSlot = slot
        End Sub

        Public ReadOnly Property Slot As CardTerminalSlot
            Get
                Return terminalSlot
            End Get
        End Property
    End Class

    Public Class CardTerminalManager
        Private Shared ReadOnly instance As New CardTerminalManager()
        Private isStartedUp As Boolean
        Private filo As Threading.Thread

        Public Event CardInsertedEvent As CardTerminalEventHandler
        Public Event CardRemovedEvent As CardTerminalEventHandler

        Public Shared ReadOnly Property Singleton As CardTerminalManager
            Get
                Return instance
            End Get
        End Property

        Public ReadOnly Property StartedUp As Boolean
            Get
                Return isStartedUp
            End Get
        End Property

        ' The card's data file named by Subsembly-lettore.txt, or Nothing without a terminal.
        Friend Shared Function FileCarta() As String
            Dim lettore = IO.Path.Combine(Application.StartupPath, "Subsembly-lettore.txt")
            If Not IO.File.Exists(lettore) Then Return Nothing
            Dim righe = IO.File.ReadAllLines(lettore)
            If righe.Length = 0 Then Return ""
            Return righe(0).Trim
        End Function

        ' Returns the number of card terminals found; with one, a thread watches its card.
        Public Function Startup(ByVal autoRegister As Boolean) As Integer
            isStartedUp = True
            If FileCarta() Is Nothing Then Return 0
            If filo Is Nothing Then
                filo = New Threading.Thread(AddressOf Sorveglia)
                filo.IsBackground = True
                filo.Start()
            End If
            Return 1
        End Function

        Public Sub Shutdown()
            isStartedUp = False
        End Sub

        Private Sub Sorveglia()
            Dim prima As Boolean = False
            Do While isStartedUp
                Dim file = FileCarta()
                Dim adesso As Boolean = file IsNot Nothing AndAlso file <> "" AndAlso IO.File.Exists(file)
                If adesso <> prima Then
                    prima = adesso
                    Dim evento As New CardTerminalEventArgs(New CardTerminalSlot())
                    If adesso Then
                        RaiseEvent CardInsertedEvent(Me, evento)
                    Else
                        RaiseEvent CardRemovedEvent(Me, evento)
                    End If
                End If
                Threading.Thread.Sleep(200)
            Loop
            filo = Nothing
        End Sub
    End Class

    Public Class CardTerminal
        Public ReadOnly Property ProductAdditionalInfo As String
            Get
                Return ""
            End Get
        End Property
    End Class

    Public Class CardTerminalSlot
        Private ReadOnly terminal As New CardTerminal()

        Public ReadOnly Property CardTerminal As CardTerminal
            Get
                Return terminal
            End Get
        End Property

        ' The card of the data file, if it is there.
        Public Function AcquireCard(ByVal nCardTypes As CardTypes, ByRef nActivationResult As CardActivationResult) As CardHandle
            Dim file = CardTerminalManager.FileCarta()
            If file = "" OrElse Not IO.File.Exists(file) Then
                nActivationResult = CardActivationResult.NoCard
                Return Nothing
            End If
            nActivationResult = CardActivationResult.Success
            Return New CardHandle(IO.File.ReadAllBytes(file))
        End Function

        Public Sub BeginTransaction()
        End Sub

        Public Sub EndTransaction()
        End Sub
    End Class

    Public Class CardHandle
        Private ReadOnly dati As Byte()

        Friend Sub New(ByVal datiCarta As Byte())
            dati = datiCarta
        End Sub

        ' A placeholder ATR: the program only passes it on.
        Public Function GetATR() As Byte()
            Return New Byte() {&H3B, &H0}
        End Function

        ' SELECT (INS A4) succeeds; READ BINARY (INS B0) gives the card's data.
        Public Function SendCommand(ByVal cmd As CardCommandAPDU) As CardResponseAPDU
            If cmd.Ins = &HB0 Then Return New CardResponseAPDU(True, dati)
            Return New CardResponseAPDU(cmd.Ins = &HA4, New Byte() {})
        End Function

        Public Sub Dispose()
        End Sub
    End Class

    Public Class CardCommandAPDU
        Friend ReadOnly Ins As Byte

        Public Sub New(ByVal cla As Byte, ByVal ins As Byte, ByVal p1 As Byte, ByVal p2 As Byte, ByVal data As Byte(), ByVal le As Integer)
            Me.Ins = ins
        End Sub

        Public Sub New(ByVal cla As Byte, ByVal ins As Byte, ByVal p1 As Byte, ByVal p2 As Byte, ByVal le As Integer)
            Me.Ins = ins
        End Sub
    End Class

    Public Class CardResponseAPDU
        Private ReadOnly riuscito As Boolean
        Private ReadOnly dati As Byte()

        Friend Sub New(ByVal successo As Boolean, ByVal datiRisposta As Byte())
            riuscito = successo
            dati = datiRisposta
        End Sub

        Public ReadOnly Property IsSuccessful As Boolean
            Get
                Return riuscito
            End Get
        End Property

        Public Function GenerateBytes() As Byte()
            Return dati
        End Function
    End Class

    Public Class CardPcscPart3
        Public Sub New(ByVal atr As Byte())
        End Sub

        Public ReadOnly Property IsValid As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

End Namespace
