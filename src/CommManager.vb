' Serial-port helper of Form32: opens the relay board's port with the chosen settings and
' sends it commands, as text or as hexadecimal bytes, reporting what it does in DisplayWindow.
Public Class CommManager
    Public Enum TransmissionType
        Text
        Hex
    End Enum

    Public Enum MessageType
        Incoming
        Outgoing
        Normal
        Warning
        [Error]
    End Enum

    Public Property PortName As String = ""
    Public Property BaudRate As String = ""
    Public Property Parity As String = ""
    Public Property StopBits As String = ""
    Public Property DataBits As String = ""
    Public Property Message As String = ""
    Public Property Type As MessageType
    Public Property CurrentTransmissionType As TransmissionType
    Public Property DisplayWindow As RichTextBox

    Private porta As New System.IO.Ports.SerialPort()
    ' Under Mono a pseudo-terminal (the socat pair that stands for the board in a run) refuses
    ' the modem-line ioctl of SerialPort.Open: the bytes then go to it as to a file.
    Private pty As System.IO.FileStream

    Public Function OpenPort() As Boolean
        Try
            ClosePort()
            porta.PortName = PortName
            porta.BaudRate = Integer.Parse(BaudRate)
            porta.DataBits = Integer.Parse(DataBits)
            porta.StopBits = [Enum].Parse(GetType(System.IO.Ports.StopBits), StopBits)
            porta.Parity = [Enum].Parse(GetType(System.IO.Ports.Parity), Parity)
            Try
                porta.Open()
            Catch ex As System.IO.IOException When System.IO.File.Exists(PortName)
                pty = New System.IO.FileStream(PortName, System.IO.FileMode.Open, System.IO.FileAccess.Write)
            End Try
            DisplayData(MessageType.Normal, "Port opened at " & Now & vbCrLf)
            Return True
        Catch ex As Exception
            DisplayData(MessageType.Error, ex.Message & vbCrLf)
            Return False
        End Try
    End Function

    Public Sub ClosePort()
        If porta.IsOpen Or pty IsNot Nothing Then
            If porta.IsOpen Then porta.Close()
            If pty IsNot Nothing Then pty.Close()
            pty = Nothing
            DisplayData(MessageType.Normal, "Port closed at " & Now & vbCrLf)
        End If
    End Sub

    ' Fills the ComboBox (or any control with an Items list) with the ports of this machine.
    Public Sub SetPortNameValues(ByVal obj As Object)
        For Each nome As String In System.IO.Ports.SerialPort.GetPortNames()
            obj.Items.Add(nome)
        Next
    End Sub

    ' In Hex mode msg holds byte values in hexadecimal ("65", "6F 70"), sent as bytes.
    Public Sub WriteData(ByVal msg As String)
        Try
            Dim dati() As Byte = System.Text.Encoding.ASCII.GetBytes(msg)
            If CurrentTransmissionType = TransmissionType.Hex Then
                Dim testo As String = msg.Replace(" ", "")
                ReDim dati(testo.Length \ 2 - 1)
                For i = 0 To dati.Length - 1
                    dati(i) = Convert.ToByte(testo.Substring(i * 2, 2), 16)
                Next
            End If
            If pty IsNot Nothing Then
                pty.Write(dati, 0, dati.Length)
                pty.Flush()
            Else
                If Not porta.IsOpen Then porta.Open()
                porta.Write(dati, 0, dati.Length)
            End If
            DisplayData(Type, msg & vbCrLf)
        Catch ex As Exception
            DisplayData(MessageType.Error, ex.Message & vbCrLf)
        End Try
    End Sub

    Private Sub DisplayData(ByVal tipo As MessageType, ByVal testo As String)
        If DisplayWindow Is Nothing Then Exit Sub
        If DisplayWindow.InvokeRequired Then
            DisplayWindow.Invoke(New Action(Of MessageType, String)(AddressOf DisplayData), tipo, testo)
        Else
            DisplayWindow.AppendText(testo)
        End If
    End Sub
End Class
