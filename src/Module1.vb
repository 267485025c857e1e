''' <summary>
''' Starts the tray program and holds its shared helpers. Main sets line endings, loads the language
''' XML named in lang.txt, ends another copy of the program if one is running, builds the tray icon
''' with Init, shows Form1 and runs a message loop that has no main form. The other routines keep a
''' form topmost with SetWindowPos, kill a helper process, turn a date string into a numeric code,
''' and check a typed password against the creation time of a folder. The nested class encrypts and
''' decrypts strings with Rijndael in CBC mode, using a key derived from a passphrase.
''' </summary>
Module Module1
#Region "Load and read XML Lang File"
    ''' <summary>
    ''' Stays Nothing until LoadLangXml runs. Main calls LoadLangXml before any form is shown, so
    ''' forms can read this element from the start.
    ''' </summary>
    Private doc As System.Xml.XmlElement   'XML file in volatile memory

    Public Property XmlDoc() As System.Xml.XmlElement
        Get
            Return doc
        End Get
        Set(ByVal value As System.Xml.XmlElement)
            doc = value
        End Set
    End Property
    'Load current and complete lang file in memory
    '    Load read only and persistent xml lang file
    Public Sub LoadLangXml()
        ' The text of lang.txt is put into the file name exactly as read, so "it" gives
        ' lang\lang.it.xml; the file must hold only that code. A missing file or bad XML throws
        ' here, and Main calls this outside its Try.
        Dim Current_lang As String = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath + "\lang\lang.txt")
        Dim Riferimento As String = My.Application.Info.DirectoryPath + "\lang\lang." + Current_lang + ".xml"
        Dim xml As New System.Xml.XmlDocument()
        xml.Load(Riferimento)
        XmlDoc = xml.DocumentElement
    End Sub
#End Region

    'Cambia la form che sarà sempre davanti a tutte le altre
#Region "Timer"

    ''' <summary>
    ''' SWP_FRAMECHANGED and SWP_DRAWFRAME share &amp;H20, and SWP_NOOWNERZORDER and
    ''' SWP_NOREPOSITION share &amp;H200. The S suffix makes Short literals that widen to Int32.
    ''' </summary>
    Public Const SWP_FRAMECHANGED As Int32 = &H20S
    Public Const HWND_TOP As Int32 = &H0S
    Public Const HWND_TOPMOST As Int32 = -1
    Public Const HWND_NOTOPMOST As Int32 = -2

    Public Const SWP_DRAWFRAME As Int32 = &H20S
    Public Const SWP_HIDEWINDOW As Int32 = &H80S
    Public Const SWP_NOACTIVATE As Int32 = &H10S
    Public Const SWP_NOCOPYBITS As Int32 = &H100S
    Public Const SWP_NOMOVE As Int32 = &H2S
    Public Const SWP_NOOWNERZORDER As Int32 = &H200S
    Public Const SWP_NOREDRAW As Int32 = &H8S
    Public Const SWP_NOREPOSITION As Int32 = &H200S
    Public Const SWP_NOSIZE As Int32 = &H1S
    Public Const SWP_NOZORDER As Int32 = &H4S
    Public Const SWP_SHOWWINDOW As Int32 = &H40S

    ''' <summary>
    ''' hWndInsertAfter is an Int32 here, so HWND_TOPMOST (-1) and HWND_NOTOPMOST (-2) are passed as
    ''' plain numbers. FormOnTop ignores the return value.
    ''' </summary>
    Public Declare Function SetWindowPos Lib "user32" Alias "SetWindowPos" (ByVal hwnd As IntPtr, ByVal hWndInsertAfter As Int32, ByVal x As Int32, ByVal y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal wFlags As Int32) As IntPtr

    ''' <summary>
    ''' True puts frm above all windows that are not topmost, and False takes that away. NOSIZE and
    ''' NOMOVE make the zero coordinates ignored, NOACTIVATE leaves focus where it is, and
    ''' SHOWWINDOW also shows the form.
    ''' </summary>
    Public Sub FormOnTop(ByVal frm As Form, ByVal VF As Boolean)
        Select Case VF
            Case False
                SetWindowPos(frm.Handle, HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_NOACTIVATE Or SWP_SHOWWINDOW)
            Case True
                SetWindowPos(frm.Handle, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_NOACTIVATE Or SWP_SHOWWINDOW)
        End Select
    End Sub
    ''' <summary>
    ''' Kills every running process named InOutAgg. Any exception, for example access denied or a
    ''' process that has already exited, is swallowed, so the caller always goes on.
    ''' </summary>
    Public Sub chiudpr()
        Try
            Dim theProcessName As System.Diagnostics.Process()

            theProcessName = System.Diagnostics.Process.GetProcessesByName("InOutAgg")
            Dim process As System.Diagnostics.Process
            For Each process In theProcessName
                'Se l'applicazione è stata chiusa, allora il processo esiste ancora, quindi lo chiudiamo definitivamente
                process.Kill()
            Next
        Catch ex As Exception
            'Eventuali eccezioni generate dal metodo verranno catturate in questo blocco!
        End Try
    End Sub
    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hwnd As IntPtr) As Integer
#End Region

    ''' <summary>
    ''' Init builds these objects. WithEvents lets the Handles clause of mnuMenuContestuale attach
    ''' to each item when it is assigned.
    ''' </summary>
    Friend WithEvents nfiIcona As NotifyIcon
    Friend WithEvents MenuContestuale As ContextMenu
    Friend WithEvents mnuCont1 As MenuItem
    Friend WithEvents mnuCont2 As MenuItem
    Friend WithEvents mnuCont3 As MenuItem
    Friend WithEvents mnuContSep0 As MenuItem
    Friend WithEvents mnuContEsci As MenuItem
    Friend Chiave, VersTot As String

    ''' <summary>
    ''' Picks the action by the clicked item's Text, so each Case string must match the text set in
    ''' Init exactly, including the &amp; mark. mnuContEsci gets no Text, so its click matches no
    ''' Case.
    ''' </summary>
    Public Sub mnuMenuContestuale(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContEsci.Click, mnuCont3.Click, _
                                                                                                mnuCont1.Click
        Select Case DirectCast(sender, MenuItem).Text
            Case "&Apri Rilevatore Presenze"
                ' If Form1.FingerOp2 is "Si", Form6 opens and TextBox2 is filled after Show;
                ' otherwise only Form1 is made visible again.
                If Form1.FingerOp2 = "Si" Then
                    Form6.Show()
                    Form6.TextBox2.Text = "888"
                Else
                    Form1.Visible = True
                End If
            Case "&Invia sms"

        End Select
    End Sub
    ''' <summary>
    ''' Both riapri and nascondi call Show before setting Visible, so Form1 is loaded either way;
    ''' nascondi then keeps it loaded but off screen.
    ''' </summary>
    Public Sub riapri()
        Form1.Show()
        Form1.Visible = True
    End Sub

    ''' <summary>
    ''' Must run before Main sets nfiIcona.Visible. IconaRilVir.ico must be in the startup folder,
    ''' or the Icon constructor throws.
    ''' </summary>
    Private Sub Init()


        nfiIcona = New System.Windows.Forms.NotifyIcon()
        'icona per il notify icon
        nfiIcona.Icon = New System.Drawing.Icon(Application.StartupPath & "\IconaRilVir.ico")
        'il testo che apparirà quando attacchiamo il mouse
        nfiIcona.Text = "Rilevatore Presenze"
        'ora si crea il menù dell'icona...
        MenuContestuale = New System.Windows.Forms.ContextMenu
        mnuCont1 = New System.Windows.Forms.MenuItem
        mnuCont2 = New System.Windows.Forms.MenuItem
        mnuCont3 = New System.Windows.Forms.MenuItem
        mnuContSep0 = New System.Windows.Forms.MenuItem
        mnuContEsci = New System.Windows.Forms.MenuItem
        mnuCont1.Text = "&Apri Rilevatore Presenze"
        ' The text "-" turns a ContextMenu item into a separator line.
        mnuCont2.Text = "-"
        mnuCont3.Text = "&Invia sms"
        '...e lo aggiungiamo al menuContestuale del notify icon
        MenuContestuale.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {mnuCont1})

        ' Only mnuCont1 was added by AddRange, so a right click on the icon shows that one entry.
        nfiIcona.ContextMenu = MenuContestuale
    End Sub

    Public Sub nascondi()
        Form1.Show()
        Form1.Visible = False
    End Sub
    ' The data files (day files, Elenco.csv, job files) have Windows line ends, and their readers
    ' split them on CR. Mono on Linux would end every WriteLine with LF alone, so its line end is
    ' set to CR LF here; on Windows these fields do not exist and nothing changes.
    Public Sub righeWindows()
        ' GetField looks up private static fields by name and returns Nothing when they are
        ' absent, so each step is skipped on its own. s_coreNewLine holds a Char array, so vbCrLf
        ' is converted to two chars.
        Dim campo = GetType(IO.TextWriter).GetField("s_coreNewLine", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        If campo IsNot Nothing Then campo.SetValue(Nothing, vbCrLf.ToCharArray())
        campo = GetType(Environment).GetField("nl", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        If campo IsNot Nothing Then campo.SetValue(Nothing, vbCrLf)
    End Sub

    ''' <summary>
    ''' WinForms needs a single-threaded apartment for its UI thread.
    ''' </summary>
    <STAThread()> _
    Sub Main()
        ' Line endings are set before any file is written, and the language file is loaded before
        ' any form opens. Both run outside the Try, so their errors end Main.
        righeWindows()
        LoadLangXml()
        Try
            Dim theProcessName As System.Diagnostics.Process()

            ' The result includes this process itself. UBound is the count minus one: one copy
            ' gives 0 and goes to Else, and two copies give 1.
            theProcessName = System.Diagnostics.Process.GetProcessesByName("RilevatoreVirtuale")

            Dim num As System.Int16 = CShort(UBound(theProcessName, 1))
            If num >= 1 Then ' se num è maggiore o uguale a uno vuol dire che il processo è aperto
                Dim idxVecchio As Integer = 0
                ' The array order is not fixed, so if entry 0 is this process, entry 1 is killed
                ' instead. With three or more copies, only one is killed.
                If theProcessName(0).Id = System.Diagnostics.Process.GetCurrentProcess().Id Then idxVecchio = 1
                theProcessName(idxVecchio).Kill()
                theProcessName(idxVecchio).WaitForExit()                 ' attendiamo la chiusura del processo
                System.Threading.Thread.Sleep(1000)
                Init()
                nfiIcona.Visible = True
                ' Application.Run with no form keeps the message loop going until Application.Exit
                ' or ExitThread is called, so closing Form1 alone does not end the process.
                Form1.Show()
                'se siamo qui vuol dire che il programma non è aperto quindi possiamo avviarlo
                System.Windows.Forms.Application.Run()
            Else


                theProcessName = Nothing

                ' A second lookup with ".exe" in the name, using the same count rule. It kills
                ' entry 0 without the own-Id check made above.
                theProcessName = System.Diagnostics.Process.GetProcessesByName("RilevatoreVirtuale.exe")

                Dim num2 As System.Int16 = CShort(UBound(theProcessName, 1))
                If num2 >= 1 Then ' se num è maggiore o uguale a uno vuol dire che il processo è aperto
                    theProcessName(0).Kill()
                    theProcessName(0).WaitForExit()                 ' attendiamo la chiusura del processo
                    System.Threading.Thread.Sleep(1000)
                    Init()
                    nfiIcona.Visible = True
                    Form1.Show()
                    'se siamo qui vuol dire che il programma non è aperto quindi possiamo avviarlo
                    System.Windows.Forms.Application.Run()
                Else


                    ' No other copy was found, so startup goes ahead without killing anything.
                    Init()
                    nfiIcona.Visible = True
                    Form1.Show()
                    'se siamo qui vuol dire che il programma non è aperto quindi possiamo avviarlo
                    System.Windows.Forms.Application.Run()
                End If

            End If

        Catch ex As Exception
            ' Reached on any exception above, such as a failed Kill. The error text is shown, and
            ' then startup goes on as in the normal path.
            Init()
            MsgBox(ex.ToString)
            nfiIcona.Visible = True
            Form1.Show()
            'se siamo qui vuol dire che il programma non è aperto quindi possiamo avviarlo
            System.Windows.Forms.Application.Run()
            ' Eventuali eccezioni generate dal metodo verranno catturate in questo blocco!
        End Try
    End Sub

    ''' <summary>
    ''' Turns separators into "/", splits, and multiplies the numeric parts, counting 0 as 1, then
    ''' multiplies by 2507. For "01/02/2020 10:30:00": 1·2·2020·10·30·1 = 1212000, and ×2507 gives
    ''' 3038484000. An empty or non-numeric part (such as "PM") or a Long overflow in the loop makes
    ''' the Catch use 243130080. An overflow at the final multiply is outside the Try and reaches
    ''' the caller.
    ''' </summary>
    Public Function creaCodice(ByVal testo As String) As String
        testo = testo.Replace(" ", "/")

        testo = testo.Replace(".", "/")

        testo = testo.Replace("-", "/")

        testo = testo.Replace(":", "/")

        Dim temp As Long
        temp = 1
        Try
            Dim matri As String()
            matri = testo.Split(CChar("/"))

            Dim temp2 As Integer

            For i As Integer = 0 To matri.Length - 1

                temp2 = CInt(matri(i))
                If temp2 = 0 Then

                    temp2 = 1

                End If

                temp = temp * temp2
            Next
        Catch ex As Exception

            temp = 243130080

        End Try

        temp = temp * 2507

        Return temp.ToString
    End Function
    ''' <summary>
    ''' Same steps as creaCodice, but the last factor is 2707, so the example date gives
    ''' 1212000×2707 = 3280884000.
    ''' </summary>
    Public Function creaCodicemultipostazione(ByVal testo As String) As String
        testo = testo.Replace(" ", "/")

        testo = testo.Replace(".", "/")

        testo = testo.Replace("-", "/")

        testo = testo.Replace(":", "/")

        Dim temp As Long
        temp = 1
        Try
            Dim matri As String()
            matri = testo.Split(CChar("/"))

            Dim temp2 As Integer

            For i As Integer = 0 To matri.Length - 1

                temp2 = CInt(matri(i))
                If temp2 = 0 Then

                    temp2 = 1

                End If

                temp = temp * temp2
            Next
        Catch ex As Exception

            temp = 243130080

        End Try

        temp = temp * 2707

        Return temp.ToString
    End Function
    ''' <summary>
    ''' Drops the first two and last two characters and reads the middle as a number, e.g.
    ''' "AB12345CD" → 12345. The result is "1" if middle×1253.5 equals the folder code, "2" if
    ''' middle times the Form65-chosen factor equals it, and "" otherwise. Input shorter than four
    ''' characters, or a middle that is not numeric, makes the Catch return False, which converts to
    ''' "False".
    ''' </summary>
    Public Function controllaPassword(ByVal password As String, ByVal cartella As String) As String


        Try
            Dim temp2 As String = password
            password = password.Remove(0, 2)
            Dim temp As Integer = password.Length - 2
            password = password.Remove(temp, 2)
            ' The product is a Double. 12345×1253.5 = 15474457.5, which CLng later rounds to even,
            ' giving 15474458.
            password = CStr(CLng(password) * 1253.5)
            temp2 = temp2.Remove(0, 2)
            ' temp was taken from password after its first Remove, and temp2 then has the same
            ' length, so the same index cuts off its last two characters.
            temp2 = temp2.Remove(temp, 2)

            ' Form65.Visible picks the same factor on both sides: 2707 with
            ' creaCodicemultipostazione and 2507 with creaCodice. So a middle equal to the product
            ' of the date parts gives "2".
            If Form65.Visible = True Then

                temp2 = CStr(CLng(temp2) * 2707)
            Else
                temp2 = CStr(CLng(temp2) * 2507)
            End If
            ' CreationTime.ToString follows the current culture's date format, so the code depends
            ' on the machine's regional settings.
            Dim temp3 As String = My.Computer.FileSystem.GetDirectoryInfo(cartella).CreationTime.ToString
            Dim ctremp As Long
            If Form65.Visible = True Then

                ctremp = CLng(creaCodicemultipostazione(temp3))
            Else
                ctremp = CLng(creaCodice(temp3))
            End If
            If CLng(password) = ctremp Then
                Return "1"
            ElseIf CLng(temp2) = ctremp Then
                Return "2"
            End If

            Return ""

        Catch ex As Exception

            Return False
        End Try

    End Function
    ''' <summary>
    ''' Same steps as controllaPassword, but always with 2707 and creaCodicemultipostazione, and
    ''' 1353.5 for the "1" check.
    ''' </summary>
    Public Function controllaPasswordmultipostazione(ByVal password As String, ByVal cartella As String) As String


        Try
            Dim temp2 As String = password
            password = password.Remove(0, 2)
            Dim temp As Integer = password.Length - 2
            password = password.Remove(temp, 2)
            password = CStr(CLng(password) * 1353.5)
            temp2 = temp2.Remove(0, 2)
            temp2 = temp2.Remove(temp, 2)
            temp2 = CStr(CLng(temp2) * 2707)

            Dim temp3 As String = My.Computer.FileSystem.GetDirectoryInfo(cartella).CreationTime.ToString
            Dim ctremp As Long


            ctremp = CLng(creaCodicemultipostazione(temp3))

            If CLng(password) = ctremp Then
                Return "1"
            ElseIf CLng(temp2) = ctremp Then
                Return "2"
            End If

            Return ""

        Catch ex As Exception

            Return False
        End Try

    End Function

#Region "Encrypt and Decrypt"
    ''' <summary>
    ''' Encrypt and Decrypt must get the same passphrase, salt, hash name, iterations, IV and key
    ''' size. Any failure makes them return "".
    ''' </summary>
    Public Class RijndaelSimple

#Region "Encrypt Classic"

        Public Shared Function Encrypt(ByVal plainText As String, _
                                    ByVal passPhrase As String, _
                                    ByVal saltValue As String, _
                                    ByVal hashAlgorithm As String, _
                                    ByVal passwordIterations As Integer, _
                                    ByVal initVector As String, _
                                    ByVal keySize As Integer) _
                                    As String


            Try

                Dim initVectorBytes As Byte()
                ' Rijndael's default block is 16 bytes, so the IV string must give 16 ASCII bytes,
                ' or CreateEncryptor throws and "" is returned.
                initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector)

                Dim saltValueBytes As Byte()
                saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue)

                Dim plainTextBytes As Byte()
                plainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText)

                Dim password As System.Security.Cryptography.PasswordDeriveBytes
                password = New System.Security.Cryptography.PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

                Dim keyBytes As Byte()
                ' keySize is in bits and the division is done in Double: 256 gives 32 bytes.
                ' Rijndael takes 128, 192 or 256 bits.
                keyBytes = password.GetBytes(CInt(keySize / 8))

                Dim symmetricKey As New System.Security.Cryptography.RijndaelManaged()
                symmetricKey.Mode = System.Security.Cryptography.CipherMode.CBC


                Dim encryptor As System.Security.Cryptography.ICryptoTransform
                encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

                Dim memoryStream As New System.IO.MemoryStream()

                Dim cryptoStream As New System.Security.Cryptography.CryptoStream(memoryStream, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)

                cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)

                ' Writes the last padded block. Without this, ToArray below would miss the final
                ' block.
                cryptoStream.FlushFinalBlock()

                Dim cipherTextBytes As Byte()
                cipherTextBytes = memoryStream.ToArray()

                memoryStream.Close()
                cryptoStream.Close()

                Dim cipherText As String
                ' Base64 lets the cipher bytes travel as text. Decrypt reverses this first.
                cipherText = Convert.ToBase64String(cipherTextBytes)

                Return cipherText


            Catch ex As Exception
                Return ""
            End Try
        End Function

#End Region

#Region "Decrypt Classic"

        ''' <summary>
        ''' Undoes Encrypt. Bad Base64, a wrong key, or bad padding throws, and the Catch returns
        ''' "".
        ''' </summary>
        Public Shared Function Decrypt(ByVal cipherText As String, _
                                    ByVal passPhrase As String, _
                                    ByVal saltValue As String, _
                                    ByVal hashAlgorithm As String, _
                                    ByVal passwordIterations As Integer, _
                                    ByVal initVector As String, _
                                    ByVal keySize As Integer) _
                                    As String


            Try

                Dim initVectorBytes As Byte()
                initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector)

                Dim saltValueBytes As Byte()
                saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue)

                Dim cipherTextBytes As Byte()
                cipherTextBytes = System.Convert.FromBase64String(cipherText)

                Dim password As System.Security.Cryptography.PasswordDeriveBytes
                password = New System.Security.Cryptography.PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

                Dim keyBytes As Byte()
                keyBytes = password.GetBytes(CInt(keySize / 8))

                Dim symmetricKey As New System.Security.Cryptography.RijndaelManaged()
                symmetricKey.Mode = System.Security.Cryptography.CipherMode.CBC

                Dim decryptor As System.Security.Cryptography.ICryptoTransform
                decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

                Dim memoryStream As New System.IO.MemoryStream(cipherTextBytes)
                Dim cryptoStream As New System.Security.Cryptography.CryptoStream(memoryStream, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)

                Dim plainTextBytes As Byte()
                ' ReDim (n) makes n+1 elements. With padding, the plain text is never longer than
                ' the cipher text, so one buffer of this size is always large enough.
                ReDim plainTextBytes(cipherTextBytes.Length)
                Dim decryptedByteCount As Integer
                ' Only decryptedByteCount bytes are valid, so the UTF-8 decode below is cut to
                ' that count and the rest of the buffer is ignored.
                decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

                memoryStream.Close()
                cryptoStream.Close()

                Dim plainText As String
                plainText = System.Text.Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

                Return plainText

            Catch ex As Exception
                Return ""
            End Try

        End Function

#End Region

    End Class
#End Region
End Module
