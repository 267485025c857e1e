Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' Set by the Entrata/Uscita buttons of the drarelin option: "I" makes the next stamp an
    ' entry, anything else an exit.
    Friend iodrarelinr As String
    ' Karon service (Module4.vaiDiKaron), like the Gardenia fields in Form1.vb.
    Friend urlKaron As String
    Friend timbratore_IDKaron As String
    Friend scuola_IDKaron As String
    Friend pwKaron As String

    ''' <summary>
    ''' "pari" for an even number, "dispari" for an odd one (same as Form16.OddOrEven; Form16
    ''' calls it as Form1.OddOrEven).
    ''' </summary>
    Public Function OddOrEven(ByVal TheNumber As Long) As String

        Try

            If TheNumber Mod 2 = 0 Then
                Return "pari"
            Else
                Return "dispari"
            End If

        Catch ex As Exception
            Return "dispari"
        End Try

    End Function

    ''' <summary>
    ''' "HH:MM:SS" or "HH.MM.SS" to seconds, e.g. "08:30:15" gives 30615 (same as Form16.trasforma).
    ''' </summary>
    Public Function trasforma(ByVal ora As String) As Integer
        Dim tot As Integer
        Dim a() As String
        If ora.IndexOf(":") = -1 Then
            a = ora.Split(".")
        Else
            a = ora.Split(":")
        End If
        tot = a(0) * 60 * 60
        tot = tot + a(1) * 60
        tot = tot + a(2)
        Return tot
    End Function

    ''' <summary>
    ''' Seconds to "HH:MM:SS", each part padded to two digits (same as Form16.ritrasforma).
    ''' </summary>
    Public Function ritrasforma(ByVal ora As Integer) As String
        Dim ore As String
        Dim minuti As String
        Dim secondi As String
        ore = Math.Truncate(ora / 3600)
        ora = ora - 3600 * CInt(ore)
        minuti = Math.Truncate(ora / 60)
        ora = ora - 60 * CInt(minuti)
        secondi = ora
        If secondi.Length = 1 Then secondi = "0" & secondi
        If minuti.Length = 1 Then minuti = "0" & minuti
        If ore.Length = 1 Then ore = "0" & ore
        Return ore & ":" & minuti & ":" & secondi
    End Function

    ''' <summary>
    ''' Centres the control horizontally on the form; only X changes. The result is never left of
    ''' margineSinistro: 232 keeps it clear of the side list (GroupBox1, 230 px at x = 0), and the
    ''' 800x600 layout passes 132 because the list is narrowed to 130 px there.
    ''' </summary>
    Public Sub centra(ByVal controllo As Control, Optional ByVal margineSinistro As Integer = 232)
        Dim center As Integer = (Me.Width - controllo.Width) / 2
        If center < margineSinistro Then center = margineSinistro
        controllo.Location = New Drawing.Point(center, controllo.Location.Y)
    End Sub

    ''' <summary>
    ''' Puts the control in the bottom-right corner of the form and keeps it there when the form
    ''' is resized.
    ''' </summary>
    Sub inbassoadestra(ByVal ctrl As Control)
        ctrl.Location = New Drawing.Point(Me.ClientSize.Width - ctrl.Width - 10, Me.ClientSize.Height - ctrl.Height - 10)
        ctrl.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    End Sub

    ''' <summary>
    ''' Sizes the side list. dimensioni.txt in the program folder holds the list width, then the
    ''' font size of the list, then the font size of the job list (as in the selneviosrl option).
    ''' Without the file the list keeps its designer width and its designer font size, which
    ''' ListBox1_DrawItem needs: a size of 0 would draw nothing.
    ''' </summary>
    Sub dimensioniLista()
        caratterelista = CInt(ListBox1.Font.Size)
        caratterecommesse = caratterelista
        If IO.File.Exists(Application.StartupPath & "\dimensioni.txt") Then
            Try
                Dim dimficha As New IO.StreamReader(Application.StartupPath & "\dimensioni.txt")
                Dim larghezza As Integer = CInt(dimficha.ReadLine)
                Dim carlista As Integer = CInt(dimficha.ReadLine)
                Dim carcommesse As Integer = CInt(dimficha.ReadLine)
                dimficha.Close()
                GroupBox1.Width = larghezza
                caratterelista = carlista
                caratterecommesse = carcommesse
                ' Item height is the font size plus 6, as in the selneviosrl option.
                If caratterelista = 10 Or caratterelista = 12 Or caratterelista = 14 Or caratterelista = 16 Then
                    ListBox1.ItemHeight = caratterelista + 6
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Restarts the main window after a child form closes: the openers stop Timer1 and clear
    ''' TopMost, and Timer1_Tick puts TopMost and the focus on TextBox1 back. Form1_Load also
    ''' starts Timer1 through here.
    ''' </summary>
    Public Sub riparti()
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Called by Form20 when it closes, also when Form6 closes it: Timer1 gives the focus back to
    ''' TextBox1, and Button2 opens the keypad again with one click.
    ''' </summary>
    Friend Sub tastierinoChiuso()
        tastierino = False
    End Sub

    ''' <summary>
    ''' Sets ctrl.Text from any thread. The Tinkerforge NFC callbacks run on the library's own
    ''' thread, so the change is posted to the UI thread; BeginInvoke does not wait, so the
    ''' callback thread cannot block on the UI thread. The form is asked, not ctrl: a hidden
    ''' control may have no handle, and then it never asks for the UI thread.
    ''' </summary>
    Friend Sub ChangeControlText(ByVal ctrl As Control, ByVal testo As String)
        If InvokeRequired Then
            BeginInvoke(New Action(Of Control, String)(AddressOf ChangeControlText), ctrl, testo)
        Else
            ctrl.Text = testo
        End If
    End Sub

    ''' <summary>
    ''' Windows logoff or shutdown: lets the form close without the exit password.
    ''' </summary>
    Private Sub Handler_SessionEnding(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)
        chiusura = True
    End Sub

    ''' <summary>
    ''' Exit protection. Raised by MyBase.OnClosing, before the camera and the decoding thread are
    ''' shut down (Form1.Costruttore.vb), so a refused close leaves them running. The form closes when the
    ''' exit password was typed or the licence was refused (prova = "1"), at logoff (chiusura), or
    ''' when the exit needs no password (PassUscita not "Si").
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If prova <> "1" And Not chiusura And PassUscita = "Si" Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Shutdown. Module1.Main runs Application.Run() with no main form, so the program ends here.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        chiudiAforge()
        Try
            ipcon.Disconnect()
        Catch ex As Exception
        End Try
        nfiIcona.Visible = False
        chiudpr()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Message and command used by Button13 to switch the display off and on.
    ''' </summary>
    Sub monitor2()
        WM_SYSCOMMAND = &H112
        SC_MONITORPOWER = &HF170
    End Sub

    ''' <summary>
    ''' Texts of the controls and menu items from lang\lang.&lt;x&gt;.xml, node
    ''' //root/Form1/&lt;control name&gt;. Texts set at run time (Label3.n, Label4.n, Me.1, MsgN) are
    ''' read where they are used.
    ''' </summary>
    Private Sub GetLanguage()
        Me.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Me").InnerText.Trim
        Label1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label1").InnerText.Trim
        Label4.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label4").InnerText.Trim
        Label6.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label6").InnerText.Trim
        Label7.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label7").InnerText.Trim
        GroupBox1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GroupBox1").InnerText.Trim
        ModificaPasswordToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ModificaPasswordToolStripMenuItem").InnerText.Trim
        RegistrazioneToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/RegistrazioneToolStripMenuItem").InnerText.Trim
        AmministratoreToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/AmministratoreToolStripMenuItem").InnerText.Trim
        ModificaPasswordToolStripMenuItem1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ModificaPasswordToolStripMenuItem1").InnerText.Trim
        ModificaPercorsoToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ModificaPercorsoToolStripMenuItem").InnerText.Trim
        ImpostazioniToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ImpostazioniToolStripMenuItem").InnerText.Trim
        ModificaElencoPersonaleToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ModificaElencoPersonaleToolStripMenuItem").InnerText.Trim
        FotoConWebcamToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/FotoConWebcamToolStripMenuItem").InnerText.Trim
        DimensioniMonitorToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/DimensioniMonitorToolStripMenuItem").InnerText.Trim
        ImpronteDigitaliMemorizzazioneToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ImpronteDigitaliMemorizzazioneToolStripMenuItem").InnerText.Trim
        ImpronteDigitaliOpzioniToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ImpronteDigitaliOpzioniToolStripMenuItem").InnerText.Trim
        AggiuntaTimbraturaToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/AggiuntaTimbraturaToolStripMenuItem").InnerText.Trim
        UsciteAutomaticheToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/UsciteAutomaticheToolStripMenuItem").InnerText.Trim
        TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem").InnerText.Trim
        GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem").InnerText.Trim
        LettoreSmartCardToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/LettoreSmartCardToolStripMenuItem").InnerText.Trim
        AzionamentoDispositivoElettricoToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/AzionamentoDispositivoElettricoToolStripMenuItem").InnerText.Trim
        GestioneDisplayLCDToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GestioneDisplayLCDToolStripMenuItem").InnerText.Trim
        BloccoOrariDiIngressoToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/BloccoOrariDiIngressoToolStripMenuItem").InnerText.Trim
        OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem").InnerText.Trim
        InserimentoAssenzeToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/InserimentoAssenzeToolStripMenuItem").InnerText.Trim
        LetturaQRCodeTramiteWebcamToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/LetturaQRCodeTramiteWebcamToolStripMenuItem").InnerText.Trim
        BackupAutomaticoToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/BackupAutomaticoToolStripMenuItem").InnerText.Trim
        GestioneOspiteToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GestioneOspiteToolStripMenuItem").InnerText.Trim
        ScadenzeEAvvisiToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ScadenzeEAvvisiToolStripMenuItem").InnerText.Trim
        GestioneCaricatoreToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GestioneCaricatoreToolStripMenuItem").InnerText.Trim
        AlertToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/AlertToolStripMenuItem").InnerText.Trim
        AlertEGestioneTurniVariabiliToolStripMenuItem1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/AlertEGestioneTurniVariabiliToolStripMenuItem1").InnerText.Trim
        AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem").InnerText.Trim
        AlertPresentiToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/AlertPresentiToolStripMenuItem").InnerText.Trim
        MailRiepilogoToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/MailRiepilogoToolStripMenuItem").InnerText.Trim
        TimbraturaConSelezioneNominativoToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/TimbraturaConSelezioneNominativoToolStripMenuItem").InnerText.Trim
        LettoreNFCUFRToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/LettoreNFCUFRToolStripMenuItem").InnerText.Trim
        GestioneCreditiToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GestioneCreditiToolStripMenuItem").InnerText.Trim
        DatiCriptatiToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/DatiCriptatiToolStripMenuItem").InnerText.Trim
        RicreaTimbratureToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/RicreaTimbratureToolStripMenuItem").InnerText.Trim
        TurniToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/TurniToolStripMenuItem").InnerText.Trim
        GestioneCommesseToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GestioneCommesseToolStripMenuItem").InnerText.Trim
        ToolStripMenuItem1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ToolStripMenuItem1").InnerText.Trim
        Menu2.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Menu2").InnerText.Trim
        InvioDatiInOutToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/InvioDatiInOutToolStripMenuItem").InnerText.Trim
        CreazioneNuovoCorsoToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/CreazioneNuovoCorsoToolStripMenuItem").InnerText.Trim
        GuidaToolStripMenuItem.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GuidaToolStripMenuItem").InnerText.Trim
    End Sub

    ''' <summary>
    ''' Loads the data folder destinazione from the first line of Percorso.txt in the program
    ''' folder, which holds the path encrypted with RijndaelSimple.Encrypt(path,
    ''' "PASS_PHRASE_PLACEHOLDER", saltValue, hashAlgorithm, passwordIterations, initVector,
    ''' keySize): the passphrase of stringacon.txt and the other values that Form1_Load sets just
    ''' before this call. Form5 has to write the file the same way. With no file, or a line that
    ''' does not decrypt, destinazione stays "" and Form1_Load falls back to GiorniPresenze.
    ''' </summary>
    Sub decripta()
        ' This copy holds no master licence password: pwProPiu gets a value that no line read from
        ' sb.txt can equal (ReadLine never returns a line break), so controllaPassword2 decides by
        ' the key alone. Left as Nothing it would equal any missing or empty key.
        pwProPiu = vbCrLf
        If IO.File.Exists(Application.StartupPath & "\Percorso.txt") Then
            Try
                Dim lettore As New IO.StreamReader(Application.StartupPath & "\Percorso.txt")
                testone = lettore.ReadLine
                lettore.Close()
                passPhrase = "PASS_PHRASE_PLACEHOLDER"
                destinazione = Module1.RijndaelSimple.Decrypt(testone, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            Catch ex As Exception
                destinazione = ""
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the three lines of Impostazioni.txt in the program folder, written by gardenia2 (and
    ''' Form8) with the same values: PrimoPiano, PassUscita and VisuPers. A missing file or line
    ''' gives "Si" for PrimoPiano and PassUscita, as Form1_Load does, and leaves VisuPers as it is.
    ''' </summary>
    Sub decriptaImpostazioni()
        PrimoPiano = ""
        PassUscita = ""
        If IO.File.Exists(Application.StartupPath & "\Impostazioni.txt") Then
            Try
                Dim lettore As New IO.StreamReader(Application.StartupPath & "\Impostazioni.txt")
                Dim riga1 As String = lettore.ReadLine
                Dim riga2 As String = lettore.ReadLine
                Dim riga3 As String = lettore.ReadLine
                lettore.Close()
                saltValue = "SALT_PLACEHOLDER"
                hashAlgorithm = "SHA1"
                passwordIterations = 2
                initVector = "IV_PLACEHOLDER16"
                keySize = 256
                passPhrase = "PASSPHRASE_PLACEHOLDER_1"
                PrimoPiano = Module1.RijndaelSimple.Decrypt(riga1, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                passPhrase = "PASSPHRASE_PLACEHOLDER_2"
                PassUscita = Module1.RijndaelSimple.Decrypt(riga2, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                passPhrase = "PASSPHRASE_PLACEHOLDER_3"
                Dim visualizzazione As String = Module1.RijndaelSimple.Decrypt(riga3, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                If visualizzazione <> "" Then VisuPers = visualizzazione
            Catch ex As Exception
            End Try
        End If
        If PrimoPiano = "" Then PrimoPiano = "Si"
        If PassUscita = "" Then PassUscita = "Si"
    End Sub

    ''' <summary>
    ''' Loads the encrypted admin password, the first line of Ammin.txt in the program folder
    ''' (the file Form6 checks). "" when the file is missing.
    ''' </summary>
    Sub pwAmm()
        PWAmmin = ""
        If IO.File.Exists(Application.StartupPath & "\Ammin.txt") Then
            Try
                Dim lettore As New IO.StreamReader(Application.StartupPath & "\Ammin.txt")
                PWAmmin = lettore.ReadLine
                lettore.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' True when testo is the admin password: the same check as Form6.Button1_Click, where
    ''' Ammin.txt holds the password encrypted with itself as the passphrase.
    ''' </summary>
    Function pwAmm2(ByVal testo As String) As Boolean
        If testo = "" Or PWAmmin = "" Then Return False
        Return Module1.RijndaelSimple.Decrypt(PWAmmin, testo, "saltasimparar", "SHA1", 2, "sePotessiavere10", 256) = testo
    End Function

    ''' <summary>
    ''' Runs after controllaPassword2 and decides whether this station may stamp. Both the
    ''' registered version and the free one (Versione not "1", limited to maxDip people) stamp.
    ''' Only a refused licence, which leaves prova = "1" and closes the form, stops it. Versione
    ''' and the licence files are not touched here.
    ''' </summary>
    Function passwordProva(ByVal testo As String) As Boolean
        puoitimbrare = (prova <> "1")
        Return puoitimbrare
    End Function

    ''' <summary>
    ''' Background version check, run on a pool thread at start. The vendor's version server is
    ''' not available, so no new version is ever known: VersioneGiusta is set, and Timer7 keeps
    ''' the "new version" link (whose download would fail) hidden.
    ''' </summary>
    Function ControllaVersione(ByVal testo As String) As String
        VersioneGiusta = True
        Return ""
    End Function

    ''' <summary>
    ''' Once-a-day update check, run when aggiornamento.txt was not written today. The update
    ''' server is not available, so it only marks today's check by touching the file.
    ''' </summary>
    Function ControllaVersione2(ByVal testo As String) As String
        Try
            IO.File.SetLastWriteTime(Application.StartupPath & "\aggiornamento.txt", Now)
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Time separator used in the day files and the times: "." where the installed culture
    ''' writes times with a dot, ":" otherwise.
    ''' </summary>
    Sub controllaSeparator()
        If Globalization.CultureInfo.InstalledUICulture.DateTimeFormat.TimeSeparator.ToString() = "." Then
            separatoree = "."
        Else
            separatoree = ":"
        End If
    End Sub

    ''' <summary>
    ''' Number of characters of a personal code.
    ''' </summary>
    Function controllaCaratteri() As Short
        Return 6
    End Function

    ''' <summary>
    ''' Removes one entry "readerUID-code" from the ";"-separated codiceEuid. "" (no match) does
    ''' nothing.
    ''' </summary>
    Sub cancelliamoEuid(ByVal voce As String)
        If voce = "" Or codiceEuid = "" Then Exit Sub
        Dim elencoEuid As String = ";" & codiceEuid
        Dim posizione As Integer = elencoEuid.IndexOf(";" & voce & ";")
        If posizione <> -1 Then
            codiceEuid = elencoEuid.Remove(posizione, voce.Length + 1).Substring(1)
        End If
    End Sub

    ''' <summary>
    ''' LED part of Scatenati2, without the relays: green for Entrata/Uscita, red for Errore, on
    ''' the RGB LED listed with the reader in aggregatiset. The NFC callbacks call it from their
    ''' own thread, so it moves to the UI thread, where the LED timers run.
    ''' </summary>
    Public Sub Scatenati3(tipo As String, codice As String)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of String, String)(AddressOf Scatenati3), tipo, codice)
            Exit Sub
        End If
        If timbraturaautista Then Exit Sub
        Dim codiceos As String = ""

        Try
            ' As in Scatenati2: the entry of codiceEuid that contains codice gives the reader
            ' (the text before "-") and is removed.
            If Not codiceEuid.IndexOf(";") = -1 Then
                Dim myStrArray As String() = codiceEuid.Split(";")
                Dim EuidDaCancellare As String = ""
                For z As Int16 = 0 To UBound(myStrArray)
                    If Not myStrArray(z).IndexOf(codice) = -1 Then
                        codiceos = myStrArray(z).Split("-")(0)
                        EuidDaCancellare = myStrArray(z)
                        Exit For
                    End If
                Next
                cancelliamoEuid(EuidDaCancellare)
            End If
        Catch ex As Exception
        End Try

        Try
            Dim rosso As Byte = 0
            Dim verde As Byte = 255
            If tipo = "Errore" Then
                rosso = 255
                verde = 0
            End If
            For xy As Int16 = 0 To aggregatiset.Tables(0).Rows.Count - 1
                Dim riga As String = aggregatiset.Tables(0).Rows(xy)(1).ToString
                If Not riga.IndexOf(codiceos & ";") = -1 Then
                    If Not riga.IndexOf(UIDRgb) = -1 Then
                        If rgb Is Nothing Then
                            rgbV2.SetRGBValue(rosso, verde, 0)
                        Else
                            rgb.SetRGBValue(rosso, verde, 0)
                        End If
                        Timer27.Start()
                    ElseIf Not riga.IndexOf(UIDRgb2) = -1 Then
                        If rgb2 Is Nothing Then
                            rgb2V2.SetRGBValue(rosso, verde, 0)
                        Else
                            rgb2.SetRGBValue(rosso, verde, 0)
                        End If
                        Timer28.Start()
                    ElseIf Not riga.IndexOf(UIDRgb3) = -1 Then
                        If rgb3 Is Nothing Then
                            rgb3V2.SetRGBValue(rosso, verde, 0)
                        Else
                            rgb3.SetRGBValue(rosso, verde, 0)
                        End If
                        Timer40.Start()
                    ElseIf Not riga.IndexOf(UIDRgb4) = -1 Then
                        If rgb4 Is Nothing Then
                            rgb4V2.SetRGBValue(rosso, verde, 0)
                        Else
                            rgb4.SetRGBValue(rosso, verde, 0)
                        End If
                        Timer41.Start()
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Conference option: shows today's course from [Corsi] in the notices box (as
    ''' avvisichiossetto does for its option).
    ''' </summary>
    Sub avvisizenrator()

        If opzioneX = "spaziozenrator" Then

            Dim giornoATT As String = datacompleta(Today)
            Dim Corsi As DataSet = GestioneDB.Seleziona("SELECT codicecorso, titolo, data FROM [Corsi]", destinazione & "\DB.s3db", "")
            RichTextBox1.Text = "Nessun Corso Impostato per la giornata di oggi"
            If Corsi.Tables.Count > 0 Then
                For i As Integer = 0 To Corsi.Tables(0).Rows.Count - 1
                    If Corsi.Tables(0).Rows(i).Item(2).ToString = giornoATT Then
                        RichTextBox1.Text = "Codice corso " & Corsi.Tables(0).Rows(i).Item(0).ToString & vbCrLf & vbCrLf & "Titolo Corso " & Corsi.Tables(0).Rows(i).Item(1).ToString
                        Exit For
                    End If
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Job drop-down (CommessaTendina): shows Panel2 and fills ComboBox1 with "" followed by
    ''' "Codice-Descrizione" of every open job. Timer5 calls it on every tick to follow changes.
    ''' </summary>
    Sub comTend()
        Panel2.Visible = True
        Dim sql = "SELECT * FROM [Commesse] where (terminata is null OR TERMINATA = '') ORDER BY Descrizione"
        Dim data As DataSet = Seleziona(sql, destinazione & "\DB.s3db", "")
        Dim varresetta As Boolean = True
        ' Item 0 is the blank entry, so row i must match item i+1 as "col0-col1". The list
        ' is rebuilt only when the count or any item differs.
        If ComboBox1.Items.Count <> data.Tables(0).Rows.Count + 1 Then
            varresetta = False
            GoTo andoavantis
        End If
        For i As Int16 = 0 To data.Tables(0).Rows.Count - 1
            If ComboBox1.Items(i + 1) = data.Tables(0).Rows(i).Item(0).ToString & "-" & data.Tables(0).Rows(i).Item(1).ToString Then
            Else
                varresetta = False
                GoTo andoavantis
            End If
        Next

andoavantis:
        If varresetta = False Then
            ComboBox1.Items.Clear()
            ComboBox1.Items.Add("")
            For i As Int16 = 0 To data.Tables(0).Rows.Count - 1
                ComboBox1.Items.Add(data.Tables(0).Rows(i).Item(0).ToString & "-" & data.Tables(0).Rows(i).Item(1).ToString)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Start-up import from the PC-Net MySQL database (conf_db.txt). It runs before the
    ''' Consentiti rows are loaded, so the windows it writes are in force from the start.
    ''' </summary>
    Sub PcNetScarico2()
        ' On a new install Form1_Load makes [Consentiti] only later, and the import writes there.
        If GestioneDB.controlla("SELECT * FROM [Consentiti]", destinazione & "\DB.s3db") = False Then GestioneDB.Aggiorna("CREATE TABLE [Consentiti] ([ID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL, [Data] vARCHAR(10)  NULL, [Ingresso] vARCHAR(5)  NULL, [Uscita] vARCHAR(5)  NULL, [Codice] vARCHAR(16)  NULL, [UscitaBloccata] vARCHAR(2)  NULL);", destinazione & "\DB.s3db", "")
        PcNetScarico()
    End Sub

    ''' <summary>
    ''' Loads the relay settings. DsElettrico holds the [Elettrico] rows (Relè, TermineInSecondi,
    ''' AzioneScatenante) read by Scatenati2 and Form32.scatenati; with no rows no relay is used.
    ''' OkElettro2: the Tinkerforge relays may fire (when reletink is "Si"). A COM port in
    ''' [ComElettrico].Codice gives the serial relay board of Form32 (OkElettro), whose port is
    ''' opened now, or, when relesingolo is "Si", the single COM relay pulsed by a and b for the
    ''' seconds of the first [Elettrico] row.
    ''' </summary>
    Sub elettrito()
        ' Form33 calls it again after a change, so what the rules no longer give is cleared.
        OkElettro = False
        OkElettro2 = False
        relecomsingolo = False
        Try
            DsElettrico = GestioneDB.Seleziona("SELECT * FROM [Elettrico]", destinazione & "\DB.s3db", "")
            If DsElettrico.Tables.Count = 0 Then Exit Sub
            If DsElettrico.Tables(0).Rows.Count = 0 Then Exit Sub
            OkElettro2 = True

            Dim dsCom As DataSet = GestioneDB.Seleziona("SELECT * FROM [ComElettrico]", destinazione & "\DB.s3db", "")
            If dsCom.Tables.Count = 0 Then Exit Sub
            If dsCom.Tables(0).Rows.Count = 0 Then Exit Sub
            ComElettro = dsCom.Tables(0).Rows(0)(0).ToString
            If ComElettro = "" Then Exit Sub

            If dsCom.Tables(0).Columns.Count > 1 AndAlso dsCom.Tables(0).Rows(0)(1).ToString = "Si" Then
                portarelesingolo = ComElettro
                temporelesingolo = CInt(DsElettrico.Tables(0).Rows(0)(2))
                relecomsingolo = True
            Else
                Form32.apriporta()
                OkElettro = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the [Blocchi] windows (Ingresso, Uscita) checked by controllablocchi.
    ''' </summary>
    Sub aggBlocchi()
        blocchiSet = GestioneDB.Seleziona("SELECT * FROM [Blocchi]", destinazione & "\DB.s3db", "")
        BlocchiOk = blocchiSet.Tables.Count > 0 AndAlso blocchiSet.Tables(0).Rows.Count > 0
    End Sub

    ''' <summary>
    ''' Loads the [Consentiti] windows checked by controllaconsentiti.
    ''' </summary>
    Sub aggConsentiti()
        ConsentitiSet = GestioneDB.Seleziona("SELECT * FROM [Consentiti]", destinazione & "\DB.s3db", "")
        ConsentitiOk = ConsentitiSet.Tables.Count > 0 AndAlso ConsentitiSet.Tables(0).Rows.Count > 0
    End Sub

    ''' <summary>
    ''' Loads the late-entry/early-exit alerts checked by controllaAlert. The alert mail is on
    ''' when some alert does not say "no" in InvioMail, the same test esegui makes on
    ''' mailalertritardo (the column is added later in Form1_Load on older databases).
    ''' </summary>
    Sub aggAlert()
        alertSet = GestioneDB.Seleziona("SELECT * FROM [Alert]", destinazione & "\DB.s3db", "")
        AlertOk = alertSet.Tables.Count > 0 AndAlso alertSet.Tables(0).Rows.Count > 0
        AlertEmailOk = False
        If AlertOk Then
            If alertSet.Tables(0).Columns.Contains("InvioMail") Then
                For i As Integer = 0 To alertSet.Tables(0).Rows.Count - 1
                    If alertSet.Tables(0).Rows(i)("InvioMail").ToString.ToLower.Replace(" ", "") <> "no" Then
                        AlertEmailOk = True
                        Exit For
                    End If
                Next
            Else
                AlertEmailOk = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the scheduled "people present" mails and starts Timer29, which sends them.
    ''' </summary>
    Sub aggAlertPresenti()
        alertPresentiSet = GestioneDB.Seleziona("SELECT * FROM [AlertPresenti]", destinazione & "\DB.s3db", "")
        AlertPresentiOk = alertPresentiSet.Tables.Count > 0 AndAlso alertPresentiSet.Tables(0).Rows.Count > 0
        If AlertPresentiOk Then Timer29.Start()
    End Sub

    ''' <summary>
    ''' Gardenia option at start: creates the [Gardenia] table that gardenia2 updates (row ID 1),
    ''' loads the last configuration received (URL, Timbratore_ID, Scuola_ID), takes the
    ''' station's MAC address as its id, then asks the configuration server through gardenia2.
    ''' When the server cannot be reached gardenia2 logs to ErroreGardenia.txt and the stored
    ''' configuration stays in use.
    ''' </summary>
    Sub gardenia()
        If GestioneDB.controlla("SELECT * FROM [Gardenia]", destinazione & "\DB.s3db") = False Then
            GestioneDB.Aggiorna("CREATE TABLE [Gardenia] ([ID] INTEGER  PRIMARY KEY NOT NULL, [URL] vARCHAR(200)  NULL, [Timbratore_ID] vARCHAR(50)  NULL, [Timbratore_Desc] vARCHAR(100)  NULL, [Scuola_ID] vARCHAR(50)  NULL, [Scuola_Descrizione] vARCHAR(100)  NULL);", destinazione & "\DB.s3db", "")
            GestioneDB.Aggiorna("INSERT INTO [Gardenia] ([ID]) VALUES (1);", destinazione & "\DB.s3db", "")
        End If

        Dim ds As DataSet = GestioneDB.Seleziona("SELECT URL, Timbratore_ID, Scuola_ID FROM [Gardenia] WHERE ID = 1", destinazione & "\DB.s3db", "")
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            urlGardenia = ds.Tables(0).Rows(0)(0).ToString
            timbratore_IDGardenia = ds.Tables(0).Rows(0)(1).ToString
            scuola_IDGardenia = ds.Tables(0).Rows(0)(2).ToString
        End If

        MacGardenia = macStazione()

        gardenia2()
    End Sub

    ''' <summary>
    ''' The station's id for gardenia and Karon: the MAC address of the first network card that is
    ''' up, loopback aside; "" when none is.
    ''' </summary>
    Function macStazione() As String
        Try
            For Each scheda As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                If scheda.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up And scheda.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback Then
                    Return scheda.GetPhysicalAddress().ToString
                End If
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function

End Class
