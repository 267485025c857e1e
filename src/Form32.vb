''' <summary>
''' Drives a serial device through a CommManager and edits rows of one database table shown in a
''' grid. On load, the form takes its captions from XmlDoc and lists the serial ports. When a port
''' name is known, it opens the port and starts Timer1, which waits for "Port opened" in the echo
''' box and then switches the status to its connected caption. Buttons 2 to 4 and the attiva methods
''' send paired hex codes only while that connected caption is shown. Each one flips its own button
''' caption, which records which code was sent last. The grid half builds SQL text from controls
''' named after the column headers plus "TextBox", then reloads the grid through aggiorna.
''' </summary>
Public Class Form32
    ''' <summary>
    ''' Holds the last table read by aggiorna; the insert branch of Button7 reads its row count, so
    ''' aggiorna must have run before that.
    ''' </summary>
    Dim anniset As DataSet
    ''' <summary>
    ''' Assigned only at the end of Form32_Load, and used by every SQL text built here, so none of
    ''' them is meaningful before the form has loaded.
    ''' </summary>
    Dim nomeTabella As String
    Dim comm As CommManager = New CommManager
    ''' <summary>
    ''' Serial settings kept as plain values; SetDefaults fills them and Open copies them into comm.
    ''' </summary>
    Dim cboBaud As String
    Dim cboParity As String
    Dim cboStop As String
    Dim CboData As Integer
    ''' <summary>
    ''' Starts as Nothing, which VB treats as equal to "", so the check in Form32_Load skips opening
    ''' until apriporta or Button1 copies Form1.ComElettro here.
    ''' </summary>
    Dim Porta As String
    Dim VersTot As String
    ''' <summary>
    ''' Checks every row of Form1.DsElettrico.Tables(0); a row matches when column 3 equals tipo or
    ''' holds "Entrambe". Column 1 equal to "1" toggles the Button2 pair through attiva1, and any
    ''' other value toggles the Button3 pair through attiva2. A nonzero column 2 is a delay in
    ''' seconds after which Timer2 or Timer3 toggles the same pair once more, so a matching row with
    ''' "5" flips the output and flips it back 5000 ms later.
    ''' </summary>
    Public Sub scatenati(ByVal tipo As String)
        Dim i As Int16
        For i = 0 To Form1.DsElettrico.Tables(0).Rows.Count - 1
            If tipo = Form1.DsElettrico.Tables(0).Rows(i).Item(3).ToString Or Form1.DsElettrico.Tables(0).Rows(i).Item(3).ToString = "Entrambe" Then
                If Form1.DsElettrico.Tables(0).Rows(i).Item(1).ToString = "1" Then
                    attiva1()
                    If Not Form1.DsElettrico.Tables(0).Rows(i).Item(2).ToString = "0" Then
                        ' The cell is converted implicitly for the multiplication, so a cell
                        ' holding "5" gives an interval of 5000 ms.
                        Timer2.Interval = Form1.DsElettrico.Tables(0).Rows(i).Item(2) * 1000
                        Timer2.Start()
                    End If

                Else
                    attiva2()
                    If Not Form1.DsElettrico.Tables(0).Rows(i).Item(2).ToString = "0" Then
                        Timer3.Interval = Form1.DsElettrico.Tables(0).Rows(i).Item(2) * 1000
                        Timer3.Start()
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Every open path calls this after LoadValues and before Open, so the port always uses 19200
    ''' baud, no parity, two stop bits and 8 data bits.
    ''' </summary>
    Sub SetDefaults()
        Try
            cboBaud = "19200"
            cboParity = "None"
            cboStop = "Two"
            CboData = 8
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Output from comm goes to TextBox1, which is where Timer1 looks for the "Port opened" text.
    ''' Hex mode applies to the code strings written later by the buttons.
    ''' </summary>
    Sub Open()
        comm.PortName = Porta
        comm.Parity = cboParity
        comm.StopBits = cboStop
        comm.DataBits = CboData
        comm.BaudRate = cboBaud
        comm.DisplayWindow = TextBox1
        comm.CurrentTransmissionType = CommManager.TransmissionType.Hex
        comm.OpenPort()
    End Sub
    ''' <summary>
    ''' Each caption is read with the XPath //root/&lt;form name&gt;/&lt;key&gt;, so the XML needs
    ''' every key listed here. If a key is missing, SelectSingleNode returns Nothing and reading
    ''' InnerText throws.
    ''' </summary>
    Private Sub GetLanguage()
        Me.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Me").InnerText.Trim
        Button1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button1").InnerText.Trim
        Button2.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button2").InnerText.Trim
        Button3.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button3").InnerText.Trim
        Button4.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button4").InnerText.Trim
        AlLabel.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/AlLabel").InnerText.Trim
        CodiceLabel.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/CodiceLabel").InnerText.Trim
        ' Appends seven day entries from the keys Items0 to Items6, in that order; the combo keeps
        ' a TextBox-style name so ins1 and TrovaText can match it to a grid column.
        GiornoTextBox.Items.AddRange(New Object() {XmlDoc.SelectSingleNode("//root/" + Me.Name + "/GiornoTextBox.Items0").InnerText.Trim, XmlDoc.SelectSingleNode("//root/" + Me.Name + "/GiornoTextBox.Items1").InnerText.Trim, XmlDoc.SelectSingleNode("//root/" + Me.Name + "/GiornoTextBox.Items2").InnerText.Trim, XmlDoc.SelectSingleNode("//root/" + Me.Name + "/GiornoTextBox.Items3").InnerText.Trim, XmlDoc.SelectSingleNode("//root/" + Me.Name + "/GiornoTextBox.Items4").InnerText.Trim, XmlDoc.SelectSingleNode("//root/" + Me.Name + "/GiornoTextBox.Items5").InnerText.Trim, XmlDoc.SelectSingleNode("//root/" + Me.Name + "/GiornoTextBox.Items6").InnerText.Trim})
        GroupBox1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/GroupBox1").InnerText.Trim
        Label1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label1").InnerText.Trim
        Label2.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label2").InnerText.Trim
        Label3.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label3").InnerText.Trim
        Label4.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label4").InnerText.Trim
        Label5.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label5").InnerText.Trim
        Label6.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label6").InnerText.Trim
        Label7.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label7").InnerText.Trim
        txtStatus.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/txtStatus").InnerText.Trim
    End Sub
    Private Sub Form32_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        GetLanguage()
        comm.SetPortNameValues(ComboBox1)
        Try
            LoadValues()
            SetDefaults()
            ' Resets the status to its disconnected caption in red; every send checks for the
            ' connected caption, so nothing is written until Timer1 changes it.
            txtStatus.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/txtStatus").InnerText.Trim
            txtStatus.ForeColor = Color.Red
            ' Only opens the port when Porta already holds a name; otherwise the form shows as
            ' disconnected.
            If Not Porta = "" Then
                comm.PortName = Porta
                Open()
                Timer1.Start()
            End If
            ' Puts the form in the bottom-right corner of the working area: with a 1920x1040 area
            ' at 0,0 and a 400x300 form, the location is (1520, 740).
            Dim screen As Rectangle = System.Windows.Forms.SystemInformation.WorkingArea
            Dim xPos As Integer = screen.Left + screen.Width - Me.Width
            Dim yPos As Integer = screen.Top + screen.Height - Me.Height
            Me.Location = New Drawing.Point(xPos, yPos)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Set outside the Try, so the table name is assigned even when opening the port throws.
        nomeTabella = "Orari"
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Open later overwrites PortName from Porta, so this choice lasts only until the next
        ' Open.
        comm.PortName = ComboBox1.Text
    End Sub
    ''' <summary>
    ''' Public reopen: the old port is closed before its settings change. The port name then comes
    ''' from Form1.ComElettro, the defaults are applied and Open runs. Timer1 restarts so the status
    ''' is checked again.
    ''' </summary>
    Public Sub apriporta()
        comm.ClosePort()
        Porta = Form1.ComElettro
        LoadValues()
        SetDefaults()
        Open()
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Performs the same reopen sequence as apriporta.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        comm.ClosePort()
        Porta = Form1.ComElettro
        LoadValues()
        SetDefaults()
        Open()
        Timer1.Start()
    End Sub
    Sub LoadValues()
        'We don't want multiple instances of the same comm port name
        'in the combo box; therefore, we clear the box and then
        'repopulate it with the currently available ports
        ComboBox1.Items.Clear()
        comm.SetPortNameValues(ComboBox1)
    End Sub
    ''' <summary>
    ''' Toggles the Button2 pair. The button caption is the state: the default caption sends "65"
    ''' and switches to the Button2.1 caption in red, and any other caption sends "6F" and restores
    ''' the default. This relies on the two XML captions being different. When the status is not the
    ''' connected caption, Msg1 is shown and nothing is written.
    ''' </summary>
    Sub attiva1()
        If txtStatus.Text.Equals(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/txtStatus.1").InnerText.Trim) Then
            If Button2.Text.Equals(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button2").InnerText.Trim) Then
                comm.Message = "65"
                comm.Type = CommManager.MessageType.Normal
                comm.WriteData("65")
                Button2.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button2.1").InnerText.Trim
                Button2.ForeColor = Color.Red
            Else
                comm.Message = "6F"
                comm.Type = CommManager.MessageType.Normal
                comm.WriteData("6F")
                Button2.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button2").InnerText.Trim
                Button2.ForeColor = Color.Black
            End If
            TextBox1.Text = ""
        Else
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
        End If
    End Sub
    ''' <summary>
    ''' Runs the same logic as attiva1, so a click and a scatenati trigger share one toggle state
    ''' through the caption.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If txtStatus.Text.Equals(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/txtStatus.1").InnerText.Trim) Then
            If Button2.Text.Equals(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button2").InnerText.Trim) Then
                comm.Message = "65"
                comm.Type = CommManager.MessageType.Normal
                comm.WriteData("65")
                Button2.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button2.1").InnerText.Trim
                Button2.ForeColor = Color.Red
            Else
                comm.Message = "6F"
                comm.Type = CommManager.MessageType.Normal
                comm.WriteData("6F")
                Button2.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button2").InnerText.Trim
                Button2.ForeColor = Color.Black
            End If
            TextBox1.Text = ""
        Else
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
        End If
    End Sub
    ''' <summary>
    ''' Works as a one-shot check, because the timer stops on its first tick. If "Port opened" has
    ''' not reached TextBox1 by then, the status stays red until a reopen starts the timer again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Dim properties As String
        properties = TextBox1.Text
        If Not properties.IndexOf("Port opened") = -1 Then
            txtStatus.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/txtStatus.1").InnerText.Trim
            txtStatus.ForeColor = Color.Green
            TextBox1.Text = ""
            If System.IO.File.Exists(Application.StartupPath + "\pc-net.txt") Then
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same caption-driven toggle as Button2, using the codes "66" and "70"; it shares its state
    ''' with attiva2.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If txtStatus.Text.Equals(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/txtStatus.1").InnerText.Trim) Then
            If Button3.Text.Equals(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button3").InnerText.Trim) Then
                comm.Message = "66"
                comm.Type = CommManager.MessageType.Normal
                comm.WriteData("66")
                Button3.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button3.1").InnerText.Trim
                Button3.ForeColor = Color.Red
            Else
                comm.Message = "70"
                comm.Type = CommManager.MessageType.Normal
                comm.WriteData("70")
                Button3.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button3").InnerText.Trim
                Button3.ForeColor = Color.Black
            End If
            TextBox1.Text = ""
        Else
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
        End If
    End Sub
    ''' <summary>
    ''' Timer3 and scatenati use this form of the Button3 toggle, which sends "66" when the default
    ''' caption is shown and "70" otherwise.
    ''' </summary>
    Sub attiva2()
        If txtStatus.Text.Equals(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/txtStatus.1").InnerText.Trim) Then
            If Button3.Text.Equals(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button3").InnerText.Trim) Then
                comm.Message = "66"
                comm.Type = CommManager.MessageType.Normal
                comm.WriteData("66")
                Button3.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button3.1").InnerText.Trim
                Button3.ForeColor = Color.Red
            Else
                comm.Message = "70"
                comm.Type = CommManager.MessageType.Normal
                comm.WriteData("70")
                Button3.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button3").InnerText.Trim
                Button3.ForeColor = Color.Black
            End If
            TextBox1.Text = ""
        Else
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
        End If
    End Sub
    ''' <summary>
    ''' Same caption-driven toggle using "64" and "6E"; nothing in scatenati triggers this pair.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If txtStatus.Text.Equals(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/txtStatus.1").InnerText.Trim) Then
            If Button4.Text.Equals(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button4").InnerText.Trim) Then
                comm.Message = "64"
                comm.Type = CommManager.MessageType.Normal
                comm.WriteData("64")
                Button4.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button4.1").InnerText.Trim
                Button4.ForeColor = Color.Red
            Else
                comm.Message = "6E"
                comm.Type = CommManager.MessageType.Normal
                comm.WriteData("6E")
                Button4.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button4").InnerText.Trim
                Button4.ForeColor = Color.Black
            End If
            TextBox1.Text = ""
        Else
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
        End If
    End Sub
    ''' <summary>
    ''' Reads the whole table from DB.s3db in the startup folder and binds it to the grid. On any
    ''' failure Msg2 is shown and anniset keeps its previous value.
    ''' </summary>
    Public Sub aggiorna()
        Try
            anniset = GestioneDB.Seleziona("SELECT * FROM [" & nomeTabella & "]", Application.StartupPath + "\DB.s3db", "")
            DataGridView1.DataSource = anniset.Tables(0)
            DataGridView1.AutoResizeColumns()
        Catch ex As Exception
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg2").InnerText.Trim)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares text for the quoted SQL values. Single quotes are doubled, several quote-like
    ''' characters become two single quotes, ^ becomes a double quote, and " &lt; " and " &gt; " are
    ''' removed only when spaces surround them. For example, "it's ^x^ a &lt; b" becomes "it''s "x"
    ''' ab".
    ''' </summary>
    Public Function Rimpiazza(ByVal newtesto As String) As String
        Dim testo As String
        testo = Replace(newtesto, "'", "''")
        testo = Replace(testo, "`", "''")
        testo = Replace(testo, "ˆ", "''")
        testo = Replace(testo, "‘", "''")
        testo = Replace(testo, "’", "''")
        testo = Replace(testo, "^", Chr(34))
        testo = Replace(testo, " < ", "", , , CompareMethod.Text)
        testo = Replace(testo, " > ", "", , , CompareMethod.Text)
        Rimpiazza = testo
    End Function
    ''' <summary>
    ''' Clearing IDTextBox makes the next Button7 save run an insert instead of an update.
    ''' </summary>
    Public Sub nuovo()
        IDTextBox.Text = ""
        GiornoTextBox.Text = ""
        OraTextBox.Text = ""
        MinutoTextBox.Text = ""
        ReleTextBox.Text = ""
        SecondiTextBox.Text = ""
    End Sub
    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        inserisci3()
    End Sub
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        inserisci3()
    End Sub
    ''' <summary>
    ''' Copies each cell of the selected row into the control named after its column header. With no
    ''' selected row, SelectedRows(0) throws and the empty Catch leaves the fields as they were. A
    ''' failure partway leaves the earlier fields already filled.
    ''' </summary>
    Public Sub inserisci3()
        Try
            Dim i As Int16
            For i = 0 To DataGridView1.ColumnCount - 1
                ins1(DataGridView1.Columns(i).HeaderText, DataGridView1.SelectedRows(0).Cells(i).Value.ToString)
            Next
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Looks only at the form's direct child controls and stops at the first TextBox or ComboBox
    ''' named nome &amp; "TextBox". When nothing matches, no field changes.
    ''' </summary>
    Public Sub ins1(ByVal nome As String, ByVal testo As String)
        Dim contr As System.Windows.Forms.Control
        For Each contr In Me.Controls()
            If TypeOf contr Is TextBox And contr.Name = nome & "TextBox" Then
                contr.Text = testo
                Exit For
            ElseIf TypeOf contr Is ComboBox And contr.Name = nome & "TextBox" Then
                contr.Text = testo
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Skips column 0, so the first column is left to the database on insert. With columns ID,
    ''' Giorno and Ora, the result is INSERT INTO [Orari] ([Giorno], [Ora]) VALUES ('Lun', '8').
    ''' </summary>
    Function stringaInsert() As String
        Dim i As Int16
        stringaInsert = "INSERT INTO [" & nomeTabella & "] ("
        For i = 1 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                stringaInsert = stringaInsert & "[" & DataGridView1.Columns(i).HeaderText & "]) VALUES ("
            Else
                stringaInsert = stringaInsert & "[" & DataGridView1.Columns(i).HeaderText & "], "
            End If
        Next
        For i = 1 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                stringaInsert = stringaInsert & "'" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "') "
            Else
                stringaInsert = stringaInsert & "'" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "', "
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns "" when no direct child control matches, so that column is saved as an empty string.
    ''' </summary>
    Public Function TrovaText(ByVal testo As String) As String
        Dim contr As System.Windows.Forms.Control
        TrovaText = ""
        For Each contr In Me.Controls()
            If TypeOf contr Is TextBox And contr.Name = testo & "TextBox" Then
                TrovaText = contr.Text
                Exit For
            ElseIf TypeOf contr Is ComboBox And contr.Name = testo & "TextBox" Then
                TrovaText = contr.Text
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Sets columns 1 onward and keys on column 0. With ID 3 it builds UPDATE [Orari] SET [Giorno]
    ''' = 'Lun', [Ora] = '8' WHERE [ID] = '3'. The last loop pass opens the WHERE bracket that the
    ''' final line closes.
    ''' </summary>
    Function stringaUpdate() As String
        Dim i As Int16
        stringaUpdate = "UPDATE [" & nomeTabella & "] SET"
        For i = 1 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                stringaUpdate = stringaUpdate & " [" & DataGridView1.Columns(i).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "' WHERE ["
            Else
                stringaUpdate = stringaUpdate & " [" & DataGridView1.Columns(i).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "', "
            End If
        Next
        stringaUpdate = stringaUpdate & DataGridView1.Columns(0).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(0).HeaderText)) & "'"
    End Function

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        nuovo()
    End Sub

    ''' <summary>
    ''' Deletes the row whose first-column value equals its field, then reloads the grid; any
    ''' exception is ignored and the grid keeps its old content.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim strs As String
        Try
            strs = "DELETE FROM [" & nomeTabella & "] WHERE ([" & DataGridView1.Columns(0).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(0).HeaderText)) & "')"
            GestioneDB.Aggiorna(strs, Application.StartupPath + "\DB.s3db", "")
            aggiorna()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saving requires a numeric SecondiTextBox, or Msg3 is shown. A filled IDTextBox updates that
    ''' row; an empty one inserts a new row. Both paths show Msg4, reload the grid and clear the
    ''' fields.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim ultimo As Int16
        If Not IsNumeric(SecondiTextBox.Text) Then
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg3").InnerText.Trim)
        Else
            If Not IDTextBox.Text = "" Then
                GestioneDB.Aggiorna(stringaUpdate(), Application.StartupPath + "\DB.s3db", "")
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg4").InnerText.Trim)
                aggiorna()
            Else
                ultimo = anniset.Tables(0).Rows.Count
                GestioneDB.Aggiorna(stringaInsert(), Application.StartupPath + "\DB.s3db", "")
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg4").InnerText.Trim)
                aggiorna()
            End If
            nuovo()
        End If
    End Sub
    ''' <summary>
    ''' The timer is stopped before toggling, so the delayed change set up in scatenati happens only
    ''' once.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Stop()
        attiva1()
    End Sub

    ''' <summary>
    ''' Stops first, so attiva2 runs once per delay started in scatenati.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Stop()
        attiva2()
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub
End Class
