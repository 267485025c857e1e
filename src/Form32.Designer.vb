<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form32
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form32))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.RichTextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ReleTextBox = New System.Windows.Forms.ComboBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.MinutoTextBox = New System.Windows.Forms.ComboBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.OraTextBox = New System.Windows.Forms.ComboBox()
        Me.IDTextBox = New System.Windows.Forms.TextBox()
        Me.SecondiTextBox = New System.Windows.Forms.TextBox()
        Me.GiornoTextBox = New System.Windows.Forms.ComboBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.AlLabel = New System.Windows.Forms.Label()
        Me.CodiceLabel = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 107)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(498, 66)
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Controllo Diretto"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(366, 28)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(107, 23)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "Attiva Tutti"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(196, 28)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(107, 23)
        Me.Button3.TabIndex = 1
        Me.Button3.Text = "Attiva Relè 2"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(20, 28)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(107, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Attiva Relè 1"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(314, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Stato Lettore"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(317, 44)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(153, 23)
        Me.Button1.TabIndex = 54
        Me.Button1.Text = "Refresh stato"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtStatus
        '
        Me.txtStatus.BackColor = System.Drawing.Color.White
        Me.txtStatus.ForeColor = System.Drawing.Color.Black
        Me.txtStatus.Location = New System.Drawing.Point(385, 6)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(85, 20)
        Me.txtStatus.TabIndex = 55
        Me.txtStatus.Text = "Not Connected"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(70, 33)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(195, 34)
        Me.TextBox1.TabIndex = 53
        Me.TextBox1.Text = ""
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(172, 6)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(93, 21)
        Me.ComboBox1.TabIndex = 52
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(67, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Porta COM Relè"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 176)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "Controllo temporizzato"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(36, 192)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(451, 95)
        Me.DataGridView1.TabIndex = 76
        '
        'ReleTextBox
        '
        Me.ReleTextBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReleTextBox.FormattingEnabled = True
        Me.ReleTextBox.Items.AddRange(New Object() {"1", "2"})
        Me.ReleTextBox.Location = New System.Drawing.Point(80, 326)
        Me.ReleTextBox.Name = "ReleTextBox"
        Me.ReleTextBox.Size = New System.Drawing.Size(63, 21)
        Me.ReleTextBox.TabIndex = 86
        '
        'Button9
        '
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button9.Location = New System.Drawing.Point(144, 360)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(75, 29)
        Me.Button9.TabIndex = 73
        Me.Button9.Text = "&Nuovo"
        Me.Button9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(219, 360)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 29)
        Me.Button8.TabIndex = 74
        Me.Button8.Text = "&Elimina"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button8.UseVisualStyleBackColor = True
        '
        'MinutoTextBox
        '
        Me.MinutoTextBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MinutoTextBox.FormattingEnabled = True
        Me.MinutoTextBox.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59"})
        Me.MinutoTextBox.Location = New System.Drawing.Point(422, 292)
        Me.MinutoTextBox.Name = "MinutoTextBox"
        Me.MinutoTextBox.Size = New System.Drawing.Size(63, 21)
        Me.MinutoTextBox.TabIndex = 84
        '
        'Button7
        '
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(294, 360)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 29)
        Me.Button7.TabIndex = 75
        Me.Button7.Text = "&Salva"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button7.UseVisualStyleBackColor = True
        '
        'OraTextBox
        '
        Me.OraTextBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OraTextBox.FormattingEnabled = True
        Me.OraTextBox.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.OraTextBox.Location = New System.Drawing.Point(308, 292)
        Me.OraTextBox.Name = "OraTextBox"
        Me.OraTextBox.Size = New System.Drawing.Size(63, 21)
        Me.OraTextBox.TabIndex = 82
        '
        'IDTextBox
        '
        Me.IDTextBox.Location = New System.Drawing.Point(80, 293)
        Me.IDTextBox.MaxLength = 6
        Me.IDTextBox.Name = "IDTextBox"
        Me.IDTextBox.ReadOnly = True
        Me.IDTextBox.Size = New System.Drawing.Size(63, 20)
        Me.IDTextBox.TabIndex = 71
        '
        'SecondiTextBox
        '
        Me.SecondiTextBox.Location = New System.Drawing.Point(308, 326)
        Me.SecondiTextBox.MaxLength = 6
        Me.SecondiTextBox.Name = "SecondiTextBox"
        Me.SecondiTextBox.Size = New System.Drawing.Size(63, 20)
        Me.SecondiTextBox.TabIndex = 72
        '
        'GiornoTextBox
        '
        Me.GiornoTextBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GiornoTextBox.FormattingEnabled = True
        Me.GiornoTextBox.Items.AddRange(New Object() {"Lun", "Mar", "Mer", "Gio", "Ven", "Sab", "Dom"})
        Me.GiornoTextBox.Location = New System.Drawing.Point(195, 293)
        Me.GiornoTextBox.Name = "GiornoTextBox"
        Me.GiornoTextBox.Size = New System.Drawing.Size(63, 21)
        Me.GiornoTextBox.TabIndex = 80
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'Timer2
        '
        '
        'Timer3
        '
        '
        'AlLabel
        '
        Me.AlLabel.AutoSize = True
        Me.AlLabel.Location = New System.Drawing.Point(150, 296)
        Me.AlLabel.Name = "AlLabel"
        Me.AlLabel.Size = New System.Drawing.Size(39, 13)
        Me.AlLabel.TabIndex = 88
        Me.AlLabel.Text = "Label8"
        '
        'CodiceLabel
        '
        Me.CodiceLabel.AutoSize = True
        Me.CodiceLabel.Location = New System.Drawing.Point(33, 296)
        Me.CodiceLabel.Name = "CodiceLabel"
        Me.CodiceLabel.Size = New System.Drawing.Size(39, 13)
        Me.CodiceLabel.TabIndex = 89
        Me.CodiceLabel.Text = "Label8"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(264, 296)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 90
        Me.Label5.Text = "Label8"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(377, 296)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 91
        Me.Label6.Text = "Label8"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(33, 329)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 92
        Me.Label7.Text = "Label8"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(180, 329)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "Label8"
        '
        'Form32
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(528, 395)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CodiceLabel)
        Me.Controls.Add(Me.AlLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ReleTextBox)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.MinutoTextBox)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.OraTextBox)
        Me.Controls.Add(Me.IDTextBox)
        Me.Controls.Add(Me.SecondiTextBox)
        Me.Controls.Add(Me.GiornoTextBox)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form32"
        Me.Text = "Form32"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ReleTextBox As System.Windows.Forms.ComboBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents MinutoTextBox As System.Windows.Forms.ComboBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents OraTextBox As System.Windows.Forms.ComboBox
    Friend WithEvents IDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondiTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GiornoTextBox As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents AlLabel As System.Windows.Forms.Label
    Friend WithEvents CodiceLabel As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
