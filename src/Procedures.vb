Option Explicit On
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Constants and helpers for MIFARE Classic cards and for the rows of byte text boxes used to enter
''' card and reader keys.
''' </summary>
Module Procedures

    ' ************************************************************************** '
    ' ******************** CONSTANTS *****************************************  '
    ' ************************************************************************** '
    ' card
    Public Const MIFARE_CLASSIC_1k As Byte = &H8
    Public Const MIFARE_CLASSIC_4k As Integer = &H18
    Public Const MIFARE_AUTHENT1A As Byte = &H60
    Public Const MIFARE_AUTHENT1B As Integer = &H61
    ' reader
    Public Const DL_OK As Byte = &H0
    Public Const KEY_INDEX As Integer = &H0
    ' led and sound
    Public Const FRES_OK_LIGHT As Byte = &H4
    Public Const FRES_OK_SOUND As Integer = &H0
    Public Const FERR_LIGHT As Integer = &H2
    Public Const FERR_SOUND As Integer = &H0
    ' sectors
    Public Const MAX_SECTORS_1k As Byte = &H10
    ''' <summary>
    ''' 40 sectors are 32 small sectors of 4 blocks plus 8 large sectors of 16 blocks.
    ''' </summary>
    Public Const MAX_SECTORS_4k As Integer = &H28
    ' errors
    Public Const CONVERT_ERROR As String = "You must enter a number between 0 and 255 or 0 and FF hexadecimal !"
    Public Const MAX_VALUE_ENTER As String = "You must enter a number between 0 and 255 !"
    Public Const APPROPRIATE_FORMAT As String = "You must enter the appropriate format !"
    ' KEYS
    Public Const NEW_CARD_KEY_A As String = "txtNewCardKeyA"
    Public Const NEW_CARD_KEY_B As String = "txtNewCardKeyB"
    Public Const NEW_READER_KEY As String = "txtNewReaderKey"

#Region "MIFARE CARD FUNCTIONS AND METHODS"

    ' ************************************************************************** '
    ' NAME : MaxBytes(byte) As Integer                                         '
    ' ************************************************************************** '
    ' Return the maximum bytes of MIFARE CARD                                  '
    ' ************************************************************************** '
    Public Function MaxBytes(ByVal bTypeOfCard As Byte) As Integer

        ' Usable data bytes: 1k has 16 sectors x 3 data blocks x 16 bytes = 768, minus the 16-byte
        ' manufacturer block, giving 752. 4k has 32 x 3 x 16 + 8 x 15 x 16 - 16 = 3440. Any other
        ' card type returns 0.
        Dim iMaxBytes As Integer = 0

        Select Case bTypeOfCard

            Case MIFARE_CLASSIC_1k
                iMaxBytes = 752
            Case MIFARE_CLASSIC_4k
                iMaxBytes = 3440

        End Select

        Return iMaxBytes

    End Function

    ' ************************************************************************** '
    ' NAME : MaxBlock(byte) As Integer                                         '
    ' ************************************************************************** '
    ' Return the maximum block of MIFARE CARD                                  '
    ' ************************************************************************** '
    Public Function MaxBlock(ByVal bTypeOfCard As Byte) As Integer

        ' Any other card type returns 0.
        Dim iMaxBlock As Integer = 0

        Select Case bTypeOfCard

            Case MIFARE_CLASSIC_1k
                iMaxBlock = 64 ' 64 = 16 x 4 (w)
            Case MIFARE_CLASSIC_4k
                ' 256 = 32 x 4 + 8 x 16.
                iMaxBlock = 256

        End Select

        Return iMaxBlock

    End Function

#End Region

    ' ************************************************************************** '
    ' NAME : CheckHexBox(chkCheckBox, sKeyName, pnlContainer)                  '
    ' ************************************************************************** '
    ' Convert the hexadecimal key to decimal or inverse                        '
    ' ************************************************************************** '
    Public Sub CheckHexBox(ByVal chkCheckBox As System.Windows.Forms.CheckBox, _
                            ByVal sKeyName As String, ByVal pnlContainer As System.Windows.Forms.Panel)

        Dim bKey As Byte

        ' retrieve all controls in panel
        For Each ObjControl As Control In pnlContainer.Controls

            ' if the textbox is the correct text box
            If ObjControl.Name = sKeyName Then

                ' check if the value is not null or empty
                If String.IsNullOrEmpty(ObjControl.Text.Trim) Then Continue For ' convert the value

                ' Checked converts decimal text to hex ("255" to "FF", "10" to "A", unpadded), and
                ' unchecked converts hex back to decimal. Text that is not a valid byte throws,
                ' while empty boxes are skipped.
                If chkCheckBox.Checked Then

                    bKey = Convert.ToByte(ObjControl.Text.Trim)
                    ObjControl.Text = bKey.ToString("X") ' parameter 'X' for hexadecimal

                Else

                    bKey = Convert.ToByte(ObjControl.Text, 16)
                    ObjControl.Text = bKey.ToString

                End If

            End If

        Next

    End Sub

    ' ************************************************************************** '
    ' NAME : DecHexConversion(chkCheckBox, sKeyName, pnlContainer, baDimKey)   '
    ' ************************************************************************** '
    ' Convert the hexadecimal key to decimal array or inverse                  '
    ' ************************************************************************** '
    Public Sub DecHexConversion(ByVal chkCheckBox As System.Windows.Forms.CheckBox, _
                                ByVal sKeyName As String, ByVal pnlContainer As System.Windows.Forms.Panel, _
                                ByVal baDimKey() As Byte)

        ' Fills baDimKey in the panel's control order from every box named sKeyName. The array
        ' needs at least one element per box, and unlike CheckHexBox an empty box throws.
        Dim bIndex As Byte = 0
        Dim bKey As Byte

        If chkCheckBox.Checked Then

            For Each ObjControl As System.Windows.Forms.Control In pnlContainer.Controls

                If ObjControl.Name = sKeyName Then

                    bKey = Convert.ToByte(ObjControl.Text, 16)

                    baDimKey(bIndex) = bKey
                    bIndex += 1

                End If

            Next

        Else

            For Each ObjControl As System.Windows.Forms.Control In pnlContainer.Controls

                If ObjControl.Name = sKeyName Then

                    baDimKey(bIndex) = Convert.ToByte(ObjControl.Text)
                    bIndex += 1

                End If

            Next

        End If

    End Sub

    ' ************************************************************************** '
    ' NAME : CreateKey(bKeyWidth, bKeyHeight, bKeyLeft, bKeyX, bKeyNumber,     '
    '        bKeyName, pnlKeyContainer)                                       '
    ' ************************************************************************** '
    ' Create Key controls                                                      '
    ' ************************************************************************** '
    Public Sub CreateKey(ByVal bKeyWidth As Byte, ByVal bKeyHeight As Byte, _
                        ByVal bKeyX As Integer, ByVal bKeyY As Integer, _
                        ByVal bKeyNumber As Byte, ByVal bKeyName As String, _
                        ByVal pnlKeyContainer As System.Windows.Forms.Panel)

        Dim bIndex As Byte = 0
        Dim txtkeyCreate As TextBox

        ' Every box gets the same Name, which is how CheckHexBox and DecHexConversion find them. A
        ' bKeyNumber of 0 creates none.
        For bIndex = 1 To bKeyNumber

            ' create new textbox
            txtkeyCreate = New TextBox

            ' set properties of textbox
            txtkeyCreate.Height = bKeyHeight
            txtkeyCreate.Width = bKeyWidth
            ' The index starts at 1 and each step equals the width, so the boxes touch and the
            ' first sits one width right of bKeyX: width 30 and bKeyX 10 give 42, 72, 102.
            txtkeyCreate.Location = New Point(bKeyX + ((txtkeyCreate.Width * bIndex) + 2), bKeyY)

            ' name
            txtkeyCreate.Name = bKeyName
            ' text value
            txtkeyCreate.Text = "255"
            ' maxlength
            txtkeyCreate.MaxLength = 3
            txtkeyCreate.Font = New Font("Verdana", 8, FontStyle.Bold)
            txtkeyCreate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

            ' add in panel
            pnlKeyContainer.Controls.Add(txtkeyCreate)

            ' add events
            ' textbox events
            AddHandler txtkeyCreate.Leave, AddressOf TBox_Leave
            AddHandler txtkeyCreate.KeyPress, AddressOf TBox_KeyPress

        Next

    End Sub

    ' ************************************************************************** '
    ' NAME : TBox_KeyPress(sender, e)                                          '
    ' ************************************************************************** '
    ' Accept only digits and backspace                                         '
    ' ************************************************************************** '
    Private Sub TBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim TB As TextBox = CType(sender, TextBox)

        ' Backspace (Chr 8) must pass before the digit filter, or deleting would be blocked.
        If e.KeyChar = Chr(8) Then
            Exit Sub
        End If

        ' if value is not a number, Handled the value
        If System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar.ToString(), "[^0-9]") Then
            ' Handled suppresses the key. Only 0-9 get through, hex letters included, so typed
            ' values are always decimal.
            e.Handled = True
        End If

        DirectCast(sender, TextBox).MaxLength = 3

    End Sub


    ' ************************************************************************** '
    ' NAME : TBox_Leave(sender, e)                                             '
    ' ************************************************************************** '
    ' Check that the value is not greater than 255                             '
    ' ************************************************************************** '
    Private Sub TBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim TB As TextBox = CType(sender, TextBox)
        Dim bKey As Byte

        ' An empty box is skipped, as in CheckHexBox.
        If String.IsNullOrEmpty(TB.Text.Trim) Then Exit Sub

        Try
            ' Values above 255 show the message and focus returns to the box so the value can be
            ' corrected.
            bKey = Convert.ToByte(TB.Text.Trim, 10)
        Catch ex As FormatException
            ' Hex text left by the hex toggle is not decimal and is kept as it is.
        Catch ex As OverflowException
            MessageBox.Show(MAX_VALUE_ENTER, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TB.SelectAll()
            TB.Focus()
        End Try

    End Sub

    ' ************************************************************************** '
    ' NAME : WriteArray(bWriteData, iDataLength, iMaxBytes) As Byte()          '
    ' ************************************************************************** '
    ' Write Array of SCardWriteData                                            '
    ' ************************************************************************** '
    Public Function WriteArray(ByVal bWriteData As Array, ByVal iDataLength As Integer, _
                         ByVal iMaxBytes As Integer) As Byte()

        ' A VB array bound is the last index, so this holds iMaxBytes + 1 bytes.
        Dim baWriteData(iMaxBytes) As Byte

        ' Data longer than iMaxBytes + 1 bytes makes Array.Copy throw.
        Array.Copy(bWriteData, baWriteData, bWriteData.Length)

        ' Positions from the end of the data up to iMaxBytes inclusive are padded with spaces
        ' (&H20): 3 data bytes and an iMaxBytes of 752 give 750 spaces at positions 3 to 752.
        For iPosition As Integer = bWriteData.Length To iMaxBytes
            baWriteData(iPosition) = &H20
        Next

        Return baWriteData

    End Function

End Module
