' Watches smart card readers, reads one binary record from an inserted contact card and passes its
' fields on to a database lookup and to several other forms. The card terminal manager singleton
' is attached in the constructor, started in the Load handler and shut down when the form closes.
' Insert and remove events are moved onto the GUI thread before any control is touched.
' ReadAnyCard selects three files, reads the record, splits it into length-prefixed fields and
' fills TextBox2 and then TextBox1. Setting TextBox1 fires TextBox1_TextChanged, which runs the
' Elenco table lookup or insert, so the order in which the two boxes are filled matters.
Imports Subsembly.SmartCard

Imports System.Windows.Forms

Imports System.Threading


Public Class HelloCardForm

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on InsertedEvent and RemovedEvent are wired as
    ''' soon as the singleton is assigned; no events are expected before Startup is called in the
    ''' Load handler.
    ''' </summary>
    Private WithEvents CardManager As Subsembly.SmartCard.CardTerminalManager

#Region "Constructor and initialization"

    ''' <summary>
    ''' Controls must exist before the card manager is attached, because the event handlers write to
    ''' labels and text boxes.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        InitializeCardManager()
    End Sub

    Private Sub RegisterTraceListener()

    End Sub

    Private Sub InitializeCardManager()
        Trace.WriteLine("Initializing card manager")
        ' Assigning the shared singleton subscribes this form's handlers; the manager is only
        ' started later, by StartupCardTerminalManager.
        Me.CardManager = CardTerminalManager.Singleton
    End Sub

#End Region

#Region "Event handlers"


    ''' <summary>
    ''' The card event may arrive on a non-GUI thread, so the handler re-posts itself with
    ''' BeginInvoke and returns at once; the second, GUI-thread pass does the work.
    ''' </summary>
    Protected Sub InsertedEvent(ByVal aSender As Object, ByVal aEventArgs As CardTerminalEventArgs) Handles CardManager.CardInsertedEvent
        ' If we are not on the GUI thread of the form, switch to it
        If Me.InvokeRequired Then
            Me.BeginInvoke(New CardTerminalEventHandler(AddressOf Me.InsertedEvent), aSender, aEventArgs)
            Return
        End If

        Try
            Trace.WriteLine("Card inserted into the card reader")
            ' Any exception escaping ReadAnyCard is only traced, and the card-related texts are
            ' reset so stale data from an earlier card is not left on screen.
            ReadAnyCard(aEventArgs.Slot)
        Catch ex As Exception
            Trace.WriteLine(String.Format("Error reading the card: {0}", ex.Message))
            ' Clearing TextBox1 here also fires TextBox1_TextChanged, which then copies the empty
            ' values to Form50.
            ResetCardRelatedText()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same thread hop as InsertedEvent; on the GUI thread it clears the card texts
    ''' through PromptAnyCard.
    ''' </summary>
    Protected Sub RemovedEvent(ByVal aSender As Object, ByVal aEventArgs As CardTerminalEventArgs) Handles CardManager.CardRemovedEvent
        ' If we are not on the GUI thread of the form, switch to it
        If Me.InvokeRequired Then
            Me.BeginInvoke(New CardTerminalEventHandler(AddressOf Me.RemovedEvent), aSender, aEventArgs)
            Return
        End If

        Trace.WriteLine("Card ejected from the card reader")
        PromptAnyCard()
    End Sub

    ''' <summary>
    ''' Every caption is looked up with the XPath //root/&lt;form name&gt;/&lt;control name&gt;.
    ''' SelectSingleNode returns Nothing when the node is missing, so InnerText then throws, and the
    ''' caller's Try/Catch must handle that.
    ''' </summary>
    Private Sub GetLanguage()

        Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Me").InnerText.Trim
        Button1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Button1").InnerText.Trim

        m_aAtrLabel.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aAtrLabel").InnerText.Trim
        m_aPromptLabel.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel").InnerText.Trim
        m_aReaderIdLabel.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aReaderIdLabel").InnerText.Trim

    End Sub

    ''' <summary>
    ''' If a caption lookup throws, the form is not repositioned, but the card manager is still
    ''' started.
    ''' </summary>
    Private Sub OnLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GetLanguage()
            ' Position form in bottom-right corner of the screen
            Dim workingArea As Rectangle = SystemInformation.WorkingArea
            ' Aligns the right and bottom edges with the working area, which excludes the taskbar:
            ' for a 1920x1040 area at 0,0 and a 300x200 form, x = 1620 and y = 840.
            Dim x As Integer = workingArea.Left + workingArea.Width - Width
            Dim y As Integer = workingArea.Top + workingArea.Height - Height
            Me.Location = New Point(x, y)
        Catch ex2 As Exception
            MsgBox(ex2.Message)
        End Try

        ' Start card terminal manager
        If Not StartupCardTerminalManager() Then
            ' Only an exception inside StartupCardTerminalManager leads here; zero readers still
            ' count as a successful start.
            Application.Exit()
        End If
        ' Application.Exit does not return early from this handler, so this line runs even after a
        ' failed start.
        Form1.Visible = False
    End Sub

    ''' <summary>
    ''' Any exception from shutdown is swallowed, so the process still reaches Application.Exit.
    ''' </summary>
    Private Sub OnClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ShutdownCardTerminalManager()

        Catch ex As Exception
            ' Message box is not shown because no Windows message loop is active
        End Try
        Application.Exit()
    End Sub

#End Region

    ''' <summary>
    ''' Returns False only when Startup or the zero-reader branch throws. With zero readers the
    ''' manager is shut down again and Msg1 is shown, but True is still returned and the application
    ''' keeps running.
    ''' </summary>
    Private Function StartupCardTerminalManager() As Boolean
        Dim rv As Boolean = False

        Trace.WriteLine("Starting card manager")
        Try
            ' Start card terminal manager to detect card terminals
            Dim terminalCount As Integer = Me.CardManager.Startup(True)
            ' Startup(True) returns the number of terminals it detected; both branches trace the
            ' same text.
            If terminalCount > 0 Then
                Trace.WriteLine(String.Format("{0} card terminals found.", terminalCount))
            Else
                Trace.WriteLine(String.Format("{0} card terminals found.", terminalCount))
                ShutdownCardTerminalManager()

                ' If this lookup throws, the Catch below also shows Msg2 and returns False, so the
                ' application exits.
                MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg1").InnerText.Trim)
            End If

            rv = True
        Catch ex As Exception
            Trace.WriteLine(String.Format("StartCardTerminalManager Error: {0}", ex.Message))
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg2").InnerText.Trim)
            rv = False
        End Try

        Return rv
    End Function

    Private Sub ShutdownCardTerminalManager()
        ' Guarded by StartedUp, so the second call that occurs after the zero-reader branch, when
        ' the form closes, does nothing.
        If Me.CardManager.StartedUp Then
            Trace.WriteLine("Shutdown card manager")
            Me.CardManager.Shutdown()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the GUI thread. It either reports why no card could be activated, or runs one
    ''' transaction that navigates the card file tree, reads and parses a record, and fills TextBox2
    ''' (name) and TextBox1 (card number).
    ''' </summary>
    Private Sub ReadAnyCard(ByVal aCardSlot As CardTerminalSlot)

        Dim contactlessRilevatore As Boolean = False

        ' Acquire card in card reader (only if a card is present)
        Dim activationResult As CardActivationResult
        ' Only the T=0 and T=1 contact protocols are requested; activationResult tells apart no
        ' card, a mute card and a card held by another application.
        Dim card As CardHandle = aCardSlot.AcquireCard(CardTypes.T0 Or CardTypes.T1, activationResult)

        ' Check if we actually got a card
        If (activationResult <> CardActivationResult.Success) Then
            Debug.Assert(card Is Nothing)
            ' Every failure branch sets a different local prompt, but all of them put the same
            ' m_aPromptLabel.6 text into Form1.Label3 with a 3000 ms timer interval, white text
            ' and centring.
            Select Case activationResult
                Case CardActivationResult.NoCard
                    m_aPromptLabel.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel").InnerText.Trim

                    Form1.Timer1.Interval = 3000
                    Form1.Label3.ForeColor = System.Drawing.Color.White
                    Form1.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel.6").InnerText.Trim
                    Form1.centra(Form1.Label3)

                Case CardActivationResult.UnresponsiveCard
                    m_aPromptLabel.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel.1").InnerText.Trim

                    Form1.Timer1.Interval = 3000
                    Form1.Label3.ForeColor = System.Drawing.Color.White
                    Form1.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel.6").InnerText.Trim
                    Form1.centra(Form1.Label3)

                Case CardActivationResult.InUse
                    m_aPromptLabel.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel.2").InnerText.Trim

                    Form1.Timer1.Interval = 3000
                    Form1.Label3.ForeColor = System.Drawing.Color.White
                    Form1.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel.6").InnerText.Trim
                    Form1.centra(Form1.Label3)

                Case Else
                    m_aPromptLabel.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel.3").InnerText.Trim

                    Form1.Timer1.Interval = 3000
                    Form1.Label3.ForeColor = System.Drawing.Color.White
                    Form1.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel.6").InnerText.Trim
                    Form1.centra(Form1.Label3)
            End Select

        Else
            ' Get card's PCSC part3 information
            Dim pcscPart3 As New CardPcscPart3(card.GetATR())

            ' The success prompt is set before parsing, so it stays even if parsing fails later.
            m_aPromptLabel.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel.4").InnerText.Trim

            ' The ATR is run through the PC/SC part 3 parser; a valid result only changes the
            ' prompt suffix and the local flag.
            If pcscPart3.isValid Then
                contactlessRilevatore = True
                m_aPromptLabel.Text += "(contactless)"
            End If

            ' Shows the reader's product info first; after a successful read this is replaced by
            ' the raw record text and then by the parsed name.
            TextBox2.Text = aCardSlot.CardTerminal.ProductAdditionalInfo

            Dim transactionStarted As Boolean = False
            Try
                ' EndTransaction and disposal of the card handle both happen in Finally, so
                ' they run whether or not an exception escapes.
                aCardSlot.BeginTransaction()
                transactionStarted = True

                ' Obtain the ATR (Answer to Reset) code of the card
                Dim cardAtr As Byte() = card.GetATR()


                If cardAtr.Length = 0 Then
                End If

                Dim selectBytes(1) As Byte
                Dim notSolo As Boolean = False

                ' The first SELECT targets file 3F00, which ISO 7816-4 reserves for the master
                ' file; the next two select 1100 and then 1102 below it, each only if the previous
                ' SELECT succeeded.
                selectBytes(0) = &H3F
                selectBytes(1) = &H0

                ' Uses CLA 00, INS A4 (ISO 7816 SELECT), P1 and P2 zero, and the two selectBytes
                ' as the file identifier.
                Dim selectApdu As CardCommandAPDU = New CardCommandAPDU(&H0, &HA4, &H0, &H0, selectBytes, 2)


                Dim selectResponseApdu As CardResponseAPDU = card.SendCommand(selectApdu)


                If selectResponseApdu.IsSuccessful Then

                    selectBytes(0) = &H11
                    selectBytes(1) = &H0

                    selectApdu = New CardCommandAPDU(&H0, &HA4, &H0, &H0, selectBytes, 2)
                    selectResponseApdu = card.SendCommand(selectApdu)

                    If selectResponseApdu.IsSuccessful Then

                        selectBytes(0) = &H11
                        selectBytes(1) = &H2

                        selectApdu = New CardCommandAPDU(&H0, &HA4, &H0, &H0, selectBytes, 2)
                        selectResponseApdu = card.SendCommand(selectApdu)

                        If selectResponseApdu.IsSuccessful Then

                            ' READ BINARY

                            Try
                                ' INS B0 is ISO 7816 READ BINARY, here from offset 0 (P1 and P2
                                ' zero) of the file selected last.
                                selectApdu = New CardCommandAPDU(&H0, &HB0, &H0, &H0, 0)
                                selectResponseApdu = card.SendCommand(selectApdu)

                                ' The response bytes are turned into text with the system default
                                ' ANSI code page, so one byte becomes one character and the length
                                ' prefixes below count characters.
                                Dim outDataa() As Byte = selectResponseApdu.GenerateBytes()


                                Dim asciidataa As String

                                asciidataa = System.Text.Encoding.Default.GetString(outDataa)


                                ' The raw text is kept in TextBox2 so that, if parsing throws, the
                                ' error log written in the Catch holds what was read.
                                TextBox2.Text = asciidataa


                                ' Vediamo cosa c'è scritto qua

                                Dim trackString As String = asciidataa


                                Dim versionNumber As String


                                ' The version number is always the first 6 characters
                                versionNumber = trackString.Substring(0, 6)
                                trackString = trackString.Substring(6)

                                'CINQUE: Codice Fiscale del prestatore di servizio

                                Dim lenCodiceFiscale As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)
                                ' From here on each field is a two-digit hexadecimal length
                                ' followed by that many characters; for example, "1A" means 26.
                                ' The cursor advances by cutting the consumed part off
                                ' trackString.
                                trackString = trackString.Substring(2)
                                Dim code As String

                                ' A zero length means the field is absent: nothing is consumed and
                                ' the variable stays Nothing.
                                If lenCodiceFiscale = 0 Then
                                Else
                                    code = trackString.Substring(0, lenCodiceFiscale)
                                    trackString = trackString.Substring(lenCodiceFiscale)
                                End If

                                'SEI: Tipo di prestatore di servizio

1:
                                Dim lenIstituto As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)
                                trackString = trackString.Substring(2)
                                Dim istituto As String

                                If lenIstituto = 0 Then
                                Else
                                    istituto = trackString.Substring(0, lenIstituto)
                                    trackString = trackString.Substring(lenIstituto)
                                End If

                                'OTTO: Nome del prestatore di servizio

2:
                                Dim lenServizio As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)
                                trackString = trackString.Substring(2)
                                Dim servizio As String
                                If lenServizio = 0 Then
                                Else
                                    servizio = trackString.Substring(0, lenServizio)
                                    trackString = trackString.Substring(lenServizio)
                                End If

                                'NOVE: Codice fiscale del titolare

3:
                                Dim lenCodiceT As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)
                                trackString = trackString.Substring(2)
                                Dim codeT As String

                                ' The holder's code is cut to at most 26 characters, and only
                                ' those characters are consumed before the next prefix is read.
                                If lenCodiceT > 26 Then
                                    lenCodiceT = 26

                                End If
                                ' Unlike the fields above, there is no zero-length test here;
                                ' Substring(0, 0) simply yields an empty string.
                                codeT = trackString.Substring(0, lenCodiceT)
                                trackString = trackString.Substring(lenCodiceT)

                                'COGNOME 

                                Dim lenCognome As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)
                                trackString = trackString.Substring(2)
                                Dim cognome As String

                                ' The surname uses the same 26-character cap as the holder's code.
                                If lenCognome > 26 Then
                                    lenCognome = 26
                                End If
                                cognome = trackString.Substring(0, lenCognome)

                                trackString = trackString.Substring(lenCognome)


                                'NOME
                                Dim lenNome As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)
                                trackString = trackString.Substring(2)
                                Dim nome As String

                                ' The first name has neither a cap nor a zero-length test; its
                                ' length is used as read.
                                nome = trackString.Substring(0, lenNome)

                                trackString = trackString.Substring(lenNome)


                                'DATA NASCITA
                                Dim lenDataNasc As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)

                                trackString = trackString.Substring(2)
                                If lenDataNasc = 0 Then
                                Else

                                    Dim dataNasc As String
                                    dataNasc = trackString.Substring(0, lenDataNasc)


                                    trackString = trackString.Substring(lenDataNasc)
                                End If
4:
                                'LUOGO NASCITA

                                Dim lenLuogoNasc As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)

                                trackString = trackString.Substring(2)
                                Dim luogoNasc As String = ""
                                If lenLuogoNasc = 0 Then
                                Else
                                    luogoNasc = trackString.Substring(0, lenLuogoNasc)

                                    trackString = trackString.Substring(lenLuogoNasc)
                                End If

                                'NUMERO TESSERA STS
                                Dim lenNumero = 16
                                ' The card number's two-character prefix is skipped without being
                                ' parsed; the field is always taken as exactly 16 characters.
                                trackString = trackString.Substring(2)
                                Dim numero As String

                                numero = trackString.Substring(0, lenNumero)

                                trackString = trackString.Substring(lenNumero)

                                'MATRICOLA
                                Dim lenMatricola As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)

                                trackString = trackString.Substring(2)

                                Dim matricola As String = ""
                                If lenMatricola = 0 Then
                                Else
                                    matricola = trackString.Substring(0, lenMatricola)

                                    trackString = trackString.Substring(lenMatricola)
                                End If

                                Dim lenData As Integer = Integer.Parse(trackString.Substring(0, 2),
                                    System.Globalization.NumberStyles.HexNumber)
                                trackString = trackString.Substring(2)

                                ' A zero length for this field ends parsing: the remaining
                                ' optional fields are skipped and control goes to fine.
                                If lenData = 0 Then

                                    GoTo fine

                                End If

                                Dim data As String = trackString.Substring(0, lenData)
                                trackString = trackString.Substring(lenData)

                                'PARTE ANTENATA SINISTRA

                                Dim lenParteSX As Integer = Integer.Parse(trackString.Substring(0, 2),
                                    System.Globalization.NumberStyles.HexNumber)


                                trackString = trackString.Substring(2)
                                Dim parteSX As String
                                If lenParteSX = 0 Then
                                Else
                                    parteSX = trackString.Substring(0, lenParteSX)
                                    trackString = trackString.Substring(lenParteSX)
                                End If

                                Dim lenDatoAggiuntivo1 As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)

                                trackString = trackString.Substring(2)
                                Dim datoAggiuntivo1 As String
                                If lenDatoAggiuntivo1 = 0 Then
                                Else
                                    datoAggiuntivo1 = trackString.Substring(0, lenDatoAggiuntivo1)
                                    trackString = trackString.Substring(lenDatoAggiuntivo1)
                                End If

                                Dim lenDatoAggiuntivo2 As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)

                                trackString = trackString.Substring(2)
                                Dim datoAggiuntivo2 As String
                                If lenDatoAggiuntivo2 = 0 Then
                                Else
                                    datoAggiuntivo2 = trackString.Substring(0, lenDatoAggiuntivo2)
                                    trackString = trackString.Substring(lenDatoAggiuntivo2)
                                End If

                                'PARTE ANTENATA DESTRA
                                Dim lenParteDX As Integer = Integer.Parse(trackString.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)

                                trackString = trackString.Substring(2)
                                Dim parteDX As String

                                ' A zero length jumps to fine, which follows directly anyway; both
                                ' branches end at the same place.
                                If lenParteDX = 0 Then
                                    GoTo fine
                                Else
                                    parteDX = trackString.Substring(0, lenParteDX)
                                    trackString = trackString.Substring(lenParteDX)
                                End If


fine:
5:
                                ' TextBox2 must be set before TextBox1, because assigning TextBox1
                                ' fires TextBox1_TextChanged, which reads TextBox2 as the person's
                                ' name.
                                TextBox2.Text = codeT + " " + cognome
                                TextBox1.Text = numero


                            Catch ex As Exception
                                ' Any parse failure (Substring out of range or a non-hex prefix in
                                ' Integer.Parse) lands here. notSolo records it for the empty-name
                                ' check after the selects.
                                notSolo = True
                                MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg3").InnerText.Trim)
                                ' Appends, with the timestamp, the current TextBox2 text and the
                                ' full exception, to ErroreSmartCard.txt in the application's
                                ' startup folder.
                                Dim lines As New IO.StreamWriter(Application.StartupPath() + IO.Path.DirectorySeparatorChar + "ErroreSmartCard.txt", True)
                                Dim kkz As String = Now & vbNewLine & TextBox2.Text & vbNewLine & ex.ToString & vbNewLine

                                lines.WriteLine(kkz)
                                lines.Close()

                            End Try

                        End If

                    End If

                End If

                ' Msg4 is shown only when parsing failed and TextBox2 is empty; And evaluates both
                ' sides.
                If TextBox2.Text = "" And notSolo Then
                    MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg4").InnerText.Trim)
                End If


            Catch ex As Exception
                ' Handle card acccess exception
                Trace.WriteLine(String.Format("Card access error: {0}", ex.Message))
                ' Catches failures from the transaction, the SELECT commands or the Msg3 lookup
                ' and logging, and shows Msg5 followed by the exception message.
                MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg5").InnerText.Trim & " " + ex.Message)
            Finally

                ' EndTransaction runs only when BeginTransaction returned; its own failure is
                ' traced so that the card handle below is still disposed.
                If transactionStarted Then
                    Try
                        aCardSlot.EndTransaction()
                    Catch exFine As Exception
                        Trace.WriteLine(String.Format("Card access error: {0}", exFine.Message))
                    End Try
                End If
                card.Dispose()

            End Try


        End If

    End Sub

    ''' <summary>
    ''' Called for card removal; it does the same reset as the error path of InsertedEvent.
    ''' </summary>
    Private Sub PromptAnyCard()
        ResetCardRelatedText()
    End Sub

    ''' <summary>
    ''' Only TextBox1 has a change handler. TextBox2 is emptied first so that clearing TextBox1
    ''' copies both empty values to Form50.
    ''' </summary>
    Private Sub ResetCardRelatedText()
        m_aPromptLabel.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel").InnerText.Trim

        ' TextBox2 is cleared first so that, when clearing TextBox1 fires its handler, both empty
        ' values reach Form50.
        TextBox2.Text = ""
        TextBox1.Text = ""


    End Sub

    ''' <summary>
    ''' Fires whenever the card number text changes, including when it is cleared. A non-empty value
    ''' is routed to Form9, to Form14 or Form1 after a database lookup, or added as a new Elenco
    ''' row. The last step always copies both texts to Form50, unless no free code was found.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

        If TextBox1.Text <> "" Then


            ' In list mode the card number and name are written to Form9 and no database query is
            ' made.
            If Form1.suElenco = True Then

                Form9.CodiceFiscaleTextBox.Text = TextBox1.Text
                Form9.NominativoTextBox.Text = TextBox2.Text


            Else
                ' The card number is matched against the CodiceFiscale column; single quotes are
                ' doubled so that the value cannot end the SQL string literal.
                Dim sql As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & TextBox1.Text.Replace("'", "''") & "'"

                Dim ds As DataSet = GestioneDB.Seleziona(sql, Form1.destinazione + "\DB.s3db", "")
                ' Exactly one match is treated as found. Zero matches, and also two or more, fall
                ' through to the add-or-reject branch below.
                If ds.Tables(0).Rows.Count = 1 Then
                    If Form1.commessiamo Then


                        ' Chooses which column of the found row is passed to Form14: index 3 when
                        ' CommessaCodAlt is set, otherwise index 0.
                        If Form1.CommessaCodAlt Then


                            Form14.TextBox1.Text = ds.Tables(0).Rows(0)(3).ToString


                        Else
                            Form14.TextBox1.Text = ds.Tables(0).Rows(0)(0).ToString


                        End If

                    Else
                        ' A hidden main window (smart card station) also hides the code box.
                        If Form1.TextBox1.Visible = True Or Form1.Visible = False Then
                            ' Runs only when Form1's code box is shown or Form1 itself is hidden,
                            ' as the comment above describes.
                            Form1.TextBox1.Text = TextBox1.Text

                        End If

                    End If


                Else

                    ' New holders are added only when this setting is exactly "Si"; any other
                    ' value shows the m_aPromptLabel.6 message instead.
                    If Form1.AggiuntaSmart = "Si" Then


                        Dim trovato As Boolean = False

                        Dim record As String = "0"
                        Dim num As Int16
                        ' Searches for the lowest unused Codice from 0 to 10000 inclusive, with
                        ' one query per candidate; the Int16 counter is large enough for that
                        ' range.
                        For num = 0 To 10000


                            record = num.ToString
                            ' Pads to six digits: 7 becomes "000007" and 42 becomes "000042".
                            ' Five-digit values such as 10000 match no branch and stay unpadded.
                            If record.Length = 1 Then
                                record = "00000" & num
                            ElseIf record.Length = 2 Then
                                record = "0000" & num
                            ElseIf record.Length = 3 Then
                                record = "000" & num
                            ElseIf record.Length = 4 Then
                                record = "00" & num
                            End If

                            Dim sqlStringaDos As String = "SELECT codice FROM [Elenco] WHERE Codice = '" & record & "'"
                            ds = New DataSet

                            ds = GestioneDB.Seleziona(sqlStringaDos, Form1.destinazione + "\DB.s3db", "")

                            ' The first candidate with no matching row is taken, and control
                            ' leaves the loop through GoTo AGGIUNGI.
                            If ds.Tables(0).Rows.Count = 0 Then


                                GoTo AGGIUNGI
                            End If

                        Next
                        ' Exit Sub here also skips the Form50 copy at the end of the handler.
                        MsgBox("Nessun codice disponibile")
                        Exit Sub



AGGIUNGI:

                        ' Inserts the new code, the name from TextBox2 after Form1.Rimpiazza, an
                        ' empty password and the card number as CodiceFiscale.
                        GestioneDB.Aggiorna("INSERT INTO [Elenco] (Codice, Nominativo, password, CodiceFiscale) VALUES (" + "'" + record + "'" + ", " + "'" + Form1.Rimpiazza(TextBox2.Text) + "'" + ", " + "''" + ", " + "'" + TextBox1.Text.Replace("'", "''") + "'" + ")", Form1.destinazione + "\DB.s3db", "")

                        ' Elenco.csv is read in full and then rewritten with the new line added at
                        ' the end, because the writer below is opened without append and replaces
                        ' the file.
                        Dim Reader As New IO.StreamReader(Form1.destinazione + IO.Path.DirectorySeparatorChar + "Elenco.csv")
                        Dim newT As String = Reader.ReadToEnd
                        Reader.Close()
                        Thread.Sleep(50)
                        Dim Writer As New IO.StreamWriter(Form1.destinazione + "\Elenco.csv")
                        Writer.Write(newT)

                        ' Each CSV line holds the code and the name separated by a semicolon.
                        Writer.WriteLine(record + ";" + TextBox2.Text)
                        Writer.Close()
                        Thread.Sleep(50)

                        ' The new code is not passed on; Form1 receives the card number, just as
                        ' in the single-match case.
                        Form1.TextBox1.Text = TextBox1.Text

                    Else
                        m_aPromptLabel.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel.6").InnerText.Trim

                        Form1.Timer1.Interval = 3000
                        Form1.Label3.ForeColor = System.Drawing.Color.White
                        Form1.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/m_aPromptLabel.6").InnerText.Trim
                        Form1.centra(Form1.Label3)

                    End If

                End If
            End If

        End If
        Try


            ' Any exception while filling Form50 shows only a generic message box, and the handler
            ' ends normally.
            Form50.TextBox1.Text = TextBox1.Text
            Form50.TextBox2.Text = TextBox2.Text

        Catch ex As Exception

            MsgBox("errore")


        End Try
    End Sub


    ''' <summary>
    ''' Shows Form1 again after the Load handler has hidden it.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Form1.Visible = True
    End Sub

End Class
