' Stand-in for Subsembly SmartCard (Subsembly.SmartCard), the PC/SC card-terminal library over
' winscard.dll. No card terminal can be had here: Startup finds no terminal (returns 0) and the
' card events are never raised.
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

        ' Returns the number of card terminals found: none here.
        Public Function Startup(ByVal autoRegister As Boolean) As Integer
            isStartedUp = True
            Return 0
        End Function

        Public Sub Shutdown()
            isStartedUp = False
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

        ' No card in the slot.
        Public Function AcquireCard(ByVal nCardTypes As CardTypes, ByRef nActivationResult As CardActivationResult) As CardHandle
            nActivationResult = CardActivationResult.NoCard
            Return Nothing
        End Function

        Public Sub BeginTransaction()
        End Sub

        Public Sub EndTransaction()
        End Sub
    End Class

    ' Never handed out here: AcquireCard finds no card.
    Public Class CardHandle
        Public Function GetATR() As Byte()
            Return New Byte() {}
        End Function

        Public Function SendCommand(ByVal cmd As CardCommandAPDU) As CardResponseAPDU
            Return New CardResponseAPDU()
        End Function

        Public Sub Dispose()
        End Sub
    End Class

    Public Class CardCommandAPDU
        Public Sub New(ByVal cla As Byte, ByVal ins As Byte, ByVal p1 As Byte, ByVal p2 As Byte, ByVal data As Byte(), ByVal le As Integer)
        End Sub

        Public Sub New(ByVal cla As Byte, ByVal ins As Byte, ByVal p1 As Byte, ByVal p2 As Byte, ByVal le As Integer)
        End Sub
    End Class

    ' No card answers, so no response is successful and it carries no data.
    Public Class CardResponseAPDU
        Public ReadOnly Property IsSuccessful As Boolean
            Get
                Return False
            End Get
        End Property

        Public Function GenerateBytes() As Byte()
            Return New Byte() {}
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
