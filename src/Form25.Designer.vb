<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form25
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form25))
        Me.Button2 = New System.Windows.Forms.Button()
        Me.StatusBar = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.comboBoxDeviceName = New System.Windows.Forms.ComboBox()
        Me.tabControl1 = New System.Windows.Forms.TabControl()
        Me.tabPage3 = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtnVerify = New System.Windows.Forms.Button()
        Me.BtnCapture3 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.groupBox6 = New System.Windows.Forms.GroupBox()
        Me.comboBoxSecuLevel_V = New System.Windows.Forms.ComboBox()
        Me.label14 = New System.Windows.Forms.Label()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.progressBar_V1 = New System.Windows.Forms.ProgressBar()
        Me.pictureBoxV1 = New System.Windows.Forms.PictureBox()
        Me.comboBox1 = New System.Windows.Forms.ComboBox()
        Me.tabPage1 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BrightnessUpDown = New System.Windows.Forms.NumericUpDown()
        Me.GetBtn = New System.Windows.Forms.Button()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.textImageDPI = New System.Windows.Forms.TextBox()
        Me.textImageHeight = New System.Windows.Forms.TextBox()
        Me.textImageWidth = New System.Windows.Forms.TextBox()
        Me.textSerialNum = New System.Windows.Forms.TextBox()
        Me.textFWVersion = New System.Windows.Forms.TextBox()
        Me.textDeviceID = New System.Windows.Forms.TextBox()
        Me.textBrightness = New System.Windows.Forms.TextBox()
        Me.textGain = New System.Windows.Forms.TextBox()
        Me.textContrast = New System.Windows.Forms.TextBox()
        Me.label12 = New System.Windows.Forms.Label()
        Me.label11 = New System.Windows.Forms.Label()
        Me.label10 = New System.Windows.Forms.Label()
        Me.label9 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.label7 = New System.Windows.Forms.Label()
        Me.label6 = New System.Windows.Forms.Label()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label13 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.tabControl1.SuspendLayout()
        Me.tabPage3.SuspendLayout()
        Me.groupBox6.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        CType(Me.pictureBoxV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPage1.SuspendLayout()
        CType(Me.BrightnessUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(163, 144)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 63)
        Me.Button2.TabIndex = 42
        Me.Button2.Text = "Apri Finestra Rilevatore normale"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'StatusBar
        '
        Me.StatusBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBar.ForeColor = System.Drawing.SystemColors.Highlight
        Me.StatusBar.Location = New System.Drawing.Point(0, 370)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(284, 24)
        Me.StatusBar.TabIndex = 43
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(17, 9)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(72, 24)
        Me.label1.TabIndex = 46
        Me.label1.Text = "Nome Device"
        '
        'comboBoxDeviceName
        '
        Me.comboBoxDeviceName.Location = New System.Drawing.Point(104, 6)
        Me.comboBoxDeviceName.Name = "comboBoxDeviceName"
        Me.comboBoxDeviceName.Size = New System.Drawing.Size(171, 21)
        Me.comboBoxDeviceName.TabIndex = 45
        '
        'tabControl1
        '
        Me.tabControl1.Controls.Add(Me.tabPage3)
        Me.tabControl1.Controls.Add(Me.tabPage1)
        Me.tabControl1.Location = New System.Drawing.Point(12, 35)
        Me.tabControl1.Name = "tabControl1"
        Me.tabControl1.SelectedIndex = 0
        Me.tabControl1.Size = New System.Drawing.Size(263, 325)
        Me.tabControl1.TabIndex = 44
        '
        'tabPage3
        '
        Me.tabPage3.Controls.Add(Me.Label2)
        Me.tabPage3.Controls.Add(Me.Button1)
        Me.tabPage3.Controls.Add(Me.BtnVerify)
        Me.tabPage3.Controls.Add(Me.BtnCapture3)
        Me.tabPage3.Controls.Add(Me.Button3)
        Me.tabPage3.Controls.Add(Me.groupBox6)
        Me.tabPage3.Controls.Add(Me.Button2)
        Me.tabPage3.Controls.Add(Me.groupBox2)
        Me.tabPage3.Location = New System.Drawing.Point(4, 22)
        Me.tabPage3.Name = "tabPage3"
        Me.tabPage3.Size = New System.Drawing.Size(255, 299)
        Me.tabPage3.TabIndex = 2
        Me.tabPage3.Text = "Verifica"
        Me.tabPage3.UseVisualStyleBackColor = True
        Me.tabPage3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(32, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 43
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(173, 26)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 38
        Me.Button1.Text = "test"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'BtnVerify
        '
        Me.BtnVerify.BackColor = System.Drawing.SystemColors.Desktop
        Me.BtnVerify.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BtnVerify.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnVerify.Location = New System.Drawing.Point(173, 55)
        Me.BtnVerify.Name = "BtnVerify"
        Me.BtnVerify.Size = New System.Drawing.Size(108, 23)
        Me.BtnVerify.TabIndex = 34
        Me.BtnVerify.Text = "Verifica"
        Me.BtnVerify.UseVisualStyleBackColor = False
        Me.BtnVerify.Visible = False
        '
        'BtnCapture3
        '
        Me.BtnCapture3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BtnCapture3.Location = New System.Drawing.Point(163, 230)
        Me.BtnCapture3.Name = "BtnCapture3"
        Me.BtnCapture3.Size = New System.Drawing.Size(85, 35)
        Me.BtnCapture3.TabIndex = 27
        Me.BtnCapture3.Text = "Cattura impronta"
        Me.BtnCapture3.UseVisualStyleBackColor = False
        Me.BtnCapture3.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(215, 43)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 37
        Me.Button3.Text = "Carica"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'groupBox6
        '
        Me.groupBox6.Controls.Add(Me.comboBoxSecuLevel_V)
        Me.groupBox6.Controls.Add(Me.label14)
        Me.groupBox6.Location = New System.Drawing.Point(11, 3)
        Me.groupBox6.Name = "groupBox6"
        Me.groupBox6.Size = New System.Drawing.Size(237, 46)
        Me.groupBox6.TabIndex = 30
        Me.groupBox6.TabStop = False
        Me.groupBox6.Text = "Livello Sicurezza"
        '
        'comboBoxSecuLevel_V
        '
        Me.comboBoxSecuLevel_V.Items.AddRange(New Object() {"LOWEST", "LOWER", "LOW", "BELOW_NORMAL", "NORMAL", "ABOVE_NORMAL", "HIGH", "HIGHER", "HIGHEST"})
        Me.comboBoxSecuLevel_V.Location = New System.Drawing.Point(99, 16)
        Me.comboBoxSecuLevel_V.Name = "comboBoxSecuLevel_V"
        Me.comboBoxSecuLevel_V.Size = New System.Drawing.Size(94, 21)
        Me.comboBoxSecuLevel_V.TabIndex = 24
        Me.comboBoxSecuLevel_V.Text = "NORMAL"
        '
        'label14
        '
        Me.label14.Location = New System.Drawing.Point(13, 19)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(64, 24)
        Me.label14.TabIndex = 23
        Me.label14.Text = "Verifica"
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.progressBar_V1)
        Me.groupBox2.Controls.Add(Me.pictureBoxV1)
        Me.groupBox2.Controls.Add(Me.comboBox1)
        Me.groupBox2.Location = New System.Drawing.Point(11, 55)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(138, 223)
        Me.groupBox2.TabIndex = 29
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Impronta"
        '
        'progressBar_V1
        '
        Me.progressBar_V1.Location = New System.Drawing.Point(16, 163)
        Me.progressBar_V1.Name = "progressBar_V1"
        Me.progressBar_V1.Size = New System.Drawing.Size(104, 12)
        Me.progressBar_V1.TabIndex = 31
        '
        'pictureBoxV1
        '
        Me.pictureBoxV1.BackColor = System.Drawing.SystemColors.Window
        Me.pictureBoxV1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pictureBoxV1.Location = New System.Drawing.Point(16, 24)
        Me.pictureBoxV1.Name = "pictureBoxV1"
        Me.pictureBoxV1.Size = New System.Drawing.Size(104, 128)
        Me.pictureBoxV1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBoxV1.TabIndex = 29
        Me.pictureBoxV1.TabStop = False
        '
        'comboBox1
        '
        Me.comboBox1.Items.AddRange(New Object() {"LOWEST", "LOWER", "LOW", "BELOW_NORMAL", "NORMAL", "ABOVE_NORMAL", "HIGH", "HIGHER", "HIGHEST"})
        Me.comboBox1.Location = New System.Drawing.Point(48, -40)
        Me.comboBox1.Name = "comboBox1"
        Me.comboBox1.Size = New System.Drawing.Size(88, 21)
        Me.comboBox1.TabIndex = 30
        Me.comboBox1.Text = "NORMAL"
        '
        'tabPage1
        '
        Me.tabPage1.Controls.Add(Me.Label3)
        Me.tabPage1.Controls.Add(Me.BrightnessUpDown)
        Me.tabPage1.Controls.Add(Me.GetBtn)
        Me.tabPage1.Controls.Add(Me.groupBox3)
        Me.tabPage1.Location = New System.Drawing.Point(4, 22)
        Me.tabPage1.Name = "tabPage1"
        Me.tabPage1.Size = New System.Drawing.Size(255, 299)
        Me.tabPage1.TabIndex = 0
        Me.tabPage1.Text = "DeviceInfo"
        Me.tabPage1.UseVisualStyleBackColor = True
        Me.tabPage1.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 264)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "Luminosità"
        '
        'BrightnessUpDown
        '
        Me.BrightnessUpDown.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.BrightnessUpDown.Location = New System.Drawing.Point(68, 262)
        Me.BrightnessUpDown.Name = "BrightnessUpDown"
        Me.BrightnessUpDown.Size = New System.Drawing.Size(44, 20)
        Me.BrightnessUpDown.TabIndex = 44
        Me.BrightnessUpDown.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'GetBtn
        '
        Me.GetBtn.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.GetBtn.Location = New System.Drawing.Point(118, 258)
        Me.GetBtn.Name = "GetBtn"
        Me.GetBtn.Size = New System.Drawing.Size(96, 24)
        Me.GetBtn.TabIndex = 43
        Me.GetBtn.Text = "Get"
        Me.GetBtn.UseVisualStyleBackColor = False
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.textImageDPI)
        Me.groupBox3.Controls.Add(Me.textImageHeight)
        Me.groupBox3.Controls.Add(Me.textImageWidth)
        Me.groupBox3.Controls.Add(Me.textSerialNum)
        Me.groupBox3.Controls.Add(Me.textFWVersion)
        Me.groupBox3.Controls.Add(Me.textDeviceID)
        Me.groupBox3.Controls.Add(Me.textBrightness)
        Me.groupBox3.Controls.Add(Me.textGain)
        Me.groupBox3.Controls.Add(Me.textContrast)
        Me.groupBox3.Controls.Add(Me.label12)
        Me.groupBox3.Controls.Add(Me.label11)
        Me.groupBox3.Controls.Add(Me.label10)
        Me.groupBox3.Controls.Add(Me.label9)
        Me.groupBox3.Controls.Add(Me.label8)
        Me.groupBox3.Controls.Add(Me.label7)
        Me.groupBox3.Controls.Add(Me.label6)
        Me.groupBox3.Controls.Add(Me.label5)
        Me.groupBox3.Controls.Add(Me.label13)
        Me.groupBox3.Location = New System.Drawing.Point(8, 8)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(217, 248)
        Me.groupBox3.TabIndex = 41
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "DeviceInfo"
        '
        'textImageDPI
        '
        Me.textImageDPI.Enabled = False
        Me.textImageDPI.Location = New System.Drawing.Point(96, 144)
        Me.textImageDPI.Name = "textImageDPI"
        Me.textImageDPI.Size = New System.Drawing.Size(110, 20)
        Me.textImageDPI.TabIndex = 66
        '
        'textImageHeight
        '
        Me.textImageHeight.Enabled = False
        Me.textImageHeight.Location = New System.Drawing.Point(96, 120)
        Me.textImageHeight.Name = "textImageHeight"
        Me.textImageHeight.Size = New System.Drawing.Size(110, 20)
        Me.textImageHeight.TabIndex = 65
        '
        'textImageWidth
        '
        Me.textImageWidth.Enabled = False
        Me.textImageWidth.Location = New System.Drawing.Point(96, 96)
        Me.textImageWidth.Name = "textImageWidth"
        Me.textImageWidth.Size = New System.Drawing.Size(110, 20)
        Me.textImageWidth.TabIndex = 64
        '
        'textSerialNum
        '
        Me.textSerialNum.Enabled = False
        Me.textSerialNum.Location = New System.Drawing.Point(96, 72)
        Me.textSerialNum.Name = "textSerialNum"
        Me.textSerialNum.Size = New System.Drawing.Size(110, 20)
        Me.textSerialNum.TabIndex = 63
        '
        'textFWVersion
        '
        Me.textFWVersion.Enabled = False
        Me.textFWVersion.Location = New System.Drawing.Point(96, 48)
        Me.textFWVersion.Name = "textFWVersion"
        Me.textFWVersion.Size = New System.Drawing.Size(110, 20)
        Me.textFWVersion.TabIndex = 62
        '
        'textDeviceID
        '
        Me.textDeviceID.Enabled = False
        Me.textDeviceID.Location = New System.Drawing.Point(96, 24)
        Me.textDeviceID.Name = "textDeviceID"
        Me.textDeviceID.Size = New System.Drawing.Size(110, 20)
        Me.textDeviceID.TabIndex = 61
        '
        'textBrightness
        '
        Me.textBrightness.Enabled = False
        Me.textBrightness.Location = New System.Drawing.Point(96, 168)
        Me.textBrightness.Name = "textBrightness"
        Me.textBrightness.Size = New System.Drawing.Size(110, 20)
        Me.textBrightness.TabIndex = 58
        '
        'textGain
        '
        Me.textGain.Enabled = False
        Me.textGain.Location = New System.Drawing.Point(96, 216)
        Me.textGain.Name = "textGain"
        Me.textGain.Size = New System.Drawing.Size(110, 20)
        Me.textGain.TabIndex = 57
        '
        'textContrast
        '
        Me.textContrast.Enabled = False
        Me.textContrast.Location = New System.Drawing.Point(96, 192)
        Me.textContrast.Name = "textContrast"
        Me.textContrast.Size = New System.Drawing.Size(110, 20)
        Me.textContrast.TabIndex = 56
        '
        'label12
        '
        Me.label12.Location = New System.Drawing.Point(16, 216)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(72, 16)
        Me.label12.TabIndex = 55
        Me.label12.Text = "Gain"
        Me.label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label11
        '
        Me.label11.Location = New System.Drawing.Point(16, 192)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(72, 16)
        Me.label11.TabIndex = 54
        Me.label11.Text = "Contrast"
        Me.label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label10
        '
        Me.label10.Location = New System.Drawing.Point(16, 168)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(72, 16)
        Me.label10.TabIndex = 53
        Me.label10.Text = "Brightness"
        Me.label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label9
        '
        Me.label9.Location = New System.Drawing.Point(16, 144)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(72, 16)
        Me.label9.TabIndex = 51
        Me.label9.Text = "Image DPI"
        Me.label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(16, 72)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(72, 16)
        Me.label8.TabIndex = 49
        Me.label8.Text = "Serial #"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(16, 48)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(72, 16)
        Me.label7.TabIndex = 47
        Me.label7.Text = "F/W Version"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(16, 120)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(72, 16)
        Me.label6.TabIndex = 45
        Me.label6.Text = "Image Height"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(16, 96)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(72, 16)
        Me.label5.TabIndex = 43
        Me.label5.Text = "Image Width"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label13
        '
        Me.label13.Location = New System.Drawing.Point(16, 24)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(72, 16)
        Me.label13.TabIndex = 41
        Me.label13.Text = "Device ID"
        Me.label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'Timer3
        '
        Me.Timer3.Interval = 400
        '
        'Form25
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 394)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.comboBoxDeviceName)
        Me.Controls.Add(Me.tabControl1)
        Me.Controls.Add(Me.StatusBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form25"
        Me.Text = "Lettura impronte digitali"
        Me.tabControl1.ResumeLayout(False)
        Me.tabPage3.ResumeLayout(False)
        Me.tabPage3.PerformLayout()
        Me.groupBox6.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        CType(Me.pictureBoxV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPage1.ResumeLayout(False)
        Me.tabPage1.PerformLayout()
        CType(Me.BrightnessUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents StatusBar As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents comboBoxDeviceName As System.Windows.Forms.ComboBox
    Friend WithEvents tabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents BtnVerify As System.Windows.Forms.Button
    Friend WithEvents groupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents comboBoxSecuLevel_V As System.Windows.Forms.ComboBox
    Friend WithEvents label14 As System.Windows.Forms.Label
    Friend WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents progressBar_V1 As System.Windows.Forms.ProgressBar
    Friend WithEvents pictureBoxV1 As System.Windows.Forms.PictureBox
    Friend WithEvents BtnCapture3 As System.Windows.Forms.Button
    Friend WithEvents comboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BrightnessUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents GetBtn As System.Windows.Forms.Button
    Friend WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents textImageDPI As System.Windows.Forms.TextBox
    Friend WithEvents textImageHeight As System.Windows.Forms.TextBox
    Friend WithEvents textImageWidth As System.Windows.Forms.TextBox
    Friend WithEvents textSerialNum As System.Windows.Forms.TextBox
    Friend WithEvents textFWVersion As System.Windows.Forms.TextBox
    Friend WithEvents textDeviceID As System.Windows.Forms.TextBox
    Friend WithEvents textBrightness As System.Windows.Forms.TextBox
    Friend WithEvents textGain As System.Windows.Forms.TextBox
    Friend WithEvents textContrast As System.Windows.Forms.TextBox
    Friend WithEvents label12 As System.Windows.Forms.Label
    Friend WithEvents label11 As System.Windows.Forms.Label
    Friend WithEvents label10 As System.Windows.Forms.Label
    Friend WithEvents label9 As System.Windows.Forms.Label
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
End Class
