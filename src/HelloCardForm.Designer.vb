<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelloCardForm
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HelloCardForm))
        Me.m_aPromptLabel = New System.Windows.Forms.Label()
        Me.m_aAtrLabel = New System.Windows.Forms.Label()
        Me.m_aReaderIdLabel = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'm_aPromptLabel
        '
        Me.m_aPromptLabel.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.m_aPromptLabel.Location = New System.Drawing.Point(3, 9)
        Me.m_aPromptLabel.Name = "m_aPromptLabel"
        Me.m_aPromptLabel.Size = New System.Drawing.Size(460, 36)
        Me.m_aPromptLabel.TabIndex = 3
        Me.m_aPromptLabel.Text = "Inserire una smartcard ..."
        '
        'm_aAtrLabel
        '
        Me.m_aAtrLabel.AutoSize = True
        Me.m_aAtrLabel.Location = New System.Drawing.Point(8, 51)
        Me.m_aAtrLabel.Name = "m_aAtrLabel"
        Me.m_aAtrLabel.Size = New System.Drawing.Size(79, 13)
        Me.m_aAtrLabel.TabIndex = 7
        Me.m_aAtrLabel.Text = "Codice Fiscale:"
        '
        'm_aReaderIdLabel
        '
        Me.m_aReaderIdLabel.AutoSize = True
        Me.m_aReaderIdLabel.Location = New System.Drawing.Point(8, 83)
        Me.m_aReaderIdLabel.Name = "m_aReaderIdLabel"
        Me.m_aReaderIdLabel.Size = New System.Drawing.Size(63, 13)
        Me.m_aReaderIdLabel.TabIndex = 9
        Me.m_aReaderIdLabel.Text = "Nominativo:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(119, 48)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(222, 20)
        Me.TextBox1.TabIndex = 10
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(119, 80)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(222, 20)
        Me.TextBox2.TabIndex = 11
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(347, 78)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(126, 23)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Apri finestra principale"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(347, 107)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(126, 23)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = "Vedi traccia"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'HelloCardForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(475, 136)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.m_aReaderIdLabel)
        Me.Controls.Add(Me.m_aAtrLabel)
        Me.Controls.Add(Me.m_aPromptLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "HelloCardForm"
        Me.Text = "Rilevatore Virtuale con Smartcard reader"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents m_aPromptLabel As System.Windows.Forms.Label
    Private WithEvents m_aAtrLabel As System.Windows.Forms.Label
    Friend WithEvents m_aReaderIdLabel As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
