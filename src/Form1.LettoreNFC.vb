' Handles the main form's NFC badge reading from Tinkerforge reader bricklets, along with webcam
' selection and shutdown and a few menu, link and timer handlers. Both reader callbacks turn the
' tag bytes into a decimal string and look it up in the Elenco table. They pass the result on
' through TextBox3, TextBox10 or TextBox1, depending on the mode flags suElenco, suPerson,
' suPerson2 and commessiamo, and TextBox3's change handler then forwards the value to other forms.
' UltimoCodice holds the last accepted "code;hhmmss" pair so that repeated reads of one card are
' filtered, and Timer10 clears it. Read failures pile up in elencoErrori and erroreDiLettura and
' start Timer11, and erroretinker later writes the collected text to the error database.
Imports System.Data.SQLite
Imports Phidgets
Imports Phidgets.Events
Imports Tinkerforge
Imports Tinkerforge.BrickletLCD16x2
Imports System.Threading
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports System.Drawing.Imaging
Imports System.Speech.Synthesis

Partial Public Class Form1
	Inherits System.Windows.Forms.Form


	'Dichiarazione delle variabili necessarie a gestire le webcam per l'interfaccia di verifica

	Public Sub chiudiAforge()
		' Stops the webcam player and waits for it to finish before the device list is dropped.
		Try
			VideoSourcePlayer1.SignalToStop()
			VideoSourcePlayer1.WaitForStop()
			VideoDevices = Nothing
		Catch ex As Exception
			' A failure is logged as one row holding the time, this function's name and the full
			' exception text, with single quotes doubled so the text stays inside the SQL
			' literals. The same row goes to the error database in the startup folder and to the
			' one under destinazione.
			Dim funzione As String = "ChiudiAforge"
			Dim statest As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', '" & funzione.Replace("'", "''") & "', '" & ex.ToString.Replace("'", "''") & "');"
			GestioneDB.Aggiorna(statest, System.Windows.Forms.Application.StartupPath + "\Errori.s3db", "")
			GestioneDB.Aggiorna(statest, destinazione + "\Errori.s3db", "")
		End Try
	End Sub

	Private Sub cboVideoSource_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVideoSource.SelectedIndexChanged

		' Selecting the placeholder entry starts nothing.
		If cboVideoSource.SelectedItem <> "No Video Devices" Then
			' The running capture is stopped and waited for before the new source is assigned.
			If VideoSourcePlayer1.IsRunning Then
				VideoSourcePlayer1.SignalToStop()
				VideoSourcePlayer1.WaitForStop()
			End If
			' The combo index is used directly as an index into VideoDevices, so the combo items
			' must be listed in the same order as that collection.
			VideoCaptureSource = New VideoCaptureDevice(VideoDevices(cboVideoSource.SelectedIndex).MonikerString)
			VideoSourcePlayer1.VideoSource = VideoCaptureSource
			VideoSourcePlayer1.Start()

			indicecboVideo = CShort(cboVideoSource.SelectedIndex)
		End If

	End Sub

	Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
		' Keeps the text before the first hyphen, e.g. "12-abc" gives "12"; an entry without a
		' hyphen is copied whole.
		If ComboBox1.Text <> "" Then
			Dim elemento() As String = ComboBox1.Text.Split("-")
			TextBox1.Text = elemento(0)
		End If
	End Sub

	Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
		' Opens the default mail client through a mailto link.
		System.Diagnostics.Process.Start("mailto:info@softwarehouse.example")
	End Sub

	Private Sub LinkLabel3_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		Dim Process1 As New System.Diagnostics.Process

		' Opens the site in the default browser.
		System.Diagnostics.Process.Start("http://timecardsweb.example/")
	End Sub

	Private Sub LinkLabel4_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
		Dim Process1 As New System.Diagnostics.Process
		' Opens the page in the default browser.
		System.Diagnostics.Process.Start("http://www.softwarehouse.example/Software/RilevatoreVirtualeProva.aspx")
	End Sub

	Private Sub LettoreSmartCardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LettoreSmartCardToolStripMenuItem.Click
		' Timer1 is stopped and TopMost is dropped so Form6 can come in front of this form, and
		' Form6 then gets the code "17" in TextBox2.
		Timer1.Stop()
		Me.TopMost = False
		Form6.Show()
		Form6.TextBox2.Text = "17"
	End Sub

	Private Sub AzionamentoDispositivoElettricoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AzionamentoDispositivoElettricoToolStripMenuItem.Click
		' Same sequence as the smart card item, with the code "27".
		Timer1.Stop()
		Me.TopMost = False
		Form6.Show()
		Form6.TextBox2.Text = "27"
	End Sub

	Private Sub Timer9_Tick(sender As Object, e As EventArgs) Handles Timer9.Tick
		' Stops itself first, so this handler runs once per Timer9 start.
		Timer9.Stop()
		' With Smartcard set, HelloCardForm is shown and this form stays visible only when FinPri
		' is "Si".
		If Smartcard = "Si" Then

			HelloCardForm.Show()
			If FinPri = "Si" Then
				Me.Visible = True
			Else
				Me.Visible = False

			End If
		ElseIf PortaRFID = "Si" Then
			' RFID mode shows Form19, or Form22 when idtronics is set. This form stays visible
			' when OpzioneCliente is "primo" or FinPri is "Si", and the Form22 branch also accepts
			' FinPri in any letter case.
			Try
				If idtronics = False Then
					Form19.Show()
					If OpzioneCliente = "primo" Or FinPri = "Si" Then
						Me.Visible = True
					Else
						Me.Visible = False
					End If
				Else
					Form22.Show()
					If OpzioneCliente = "primo" Or FinPri = "Si" Or FinPri.ToLower = "si" Then
						Me.Visible = True
					Else
						Me.Visible = False
					End If
				End If
			Catch ex As Exception
				' A failure shows the Msg9 text read from the XML document under this form's own
				' node.
				MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg9").InnerText.Trim)
			End Try

		End If
	End Sub

	Private Sub GestioneDisplayLCDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GestioneDisplayLCDToolStripMenuItem.Click
		' Same sequence as the smart card item, with the code "28".
		Timer1.Stop()
		Me.TopMost = False
		Form6.Show()
		Form6.TextBox2.Text = "28"
	End Sub
	''' <summary>
	''' Returns the current time as an hhmm number with no leading zero for the hour, e.g. 9:05
	''' gives "9" &amp; "05" = 905 and 14:30 gives 1430. The largest value, 2359, fits in a Short.
	''' </summary>
	Public Function oraint() As Short
		Dim stringa As String = Now.Hour
		If Now.Minute < 10 Then
			stringa = stringa + "0" + CStr(Now.Minute)
		Else
			stringa = stringa & Now.Minute
		End If
		Return CShort(CInt(stringa))

	End Function
	''' <summary>
	''' Callback for the BrickletNFC reader. Before anything else, every state change stores the
	''' state and the hhmm time of the call in statoTinker and ultimoRefrNFC.
	''' </summary>
	Public Sub ReaderStateChangedCB(ByVal sender As BrickletNFC, ByVal state As Byte, ByVal idle As Boolean)
		statoTinker = state.ToString
		ultimoRefrNFC = oraint()
		Try


			' Idle starts a tag request, and the reader answers with a later REQUEST_TAG_ID_READY
			' state handled below, so each read takes two callbacks.
			If state = BrickletNFC.READER_STATE_IDLE Then
				sender.ReaderRequestTagID()
			ElseIf state = BrickletNFC.READER_STATE_INITIALIZATION Then
			ElseIf state = BrickletNFC.READER_STATE_REQUEST_TAG_ID_READY Then
				Dim tagtype As Byte
				Dim tagid() As Byte
				sender.ReaderGetTagID(tagtype, tagid)
				Dim tagstring As String = ""
				Dim tagidstring As String
				' tagstring joins the bytes as decimal numbers without separators, e.g. bytes 4,
				' 170, 3 give "41703". This string is the key looked up in CodiceFiscale.
				For i As Integer = 0 To tagid.Length - 1
					If i < tagid.Length - 1 Then
						tagidstring += String.Format("0x{0:X} ", tagid(i))
						tagstring &= tagid(i)

					Else
						tagidstring += String.Format("0x{0:X}]", tagid(i))
						tagstring &= tagid(i)
					End If
				Next
				' In suElenco mode the raw tag is stored in badgeletto and written to TextBox3
				' without any database lookup.
				If suElenco = True Then

					badgeletto = tagstring
					ChangeControlText(Me.TextBox3, tagstring)


				ElseIf (suPerson = True) Then
					' Exactly one matching row is required. A missing dataset, no table, no row or
					' several rows all count as a failed read.
					Dim statest As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & tagstring & "'"

					Dim datiset As DataSet = GestioneDB.Seleziona(statest, destinazione + "\DB.s3db", "")
					Dim contr As Boolean = True
					If datiset Is Nothing Then
						contr = False
					ElseIf datiset.Tables.Count = 0 Then
						contr = False
					Else
						If datiset.Tables(0).Rows.Count <> 1 Then
							contr = False
						Else
						End If
					End If
33:
					If contr = True Then
						' The first column of the matching row goes to TextBox3, whose change
						' handler forwards it to Form54.
						ChangeControlText(Me.TextBox3, datiset.Tables(0).Rows(0)(0).ToString)
					Else
						elencoErrori += "Errore lettura badge - " & Now.ToString & " - " & tagstring & vbCrLf
						erroreDiLettura += 1
						Timer11.Start()
					End If
				ElseIf suPerson2 = True Then

					' Same lookup as in suPerson mode, but TextBox3 then forwards the result to
					' Form56.
					Dim statest As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & tagstring & "'"


					Dim datiset As DataSet = GestioneDB.Seleziona(statest, destinazione + "\DB.s3db", "")

					Dim contr As Boolean = True
					If datiset Is Nothing Then
						contr = False
					ElseIf datiset.Tables.Count = 0 Then
						contr = False
					Else
						If datiset.Tables(0).Rows.Count <> 1 Then
							contr = False
						Else
						End If
					End If
34:
					If contr = True Then
						ChangeControlText(Me.TextBox3, datiset.Tables(0).Rows(0)(0).ToString)
					Else
						elencoErrori += "Errore lettura badge - " & Now.ToString & " - " & tagstring & vbCrLf
						erroreDiLettura += 1
						Timer11.Start()
					End If
				Else
					Dim statest As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & tagstring & "'"
					' With timbraconOpzionale the tag may also match the Opzionale column. A tag
					' found in different rows of the two columns gives two rows and is rejected.
					If timbraconOpzionale = True Then
						statest = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & tagstring & "' OR Opzionale = '" & tagstring & "'"
					End If

					Dim datiset As DataSet = GestioneDB.Seleziona(statest, destinazione + "\DB.s3db", "")

					Dim contr As Boolean = True
					If datiset Is Nothing Then
						contr = False
					ElseIf datiset.Tables.Count = 0 Then
						contr = False
					Else
						If datiset.Tables(0).Rows.Count <> 1 Then
							contr = False
						Else
						End If
					End If
13:
					If contr = True Then
						' With commessiamo the first column goes to TextBox10, and the duplicate
						' filter below is skipped.
						If commessiamo = True Then
							ChangeControlText(Me.TextBox10, datiset.Tables(0).Rows(0)(0).ToString)
						Else
							Dim minuti As String = Now.Minute
							If minuti.Length = 1 Then
								minuti = "0" + minuti
							End If
							Dim seconds As String = Now.Second
							If seconds.Length = 1 Then
								seconds = "0" + seconds
							End If

							' fulltime is the hour, minute and second joined and read as an
							' integer, e.g. 9:05:07 gives "9"&"05"&"07" = 90507.
							Dim fulltime As Integer = Now.Hour & minuti & seconds

							' The same code within the same second is ignored at once.
							If UltimoCodice <> (datiset.Tables(0).Rows(0)(0).ToString & ";" & fulltime) Then
								' UltimoCodice has the form "code;time". When it is empty the
								' split yields one element, data(1) throws and is swallowed, and
								' input stays 0; data(0) is then empty, so the code counts as new.
								Dim data() As String = (UltimoCodice & "").Split(";")
								Dim input As Integer
								Try
									input = CInt(data(1))

								Catch ex As Exception

								End Try


								If datiset.Tables(0).Rows(0)(0).ToString <> data(0) Then
									UltimoCodice = (datiset.Tables(0).Rows(0)(0).ToString & ";" & fulltime)
									' An accepted read updates UltimoCodice, appends "UID-code;"
									' for this bricklet to codiceEuid and puts the tag string in
									' TextBox1.
									codiceEuid = codiceEuid & sender.UID & "-" & datiset.Tables(0).Rows(0)(0).ToString & ";"
									ChangeControlText(TextBox1, tagstring)
								Else
									' A repeat of the same code is accepted only if the time of
									' day grew by more than 5 seconds, e.g. 90507 to 90513, or fell by
									' more than 10 seconds, as after midnight. Smaller gaps are dropped as
									' duplicate reads.
									Dim scarto As Integer = SecondiDaHMMSS(fulltime) - SecondiDaHMMSS(input)
									If scarto > 5 Or scarto < -10 Then
										UltimoCodice = (datiset.Tables(0).Rows(0)(0).ToString & ";" & fulltime)
										codiceEuid = codiceEuid & sender.UID & "-" & datiset.Tables(0).Rows(0)(0).ToString & ";"
										ChangeControlText(TextBox1, tagstring)

									Else

									End If
								End If

							End If
23:
						End If
					Else
						elencoErrori += "Errore lettura badge - " & Now.ToString & " - " & tagstring & vbCrLf
						erroreDiLettura += 1
						' An unknown tag is shown in TextBox1 as "ErroreNFC" plus the tag string.
						' After WaitSeconds(1000), Scatenati3 is called with "Errore" and the
						' bricklet UID.
						ChangeControlText(Me.TextBox1, "ErroreNFC" & tagstring)
						WaitSeconds(1000)
						Scatenati3("Errore", sender.UID)
						Timer11.Start()
					End If
				End If

			Else
				' For any other state, both reader bricklets are put back into reader mode, and
				' failures here are ignored.
				Try
					nfcnew.SetMode(BrickletNFC.MODE_READER)
					nfcnew2.SetMode(BrickletNFC.MODE_READER)
				Catch ex As Exception

				End Try

			End If


		Catch ex As Exception

			' The exception text is added to elencoErrori for erroretinker to store.
			elencoErrori += "Errore durante la lettura del badge - " & Now.ToString & " - " & ex.ToString & vbCrLf

			' After an unexpected error the connection is closed and the shared Tinkerforge
			' references are dropped. Only the error text and the count are kept.
			Try
				If ipcon IsNot Nothing Then ipcon.Disconnect()
			Catch exDisc As Exception

			End Try
			lcdT = Nothing
			nfc = Nothing
			pb = Nothing
			ipcon = Nothing
			Timer11.Start()
			erroreDiLettura += 1
		End Try
15:
	End Sub
	''' <summary>
	''' Callback for the BrickletNFCRFID reader. On each idle state the tag type moves in turn
	''' through 0, 1 and 2, e.g. 2 becomes (2+1) Mod 3 = 0, so each card type is polled in turn.
	''' </summary>
	Public Sub StateChangedCB(ByVal sender As BrickletNFCRFID, ByVal state As Byte, ByVal idle As Boolean)
		statoTinker = state.ToString
		ultimoRefrNFC = oraint()
		Try

			If idle Then
				currentTagType = Convert.ToByte((currentTagType + 1) Mod 3)

				sender.RequestTagID(currentTagType)


			End If
		Catch ex As Exception
			' If the request fails, the error is recorded and GoTo 15 leaves the method, skipping
			' the tag handling.
			elencoErrori += "Errore lettura badge - " & Now.ToString & " - " & vbCrLf & ex.ToString
			erroreDiLettura += 1
			Timer11.Start()
			GoTo 15

		End Try


		Try

			If state = BrickletNFCRFID.STATE_REQUEST_TAG_ID_READY Then


				Dim tagtype As Byte
				Dim tagid() As Byte
				Dim lunghezza As Byte
				sender.GetTagID(tagtype, lunghezza, tagid)
				Dim tagstring As String = ""

				' Only the first lunghezza bytes reported by GetTagID form the tag string, joined
				' in decimal as in the other callback.
				For i As Short = 0 To lunghezza - 1
					tagstring &= tagid(i)
				Next
				' From here the routing matches ReaderStateChangedCB: suElenco, suPerson,
				' suPerson2, then the default lookup with the commessiamo branch and the duplicate
				' filter.
				If suElenco = True Then

					badgeletto = tagstring
					ChangeControlText(Me.TextBox3, tagstring)
				ElseIf (suPerson = True) Then
					Dim statest As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & tagstring & "'"

					Dim datiset As DataSet = GestioneDB.Seleziona(statest, destinazione + "\DB.s3db", "")

					Dim contr As Boolean = True
					If datiset Is Nothing Then
						contr = False
					ElseIf datiset.Tables.Count = 0 Then
						contr = False
					Else
						If datiset.Tables(0).Rows.Count <> 1 Then
							contr = False
						Else
						End If
					End If
33:
					If contr = True Then
						ChangeControlText(Me.TextBox3, datiset.Tables(0).Rows(0)(0).ToString)
					Else
						elencoErrori += "Errore lettura badge - " & Now.ToString & " - " & tagstring & vbCrLf
						erroreDiLettura += 1
						Timer11.Start()
					End If

				ElseIf suPerson2 = True Then

					Dim statest As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & tagstring & "'"

					Dim datiset As DataSet = GestioneDB.Seleziona(statest, destinazione + "\DB.s3db", "")
					Dim contr As Boolean = True
					If datiset Is Nothing Then
						contr = False
					ElseIf datiset.Tables.Count = 0 Then
						contr = False
					Else
						If datiset.Tables(0).Rows.Count <> 1 Then
							contr = False
						Else
						End If
					End If
34:
					If contr = True Then
						ChangeControlText(Me.TextBox3, datiset.Tables(0).Rows(0)(0).ToString)
					Else
						elencoErrori += "Errore lettura badge - " & Now.ToString & " - " & tagstring & vbCrLf
						erroreDiLettura += 1
						Timer11.Start()
					End If

				Else
					Dim statest As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & tagstring & "'"
					If timbraconOpzionale = True Then
						statest = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & tagstring & "' OR Opzionale = '" & tagstring & "'"
					End If
					Dim datiset As DataSet = GestioneDB.Seleziona(statest, destinazione + "\DB.s3db", "")

					Dim contr As Boolean = True
					If datiset Is Nothing Then
						contr = False
					ElseIf datiset.Tables.Count = 0 Then
						contr = False
					Else
						If datiset.Tables(0).Rows.Count <> 1 Then
							contr = False
						Else
						End If
					End If
13:
					If contr = True Then
						If commessiamo = True Then
							ChangeControlText(Me.TextBox10, datiset.Tables(0).Rows(0)(0).ToString)
						Else
							Dim minuti As String = Now.Minute
							If minuti.Length = 1 Then
								minuti = "0" + minuti
							End If
							Dim seconds As String = Now.Second
							If seconds.Length = 1 Then
								seconds = "0" + seconds
							End If

							Dim fulltime As Integer = Now.Hour & minuti & seconds
							If UltimoCodice <> (datiset.Tables(0).Rows(0)(0).ToString & ";" & fulltime) Then

								Dim data() As String = (UltimoCodice & "").Split(";")
								Dim input As Integer
								Try
									input = CInt(data(1))

								Catch ex As Exception

								End Try

								If datiset.Tables(0).Rows(0)(0).ToString <> data(0) Then
									UltimoCodice = (datiset.Tables(0).Rows(0)(0).ToString & ";" & fulltime)
									codiceEuid = codiceEuid & sender.UID & "-" & datiset.Tables(0).Rows(0)(0).ToString & ";"
									ChangeControlText(Me.TextBox1, tagstring)
								Else
									Dim scarto As Integer = SecondiDaHMMSS(fulltime) - SecondiDaHMMSS(input)
									If scarto > 5 Or scarto < -10 Then
										UltimoCodice = (datiset.Tables(0).Rows(0)(0).ToString & ";" & fulltime)
										codiceEuid = codiceEuid & sender.UID & "-" & datiset.Tables(0).Rows(0)(0).ToString & ";"
										ChangeControlText(TextBox1, tagstring)

									Else

									End If
								End If


							End If
23:
						End If
					Else
						elencoErrori += "Errore lettura badge - " & Now.ToString & " - " & tagstring & vbCrLf
						erroreDiLettura += 1
						ChangeControlText(Me.TextBox1, "ErroreNFC" & tagstring)
						WaitSeconds(1000)
						Scatenati3("Errore", sender.UID)
						Timer11.Start()
					End If
				End If
			ElseIf state = BrickletNFCRFID.STATE_ERROR Then
			End If

		Catch ex As Exception
			' An unexpected error drops the connection and the shared references in the same way
			' as in ReaderStateChangedCB.
			elencoErrori += "Errore durante la lettura del badge - " & Now.ToString & " - " & ex.ToString & vbCrLf
			Try
				If ipcon IsNot Nothing Then ipcon.Disconnect()
			Catch exDisc As Exception

			End Try
			lcdT = Nothing
			nfc = Nothing
			pb = Nothing
			ipcon = Nothing
			Timer11.Start()
			erroreDiLettura += 1
		End Try
15:
	End Sub

	''' <summary>
	''' Each non-empty value is copied to the clipboard with up to 5 attempts 200 ms apart, and
	''' clipboard errors are ignored.
	''' </summary>
	Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
		If TextBox3.Text <> "" Then
			Try
				Clipboard.SetDataObject(TextBox3.Text, False, 5, 200)
			Catch ex As Exception

			End Try
			' "ZXZXZXZX" is cleared without being passed on. Every branch clears TextBox3, which
			' raises this event again with an empty text that the outer check ignores.
			If TextBox3.Text = "ZXZXZXZX" Then
				TextBox3.Text = ""
			ElseIf suPerson = True Then
				Form54.TextBox1.Text = TextBox3.Text
				TextBox3.Text = ""
			ElseIf suPerson2 = True Then
				Form56.TextBox1.Text = TextBox3.Text
				TextBox3.Text = ""
			Else
				' Outside the two person modes, Form9 receives badgeletto, which the suElenco
				' branch of the reader callbacks sets, rather than the text box value.
				Form9.CodiceFiscaleTextBox.Text = badgeletto
				TextBox3.Text = ""
			End If
		End If
	End Sub
	Private Sub Timer10_Tick(sender As Object, e As EventArgs) Handles Timer10.Tick
		' One-shot: clearing UltimoCodice lets the next read of the same card through whatever the
		' time gap.
		Timer10.Stop()
		UltimoCodice = ""
	End Sub
	Private Function SecondiDaHMMSS(ByVal hmmss As Integer) As Integer
		' Turns an hmmss integer into seconds since midnight, e.g. 90507 gives 9*3600 + 5*60 + 7 =
		' 32707. Across midnight, 235958 gives 86398 and 3 gives 3, so the gap is -86395 and
		' passes the "< -10" test.
		Return (hmmss \ 10000) * 3600 + ((hmmss \ 100) Mod 100) * 60 + (hmmss Mod 100)
	End Function
	Public Sub erroretinker()
		Try
			' All collected messages go into one row of the startup-folder error database, with
			' quotes doubled. Both buffers are cleared only after the insert call returns, so if
			' it throws the text is kept for a later call.
			If elencoErrori <> "" Then
				Dim statest As String = "INSERT INTO [Errori] ([Data], [Categoris], [Descrizione]) VALUES('" & Now.ToString & "', 'Errore tinkerforge NFC', '" & elencoErrori.Replace("'", "''") & "');"
				GestioneDB.Aggiorna(statest, System.Windows.Forms.Application.StartupPath + "\Errori.s3db", "")
				erroretink = ""
				elencoErrori = ""

			End If

		Catch ex As Exception

		End Try

	End Sub

End Class
