' Drives a fingerprint reader through the SecuGen SGFingerPrintManager to capture a finger, build
' a minutiae template and look it up among template pairs stored as Base64 text in a SQLite table.
' On load the form sets its control texts from XmlDoc, lists the readers and opens the first one,
' and that reader's image size then sizes every capture buffer. A capture, started by a button or
' by the window message handled in WndProc, fills m_VrfMin. verifica, Button3 and BtnVerify
' compare m_VrfMin with the pair held in m_RegMin1 and m_RegMin2, and salva writes such a pair
' under an ID taken from comboBox1. Results go to the status bar and, from verifica, to text boxes
' and colours on other forms, and timers clear the display afterwards.
Imports System.Drawing.Imaging
Imports SecuGen.FDxSDKPro.Windows
Imports System.IO
Imports System.Text
Imports System.Data.SQLite
''' <summary>
''' Every handler works on one reader held in m_FPM, so the device must be opened through
''' EnumerateBtn_Click and OpenDeviceBtn_Click before any capture, verify or brightness call.
''' </summary>
Public Class Form25
    Inherits Form
#Region "finestra"

    'Global Variables
    Dim m_FPM As SGFingerPrintManager
    ''' <summary>
    ''' Current LED state, flipped on each SetLedOnBtn_Click; it starts False on load and is not
    ''' read back from the device.
    ''' </summary>
    Private m_LedOn As Boolean
    ''' <summary>
    ''' Image width and height are 0 until get2 or GetBtn_Click reads them from the open device, and
    ''' every capture buffer and bitmap is sized from these two values.
    ''' </summary>
    Dim m_ImageWidth As Integer
    Dim m_ImageHeight As Integer
    ''' <summary>
    ''' Table name concatenated into the SELECT, DELETE and INSERT texts; its column 0 is the ID and
    ''' columns 1 and 2 hold the two Base64 templates.
    ''' </summary>
    Friend tabella As String = "Finger"
    ''' <summary>
    ''' salva clears this before testing it, so salva always takes the branch that writes an
    ''' explicit ID.
    ''' </summary>
    Friend nuovo As Boolean
    'Added for Verify
    Friend m_RegMin1(400) As Byte
    ''' <summary>
    ''' Second registered template of the current pair; Button1, Button3 and verifica overwrite both
    ''' pair buffers with each decoded row, so after a loop they hold the last row read.
    ''' </summary>
    Friend m_RegMin2(400) As Byte
    ''' <summary>
    ''' Template of the most recent capture, written by CreateTemplate in BtnCapture3_Click and
    ''' cattura and compared against the registered pair.
    ''' </summary>
    Friend m_VrfMin(400) As Byte
    ''' <summary>
    ''' Filled by EnumerateBtn_Click, and indexed by comboBoxDeviceName.SelectedIndex, so list order
    ''' and combo order must stay the same.
    ''' </summary>
    Dim m_DevList() As SGFPMDeviceList

    ''' <summary>
    ''' The device is closed on every close; Form1 is closed too unless Form1.salvaimpronta is True.
    ''' </summary>
    Private Sub Form25_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        m_FPM.CloseDevice()
        If Form1.salvaimpronta = True Then Return
        Form1.Close()
    End Sub

    ''' <summary>
    ''' Each lookup builds an XPath of the form //root/&lt;form name&gt;/&lt;key&gt;, so the
    ''' language file needs a node for every key read here; a missing node leaves SelectSingleNode
    ''' with Nothing and InnerText then throws.
    ''' </summary>
    Private Sub GetLanguage()

        Me.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Me").InnerText.Trim()
        Me.BtnCapture3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/BtnCapture3").InnerText.Trim()
        Me.BtnVerify.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/BtnVerify").InnerText.Trim()
        Me.Button1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Button1").InnerText.Trim()
        Me.Button2.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Button2").InnerText.Trim()
        Me.Button3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Button3").InnerText.Trim()
        Me.comboBox1.Items.Clear()
        Me.comboBox1.Items.AddRange(New Object() {XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBox1.Items1").InnerText.Trim(), _
                                                  XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBox1.Items2").InnerText.Trim(), _
                                                  XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBox1.Items3").InnerText.Trim(), _
                                                  XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBox1.Items4").InnerText.Trim(), _
                                                  XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBox1.Items5").InnerText.Trim(), _
                                                  XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBox1.Items6").InnerText.Trim(), _
                                                  XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBox1.Items7").InnerText.Trim(), _
                                                  XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBox1.Items8").InnerText.Trim(), _
                                                  XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBox1.Items9").InnerText.Trim()})
        Me.comboBox1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBox1").InnerText.Trim()
        ' No Clear precedes this AddRange, so the nine levels are appended once per call; Load
        ' calls this method once.
        Me.comboBoxSecuLevel_V.Items.AddRange(New Object() {XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBoxSecuLevel_V.Items1").InnerText.Trim(), _
                                              XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBoxSecuLevel_V.Items2").InnerText.Trim(), _
                                              XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBoxSecuLevel_V.Items3").InnerText.Trim(), _
                                              XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBoxSecuLevel_V.Items4").InnerText.Trim(), _
                                              XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBoxSecuLevel_V.Items5").InnerText.Trim(), _
                                              XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBoxSecuLevel_V.Items6").InnerText.Trim(), _
                                              XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBoxSecuLevel_V.Items7").InnerText.Trim(), _
                                              XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBoxSecuLevel_V.Items8").InnerText.Trim(), _
                                              XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBoxSecuLevel_V.Items9").InnerText.Trim()})
        Me.comboBoxSecuLevel_V.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/comboBoxSecuLevel_V").InnerText.Trim()
        Me.groupBox2.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GroupBox2").InnerText.Trim()
        Me.groupBox3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GroupBox3").InnerText.Trim()
        Me.groupBox6.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GroupBox6").InnerText.Trim()
        Me.GetBtn.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/GetBtn").InnerText.Trim()
        Me.label1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label1").InnerText.Trim()
        Me.Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3").InnerText.Trim()
        Me.label5.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label5").InnerText.Trim()
        Me.label6.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label6").InnerText.Trim()
        Me.label7.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label7").InnerText.Trim()
        Me.label8.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label8").InnerText.Trim()
        Me.label9.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label9").InnerText.Trim()
        Me.label10.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label10").InnerText.Trim()
        Me.label11.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label11").InnerText.Trim()
        Me.label12.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label12").InnerText.Trim()
        Me.label13.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label13").InnerText.Trim()
        Me.label14.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label14").InnerText.Trim()
        Me.tabPage1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/tabPage1").InnerText.Trim()
        Me.tabPage3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/tabPage3").InnerText.Trim()

    End Sub

    ''' <summary>
    ''' Order matters here: texts and position first, then the saved security level, then the SDK
    ''' manager is created and the reader enumerated and opened.
    ''' </summary>
    Private Sub Form25_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            GetLanguage()

            ' Puts the form in the bottom-right corner of the working area: with a 1920x1040 area
            ' at 0,0 and a 400x300 form, x = 1920 - 400 = 1520 and y = 1040 - 300 = 740.
            Dim rettangolo As System.Drawing.Rectangle = System.Windows.Forms.SystemInformation.WorkingArea
            Dim x As Integer = rettangolo.Left + rettangolo.Width - Me.Width
            Dim y As Integer = rettangolo.Top + rettangolo.Height - Me.Height
            Me.Location = New Point(x, y)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        m_LedOn = False
        Try

            ' Column 2 of the first OpFinger row is taken as the security-level index; any failure
            ' (no table, no row, bad value) falls back to index 4.
            Dim sql As String = "SELECT * FROM OpFinger"

            Dim tabellaDB As DataSet
            tabellaDB = GestioneDB.Seleziona(sql, Form1.destinazione & "\DB.s3db", "")
            ' The index is later cast straight to SGFPMSecurityLevel, so the combo items must be
            ' listed in the enum's order.
            Me.comboBoxSecuLevel_V.SelectedIndex = tabellaDB.Tables(0).Rows(0).Item(2)
        Catch ex As Exception
            Me.comboBoxSecuLevel_V.SelectedIndex = 4
        End Try
        ' Capture, verify and info buttons stay disabled until OpenDeviceBtn_Click opens a reader.
        EnableButtons(False)

        m_FPM = New SGFingerPrintManager()

        Me.EnumerateBtn_Click()
    End Sub

    ''' <summary>
    ''' When Form1.FingerOp2 is "Si" control passes to Form6 with "888" in TextBox2, otherwise Form1
    ''' is made visible again; EnumerateBtn_Click repeats this when no reader is found.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click

        If Form1.FingerOp2 = "Si" Then
            Form6.Show()
            Form6.TextBox2.Text = "888"
        Else
            Form1.Visible = True
        End If
    End Sub

    Public Sub EnumerateBtn_Click()
        comboBoxDeviceName.Items.Clear()
        ' EnumerateDevice must run before NumberOfDevice and GetEnumDeviceInfo give current data.
        Dim err As Int32 = m_FPM.EnumerateDevice()
        ' The bound is an upper index, so two readers give three slots; only 0 to NumberOfDevice -
        ' 1 are filled.
        m_DevList = New SGFPMDeviceList(m_FPM.NumberOfDevice) {}
        Dim i As Int32
        For i = 0 To (m_FPM.NumberOfDevice - 1)
            m_DevList(i) = New SGFPMDeviceList()
            m_FPM.GetEnumDeviceInfo(i, m_DevList(i))
            ' Each entry reads as the device-name enum text, then " : ", then the device ID, in
            ' the same order as m_DevList.
            Dim devName As String = DirectCast(m_DevList(i).DevName, SGFPMDeviceName).ToString() + " : " + Convert.ToString(m_DevList(i).DevID)
            Me.comboBoxDeviceName.Items.Add(devName)
            If (Me.comboBoxDeviceName.Items.Count > 0) Then
                Me.comboBoxDeviceName.SelectedIndex = 0

            End If
        Next i

        ' With at least one reader the selected one (index 0) is opened at once; with none, Msg1
        ' is shown and control goes back as in Button2_Click.
        If Not m_FPM.NumberOfDevice = 0 Then
            OpenDeviceBtn_Click()
        Else
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg1").InnerText.Trim())
            If Form1.FingerOp2 = "Si" Then
                Form6.Show()
                Form6.TextBox2.Text = "888"
            Else
                Form1.Visible = True
            End If
        End If
    End Sub

    Public Sub OpenDeviceBtn_Click()
        If (m_FPM.NumberOfDevice = 0) Then
            Return
        End If

        ' Name and ID come from the same m_DevList slot as the combo selection, so a combo with no
        ' selection (index -1) cannot be used here.
        Dim deviceName As SGFPMDeviceName = m_DevList(Me.comboBoxDeviceName.SelectedIndex).DevName
        Dim deviceID As Int32 = m_DevList(Me.comboBoxDeviceName.SelectedIndex).DevID

        ' Init loads the driver for the device type and OpenDevice then opens that unit; only
        ' OpenDevice's result is tested.
        Dim err As Int32 = m_FPM.Init(deviceName)
        err = m_FPM.OpenDevice(deviceID)
        If (err = SGFPMError.ERROR_NONE) Then
            ' get2 must run before any capture because it sets m_ImageWidth and m_ImageHeight,
            ' which size the image buffer and bitmap.
            get2()
            Me.StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar").InnerText.Trim()
            Me.EnableButtons(True)
            ' Enables the manager's auto-on event for this form's window handle.
            m_FPM.EnableAutoOnEvent(True, Handle.ToInt32)
        Else

            DisplayError("OpenDevice", err)

        End If
    End Sub

    ''' <summary>
    ''' Toggles the LED: the first call turns it on, the next off, and so on.
    ''' </summary>
    Private Sub SetLedOnBtn_Click(ByVal sender As Object, ByVal e As EventArgs)
        m_LedOn = Not m_LedOn
        m_FPM.SetLedOn(m_LedOn)
    End Sub

    ''' <summary>
    ''' Opens the manager's configuration dialog owned by this form's window.
    ''' </summary>
    Private Sub ConfigBtn_Click(ByVal sender As Object, ByVal e As EventArgs)
        m_FPM.Configure(Handle.ToInt32)
    End Sub
    Private Sub BtnCapture3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCapture3.Click
        ' Upper bound w*h gives w*h+1 bytes: a 260x300 reader yields a 78,001-byte buffer, one
        ' more than the image needs.
        Dim imageBuffer2(m_ImageWidth * m_ImageHeight) As Byte
        Dim err As Int32 = m_FPM.GetImage(imageBuffer2)
        If (err = SGFPMError.ERROR_NONE) Then

            DrawImage(imageBuffer2, Me.pictureBoxV1)
            Dim quality As Int32
            ' Quality goes straight into the progress bar before the template is built;
            ' CreateTemplate writes into the shared m_VrfMin.
            m_FPM.GetImageQuality(m_ImageWidth, m_ImageHeight, imageBuffer2, quality)
            progressBar_V1.Value = quality
            err = m_FPM.CreateTemplate(imageBuffer2, m_VrfMin)
            If (err = SGFPMError.ERROR_NONE) Then
                StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.1").InnerText.Trim()
            Else
                DisplayError("CreateTemplate", err)
            End If
        Else
            DisplayError("GetImage", err)
        End If

    End Sub

    ''' <summary>
    ''' Needs a captured m_VrfMin and a registered pair already loaded; it reports a match only when
    ''' both registered templates match the capture.
    ''' </summary>
    Private Sub BtnVerify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnVerify.Click
        Dim matched1 As Boolean
        Dim matched2 As Boolean
        ' The selected combo index becomes the SDK security level by a direct cast.
        Dim secuLevel As SGFPMSecurityLevel = (CType(Me.comboBoxSecuLevel_V.SelectedIndex, SGFPMSecurityLevel))
        Dim err As Int32 = m_FPM.MatchTemplate(m_RegMin1, m_VrfMin, secuLevel, matched1)
        err = m_FPM.MatchTemplate(m_RegMin2, m_VrfMin, secuLevel, matched2)
        ' Only the second MatchTemplate result is tested here.
        If (err = SGFPMError.ERROR_NONE) Then

            If (matched1 And matched2) Then
                StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.2").InnerText.Trim()
            Else
                StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.3").InnerText.Trim()
            End If
        Else
            DisplayError("MatchTemplate", err)
        End If
    End Sub

    ''' <summary>
    ''' Reads device data, keeps the image size for later captures and fills the info tab; get2 does
    ''' the same work for OpenDeviceBtn_Click.
    ''' </summary>
    Private Sub GetBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GetBtn.Click
        Dim err As Int32
        Dim device_info As SGFPMDeviceInfoParam = New SGFPMDeviceInfoParam()
        err = m_FPM.GetDeviceInfo(device_info)
        If (err = SGFPMError.ERROR_NONE) Then
            m_ImageWidth = device_info.ImageWidth
            m_ImageHeight = device_info.ImageHeight
            textDeviceID.Text = Convert.ToString(device_info.DeviceID)
            ' Firmware version shown in base 16, so 4096 appears as "1000".
            textFWVersion.Text = Convert.ToString(device_info.FWVersion, 16)
            Dim encoding As New System.Text.ASCIIEncoding()
            ' The serial number bytes are turned into text as ASCII.
            textSerialNum.Text = encoding.GetString(device_info.DeviceSN)
            textImageDPI.Text = Convert.ToString(device_info.ImageDPI)
            textImageHeight.Text = Convert.ToString(device_info.ImageHeight)
            textImageWidth.Text = Convert.ToString(device_info.ImageWidth)
            textBrightness.Text = Convert.ToString(device_info.Brightness)
            textContrast.Text = Convert.ToString(device_info.Contrast)
            textGain.Text = Convert.ToString(device_info.Gain)
            BrightnessUpDown.Value = device_info.Brightness
        End If
    End Sub
    Public Sub get2()
        Dim err As Int32
        Dim device_info As SGFPMDeviceInfoParam = New SGFPMDeviceInfoParam()
        err = m_FPM.GetDeviceInfo(device_info)
        If (err = SGFPMError.ERROR_NONE) Then
            m_ImageWidth = device_info.ImageWidth
            m_ImageHeight = device_info.ImageHeight
            textDeviceID.Text = Convert.ToString(device_info.DeviceID)
            textFWVersion.Text = Convert.ToString(device_info.FWVersion, 16)
            Dim encoding As New System.Text.ASCIIEncoding()
            textSerialNum.Text = encoding.GetString(device_info.DeviceSN)
            textImageDPI.Text = Convert.ToString(device_info.ImageDPI)
            textImageHeight.Text = Convert.ToString(device_info.ImageHeight)
            textImageWidth.Text = Convert.ToString(device_info.ImageWidth)
            textBrightness.Text = Convert.ToString(device_info.Brightness)
            textContrast.Text = Convert.ToString(device_info.Contrast)
            textGain.Text = Convert.ToString(device_info.Gain)
            BrightnessUpDown.Value = device_info.Brightness
        End If
    End Sub
    ''' <summary>
    ''' After a successful change GetBtn_Click runs again so the info tab shows the value the device
    ''' now reports.
    ''' </summary>
    Private Sub SetBrightnessBtn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim brightness As Int32 = Convert.ToInt32(BrightnessUpDown.Value)
        Dim err As Int32 = m_FPM.SetBrightness(brightness)
        If (err = SGFPMError.ERROR_NONE) Then
            StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.4").InnerText.Trim()
            GetBtn_Click(sender, e)
        Else
            DisplayError("SetBrightness", err)
        End If
    End Sub

    ''' <summary>
    ''' One switch for the three buttons that need an open reader.
    ''' </summary>
    Private Sub EnableButtons(ByVal enable As Boolean)
        BtnCapture3.Enabled = enable
        BtnVerify.Enabled = enable

        GetBtn.Enabled = enable

    End Sub
    ''' <summary>
    ''' Builds a grayscale bitmap one pixel at a time, taking each byte as R, G and B alike from a
    ''' row-major buffer.
    ''' </summary>
    Private Sub DrawImage(ByVal imgData As Byte(), ByVal picBox As PictureBox)
        Dim bitmap As Bitmap = New Bitmap(m_ImageWidth, m_ImageHeight)
        picBox.Image = bitmap

        Dim x As Integer = 0

        While x < bitmap.Width
            Dim y As Integer = 0

            While y < bitmap.Height
                ' Row-major index: with width 260, pixel x = 2, y = 1 reads byte 1*260 + 2 = 262.
                Dim v As Integer = imgData(y * m_ImageWidth + x)
                bitmap.SetPixel(x, y, Color.FromArgb(v, v, v))
                y += 1
            End While

            x += 1
        End While

        picBox.Refresh()
    End Sub

    ''' <summary>
    ''' Messages with code &amp;H8100 are checked before the base handler: WParam 1 sets the status
    ''' and starts a capture through cattura, WParam 0 only updates the status text, and every
    ''' message is then passed to MyBase.WndProc.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef msg As Message)

        If msg.Msg = &H8100 Then
            If msg.WParam.ToInt32() = 1 Then
                StatusBar.Text = "Dito su"
                ' The second assignment replaces the first, so the localized StatusBar.5 text is
                ' what stays shown.
                StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.5").InnerText.Trim()
                cattura()
            ElseIf msg.WParam.ToInt32() = 0 Then
                StatusBar.Text = "Dito tolto"
            End If
        End If
        MyBase.WndProc(msg)
    End Sub

    ''' <summary>
    ''' Builds "&lt;function&gt; Error # &lt;code&gt; :&lt;text&gt;" for the status bar; a code not
    ''' listed leaves the text part empty, so only the name and number appear.
    ''' </summary>
    Private Sub DisplayError(ByVal funcName As String, ByVal iError As Integer)
        Dim errBuilder As String = ""
        Select Case (iError)
            Case SGFPMError.ERROR_NONE
                errBuilder = "Error none"
            Case SGFPMError.ERROR_CREATION_FAILED
                errBuilder = "Can not create object"
            Case SGFPMError.ERROR_FUNCTION_FAILED
                errBuilder = "Function Failed"
            Case SGFPMError.ERROR_INVALID_PARAM
                errBuilder = "Invalid Parameter"
            Case SGFPMError.ERROR_NOT_USED
                errBuilder = "Not used function"
            Case SGFPMError.ERROR_DLLLOAD_FAILED
                errBuilder = "Can not create object"
            Case SGFPMError.ERROR_DLLLOAD_FAILED_DRV
                errBuilder = "Can not load device driver"
            Case SGFPMError.ERROR_DLLLOAD_FAILED_ALGO
                errBuilder = "Can not load sgfpamx.dll"
            Case SGFPMError.ERROR_SYSLOAD_FAILED
                errBuilder = "Can not load driver kernel file"
            Case SGFPMError.ERROR_INITIALIZE_FAILED
                errBuilder = "Failed to initialize the device"
            Case SGFPMError.ERROR_LINE_DROPPED
                errBuilder = "Data transmission is not good"
            Case SGFPMError.ERROR_TIME_OUT
                errBuilder = "Time out"
            Case SGFPMError.ERROR_DEVICE_NOT_FOUND
                errBuilder = "Device not found"
            Case SGFPMError.ERROR_DRVLOAD_FAILED
                errBuilder = "Can not load driver file"
            Case SGFPMError.ERROR_WRONG_IMAGE
                errBuilder = "Wrong Image"
            Case SGFPMError.ERROR_LACK_OF_BANDWIDTH
                errBuilder = "Lack of USB Bandwith"
            Case SGFPMError.ERROR_DEV_ALREADY_OPEN
                errBuilder = "Device is already opened"
            Case SGFPMError.ERROR_GETSN_FAILED
                errBuilder = "Device serial number error"
            Case SGFPMError.ERROR_UNSUPPORTED_DEV
                errBuilder = "Unsupported device"
            Case SGFPMError.ERROR_FEAT_NUMBER
                errBuilder = "The number of minutiae is too small"
            Case SGFPMError.ERROR_INVALID_TEMPLATE_TYPE
                errBuilder = "Template is invalid"
            Case SGFPMError.ERROR_INVALID_TEMPLATE1
                errBuilder = "1st template is invalid"
            Case SGFPMError.ERROR_INVALID_TEMPLATE2
                errBuilder = "2nd template is invalid"
            Case SGFPMError.ERROR_EXTRACT_FAIL
                errBuilder = "Minutiae extraction failed"
            Case SGFPMError.ERROR_MATCH_FAIL
                errBuilder = "Matching failed"
        End Select
        errBuilder = funcName + " Error # " + Convert.ToString(iError) + " :" + errBuilder
        StatusBar.Text = errBuilder
    End Sub

    ''' <summary>
    ''' Replaces the stored pair for the ID in comboBox1: the old row is deleted, then the two
    ''' templates in m_RegMin1 and m_RegMin2 are inserted as Base64 text.
    ''' </summary>
    Sub salva()
        Dim comando As SQLiteCommand
        Dim CONTESTODB As SQLiteConnection
        Dim SQL, SQL2 As String


        SQL = ""

        ' The file is DB.s3db under Form1.destinazione, with the path passed through
        ' GestioneDB.percorsoLocale.
        CONTESTODB = New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & GestioneDB.percorsoLocale(Form1.destinazione & "\DB.s3db"))
        comando = New SQLiteCommand(SQL, CONTESTODB)
        CONTESTODB.Open()
        Dim numriga As Integer
        Dim ID As String
        nuovo = False
        ' The ID is the part before the first "-", so a combo text of "7-x" gives ID "7"; text
        ' with no "-" is used whole.
        Dim nn() As String = comboBox1.Text.Split("-")
        If nuovo = False Then
            ' A failed DELETE is ignored and the INSERT still runs.
            Try
                SQL = "DELETE From " & tabella & " WHERE ID = @ID"
                comando = New SQLiteCommand(SQL, CONTESTODB)
                comando.Parameters.AddWithValue("@ID", nn(0))
                numriga = comando.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            SQL2 = " (ID, prima, seconda"
            ID = "@ID, "
        Else
            SQL2 = " ("
            ID = ""
        End If

        Dim prima As String

        ' Each 401-byte template becomes ceil(401/3)*4 = 536 Base64 characters.
        prima = Convert.ToBase64String(m_RegMin1)
        Dim seconda As String = Convert.ToBase64String(m_RegMin2)
        ID = ID & "@prima, @seconda"
        ' With the ID branch the statement reads INSERT INTO Finger (ID, prima, seconda) VALUES
        ' (@ID, @prima, @seconda).
        SQL = "INSERT INTO " & tabella & SQL2 & ") VALUES (" & ID & ")"
        comando = New SQLiteCommand(SQL, CONTESTODB)
        If nuovo = False Then comando.Parameters.AddWithValue("@ID", nn(0))
        comando.Parameters.AddWithValue("@prima", prima)
        comando.Parameters.AddWithValue("@seconda", seconda)
        numriga = comando.ExecuteNonQuery()
        CONTESTODB.Close()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Returns the text of the first top-level control whose Tag, converted by CInt, equals t, or
    ''' "" when none does; a Tag that CInt cannot convert throws, and controls inside containers are
    ''' not searched.
    ''' </summary>
    Function Contesto(ByVal t As Short) As String
        Contesto = ""
        Dim CTL As Control
        For Each CTL In Me.Controls

            If CInt(CTL.Tag) = t Then
                Contesto = CTL.Text
                Exit For
            End If

        Next

    End Function
    ''' <summary>
    ''' Scales the PictureBox image to fit the box and keeps its aspect ratio, then returns it as
    ''' BMP bytes; any exception is rethrown to the caller.
    ''' </summary>
    Public Function ConvertImageToByteArray(ByVal PictureBox2 As PictureBox) As Byte()
        Try

            Dim Width As Integer = PictureBox2.Image.Width
            Dim Height As Integer = PictureBox2.Image.Height
            Dim resizWidth As Integer
            Dim resizHeight As Integer

            Dim resized As Double
            ' The longer side fills the box: a 300x400 image in a 200x250 box gives resized =
            ' 250/400 = 0.625 and width 0.625*300 = 187.5, which VB rounds to even as 188.
            If Width > Height Then
                resizWidth = PictureBox2.Width
                resized = resizWidth / Width
                resizHeight = resized * Height
            ElseIf Width < Height Then
                resizHeight = PictureBox2.Height
                resized = resizHeight / Height
                resizWidth = resized * Width
            Else
                resizHeight = PictureBox2.Height
                resizWidth = PictureBox2.Width
            End If

            Dim bitR As New Bitmap(resizWidth, resizHeight)
            Dim g As Graphics = Graphics.FromImage(bitR)
            g.DrawImage(PictureBox2.Image, 0, 0, bitR.Width, bitR.Height)

            Using mStream As New MemoryStream()
                bitR.Save(mStream, Imaging.ImageFormat.Bmp)
                Return mStream.ToArray()
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads the whole file into a byte array; any failure, such as a missing file, returns Nothing
    ''' instead of throwing.
    ''' </summary>
    Public Function ImageToBlob(ByVal filePath As String) As Byte()
        Try
            Dim stream As New MemoryStream()

            Dim fs As New FileStream(filePath, FileMode.Open, FileAccess.Read)
            Dim reader As New BinaryReader(fs)
            Dim photo As Byte() = reader.ReadBytes(fs.Length)
            reader.Close()
            fs.Close()
            ImageToBlob = photo
        Catch ex As Exception
            ImageToBlob = Nothing
        End Try

    End Function
    ''' <summary>
    ''' The value must be a Byte() holding an image format that Bitmap can read; DirectCast throws
    ''' for any other type.
    ''' </summary>
    Private Function BlobToImage(ByVal blob As Object) As Image
        Dim BLOBImage As Bitmap

        ' converte il  blob in MemoryStream
        Using mStream As New MemoryStream()

            ' Scrive i byte  al memorystream 
            Dim bytes As Byte() = DirectCast(blob, Byte())

            mStream.Write(bytes, 0, Convert.ToInt32(bytes.Length))

            ' Scrive i byte che rappresentano l'immagine alla 
            ' memorystream's.  Crea un bitmap dallo stream
            BLOBImage = New Bitmap(mStream, False)

            mStream.Dispose()

        End Using
        Return BLOBImage

    End Function
    ''' <summary>
    ''' Loads the registered pair for the ID in comboBox1 and matches its two templates against each
    ''' other at the selected security level.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim SQL As String = "SELECT * FROM ElencoCampi WHERE tabella ='" & tabella & "'"
        Dim CONTESTODB As New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & GestioneDB.percorsoLocale(Form1.destinazione & "\DB.s3db"))
        Dim dataAdapter As New SQLite.SQLiteDataAdapter(SQL, CONTESTODB)
        Dim tabellaDB As New DataSet

        Dim numriga As Integer

        CONTESTODB.Open()
        ' comboBox1 must hold an ID that has a row in the table. Otherwise there is nothing to
        ' compare.
        If comboBox1.Text <> "" Then
            ' The ID is the text before the first "-", as in salva.
            Dim Parsing() As String = comboBox1.Text.Split("-")
            SQL = "SELECT * FROM " & tabella & " WHERE ID = @ID"
            dataAdapter = New SQLiteDataAdapter(SQL, CONTESTODB)
            dataAdapter.SelectCommand.Parameters.AddWithValue("@ID", Parsing(0))
            tabellaDB = New DataSet
            dataAdapter.Fill(tabellaDB, tabella)
        End If

        CONTESTODB.Close()
        If tabellaDB.Tables.Count = 0 OrElse tabellaDB.Tables(0).Rows.Count = 0 Then Exit Sub
        If IsDBNull(tabellaDB.Tables(0).Rows(0).Item(1)) Then
        End If
        If IsDBNull(tabellaDB.Tables(0).Rows(0).Item(2)) Then
        End If

        ' Column 1 and column 2 are decoded as the first and second registered templates; a DBNull
        ' or non-Base64 value makes the conversion throw.
        Dim bytes As Byte() = Convert.FromBase64String(tabellaDB.Tables(0).Rows(0).Item(1))
        m_RegMin1 = bytes


        bytes = Convert.FromBase64String(tabellaDB.Tables(0).Rows(0).Item(2))
        m_RegMin2 = bytes


        If (numriga = 0) Then
            StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.7").InnerText.Trim()

        Else

            DisplayError("CreateTemplate", numriga)


        End If
        Dim matched1 As Boolean
        Dim score As Int32
        Dim secuLevel As SGFPMSecurityLevel = (CType(Me.comboBoxSecuLevel_V.SelectedIndex, SGFPMSecurityLevel))
        ' The boolean match result decides the message, and the score call's error code decides
        ' whether it is shown; the score itself is not displayed.
        Dim err As Int32 = m_FPM.MatchTemplate(m_RegMin1, m_RegMin2, secuLevel, matched1)
        err = m_FPM.GetMatchingScore(m_RegMin1, m_RegMin2, score)
        If (err = SGFPMError.ERROR_NONE) Then

            If (matched1) Then
                StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.8").InnerText.Trim()

            Else
                StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.9").InnerText.Trim()

            End If

        Else
            DisplayError("GetMatchingScore", err)
        End If
    End Sub

    ''' <summary>
    ''' Scans every row of the table in Dati.s3db under the startup folder and stops at the first
    ''' row where either stored template matches the captured m_VrfMin.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click

        Dim matched1 As Boolean
        Dim matched2 As Boolean
        Dim secuLevel As SGFPMSecurityLevel = (CType(Me.comboBoxSecuLevel_V.SelectedIndex, SGFPMSecurityLevel))

        Dim SQL As String = "SELECT * FROM " & tabella & ""
        ' This reads Dati.s3db beside the executable, not the DB.s3db under Form1.destinazione
        ' that salva and verifica use.
        Dim CONTESTODB As New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & GestioneDB.percorsoLocale(Application.StartupPath & "\Dati.s3db"))
        Dim dataAdapter As New SQLite.SQLiteDataAdapter(SQL, CONTESTODB)
        Dim dsCat As New DataSet
        ' Fill opens and closes the connection itself.
        dataAdapter.Fill(dsCat)
        For n As Integer = 0 To dsCat.Tables(0).Rows.Count - 1
            Dim bytes As Byte() = Convert.FromBase64String(dsCat.Tables(0).Rows(n).Item(1))
            m_RegMin1 = bytes

            bytes = Convert.FromBase64String(dsCat.Tables(0).Rows(n).Item(2))
            m_RegMin2 = bytes

            Dim err As Int32 = m_FPM.MatchTemplate(m_RegMin1, m_VrfMin, secuLevel, matched1)
            err = m_FPM.MatchTemplate(m_RegMin2, m_VrfMin, secuLevel, matched2)
            If (err = SGFPMError.ERROR_NONE) Then
                ' OR rule: one matching template of the two is enough, and the status keeps the
                ' text of the last row tested when none matches.
                If (matched1 Or matched2) Then
                    StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.10").InnerText.Trim()

                    Exit For
                Else
                    StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.3").InnerText.Trim()

                End If
            Else

            End If
        Next


    End Sub
    ''' <summary>
    ''' The auto-capture path from WndProc: takes an image, shows it and builds m_VrfMin, then on
    ''' success runs verifica; on any failure it shows a status and starts Timer3 to clear the
    ''' display.
    ''' </summary>
    Public Sub cattura()

        Dim imageBuffer2(m_ImageWidth * m_ImageHeight) As Byte
        Dim err As Int32 = m_FPM.GetImage(imageBuffer2)
        If (err = SGFPMError.ERROR_NONE) Then
            DrawImage(imageBuffer2, Me.pictureBoxV1)
            Dim quality As Int32
            m_FPM.GetImageQuality(m_ImageWidth, m_ImageHeight, imageBuffer2, quality)
            progressBar_V1.Value = quality
            err = m_FPM.CreateTemplate(imageBuffer2, m_VrfMin)
            If (err = SGFPMError.ERROR_NONE) Then
                StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.1").InnerText.Trim()
                verifica()


            Else
                StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.11").InnerText.Trim()
                Timer3.Start()
            End If
        Else
            ' A GetImage failure shows only the raw error number, not DisplayError's text.
            StatusBar.Text = err.ToString()
            Timer3.Start()
        End If
    End Sub
    ''' <summary>
    ''' Matches the current capture against every stored pair and acts on how many rows match: none,
    ''' exactly one or more than one.
    ''' </summary>
    Public Sub verifica()

        Dim matched1 As Boolean
        Dim matched2 As Boolean
        Dim secuLevel As SGFPMSecurityLevel = (CType(Me.comboBoxSecuLevel_V.SelectedIndex, SGFPMSecurityLevel))

        Dim SQL As String = "SELECT * FROM " & tabella & ""
        ' GestioneDB maps the backslash path for SQLite.
        Dim dsCat As DataSet = GestioneDB.Seleziona(SQL, Form1.destinazione & "\DB.s3db", "")
        ' trovato marks any match, quante counts matching rows and chi keeps the ID from column 0
        ' of the last matching row.
        Dim trovato As Boolean = False
        Dim quante As Int16 = 0
        Dim chi As String = ""
        For n As Integer = 0 To dsCat.Tables(0).Rows.Count - 1
            Dim bytes As Byte() = Convert.FromBase64String(dsCat.Tables(0).Rows(n).Item(1))
            Me.m_RegMin1 = bytes

            bytes = Convert.FromBase64String(dsCat.Tables(0).Rows(n).Item(2))

            Me.m_RegMin2 = bytes

            Dim err As Int32 = m_FPM.MatchTemplate(m_RegMin1, m_VrfMin, secuLevel, matched1)

            err = m_FPM.MatchTemplate(m_RegMin2, m_VrfMin, secuLevel, matched2)
            If (err = SGFPMError.ERROR_NONE) Then
                ' Form1.FingerOp4 = "AND" needs both templates of a row to match; any other value
                ' accepts either one.
                If Form1.FingerOp4 = "AND" Then
                    If (matched1 And matched2) Then
                        trovato = True
                        quante = quante + 1
                        ' Example: with three rows and only row 2 matching, quante ends at 1 and
                        ' chi holds row 2's ID.
                        chi = dsCat.Tables(0).Rows(n).Item(0)
                    Else
                        StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.11").InnerText.Trim()

                    End If
                Else
                    If (matched1 Or matched2) Then
                        trovato = True
                        quante = quante + 1
                        chi = dsCat.Tables(0).Rows(n).Item(0)
                    Else
                        StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.11").InnerText.Trim()

                    End If
                End If
            Else

            End If

        Next
        ' No match: Timer3 is started, this tab and Form1 turn red and Form1 speaks and shows the
        ' not-recognised text.
        If trovato = False Then
            Timer3.Start()
            tabPage3.BackColor = Color.Red
            Form1.Timer1.Interval = 3000
            Form1.BackColor = Color.Red

            Form1.Label2.ForeColor = Color.White
            Form1.Label3.ForeColor = Color.White
            Form1.parlapure(6, "")
            Form1.Label3.Text = "Impronta non riconosciuta"
            StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.11").InnerText.Trim()
        ElseIf quante = 1 Then
            If Form1.commessiamo Then
                StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.13").InnerText.Trim()
                Form14.TextBox1.Text = chi

            Else
                StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.13").InnerText.Trim()
                Form1.TextBox1.Text = chi

            End If
        Else

            Form1.Timer1.Interval = 3000
            Form1.BackColor = Color.Red

            Form1.Label2.ForeColor = Color.White
            Form1.Label3.ForeColor = Color.White

            Form1.parlapure(6, "")
            Form1.Label3.Text = "Impronta non riconosciuta"
            StatusBar.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/StatusBar.12").InnerText.Trim()


        End If

    End Sub
    ''' <summary>
    ''' Clears the capture display once and stops itself.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Label2.Text = ""
        pictureBoxV1.Image = Nothing
        tabPage3.BackColor = Color.FromKnownColor(KnownColor.Control)
        StatusBar.Text = ""
    End Sub
    ''' <summary>
    ''' Shows Form1 once after Timer5's interval, then stops.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer5.Tick
        Form1.Show()
        Timer5.Stop()
    End Sub
    ''' <summary>
    ''' Delays bringing Form1 back by starting Timer5.
    ''' </summary>
    Sub ripartiamo()

        Timer5.Start()

    End Sub
    ''' <summary>
    ''' Counts Timer3 ticks between clears; it is a field, so the count carries over between runs.
    ''' </summary>
    Dim x As Int16
    ''' <summary>
    ''' The display is cleared on the third tick after a start, and the count is reset to 0 then.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer3.Tick
        x = x + 1
        If x >= 3 Then
            x = 0
            Timer3.Stop()
            Label2.Text = ""
            pictureBoxV1.Image = Nothing
            tabPage3.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
    End Sub
#End Region
End Class
